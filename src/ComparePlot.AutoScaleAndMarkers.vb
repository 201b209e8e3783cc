' Auto-scales the comparison chart's shared X axis and its three Y axes to rounded per-division
' steps, and it also drives two measurement markers and the arrow-button pan and zoom controls.
' RunAutoScalePlot takes the X limits from myMinXScale and myMaxXScale and the Y limits from each
' active series' data extremes. It turns each span into a step per division, and NextRoundScale
' lifts that step to a rounded value through FindRoundValueUp before each axis is centred on its
' data. The two cursor sliders feed UpdateCursorPositions, which maps slider counts into the
' visible range, moves the selected marker for the trace in iActiveTrace, and refreshes the
' readouts through UpdateMarkers and RoundAndFormat. Chart edits are wrapped in Cchart.BeginUpdate
' and EndUpdate, and axis changes are followed by ReadDisplayScalePerDivision.
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Matrix
Imports System.Drawing.Printing
Imports Arction.LightningChartUltimate
Imports System.Math
Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

#Region " Auto Scale"

    Private Sub AutoScaleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoScaleBtn.Click
        RunAutoScalePlot()
    End Sub

    ''' <summary>
    ''' Sets each axis so that its range is centred on the data midpoint and spans MajorGridCount
    ''' divisions of a rounded step. The rounded step is usually larger than the raw span per
    ''' division, which leaves a margin. Example with MajorGridCount = 10 and X limits of 0 to 1000:
    ''' the raw step is 100 and NextRoundScale gives 200. The centre is 500, so the axis runs from
    ''' -500 to 1500 with a MajorDiv of 200.
    ''' </summary>
    Public Sub RunAutoScalePlot()
        Dim i_match_scale As Boolean

        ' Auto-scaling switches matched scaling off, so MatchScaleBtn is cleared before the new
        ' ranges are applied.
        i_match_scale = MatchScaleBtn.Checked
        If i_match_scale Then
            MatchScaleBtn.Checked = False
        End If

        ' The X limits come from the stored scale fields, not from the data, while each Y axis is
        ' sized from its own series.
        Dim d_x_min As Double = myMinXScale
        Dim d_x_max As Double = myMaxXScale
        ' Extremes are taken for all three series up front, including series whose axes are left
        ' alone below because they are inactive.
        Dim d_y1_min As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myYAxisData1)
        Dim d_y1_max As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myYAxisData1)
        Dim d_y2_min As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myYAxisData2)
        Dim d_y2_max As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myYAxisData2)
        Dim d_y3_min As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myYAxisData3)
        Dim d_y3_max As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myYAxisData3)

        ' Batches every axis edit into one chart update, which is paired with the EndUpdate near
        ' the end of the routine.
        Cchart.BeginUpdate()

        Dim d_x_cntr As Double = 0
        Dim d_x_del As Double = 0
        Dim d_x_delmin As Double = 0
        Dim d_x_delmax As Double = 0
        Dim d_xin As Double = 0

        Dim d_y1_cntr As Double = 0
        Dim d_y1_del As Double = 0
        Dim d_y1_delmin As Double = 0
        Dim d_y1_delmax As Double = 0
        Dim d_y1in As Double = 0

        Dim d_y2_cntr As Double = 0
        Dim d_y2_del As Double = 0
        Dim d_y2_delmin As Double = 0
        Dim d_y2_delmax As Double = 0
        Dim d_y2in As Double = 0

        Dim d_y3_cntr As Double = 0
        Dim d_y3_del As Double = 0
        Dim d_y3_delmin As Double = 0
        Dim d_y3_delmax As Double = 0
        Dim d_y3in As Double = 0

        d_x_cntr = d_x_min + (d_x_max - d_x_min) / 2

        ' This is the raw span per division; the limits below are rebuilt from the rounded step
        ' around the centre, not from the original limits.
        d_x_del = (d_x_max - d_x_min) / MajorGridCount

        d_xin = 0.0
        ' d_xin receives the rounded step by reference.
        NextRoundScale(d_x_del, d_xin)
        'Setup Frequency scaling
        d_x_delmin = d_x_cntr - (d_xin * (MajorGridCount / 2))
        ' Half the grid count lies on each side of the centre, so the full range is exactly
        ' MajorGridCount rounded steps wide.
        d_x_delmax = d_x_cntr + (d_xin * (MajorGridCount / 2))

        Xaxis.MajorDivCount = MajorGridCount
        ' This equals d_xin again, recomputed from the final limits, so the grid lines fall on the
        ' rounded step.
        Xaxis.MajorDiv = (d_x_delmax - d_x_delmin) / MajorGridCount

        Xaxis.Maximum = d_x_delmax
        Xaxis.Minimum = d_x_delmin


        d_y1_delmin = 0.0
        d_y1_delmax = 0.0
        d_y2_delmin = 0.0
        d_y2_delmax = 0.0
        d_y3_delmin = 0.0
        d_y3_delmax = 0.0


        'Setup Series 1 Scaling
        If b_Active1 Then
            ' Only active series are rescaled; an inactive series keeps its current Y axis. Flat
            ' data gives a zero span, which NextRoundScale turns into a step of 1E-12, so the axis
            ' becomes a very narrow window around the constant value.
            d_y1_cntr = d_y1_min + (d_y1_max - d_y1_min) / 2

            d_y1_del = (d_y1_max - d_y1_min) / MajorGridCount

            d_y1_delmin = 0.0
            NextRoundScale(d_y1_del, d_y1in)
            d_y1_delmin = d_y1_cntr - (d_y1in * (MajorGridCount / 2))
            d_y1_delmax = d_y1_cntr + (d_y1in * (MajorGridCount / 2))

            ' SetRange applies both limits in a single call, and the division count and step are
            ' then set to match them.
            Yaxis1.SetRange(d_y1_delmin, d_y1_delmax)
            Yaxis1.MajorDivCount = MajorGridCount
            Yaxis1.MajorDiv = (d_y1_delmax - d_y1_delmin) / MajorGridCount
        End If

        If b_Active2 Then
            ' Uses the same centring and rounding as series 1, applied to Yaxis2.
            d_y2_cntr = d_y2_min + (d_y2_max - d_y2_min) / 2

            d_y2_del = (d_y2_max - d_y2_min) / MajorGridCount

            d_y2_delmin = 0.0

            NextRoundScale(d_y2_del, d_y2in)
            d_y2_delmin = d_y2_cntr - (d_y2in * (MajorGridCount / 2))
            d_y2_delmax = d_y2_cntr + (d_y2in * (MajorGridCount / 2))

            Yaxis2.SetRange(d_y2_delmin, d_y2_delmax)
            Yaxis2.MajorDivCount = MajorGridCount
            Yaxis2.MajorDiv = (d_y2_delmax - d_y2_delmin) / MajorGridCount
        End If

        If b_Active3 Then
            ' Uses the same centring and rounding as series 1, applied to Yaxis3.
            d_y3_cntr = d_y3_min + (d_y3_max - d_y3_min) / 2

            d_y3_del = (d_y3_max - d_y3_min) / MajorGridCount

            d_y3_delmin = 0.0

            NextRoundScale(d_y3_del, d_y3in)

            d_y3_delmin = d_y3_cntr - (d_y3in * (MajorGridCount / 2))
            d_y3_delmax = d_y3_cntr + (d_y3in * (MajorGridCount / 2))

            Yaxis3.SetRange(d_y3_delmin, d_y3_delmax)
            Yaxis3.MajorDivCount = MajorGridCount
            Yaxis3.MajorDiv = (d_y3_delmax - d_y3_delmin) / MajorGridCount
        End If

        Cchart.EndUpdate()
        ' Once the update is committed, the per-division readouts are refreshed from the new axes,
        ' and the data is then reloaded against them.
        ReadDisplayScalePerDivision()
        ReLoadData()
    End Sub

    ''' <summary>
    ''' Rounds a step up to the next rung of a fixed ladder (1, 2, 5, 10, 20, 50, 100, 200, 400,
    ''' 500, 1000, 2000, 4000, 8000) inside the 1000-wide band that holds it. The step is divided by
    ''' the band's base unit, rounded to an Integer, raised by FindRoundValueUp, and multiplied
    ''' back. Example: 0.0035 falls in the 1E-3 band, so 3.5 rounds to 4, which steps up to 5 and
    ''' gives 0.005.
    ''' </summary>
    Private Sub NextRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Dim d_p_f As Double
        Dim d_n_f As Double
        Dim d_m_f As Double
        Dim d_u_f As Double
        Dim d_oneent As Integer
        Dim d_n As Double
        Dim i_round As Integer
        Dim d_hundent As Integer

        ' The band base units run in factors of 1000 from 1E-12 to 1E18. Most branches test
        ' whether the step divided by their base lies in the range from 1 up to, but not
        ' including, 1000.
        d_p_f = 0.000000000001
        d_n = 0.000000001
        d_m_f = 0.000001
        Dim d_m As Double = 0.001
        Dim d_one As Double = 1
        d_u_f = 1000
        Dim d_k_f As Double = 1000000
        Dim d_g_f As Double = 1000000000
        Dim d_t_f As Double = 1000000000000
        Dim d_P As Double = 1000000000000000.0
        Dim d_e As Double = 1000000000000000000.0

        ' Steps above 1E9 are returned unchanged.
        If (ScaleIn / d_g_f) > 1 Then
            ScaleOut = ScaleIn
        ElseIf ScaleIn < 1 Then
            ' Any step below 1E-9 lands here, including zero and negative values. The scaled value
            ' can then round to 0 or less, which FindRoundValueUp maps to 1, so the result is a
            ' 1E-12 step.
            If ScaleIn / d_p_f < 1000 Then     'Round to nearest 1000 for Picofarad
                ' Math.Round rounds halves to even by default (2.5 becomes 2 and 3.5 becomes 4),
                ' and the Double result is narrowed to Integer on assignment.
                d_hundent = Math.Round(ScaleIn / d_p_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_p_f

            ElseIf ((ScaleIn / d_n >= 1) And (ScaleIn / d_n < 1000)) Then     '*** Round to nearest 1000 for nano farady
                d_hundent = Math.Round(ScaleIn / d_n)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_n

            ElseIf ((ScaleIn / d_m_f >= 1) And (ScaleIn / d_m_f < 1000)) Then     '*** Round to nearest 1000 for milla farady
                d_hundent = Math.Round(ScaleIn / d_m_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_m_f

            ElseIf ((ScaleIn / d_m >= 1) And (ScaleIn / d_m < 1000)) Then     '*** Round to nearest 1000 for milla farady
                d_hundent = Math.Round(ScaleIn / d_m)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_m

            Else
                ScaleOut = ScaleIn
            End If
        Else
            ' Steps from 1 up to 1E9 land in the band based at 1, 1E3 or 1E6.
            If ((ScaleIn / d_one >= 1) And (ScaleIn / d_one < 1000)) Then     '*** Round to nearest 1000 for farady
                d_hundent = Math.Round(ScaleIn / d_one)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_one

            ElseIf ((ScaleIn / d_u_f >= 1) And (ScaleIn / d_u_f < 1000)) Then     '*** Round to nearest 1000 for micro farady
                d_hundent = Math.Round(ScaleIn / d_u_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_u_f

            ElseIf ((ScaleIn / d_k_f >= 1) And (ScaleIn / d_k_f < 1000)) Then    '*** Round to nearest 1000 for kilo farady
                d_hundent = Math.Round(ScaleIn / d_k_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_k_f

            ElseIf ((ScaleIn / d_g_f >= 1) And (ScaleIn / d_g_f < 1000)) Then    '*** Round to nearest 1000 for giga farady
                d_hundent = Math.Round(ScaleIn / d_g_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_g_f

            ElseIf ((ScaleIn / d_t_f >= 1) And (ScaleIn / d_t_f < 1000)) Then    '*** Round to nearest 1000 for tera farady
                d_hundent = Math.Round(ScaleIn / d_t_f)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_t_f

            ElseIf ((ScaleIn / d_P >= 1) And (ScaleIn / d_P < 1000)) Then    '*** Round to nearest 1000 for peta farady
                d_hundent = Math.Round(ScaleIn / d_P)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_P

            ElseIf ((ScaleIn / d_e >= 1) And (ScaleIn / d_e < 1000)) Then    '*** Round to nearest 1000 for exa farady
                d_hundent = Math.Round(ScaleIn / d_e)

                FindRoundValueUp(d_hundent, i_round)

                ScaleOut = i_round * d_e

            Else
                ScaleOut = ScaleIn
            End If
        End If


    End Sub

    ''' <summary>
    ''' Works like NextRoundScale but moves the step down the ladder instead of up. The step is
    ''' scaled into its 1000-wide band, rounded, passed to FindRoundValueDn and scaled back. The
    ''' DivideFact output allows a half step when the rounded value is 1 or less. Examples: 350
    ''' gives 200; 1.2 rounds to 1, which yields NumOut 1 with a factor of 0.5, so the result is
    ''' 0.5.
    ''' </summary>
    Private Sub PrevRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Dim d_p_f As Double
        Dim d_n_f As Double
        Dim d_m_f As Double
        Dim d_u_f As Double
        Dim d_oneent As Integer
        Dim d_n As Double
        Dim i_round As Integer
        Dim d_notused As Double
        Dim d_hundent As Integer
        Dim d_div As Double
        Dim d_one_hundred As Double

        d_p_f = 0.000000000001
        d_n_f = 0.000000001
        d_m_f = 0.000001
        Dim d_m As Double = 0.001
        Dim d_u_1 As Double = 1
        Dim d_k_f As Double = 1000
        Dim d_mega_f As Double = 1000000
        Dim d_g_f As Double = 1000000000
        Dim d_t_f As Double = 1000000000000
        Dim d_P As Double = 1000000000000000.0
        Dim d_e As Double = 1000000000000000000.0
        ' d_one_hundred is passed by reference. FindRoundValueDn sets it to 1 on every call and
        ' lowers it to 0.5 only when the rounded value is 1 or less.
        d_one_hundred = 1

        If ScaleIn < 1 Then
            Dim d_scaleintester As Double

            d_scaleintester = ScaleIn / d_p_f

            ' Steps under 1E-12, including zero and negative values, are returned unchanged;
            ' NextRoundScale, by contrast, raises them to 1E-12.
            If d_scaleintester < 1 Then
                ScaleOut = ScaleIn
            ElseIf ScaleIn / d_p_f >= 1 And ScaleIn / d_p_f < 1000 Then                    'Round to nearest 1000 for Picofarad
                d_hundent = Math.Round(ScaleIn / d_p_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_p_f * d_one_hundred

            ElseIf ((ScaleIn / d_n_f >= 1) And (ScaleIn / d_n_f < 1000)) Then               '*** Round to nearest 1000 for nano farady
                d_hundent = Math.Round(ScaleIn / d_n_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_n_f * d_one_hundred

            ElseIf ((ScaleIn / d_m_f >= 1) And (ScaleIn / d_m_f < 1000)) Then               '*** Round to nearest 1000 for milla farady
                d_hundent = Math.Round(ScaleIn / d_m_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_m_f * d_one_hundred

            ElseIf ((ScaleIn / d_m >= 1) And (ScaleIn / d_m < 1000)) Then               '*** Round to nearest 1000 for milla farady
                d_hundent = Math.Round(ScaleIn / d_m)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_m * d_one_hundred

            Else
                ScaleOut = ScaleIn
            End If
        Else
            If ((ScaleIn / d_u_1 >= 1) And (ScaleIn / d_u_1 < 1000)) Then               '*** Round to nearest 1000 for farady
                d_hundent = Math.Round(ScaleIn / d_u_1)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_u_1 * d_one_hundred

            ElseIf ((ScaleIn / d_k_f >= 1) And (ScaleIn / d_k_f < 1000)) Then              '*** Round to nearest 1000 for micro farady
                d_hundent = Math.Round(ScaleIn / d_k_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_k_f * d_one_hundred

            ElseIf ((ScaleIn / d_mega_f >= 1) And (ScaleIn / d_mega_f < 1000)) Then              '*** Round to nearest 1000 for kilo farady
                d_hundent = Math.Round(ScaleIn / d_mega_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_mega_f * d_one_hundred

            ElseIf ((ScaleIn / d_g_f >= 1) And (ScaleIn / d_g_f < 1000)) Then              '*** Round to nearest 1000 for giga farady
                d_hundent = Math.Round(ScaleIn / d_g_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_g_f * d_one_hundred

            ElseIf ((ScaleIn / d_t_f >= 1) And (ScaleIn / d_t_f < 1000)) Then              '*** Round to nearest 1000 for tera farady
                d_hundent = Math.Round(ScaleIn / d_t_f)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_t_f * d_one_hundred

            ElseIf ((ScaleIn / d_P >= 1) And (ScaleIn / d_P < 1000)) Then              '*** Round to nearest 1000 for peta farady
                d_hundent = Math.Round(ScaleIn / d_P)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_P * d_one_hundred

            ElseIf ((ScaleIn / d_e > 1) And (ScaleIn / d_e < 1000)) Then              '*** Round to nearest 1000 for exa farady
                d_hundent = Math.Round(ScaleIn / d_e)

                FindRoundValueDn(d_hundent, d_one_hundred, i_round)

                ScaleOut = i_round * d_e * d_one_hundred

            Else

                ScaleOut = ScaleIn
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps a rounded Integer to the next rung above it on the ladder. A value already on a rung
    ''' moves up one (100 gives 200, 2 gives 5). Values below 1 give 1, and anything from 4000 up
    ''' gives 8000.
    ''' </summary>
    Private Sub FindRoundValueUp(ByVal Scale As Integer, ByRef NumOut As Integer)
        ' Select Case takes the first Case that matches, which decides the value 2, where two
        ' ranges touch.
        Select Case Scale
            Case Is >= 4000
                NumOut = 8000
            Case 2000 To 3999
                NumOut = 4000
            Case 1000 To 1999
                NumOut = 2000
            Case 500 To 999
                NumOut = 1000
            Case 400 To 499
                NumOut = 500
            Case 200 To 399
                NumOut = 400
            Case 100 To 199
                NumOut = 200
            Case 50 To 99
                NumOut = 100
            Case 20 To 49
                NumOut = 50
            Case 10 To 19
                NumOut = 20
            Case 5 To 9
                NumOut = 10
            Case 2 To 4
                NumOut = 5
            Case 1 To 2
                NumOut = 2
            Case Is < 1
                NumOut = 1
        End Select
    End Sub

    ''' <summary>
    ''' Maps a rounded Integer to the next rung below it, and a value on a rung moves down one (200
    ''' gives 100, 5 gives 2, 2 gives 1). For values of 1 or less it returns 1 with DivideFact set
    ''' to 0.5, so the caller ends up with half a unit. DivideFact is reset to 1 before the match.
    ''' </summary>
    Private Sub FindRoundValueDn(ByVal Scale As Integer, ByRef DivideFact As Double, ByRef NumOut As Integer)
        DivideFact = 1
        Select Case Scale
            Case Is > 4001
                NumOut = 4000
            Case 2001 To 4000
                NumOut = 2000
            Case 1001 To 2000
                NumOut = 1000
            Case 501 To 1000
                NumOut = 500
            Case 401 To 500
                NumOut = 400
            Case 201 To 400
                NumOut = 200
            Case 101 To 200
                NumOut = 100
            Case 51 To 100
                NumOut = 50
            Case 21 To 50
                NumOut = 20
            Case 11 To 20
                NumOut = 10
            Case 6 To 10
                NumOut = 5
            Case 3 To 5
                NumOut = 2
            Case Is = 2
                NumOut = 1
            Case Is <= 1
                DivideFact = 0.5
                NumOut = 1
        End Select

    End Sub

#End Region

#Region " Markers"

    Private Sub MkrBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrBox.CheckedChanged

    End Sub

    Private Sub MkrBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrBox.Click
        ' Shows or hides the marker windows to match the box's checked state.
        If MkrBox.Checked Then
            MkrShowWindows()
        Else
            MkrHideWindows()
        End If

    End Sub

    ''' <summary>
    ''' Colours the slider LEDs to show which marker the two sliders now drive: yellow for marker 1
    ''' and lime green for marker 2. Any other index leaves the colours unchanged.
    ''' </summary>
    Private Sub SetUpMarkerToCursor()

        Select Case MkrSelect.SelectedIndex
            Case 0 'Marker 1
                CursorXSet.InactiveLedColor = Color.Yellow
                CursorYSet.InactiveLedColor = Color.Yellow
            Case 1 'Marker 2
                CursorXSet.InactiveLedColor = Color.LimeGreen
                CursorYSet.InactiveLedColor = Color.LimeGreen

        End Select

    End Sub

    ''' <summary>
    ''' Toggles between the two markers. With no valid selection (any index other than 0 or 1) the
    ''' selection is left as it is, and the readouts are refreshed either way.
    ''' </summary>
    Private Sub MarkerAdvancebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerAdvancebtn.Click
        Select Case MkrSelect.SelectedIndex
            Case 0 'Mkr 1
                MkrSelect.SelectedIndex = 1 ' Mkr2
            Case 1 'Mkr 2
                MkrSelect.SelectedIndex = 0
        End Select

        UpdateMarkers()

    End Sub

    ''' <summary>
    ''' Refreshes every marker readout. The X positions come from plsc1 and plsc2, which the two
    ''' markers share across all traces. The Y positions come from the line pair that belongs to the
    ''' active trace: pcl1/pcl2, pcl3/pcl4 or pcl5/pcl6. When iActiveTrace is outside 1 to 3, the Y
    ''' readouts keep their previous text.
    ''' </summary>
    Private Sub UpdateMarkers()

        VMkr1X.Text = RoundAndFormat(plsc1.ValueAtXAxis, s_TimeUnits)
        VMkr2X.Text = RoundAndFormat(plsc2.ValueAtXAxis, s_TimeUnits)

        Dim sus_Y_Units As String = ""

        Select Case iActiveTrace

            Case 1

                VMkr1Y.Text = RoundAndFormat(pcl1.Value, s_BaseUnitsY1)
                VMkr2Y.Text = RoundAndFormat(pcl2.Value, s_BaseUnitsY1)
                sus_Y_Units = s_BaseUnitsY1
                ' A difference between two dBm levels is a ratio, so the delta is labelled dB; for
                ' example, -10 dBm and -30 dBm give 20 dB.
                If sus_Y_Units = "dBm" Then sus_Y_Units = "dB"
                VMkrYDelta.Text = RoundAndFormat(Math.Abs(pcl1.Value - pcl2.Value), sus_Y_Units)

            Case 2

                VMkr1Y.Text = RoundAndFormat(pcl3.Value, s_BaseUnitsY2)
                VMkr2Y.Text = RoundAndFormat(pcl4.Value, s_BaseUnitsY2)
                sus_Y_Units = s_BaseUnitsY2
                If sus_Y_Units = "dBm" Then sus_Y_Units = "dB"
                VMkrYDelta.Text = RoundAndFormat(Math.Abs(pcl3.Value - pcl4.Value), sus_Y_Units)

            Case 3

                VMkr1Y.Text = RoundAndFormat(pcl5.Value, s_BaseUnitsY3)
                VMkr2Y.Text = RoundAndFormat(pcl6.Value, s_BaseUnitsY3)
                sus_Y_Units = s_BaseUnitsY3
                If sus_Y_Units = "dBm" Then sus_Y_Units = "dB"
                VMkrYDelta.Text = RoundAndFormat(Math.Abs(pcl5.Value - pcl6.Value), sus_Y_Units)

        End Select

        ' The X delta is the absolute gap, so it is the same whichever marker sits on the left.
        VMkrXDelta.Text = RoundAndFormat(Math.Abs(plsc1.ValueAtXAxis - plsc2.ValueAtXAxis), s_TimeUnits)

    End Sub


    ''' <summary>
    ''' Rounds the number through sNumFormat and appends the unit after a space. Format returns a
    ''' String, which is converted back to Double here, so the text shown is the default ToString of
    ''' the rounded value rather than the formatted text. Any padding the format adds, such as
    ''' trailing zeros, is therefore not kept.
    ''' </summary>
    Private Function RoundAndFormat(ByVal NumIn As Double, ByVal sUnit As String) As String

        Dim dTemp As Double

        Dim sNumout As String = ""

        dTemp = Format(NumIn, sNumFormat)
        sNumout = dTemp.ToString & " " & sUnit

        Return sNumout
    End Function

    ''' <summary>
    ''' Runs whenever the marker choice changes, including when MarkerAdvancebtn_Click sets the
    ''' index.
    ''' </summary>
    Private Sub MkrSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrSelect.SelectedIndexChanged
        SetUpMarkerToCursor()

    End Sub

    ''' <summary>
    ''' Maps the two slider positions, each counting from 0 to CursorControlPoints, linearly onto
    ''' the visible X range and the active trace's Y range, then moves the selected marker there.
    ''' Example with CursorControlPoints = 100, the slider at 25 and an X axis of -500 to 1500:
    ''' 25/100 of 2000 is 500, and adding -500 gives an X of 0.
    ''' </summary>
    Private Sub UpdateCursorPositions()

        ' The slider limits are reapplied on every call, so a changed CursorControlPoints takes
        ' effect before the positions are read.
        CursorXSet.Maximum = CursorControlPoints
        CursorYSet.Maximum = CursorControlPoints
        CursorXSet.Minimum = 0
        CursorYSet.Minimum = 0

        Dim i_x_value As Integer = CursorXSet.Value
        Dim i_y_value As Integer = CursorYSet.Value

        Dim d_x_max As Double = Cchart.ViewXY.XAxis.Maximum
        Dim d_y_max As Double = 0
        Dim d_x_min As Double = Cchart.ViewXY.XAxis.Minimum
        Dim d_y_min As Double = 0

        ' The Y limits come from the active trace's own axis because each trace has its own scale.
        ' With no active trace both limits stay 0, and no marker moves below.
        Select Case iActiveTrace
            Case 1
                d_y_max = Yaxis1.Maximum
                d_y_min = Yaxis1.Minimum
            Case 2
                d_y_max = Yaxis2.Maximum
                d_y_min = Yaxis2.Minimum
            Case 3
                d_y_max = Yaxis3.Maximum
                d_y_min = Yaxis3.Minimum
        End Select

        Dim d_perx As Double
        Dim d_xminmax As Double
        Dim d_x_value As Double

        Dim d_pery As Double
        Dim d_yminmax As Double
        Dim d_y_value As Double

        ' i_x_value is an Integer, but the / operator in VB always divides as floating point, so
        ' the fraction is not truncated.
        d_perx = i_x_value / CursorControlPoints
        d_xminmax = d_x_max - d_x_min
        d_x_value = (d_xminmax * d_perx) + d_x_min

        d_pery = i_y_value / CursorControlPoints
        d_yminmax = d_y_max - d_y_min
        d_y_value = (d_yminmax * d_pery) + d_y_min

        Cchart.BeginUpdate()

        'Set Marker Position
        Select Case iActiveTrace
            ' Only the selected marker moves. Its vertical line is shared by all traces, while its
            ' horizontal line belongs to the active trace.
            Case 1   'Series 1
                Select Case MkrSelect.SelectedIndex
                    Case 0     'Marker 1
                        plsc1.ValueAtXAxis = d_x_value
                        pcl1.Value = d_y_value
                    Case 1     'Marker 2
                        plsc2.ValueAtXAxis = d_x_value
                        pcl2.Value = d_y_value
                End Select

            Case 2   'Series 2
                Select Case MkrSelect.SelectedIndex
                    Case 0     'Marker 1
                        plsc1.ValueAtXAxis = d_x_value
                        pcl3.Value = d_y_value
                    Case 1     'Marker 2
                        plsc2.ValueAtXAxis = d_x_value
                        pcl4.Value = d_y_value
                End Select

            Case 3    'Series 3
                Select Case MkrSelect.SelectedIndex
                    Case 0     'Marker 1
                        plsc1.ValueAtXAxis = d_x_value
                        pcl5.Value = d_y_value
                    Case 1     'Marker 2
                        plsc2.ValueAtXAxis = d_x_value
                        pcl6.Value = d_y_value
                End Select
        End Select

        Cchart.EndUpdate()

        ' The sliders are repainted first, and the readouts then pick up the new marker values.
        CursorXSet.Update()
        CursorYSet.Update()
        UpdateMarkers()
    End Sub

    ''' <summary>
    ''' Moving either slider repositions the marker on both axes, because UpdateCursorPositions
    ''' reads both sliders.
    ''' </summary>
    Private Sub CursorYSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorYSet.ValueChanged

        UpdateCursorPositions()

    End Sub

    Private Sub CursorXSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorXSet.ValueChanged
        UpdateCursorPositions()

    End Sub

#End Region

#Region " Data Line/Point Style"

    ''' <summary>
    ''' Toggles the connecting lines on all three series together.
    ''' </summary>
    Private Sub LinesBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinesBox.Click

        If LinesBox.Checked Then
            ShowLines()
        Else
            HideLines()
        End If

    End Sub

    Private Sub PointsBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointsBox.Click

        If PointsBox.Checked Then
            ShowPoints()
        Else
            HidePoints()
        End If

    End Sub

    ''' <summary>
    ''' Sets point visibility on all three series at once, and updates the checkbox as well so that
    ''' calls from elsewhere keep it in step.
    ''' </summary>
    Public Sub ShowPoints()
        Cchart.BeginUpdate()
        pls1.PointsVisible = True
        pls2.PointsVisible = True
        pls3.PointsVisible = True
        Cchart.EndUpdate()
        PointsBox.Checked = True

    End Sub

    Public Sub HidePoints()

        Cchart.BeginUpdate()
        pls1.PointsVisible = False
        pls2.PointsVisible = False
        pls3.PointsVisible = False
        Cchart.EndUpdate()
        PointsBox.Checked = False
    End Sub

    ''' <summary>
    ''' Sets line visibility on all three series and keeps LinesBox in step, in the same way as
    ''' ShowPoints.
    ''' </summary>
    Public Sub ShowLines()
        Cchart.BeginUpdate()
        pls1.LineVisible = True
        pls2.LineVisible = True
        pls3.LineVisible = True
        Cchart.EndUpdate()
        LinesBox.Checked = True
    End Sub

    Public Sub HideLines()
        Cchart.BeginUpdate()
        pls1.LineVisible = False
        pls2.LineVisible = False
        pls3.LineVisible = False
        Cchart.EndUpdate()
        LinesBox.Checked = False
    End Sub

#End Region


#Region " Arrow Button Scroll Routines"

    ''' <summary>
    ''' With ScrollControl unchecked the arrows zoom the scale; otherwise they pan by one division.
    ''' Each arrow button has an LED twin that is bound to the same pair of routines.
    ''' </summary>
    Private Sub ShapeLed4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed4.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndUpY()
        Else
            ScrollYUp()
        End If
    End Sub

    Private Sub YAxisUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisUp.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndUpY()
        Else
            ScrollYUp()
        End If
    End Sub

    Private Sub ShapeLed5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed5.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndDnY()
        Else
            ScrollYDn()
        End If
    End Sub

    Private Sub YAxisDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisDown.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndDnY()
        Else
            ScrollYDn()
        End If
    End Sub

    ''' <summary>
    ''' The X arrows make the same choice between zoom and pan as the Y arrows.
    ''' </summary>
    Private Sub ShapeLed7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed7.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndUp()
        Else
            ScrollXUp()
        End If
    End Sub

    Private Sub ScaleRndVoltsUpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsUpBtn.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndUp()
        Else
            ScrollXUp()
        End If
    End Sub

    Private Sub ShapeLed8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed8.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndDn()
        Else
            ScrollXDn()
        End If
    End Sub

    Private Sub ScaleRndVoltsDnBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsDnBtn.Click
        If ScrollControl.Checked = False Then
            ScaleZoomVoltRndDn()
        Else
            ScrollXDn()
        End If
    End Sub

    ''' <summary>
    ''' Pans the X axis toward higher values by one major division and keeps the span. For example,
    ''' 0 to 1000 with a MajorDiv of 100 becomes 100 to 1100.
    ''' </summary>
    Private Sub ScrollXUp()

        Dim d_x_div As Double = Cchart.ViewXY.XAxis.MajorDiv
        Dim d_x_del As Double = 0.0
        Dim dCurMin As Double = Cchart.ViewXY.XAxis.Minimum
        Dim dCurMax As Double = Cchart.ViewXY.XAxis.Maximum
        Dim dNewMax As Double = 0
        Dim dNewMin As Double = 0

        dNewMax = dCurMax + d_x_div
        dNewMin = dCurMin + d_x_div

        Cchart.BeginUpdate()

        ' Maximum is raised before Minimum, so the intermediate range (the old minimum with the
        ' new maximum) stays in order.
        Cchart.ViewXY.XAxis.Maximum = dNewMax
        Cchart.ViewXY.XAxis.Minimum = dNewMin

        Cchart.EndUpdate()

        ' After the move, the readouts are refreshed, and MatchScalingOnPlot is reapplied when
        ' matched scaling is on.
        ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked Then
            MatchScalingOnPlot()
        End If
    End Sub

    ''' <summary>
    ''' Moves both X limits down by one major division, the reverse of ScrollXUp, with the same
    ''' follow-up refresh.
    ''' </summary>
    Private Sub ScrollXDn()

        Dim d_x_div As Double = Cchart.ViewXY.XAxis.MajorDiv
        Dim d_x_del As Double = 0.0
        Dim dCurMin As Double = Cchart.ViewXY.XAxis.Minimum
        Dim dCurMax As Double = Cchart.ViewXY.XAxis.Maximum
        Dim dNewMax As Double = 0
        Dim dNewMin As Double = 0

        dNewMax = dCurMax - d_x_div
        dNewMin = dCurMin - d_x_div


        Cchart.BeginUpdate()

        Cchart.ViewXY.XAxis.Maximum = dNewMax
        Cchart.ViewXY.XAxis.Minimum = dNewMin

        Cchart.EndUpdate()

        ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked Then
            MatchScalingOnPlot()
        End If

    End Sub

    ''' <summary>
    ''' Pans only the active trace's Y axis up by that axis's own MajorDiv, leaving the other Y axes
    ''' and the X axis in place. No axis moves when iActiveTrace is outside 1 to 3.
    ''' </summary>
    Private Sub ScrollYUp()
        Dim d_y_div As Double = 0.0
        Dim d_y_del As Double = 0.0
        Dim dCurMin As Double = 0.0
        Dim dCurMax As Double = 0.0
        Dim dNewMax As Double = 0
        Dim dNewMin As Double = 0

        Select Case iActiveTrace
            Case 1
                d_y_div = Yaxis1.MajorDiv
                dCurMin = Yaxis1.Minimum
                dCurMax = Yaxis1.Maximum

                dNewMax = dCurMax + d_y_div
                dNewMin = dCurMin + d_y_div

                Cchart.BeginUpdate()

                Yaxis1.Maximum = dNewMax
                Yaxis1.Minimum = dNewMin

                Cchart.EndUpdate()
            Case 2
                d_y_div = Yaxis2.MajorDiv
                dCurMin = Yaxis2.Minimum
                dCurMax = Yaxis2.Maximum

                dNewMax = dCurMax + d_y_div
                dNewMin = dCurMin + d_y_div

                Cchart.BeginUpdate()

                Yaxis2.Maximum = dNewMax
                Yaxis2.Minimum = dNewMin

                Cchart.EndUpdate()
            Case 3
                d_y_div = Yaxis3.MajorDiv
                dCurMin = Yaxis3.Minimum
                dCurMax = Yaxis3.Maximum

                dNewMax = dCurMax + d_y_div
                dNewMin = dCurMin + d_y_div

                Cchart.BeginUpdate()

                Yaxis3.Maximum = dNewMax
                Yaxis3.Minimum = dNewMin

                Cchart.EndUpdate()
        End Select

        ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked Then
            MatchScalingOnPlot()
        End If

    End Sub

#End Region

End Class
