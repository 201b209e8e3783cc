' Handles zooming, scrolling and the per-division readouts for the comparison chart's shared X
' axis and its three Y axes. For the Y axis routines, iActiveTrace picks which Y axis is changed.
' Each zoom or scroll routine works out a new Minimum and Maximum, either centred on the current
' midpoint or shifted by one major division. It applies them between Cchart.BeginUpdate and
' EndUpdate so the chart redraws once, then calls ReadDisplayScalePerDivision. That routine
' enforces a floor of 0.001 per division, turns the per-division values into prefixed text through
' UnitConverter, and writes it to the XPerDivA and YPerDivA labels. When MatchScaleBtn is checked,
' MatchScalingOnPlot runs after the readout, so it sees the axes already updated.
Imports Arction.LightningChartUltimate.Views
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.SeriesXY


Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shifts the active trace's Y window by exactly one major division toward lower values and
    ''' keeps its span unchanged; e.g. Maximum 10, Minimum -10, MajorDiv 2 becomes Maximum 8,
    ''' Minimum -12. An iActiveTrace outside 1 to 3 changes no axis but still refreshes the readout.
    ''' </summary>
    Private Sub ScrollYDn()
        ' called by scrollbar, 'UP" scrool down
        Dim EMajorPerdiv As Double = 0
        Dim dMinimum As Double = 0
        Dim dMaximum As Double = 0
        Dim Ehi As Double = 0
        Dim Elo As Double = 0
        Dim unitfactor As Double = 0

        Select Case iActiveTrace
            Case 1
                EMajorPerdiv = Yaxis1.MajorDiv
                dMinimum = Yaxis1.Minimum
                dMaximum = Yaxis1.Maximum
                ' Both ends move by the same MajorDiv, so the window slides rather than zooms.
                Ehi = dMaximum - EMajorPerdiv
                Elo = dMinimum - EMajorPerdiv

                Cchart.BeginUpdate()
                Yaxis1.Maximum = Ehi
                Yaxis1.Minimum = Elo
                Cchart.EndUpdate()

            Case 2
                EMajorPerdiv = Yaxis2.MajorDiv
                dMinimum = Yaxis2.Minimum
                dMaximum = Yaxis2.Maximum
                Ehi = dMaximum - EMajorPerdiv
                Elo = dMinimum - EMajorPerdiv

                Cchart.BeginUpdate()
                Yaxis2.Maximum = Ehi
                Yaxis2.Minimum = Elo
                Cchart.EndUpdate()

            Case 3
                EMajorPerdiv = Yaxis3.MajorDiv
                dMinimum = Yaxis3.Minimum
                dMaximum = Yaxis3.Maximum
                Ehi = dMaximum - EMajorPerdiv
                Elo = dMinimum - EMajorPerdiv


                Cchart.BeginUpdate()
                Yaxis3.Maximum = Ehi
                Yaxis3.Minimum = Elo
                Cchart.EndUpdate()
        End Select
        ' Refresh the per-division labels after the axis change, before any matching, so
        ' MatchScalingOnPlot works from the new range.
        Call ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked = True Then
            MatchScalingOnPlot()
        End If

    End Sub
#Region "XY AXIS Updates"

    ''' <summary>
    ''' Zooms the X axis out by one step about its current midpoint. NextRoundScale picks the new
    ''' per-division value, which is read back from xperdiv, and the new span is that value times
    ''' majorGridCount.
    ''' </summary>
    Public Sub ScaleZoomVoltRndUp()
        ' Rhus X
        'major divs 4, 10,20,40,100,200,100, 1000 ...
        Dim xmid As Double = 0
        ' perdiv is the current span divided by majorGridCount, rounded to three decimals by
        ' scaling by 1000; Math.Round on a Double rounds midpoints to the nearest even integer.
        Dim perdiv As Double = 0
        ' Midpoint of the current X range; the new range is centred here, so zooming keeps the
        ' middle of the view in place.
        xmid = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2

        ' scale is m per major div
        perdiv = (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / Me.majorGridCount

        'Call Round To 3 dPts
        perdiv = Math.Round(perdiv * 1000) / 1000


        ' find desired perdiv in matrix
        Dim xmin As Double, xperdiv As Double
        Dim xmax As Double, xPerdDiv As Double
        Dim xmaxlead As Double, xminlead As Double, xtemp As Double

        Dim xPerdivcalc As Double, xminmarg As Double, xmaxmarg As Double

        xPerdDiv = Cchart.ViewXY.XAxis.MajorDiv
        xmin = 0
        xmax = Cchart.ViewXY.XAxis.Maximum
        xmaxmarg = 0
        xminmarg = 0

        ' ok (step up) if voltage is GT min and LT max
        xperdiv = 0
        ' round up (for perdiv up, scale down) voltperdiv to next in matrix
        NextRoundScale(perdiv, xperdiv)

        ' Half the new span goes on each side of the midpoint; e.g. xmid 5, xperdiv 2,
        ' majorGridCount 10 gives Maximum 15 and Minimum -5.
        xmaxmarg = (xmid + (((xperdiv * (Me.majorGridCount)) / 2)))
        xminmarg = xmid - ((xperdiv * (Me.majorGridCount)) / 2)

        Cchart.BeginUpdate()
        Cchart.ViewXY.XAxis.Maximum = xmaxmarg
        Cchart.ViewXY.XAxis.Minimum = xminmarg
        ' MajorDiv is set straight to the chosen step, so the grid lines fall on whole multiples
        ' of it from the new edges.
        Cchart.ViewXY.XAxis.MajorDiv = xperdiv
        Cchart.EndUpdate()
        ' Readout runs after EndUpdate so it reads the range just applied.
        Call ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked = True Then
            MatchScalingOnPlot()
        End If
    End Sub
    ''' <summary>
    ''' Zooms the X axis in by one step, mirroring ScaleZoomVoltRndUp but taking the per-division
    ''' value from PrevRoundScale; the midpoint stays fixed.
    ''' </summary>
    Public Sub ScaleZoomVoltRndDn()
        ' Down RHUS = 1   
        Dim xmid As Double = 0
        Dim perdiv As Double
        Dim xmin As Double, xmax As Double, xperdiv As Double, xPerdDiv As Double, xmaxlead As Double, xminlead As Double, xtemp As Double

        perdiv = 0
        ' Centre of the current X range, kept as the centre of the zoomed range.
        xmid = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2
        Dim xPerdivcalc As Double, xminmarg As Double, xmaxmarg As Double

        ' scale is m per major div
        perdiv = (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / Me.majorGridCount

        'Call Round To 3prev dPts
        perdiv = Math.Round(perdiv * 1000) / 1000

        ' find desired perdiv in matrix

        xPerdDiv = Cchart.ViewXY.XAxis.MajorDiv
        xmin = 0
        xmax = Cchart.ViewXY.XAxis.Maximum
        xmaxmarg = 0
        xminmarg = 0

        ' ok (step up) if voltage is GT min and LT max
        xperdiv = 0
        ' round up (for perdiv up, scale down) voltperdiv to prev in matrix
        PrevRoundScale(perdiv, xperdiv)

        ' With xmid 5, xperdiv 0.5 and majorGridCount 10, the new range is 2.5 to 7.5.
        xmaxmarg = (xmid + (((xperdiv * (Me.majorGridCount)) / 2)))
        xminmarg = xmid - ((xperdiv * (Me.majorGridCount)) / 2)

        Cchart.BeginUpdate()
        Cchart.ViewXY.XAxis.Maximum = xmaxmarg
        Cchart.ViewXY.XAxis.Minimum = xminmarg
        ' As in the zoom-out path, the grid step equals the rounded per-division value.
        Cchart.ViewXY.XAxis.MajorDiv = xperdiv
        Cchart.EndUpdate()
        Call ReadDisplayScalePerDivision()
        If MatchScaleBtn.Checked = True Then
            MatchScalingOnPlot()
        End If
    End Sub

    ''' <summary>
    ''' Zooms out only the Y axis selected by iActiveTrace, centred on its midpoint; the X axis and
    ''' the other two Y axes are untouched.
    ''' </summary>
    Public Sub ScaleZoomVoltRndUpY()
        ' this scales only selected trace (if active, marker trace or sources trace)
        '**************** Scale Plot Screen ******************
        ' Rhus
        'major divs 4, 10,20,40,100,200,100, 1000 ...


        Dim emax As Double = 0
        Dim emin As Double = 0
        Dim perdiv As Double = 0
        Dim xmid As Double = 0

        Dim xmin As Double, xmax As Double, xperdiv As Double, xPerdDiv As Double, xmaxlead As Double, xminlead As Double, xtemp As Double, xPerdivcalc As Double
        Dim xminmarg As Double, xmaxmarg As Double

        ' The three branches do the same work on Yaxis1, Yaxis2 or Yaxis3; an iActiveTrace outside
        ' 1 to 3 leaves every axis as it was.
        Select Case iActiveTrace
            Case 1
                emax = Yaxis1.Maximum
                emin = Yaxis1.Minimum
                xmid = emin + (emax - emin) / 2
                ' Current Y span per division; e.g. Minimum -1, Maximum 1 and majorGridCount 10
                ' give 0.2 per division.
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div


                'Call Round To 3 dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                ' The new per-division value is read back from xperdiv after this call.
                NextRoundScale(perdiv, xperdiv)

                ' The new range keeps xmid as its centre, with xperdiv times half of
                ' majorGridCount on each side.
                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))
                Cchart.BeginUpdate()
                Yaxis1.Maximum = xmaxmarg
                Yaxis1.Minimum = xminmarg
                ' MajorDiv is recomputed from the applied range, so it matches xperdiv up to
                ' floating-point rounding.
                Yaxis1.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()
            Case 2
                emax = Yaxis2.Maximum
                emin = Yaxis2.Minimum
                xmid = emin + (emax - emin) / 2
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div


                'Call Round To 3 dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                NextRoundScale(perdiv, xperdiv)

                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))
                Cchart.BeginUpdate()
                Yaxis2.Maximum = xmaxmarg
                Yaxis2.Minimum = xminmarg
                Yaxis2.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()
            Case 3
                emax = Yaxis3.Maximum
                emin = Yaxis3.Minimum
                xmid = emin + (emax - emin) / 2
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div


                'Call Round To 3 dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                NextRoundScale(perdiv, xperdiv)

                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))
                Cchart.BeginUpdate()
                Yaxis3.Maximum = xmaxmarg
                Yaxis3.Minimum = xminmarg
                Yaxis3.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()

        End Select


        Call ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked = True Then
            MatchScalingOnPlot()
        End If

    End Sub

    ''' <summary>
    ''' Zooms in only the active trace's Y axis, centred on its midpoint. Unlike the other three
    ''' zoom routines, it ends by calling ReLoadData.
    ''' </summary>
    Public Sub ScaleZoomVoltRndDnY()
        ' down trace amplitude
        '**************** Scale Plot Screen ******************
        ' Down RHUS = 1   's 
        Dim emax As Double = 0
        Dim emin As Double = 0
        Dim perdiv As Double = 0
        Dim xmid As Double = 0


        Dim xmin As Double, xmax As Double, xperdiv As Double, xPerdDiv As Double, xmaxlead As Double, xminlead As Double, xtemp As Double, xPerdivcalc As Double
        Dim xminmarg As Double, xmaxmarg As Double, xSavetrace1min As Double, sTitleBarText As String

        Select Case iActiveTrace
            Case 1

                emax = Yaxis1.Maximum
                emin = Yaxis1.Minimum

                xmid = emin + (emax - emin) / 2
                ' Span per division before zooming, rounded to three decimals below.
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div

                'Call Round To 3 prev dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                ' PrevRoundScale supplies the smaller per-division value in xperdiv.
                PrevRoundScale(perdiv, xperdiv)


                ' e.g. xmid 0, xperdiv 0.1 and majorGridCount 10 give Minimum -0.5 and Maximum
                ' 0.5.
                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))

                Cchart.BeginUpdate()
                Yaxis1.Maximum = xmaxmarg
                Yaxis1.Minimum = xminmarg
                Yaxis1.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()

            Case 2

                emax = Yaxis2.Maximum
                emin = Yaxis2.Minimum

                xmid = emin + (emax - emin) / 2
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div

                'Call Round To 3 prev dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                PrevRoundScale(perdiv, xperdiv)


                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))

                Cchart.BeginUpdate()
                Yaxis2.Maximum = xmaxmarg
                Yaxis2.Minimum = xminmarg
                Yaxis2.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()

            Case 3

                emax = Yaxis3.Maximum
                emin = Yaxis3.Minimum

                xmid = emin + (emax - emin) / 2
                perdiv = (emax - emin) / Me.majorGridCount   ' units per div

                'Call Round To 3 prev dPts
                perdiv = Math.Round(perdiv * 1000) / 1000

                xperdiv = 0
                xPerdivcalc = 0
                PrevRoundScale(perdiv, xperdiv)


                xminmarg = xmid - (xperdiv * (Me.majorGridCount / 2))
                xmaxmarg = xmid + (xperdiv * (Me.majorGridCount / 2))

                Cchart.BeginUpdate()
                Yaxis3.Maximum = xmaxmarg
                Yaxis3.Minimum = xminmarg
                Yaxis3.MajorDiv = (xmaxmarg - xminmarg) / Me.majorGridCount
                Cchart.EndUpdate()

        End Select

        Call ReadDisplayScalePerDivision()

        If MatchScaleBtn.Checked = True Then
            MatchScalingOnPlot()
        End If

        ' Data are reloaded only after the readout and any scale matching have run, so the reload
        ' sees the final axis ranges.
        Call ReLoadData()

    End Sub


#End Region
#Region "Scale Setting functions"

    ''' <summary>
    ''' Computes the per-division values for X and for the active Y trace, clamps each to at least
    ''' 0.001 by narrowing the axis around its midpoint, formats both as prefixed text for XPerDivA
    ''' and YPerDivA, and resets every axis to majorGridCount major divisions. Everything after the
    ''' marker update runs inside one BeginUpdate/EndUpdate pair.
    ''' </summary>
    Private Sub ReadDisplayScalePerDivision()
        Dim NumberPerDivisionA As Double
        Dim NumberPerDivisionC As Double
        Dim ScaleFactor As Double
        Dim StrCat As String
        Dim StrCatA As String
        Dim JunkStr As String
        Dim xMaj As Double
        Dim xMajDivCount As Integer
        Dim dMaxX As Double
        Dim dMinX As Double
        Dim dmaxY As Double
        Dim dminY As Double
        Dim YMax2 As Double
        Dim YMin2 As Double
        Dim YMax3 As Double
        Dim YMin3 As Double
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim Y3 As Integer
        Dim Middle As Double
        Dim ScaleFactorTimeX As Double
        Dim ScaleFactorTimeY As Double
        Dim TempStrUnits As String
        Dim MinUnits As Double
        Dim MinBase As Double
        Dim MinBaseMkr As Double
        Dim MinBaseMkr2 As Double
        Dim MinBaseMkr3 As Double
        Dim sUpperCase As String
        Dim s_ScaleBaseUnits As String
        Dim truncVal As Double
        Dim X_Active As Boolean

        ' Markers are refreshed first, and only while MPanel is visible, so they reflect the
        ' current axes before the labels are rebuilt.
        X_Active = MPanel.Visible
        If X_Active = True Then
            Call UpdateMarkers()
        End If
        ' Matched by the EndUpdate at the end, so the clamping and the MajorDivCount resets redraw
        ' together.
        Cchart.BeginUpdate()


        Me.XPerDivA.Text = ""
        Me.YPerDivA.Text = ""
        StrCat = ""
        JunkStr = ""
        ' Starting X multiplier; the s_TimeUnits checks below replace it in every branch.
        ScaleFactorTimeX = Globals.TimeMult 'time; for x axis
        ScaleFactorTimeY = 1
        xMaj = Xaxis.MajorDiv
        xMajDivCount = Xaxis.MajorDivCount
        dMaxX = Xaxis.Maximum
        dMinX = Xaxis.Minimum
        'YMax 1 2 3
        dmaxY = Yaxis1.Maximum
        dminY = Yaxis1.Minimum
        YMax2 = Yaxis2.Maximum
        YMin2 = Yaxis2.Minimum
        YMax3 = Yaxis3.Maximum
        YMin3 = Yaxis3.Minimum

        'Div count 
        Y1 = Yaxis1.MajorDivCount
        Y2 = Yaxis2.MajorDivCount
        Y3 = Yaxis3.MajorDivCount

        '.....new
        NumberPerDivisionA = (dMaxX - dMinX) / Me.majorGridCount
        ' A trace's per-division value is computed only when its b_Active flag is set; otherwise
        ' it stays 0.
        MinBase = 0
        MinBaseMkr = 0
        MinBaseMkr2 = 0
        MinBaseMkr3 = 0
        If b_Active1 = True Then
            MinBaseMkr = (dmaxY - dminY) / Me.majorGridCount
        End If
        If b_Active2 = True Then
            MinBaseMkr2 = (YMax2 - YMin2) / Me.majorGridCount
        End If
        If b_Active3 = True Then
            MinBaseMkr3 = (YMax3 - YMin3) / Me.majorGridCount
        End If

        ' If X is finer than 0.001 per division, the X range is narrowed around its midpoint to
        ' majorGridCount times 0.001; e.g. with 10 divisions and midpoint 2, it becomes 1.995 to
        ' 2.005.
        Middle = 0
        'xMax can only be zom to 1us
        If NumberPerDivisionA < 0.001 Then
            NumberPerDivisionA = 0.001
            Middle = (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2 + Cchart.ViewXY.XAxis.Minimum
            Cchart.ViewXY.XAxis.Maximum = Middle + ((Me.majorGridCount / 2) * 0.001)
            Cchart.ViewXY.XAxis.Minimum = Middle - ((Me.majorGridCount / 2) * 0.001)
        End If
        '
        TempStrUnits = ""
        StrCatA = ""

        ' Only the active trace is clamped and reported; TempStrUnits drives the scale factor,
        ' while StrCatA is the unit name shown in the label.
        Select Case iActiveTrace
            Case 1
                'yMin vField can only be zoomed to .1 default is voltsdiv is 20 mV per div, 5 * 20mV = .1 ; so min fieldperdiv is .001

                If MinBaseMkr < 0.001 Then
                    ' The reported value is raised to the floor, and the axis is re-centred to the
                    ' matching span.
                    MinBaseMkr = 0.001
                    Middle = (Yaxis1.Maximum - Yaxis1.Minimum) / 2 + Yaxis1.Minimum
                    Yaxis1.Maximum = Middle + ((Me.majorGridCount / 2) * 0.001)
                    Yaxis1.Minimum = Middle - ((Me.majorGridCount / 2) * 0.001)
                End If
                MinBase = MinBaseMkr
                TempStrUnits = s_BaseUnitsY1
                StrCatA = s_BaseUnitsYMkr1

            Case 2
                ' 0.001 rounds to saying .0nV
                If MinBaseMkr2 < 0.001 Then
                    MinBaseMkr2 = 0.001
                    Middle = (Yaxis2.Maximum - Yaxis2.Minimum) / 2 + Yaxis2.Minimum
                    Yaxis2.Maximum = Middle + ((Me.majorGridCount / 2) * 0.001)
                    Yaxis2.Minimum = Middle - ((Me.majorGridCount / 2) * 0.001)
                End If
                MinBase = MinBaseMkr2
                TempStrUnits = s_BaseUnitsY2
                StrCatA = s_BaseUnitsYMkr2

            Case 3
                ' Set field per div here; then can use field per div text box
                ' 0.001 rounds to saying .0nV
                If MinBaseMkr3 < 0.001 Then
                    MinBaseMkr3 = 0.001
                    Middle = (Yaxis3.Maximum - Yaxis3.Minimum) / 2 + Yaxis3.Minimum
                    Yaxis3.Maximum = Middle + ((Me.majorGridCount / 2) * 0.001)
                    Yaxis3.Minimum = Middle - ((Me.majorGridCount / 2) * 0.001)
                End If
                MinBase = MinBaseMkr3
                TempStrUnits = s_BaseUnitsY3
                StrCatA = s_BaseUnitsYMkr3

        End Select


        ' ok thhen below only uses modifed to GHz instead of GHz/; we need freq multiplier for hz ghz etc
        sUpperCase = UCase(TempStrUnits)
        ' For MHz units, the value is multiplied by 1,000,000, rounded to a whole number and
        ' divided back, so it keeps six decimals; ScaleFactorTimeY of 0.000001 makes UnitConverter
        ' multiply by 1,000,000.
        If (sUpperCase = "MHZ") Then
            ScaleFactorTimeY = 0.000001
            truncVal = CDbl(Format(MinBase * 1000000, "#0")) / 1000000
            MinBase = truncVal

        ElseIf sUpperCase = "US" Then
            ' UnitConverter divides by this factor, so a value in microseconds becomes seconds
            ' before a prefix is chosen; e.g. 5 gives 0.000005, which is shown with the u prefix.
            ScaleFactorTimeY = 1000000
        ElseIf sUpperCase = "NS" Then
            ScaleFactorTimeY = 1000000000.0#

        Else
            ScaleFactorTimeY = 1
        End If
        ' The X multiplier follows s_TimeUnits the same way. For MHz, the X value is rounded to
        ' three decimals instead of six.
        sUpperCase = UCase(s_TimeUnits)
        If (sUpperCase = "US") Then
            ScaleFactorTimeX = 1000000.0# 'time; for x axis
        ElseIf sUpperCase = "NS" Then
            ScaleFactorTimeX = 1000000000.0# 'time; for x axis
        ElseIf (sUpperCase = "MHZ") Then
            ScaleFactorTimeX = 0.000001
            truncVal = CDbl(Format(NumberPerDivisionA * 1000, "#0")) / 1000
            NumberPerDivisionA = truncVal

        Else
            ScaleFactorTimeX = 1
        End If


        ' JunkStr receives the X label text.
        Call UnitConverter(s_BaseUnits, ScaleFactorTimeX, NumberPerDivisionA, JunkStr)


        ' A dB value below 1 is printed as is with sNumFormat and no prefix; all other units go
        ' through UnitConverter.
        If (StrCatA = "dB") And (MinBase < 1) Then
            StrCat = Format(MinBase, sNumFormat) + " " + StrCatA
        Else
            s_ScaleBaseUnits = StrCatA
            ' MHz is reported in Hz, so UnitConverter can add its own k/M/G-style prefix after
            ' multiplying by 1,000,000.
            If s_ScaleBaseUnits = "MHz" Then s_ScaleBaseUnits = "Hz"   ' force, only dB allowed in 
            Call UnitConverter(s_ScaleBaseUnits, ScaleFactorTimeY, MinBase, StrCat)
        End If

        ' now set text label
        YPerDivA.Text = StrCat
        ' Per-division labels are written before the grid counts are reset to the fixed
        ' majorGridCount.
        XPerDivA.Text = JunkStr
        'now reset grid count
        Yaxis1.MajorDivCount = Me.majorGridCount
        ' All Y axes and the X axis get the same division count, whichever trace is active.
        Yaxis2.MajorDivCount = Me.majorGridCount
        Yaxis3.MajorDivCount = Me.majorGridCount
        Xaxis.MajorDivCount = Me.majorGridCount
        ' Marks the three series' data as changed so they are redrawn at EndUpdate.
        pls1.InvalidateData()
        pls2.InvalidateData()
        pls3.InvalidateData()
        Cchart.EndUpdate()
    End Sub
    ''' <summary>
    ''' Divides d_NumberIn by d_TimeMultFactor, then picks a metric prefix from the magnitude and
    ''' writes "value prefix+unit" into s_ReturnedUnit using sNumFormat. The sign of the value is
    ''' kept in the text, since only the absolute value selects the prefix.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)

        Dim d_NumberOut As Double, d_unitfactor As Double, d_ScaledVariable As Double
        Dim dfemto As Double, dpico As Double, dnano As Double, dmicro As Double
        Dim dbase As Double, dkilo As Double, dmega As Double, dgiga As Double
        Dim StrCat2 As String
        Dim asubT As Double, ishift As Integer
        s_ReturnedUnit = ""
        ' A zero d_TimeMultFactor would make this infinite or NaN; the result then stays empty if
        ' no branch below matches it.
        d_NumberOut = d_NumberIn / d_TimeMultFactor
        d_unitfactor = 0.0#
        d_ScaledVariable = 1000.0#
        dfemto = 0.000000000001
        dpico = 0.000000001
        dnano = 0.000001
        dmicro = 0.001
        dbase = 1.0#
        dkilo = 1000.0#
        dmega = 1000000.0#
        dgiga = 1000000000.0#
        StrCat2 = ""
        asubT = 0.0001
        ' The bucket choice uses the magnitude, so -0.0025 and 0.0025 both get the m prefix.
        asubT = Math.Abs(d_NumberOut)
        If (asubT < 1) Then
            ' dB and dBm below 1 are never prefixed; they are printed with exactly three decimals.
            If (s_BaseUnitVal = "dBm") Or (s_BaseUnitVal = "dB") Then
                d_unitfactor = d_NumberOut
                StrCat2 = Format(d_unitfactor, "#0.000")
                s_ReturnedUnit = StrCat2 & " " & s_BaseUnitVal
            Else
                ' Each bucket scales into the 1 to 999 range. If rounding reaches 1000, the value
                ' is divided once more and given the next prefix up; e.g. 0.9996 becomes 999.6,
                ' rounds to 1000, and is shown as 0.9996 with no prefix.
                Select Case asubT
                    ' Below 1e-9 the value is divided by 1e-12 and shown with p; e.g. 3.5e-10
                    ' gives 350 p. A zero input lands here and is shown as 0 with the p prefix.
                    Case Is < dpico
                        'femto, f 10 ^ -15
                        d_unitfactor = d_NumberOut / dfemto
                        If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "p" & s_BaseUnitVal
                        Else
                            d_unitfactor = d_unitfactor / 1000.0#
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "n" & s_BaseUnitVal
                        End If
                    ' Upper bounds sit 1e-19 below the next bucket's start, so each boundary value
                    ' such as exactly 1e-6 falls into the higher bucket.
                    Case dpico To dnano - 1.0E-7 * dfemto
                        'n, n 10-9 nano
                        d_unitfactor = d_NumberOut / dpico
                        If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "n" & s_BaseUnitVal
                        Else
                            d_unitfactor = d_unitfactor / 1000.0#
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "u" & s_BaseUnitVal
                        End If
                    Case dnano To dmicro - 1.0E-7 * dfemto
                        'u , u 10-6  micro
                        d_unitfactor = d_NumberOut / dnano
                        If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "u" & s_BaseUnitVal
                        Else
                            d_unitfactor = d_unitfactor / 1000.0#
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "m" & s_BaseUnitVal
                        End If

                    ' Covers 0.001 up to just under 1; e.g. 0.0025 is divided by 0.001 and shown
                    ' as 2.5 m.
                    Case dmicro To dbase - 1.0E-7 * dfemto
                        'base   , m 10-3
                        d_unitfactor = d_NumberOut / dmicro
                        If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & "m" & s_BaseUnitVal
                        Else
                            d_unitfactor = d_unitfactor / 1000.0#
                            StrCat2 = Format(d_unitfactor, sNumFormat)
                            s_ReturnedUnit = StrCat2 & " " & s_BaseUnitVal
                        End If

                End Select
            End If
        Else
            ' Magnitudes of 1 and above, dB included, take the same prefix path, using an
            ' upper-case K for thousands.
            Select Case asubT
                ' The giga bucket has no rollover check, so very large values can show G with
                ' numbers of 1000 or more.
                Case Is >= dgiga
                    d_unitfactor = d_NumberOut / dgiga
                    StrCat2 = Format(d_unitfactor, sNumFormat)
                    s_ReturnedUnit = StrCat2 & " " & "G" & s_BaseUnitVal
                ' e.g. 2,500,000 is divided by 1,000,000 and shown as 2.5 M.
                Case Is >= dmega
                    d_unitfactor = d_NumberOut / dmega
                    If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & "M" & s_BaseUnitVal
                    Else
                        d_unitfactor = d_unitfactor / 1000.0#
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & "G" & s_BaseUnitVal
                    End If
                Case Is >= dkilo
                    d_unitfactor = d_NumberOut / dkilo
                    If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & "K" & s_BaseUnitVal
                    Else
                        d_unitfactor = d_unitfactor / 1000.0#
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & "M" & s_BaseUnitVal
                    End If
                ' Values from 1 to just under 1000 carry no prefix; e.g. 1500 falls into the kilo
                ' case above and reads 1.5 K.
                Case Is >= dbase
                    d_unitfactor = d_NumberOut / dbase
                    If Math.Abs(Math.Round(d_unitfactor)) < 1000.0# Then
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & s_BaseUnitVal
                    Else
                        d_unitfactor = d_unitfactor / 1000.0#
                        StrCat2 = Format(d_unitfactor, sNumFormat)
                        s_ReturnedUnit = StrCat2 & " " & "K" & s_BaseUnitVal
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Lets the user type a Y per-division value for the active trace; the axis is then set to ten
    ''' of those divisions centred on its current midpoint.
    ''' </summary>
    Private Sub YPerDivA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles YPerDivA.LinkClicked

        Dim mpd As Double = 1

        ' set YperDivision 

        Dim templabel As String
        Dim ptr As Double, ptr2 As Double, myParameterValue As Double = 0
        ptr = 0
        Dim defaultValue As Double
        Dim inputText As String

        Dim myConstraint As Integer
        Dim myParameterName As String = ""

        ' **************************************************************************************************
        ' set Y per division of ACTIVE trace
        '**************************************************************************************************

        Select Case iActiveTrace
            Case 1
                myParameterName = myYAxisTitle1 + " in " + s_BaseUnitsY1
                ' Current per-division value offered as the default; ptr is the midpoint that
                ' stays fixed.
                myParameterValue = (Yaxis1.Maximum - Yaxis1.Minimum) / (Me.majorGridCount)
                ptr = Yaxis1.Minimum + (Yaxis1.Maximum - Yaxis1.Minimum) / 2

            Case 2
                myParameterName = myYAxisTitle2 + " in " + s_BaseUnitsY2
                myParameterValue = (Yaxis2.Maximum - Yaxis2.Minimum) / (Me.majorGridCount)
                ptr = Yaxis2.Minimum + (Yaxis2.Maximum - Yaxis2.Minimum) / 2

            Case 3
                myParameterName = myYAxisTitle3 + " in " + s_BaseUnitsY3
                myParameterValue = (Yaxis3.Maximum - Yaxis3.Minimum) / (Me.majorGridCount)
                ptr = Yaxis3.Minimum + (Yaxis3.Maximum - Yaxis3.Minimum) / 2

        End Select

        ' now call input box to enter new value then set

        Try
            ' Prefilled with three decimals, so a very small current value shows as 0.000.
            inputText = Format(myParameterValue, "#0.000")
            ' Cancel returns an empty string and non-numeric text fails to convert; either throws
            ' into the Catch, so nothing is changed.
            myParameterValue = CDbl(InputBox(myParameterName, "Set Y Axis per Division", inputText))
            myParameterValue /= mpd
            ' An entry of 0 is replaced by 0.1 so the axis keeps a non-zero span.
            If myParameterValue = 0 Then
                myParameterValue = 0.1
            End If

            Select Case iActiveTrace
                Case 1
                    Cchart.BeginUpdate()
                    ' e.g. midpoint 0 and an entry of 0.5 give Maximum 2.5 and Minimum -2.5.
                    Yaxis1.Maximum = ptr + 5 * myParameterValue
                    Yaxis1.Minimum = ptr - 5 * myParameterValue
                    Cchart.EndUpdate()
                Case 2
                    Cchart.BeginUpdate()
                    Yaxis2.Maximum = ptr + 5 * myParameterValue
                    Yaxis2.Minimum = ptr - 5 * myParameterValue
                    Cchart.EndUpdate()
                Case 3
                    Cchart.BeginUpdate()
                    Yaxis3.Maximum = ptr + 5 * myParameterValue
                    Yaxis3.Minimum = ptr - 5 * myParameterValue
                    Cchart.EndUpdate()
            End Select

            ' Errors raised by the readout refresh are also swallowed by the Catch, leaving the
            ' axis change already applied.
            Call ReadDisplayScalePerDivision()
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
