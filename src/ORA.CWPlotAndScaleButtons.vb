' Plots the CW measurement traces on the chart and provides the zoom and scroll actions that
' change its axes. PlotDataCW loads either the differential trace or the shown RF channel traces.
' It also records the X data range and a mean ± 2σ band in form fields, and on a first run with
' usable Y data it sets both axes from the data. First-run scaling and zooming build axis limits
' as majorGridCount divisions around a midpoint, with the division size taken from NextRoundScale
' or PrevRoundScale, which move a step along a ladder of round numbers through FindRoundValueUp
' and FindRoundValueDn. The zoom and scroll routines read the chart's current limits and MajorDiv
' and write new ones back, and each of them, like first-run scaling, ends with a call to
' ReadDisplayScalePerDivision.
Imports CenterSpace

Partial Public Class ORA
    Inherits System.Windows.Forms.Form

#Region "CW Measurement Mode"
    ''' <summary>
    ''' Each call does one plot pass: it resets the progress bar, loads series data only when
    ''' dataValid is True, then derives the X range from the shown channels whether or not the data
    ''' was valid. Any exception anywhere in the pass is caught and reported through DisplayError
    ''' with a "Data Plot Error CW:" prefix, so a failure part-way leaves whatever chart updates
    ''' came before it.
    ''' </summary>
    Sub PlotDataCW()
        'Enables plotting of either the Diff data or the four seperate traces
        Dim Start2 As Double
        Dim Stop2 As Double
        Dim YUp2 As Double
        Dim YDn2 As Double
        Dim XUp2 As Double
        Dim XDn2 As Double
        Dim MidNum2 As Double
        Dim Delt2 As Double
        Dim XPredig2 As Double
        Dim YNextDig2 As Double
        Dim YMax As Double
        Dim YMin As Double
        Dim XMin As Double
        Dim XMax As Double

        Try
            CWProgress.Value = 0

            ' Starting values only. Each shown channel overwrites them rather than widening them,
            ' so with several channels the highest-numbered shown one sets the Y range. If no
            ' channel computes them they stay as set here, and first-run scaling then waits for a
            ' later call.
            YMax = -100
            YMin = 100000000
            bFreqDataValid = False

            XMin = 0
            XMax = 0
            Start2 = 0
            Stop2 = 0

            'Calculate Minimum and Maximum X axis scale Values
            If dataValid = True Then
                ' The band limits start as an inverted pair, minimum far above maximum, and each
                ' channel that computes a band replaces both with mean ± 2 standard deviations of
                ' its Y data. If no channel does, the inverted pair remains. Example: mean 10e9
                ' and standard deviation 1000 give 9.999998e9 to 10.000002e9. When dataValid is
                ' False these fields keep the previous pass's values.
                FTYMinValue = 100000000000
                FTYMaxValue = 0.0001
                'Set Differential channel waveform here for display
                If IMain.bDifferentialMode Then
                    ' The differential series is only switched on here when it is hidden, and in
                    ' this mode the per-channel series are neither loaded nor hidden.
                    If lsdiff.Visible = False Then
                        chart.BeginUpdate()
                        lsdiff.Visible = True
                        chart.EndUpdate()
                    End If

                    ' Outside FrequencyVersusTime the differential series is shown but gets no new
                    ' data, and no Y range or band is computed, so first-run scaling cannot happen
                    ' on such a pass.
                    If Measurement = Measurements.FrequencyVersusTime Then
                        chart.BeginUpdate()
                        lsdiff.SetValues(IMain.dDiffABDataX, IMain.dDiffABDataY)
                        chart.EndUpdate()
                        ' Minimum and maximum give the exact data extent used for first-run
                        ' scaling, while the mean ± 2σ band is a separate statistic kept only in
                        ' the FT fields.
                        YMin = NMath.Stats.StatsFunctions.MinValue(IMain.dDiffABDataY)
                        YMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dDiffABDataY)
                        FTYMaxValue = NMath.Stats.StatsFunctions.Mean(IMain.dDiffABDataY) + (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dDiffABDataY))
                        FTYMinValue = NMath.Stats.StatsFunctions.Mean(IMain.dDiffABDataY) - (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dDiffABDataY))
                    End If
                Else
                    ' Channel 1's series is loaded whatever the measurement, while channels 2 to 4
                    ' load only under FrequencyVersusTime; for every channel the Y range and band
                    ' are computed only under FrequencyVersusTime.
                    If ShowRF1 Then
                        chart.BeginUpdate()
                        ls1.SetValues(IMain.dFrequencyVsTimeData1X, IMain.dFrequencyVsTimeData1Y)
                        chart.EndUpdate()
                        If Measurement = Measurements.FrequencyVersusTime Then
                            YMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData1Y)
                            YMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData1Y)
                            FTYMaxValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData1Y) + (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData1Y))
                            FTYMinValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData1Y) - (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData1Y))
                        End If
                    Else
                        ' A channel that is not shown is only hidden; its series gets no new
                        ' values on this pass.
                        chart.BeginUpdate()
                        ls1.Visible = False
                        chart.EndUpdate()
                    End If
                    If ShowRF2 Then
                        If Measurement = Measurements.FrequencyVersusTime Then
                            chart.BeginUpdate()
                            ls2.SetValues(IMain.dFrequencyVsTimeData2X, IMain.dFrequencyVsTimeData2Y)
                            chart.EndUpdate()
                            YMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData2Y)
                            YMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData2Y)
                            FTYMaxValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData2Y) + (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData2Y))
                            FTYMinValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData2Y) - (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData2Y))
                        End If
                    Else
                        chart.BeginUpdate()
                        ls2.Visible = False
                        chart.EndUpdate()
                    End If
                    If ShowRF3 Then
                        If Measurement = Measurements.FrequencyVersusTime Then
                            chart.BeginUpdate()
                            ls3.SetValues(IMain.dFrequencyVsTimeData3X, IMain.dFrequencyVsTimeData3Y)
                            chart.EndUpdate()
                            YMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData3Y)
                            YMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData3Y)
                            FTYMaxValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData3Y) + (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData3Y))
                            FTYMinValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData3Y) - (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData3Y))
                        End If
                    Else
                        chart.BeginUpdate()
                        ls3.Visible = False
                        chart.EndUpdate()
                    End If
                    If ShowRF4 Then
                        If Measurement = Measurements.FrequencyVersusTime Then
                            chart.BeginUpdate()
                            ls4.SetValues(IMain.dFrequencyVsTimeData4X, IMain.dFrequencyVsTimeData4Y)
                            chart.EndUpdate()
                            YMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData4Y)
                            YMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData4Y)
                            FTYMaxValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData4Y) + (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData4Y))
                            FTYMinValue = NMath.Stats.StatsFunctions.Mean(IMain.dFrequencyVsTimeData4Y) - (2 * NMath.Stats.StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData4Y))
                        End If
                    Else
                        chart.BeginUpdate()
                        ls4.Visible = False
                        chart.EndUpdate()
                    End If
                End If
            End If

            ' In differential mode the X range comes from the RF channel selected by
            ' iDT1AssignRFChannel, not from dDiffABDataX, and any value other than 1 to 4 leaves
            ' XMin and XMax at 0. This block runs even when dataValid is False.
            If IMain.bDifferentialMode Then
                Select Case IMain.iDT1AssignRFChannel
                    Case 1
                        XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData1X)
                        XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData1X)
                    Case 2
                        XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData2X)
                        XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData2X)
                    Case 3
                        XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData3X)
                        XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData3X)
                    Case 4
                        XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData4X)
                        XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData4X)
                End Select
            Else
                ' Each shown channel overwrites the one before, so the highest-numbered shown
                ' channel sets the X range; with none shown it stays 0 to 0.
                If ShowRF1 Then
                    XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData1X)
                    XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData1X)
                End If
                If ShowRF2 Then
                    XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData2X)
                    XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData2X)
                End If
                If ShowRF3 Then
                    XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData3X)
                    XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData3X)
                End If
                If ShowRF4 Then
                    XMin = NMath.Stats.StatsFunctions.MinValue(IMain.dFrequencyVsTimeData4X)
                    XMax = NMath.Stats.StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData4X)
                End If
            End If

            ' Stored on every pass, including the 0 to 0 range left when no channel supplied X
            ' data.
            XMaxValue = XMax
            XMinValue = XMin

            'Rescale X and Y axes
            'XY axis for CW Power

            If FirstRun AndAlso YMax >= YMin Then
                ' Reached only when a Y range was computed, and YMax equal to YMin is allowed. A
                ' zero span gives a zero step, which NextRoundScale turns into 1e-12, so flat data
                ' at 2 gets a Y axis of 2 ± 5e-12 with majorGridCount 10. The same holds for X
                ' when XMin equals XMax.
                chart.BeginUpdate()

                XUp2 = 0
                XDn2 = 0
                ' The step is the data span over majorGridCount, rounded up, and the axis is
                ' centred on the data midpoint, so the data always fits. Example with
                ' majorGridCount 10: X from 0 to 0.0095 gives a 0.00095 step, rounded to 0.001,
                ' and limits -0.00025 to 0.00975.
                MidNum2 = XMin + ((XMax - XMin) / 2)
                Delt2 = (XMax - XMin) / majorGridCount
                XPredig2 = 0
                NextRoundScale(Delt2, XPredig2)
                ' VB's / is floating-point division, so an odd majorGridCount still splits the
                ' span evenly, for example 4.5 steps on each side of the midpoint for 9.
                XDn2 = MidNum2 - (XPredig2 * (majorGridCount / 2))
                XUp2 = MidNum2 + (XPredig2 * (majorGridCount / 2))
                chart.ViewXY.XAxis.Maximum = XUp2
                chart.ViewXY.XAxis.Minimum = XDn2
                chart.ViewXY.XAxis.MajorDivCount = majorGridCount
                ' This works out to XPredig2, the rounded step, because the limits were built as
                ' exactly majorGridCount of those steps.
                chart.ViewXY.XAxis.MajorDiv = (XUp2 - XDn2) / majorGridCount

                YUp2 = 0
                YDn2 = 0
                ' As for the X axis, the Y span is divided by majorGridCount before rounding up,
                ' so the data always fits. Example: 9.999e9 to 10.001e9 is a 2e6 span; with
                ' majorGridCount 10 that is 2e5 per division, rounded to 4e5, and the axis runs
                ' 9.998e9 to 10.002e9.
                MidNum2 = YMin + ((YMax - YMin) / 2)
                Delt2 = (YMax - YMin) / majorGridCount
                YNextDig2 = 0
                NextRoundScale(Delt2, YNextDig2)
                YDn2 = MidNum2 - (YNextDig2 * (majorGridCount / 2))
                YUp2 = MidNum2 + (YNextDig2 * (majorGridCount / 2))
                chart.ViewXY.YAxes(0).SetRange(YDn2, YUp2)
                chart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
                chart.ViewXY.YAxes(0).MajorDiv = (YUp2 - YDn2) / majorGridCount

                chart.EndUpdate()
                'save values
                ReadDisplayScalePerDivision()
                ' Cleared only after scaling has run, so later passes leave the axes to the zoom
                ' and scroll routines; a pass with no computed Y range leaves it set for the next
                ' call.
                FirstRun = False
            End If

        Catch ex As Exception
            DisplayError("Data Plot Error CW:" & ex.Message)
        End Try

    End Sub
#End Region
    Sub ClearDisplayTraces()

    End Sub

#Region "Scaling Scale Buttons"
    ''' <summary>
    ''' Returns in ScaleOut a round step no smaller than ScaleIn. It picks the SI band where ScaleIn
    ''' divided by the unit lies between 1 and 1000, rounds that quotient to an Integer, moves it up
    ''' one rung with FindRoundValueUp, and multiplies by the unit again. Example: 0.00045 is 450
    ''' micro, which becomes 500 micro, 0.0005.
    ''' </summary>
    Sub NextRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Const pico As Double = 0.000000000001
        Const nano As Double = 0.000000001
        Const micro As Double = 0.000001
        Const milli As Double = 0.001
        Const whole As Double = 1
        Const kilo As Double = 1000
        Const mega As Double = 1000000
        Const giga As Double = 1000000000
        Const tera As Double = 1000000000000
        Const peta As Double = 1000000000000000
        Const exa As Double = 1000000000000000000
        ' Assigning a Double to this Integer rounds to the nearest whole number, with halves going
        ' to the even neighbour, so 4.5 becomes 4 and 5.5 becomes 6.
        Dim ScaleInt As Integer
        Dim ScaleNum As Integer
        Dim Temp As Double
        'find round value from realtime scale value
        Temp = ScaleIn / giga
        ' Steps above 1e9 pass through unchanged, so widening the axis stops growing the division
        ' once it exceeds 1e9.
        If Temp > 1 Then         'Greater than g
            ScaleOut = ScaleIn
        ElseIf ScaleIn < 1 Then         'Less than one
            ' This first band has no lower bound, so zero, negative and sub-pico steps all land
            ' here. A quotient below 0.5 rounds to 0, which FindRoundValueUp maps to 1, giving
            ' 1e-12.
            If ScaleIn / pico < 1000 Then      'em12
                ScaleInt = ScaleIn / pico
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * pico
            ElseIf ScaleIn / nano >= 1 And ScaleIn / nano < 1000 Then      'em9
                ScaleInt = ScaleIn / nano
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * nano
            ElseIf ScaleIn / micro >= 1 And ScaleIn / micro < 1000 Then      'em6
                ScaleInt = ScaleIn / micro
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * micro
            ElseIf ScaleIn / milli >= 1 And ScaleIn / milli < 1000 Then      'em3
                ScaleInt = ScaleIn / milli
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * milli
            Else
                ScaleOut = ScaleIn
            End If
        Else        'ScaleIn >= 1
            If ScaleIn / whole >= 1 And ScaleIn / whole < 1000 Then         'e0
                ScaleInt = ScaleIn / whole
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * whole
            ElseIf ScaleIn / kilo >= 1 And ScaleIn / kilo < 1000 Then     'ep3
                ScaleInt = ScaleIn / kilo
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * kilo
            ElseIf ScaleIn / mega >= 1 And ScaleIn / mega < 1000 Then      'ep6
                ScaleInt = ScaleIn / mega
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * mega
            ElseIf ScaleIn / giga >= 1 And ScaleIn / giga < 1000 Then      'ep9
                ScaleInt = ScaleIn / giga
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * giga
            ElseIf ScaleIn / tera >= 1 And ScaleIn / tera < 1000 Then      'ep12
                ScaleInt = ScaleIn / tera
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * tera
            ElseIf ScaleIn / peta >= 1 And ScaleIn / peta < 1000 Then      'ep15
                ScaleInt = ScaleIn / peta
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * peta
            ElseIf ScaleIn / exa >= 1 And ScaleIn / exa < 1000 Then      'ep18
                ScaleInt = ScaleIn / exa
                Call FindRoundValueUp(ScaleInt, ScaleNum)
                ScaleOut = ScaleNum * exa
            Else
                ScaleOut = ScaleIn
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like NextRoundScale but steps down one rung with FindRoundValueDn, and it also
    ''' multiplies in the DivideFact that call returns, so a quotient of 1 halves instead of staying
    ''' put. Example: 0.001 becomes 0.0005, and 2e5 is 200 kilo, which becomes 100 kilo. Steps above
    ''' 1e9 are rounded down too rather than passed through, while values below 1e-12, zero or
    ''' negative are returned unchanged.
    ''' </summary>
    Sub PrevRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Const pico As Double = 0.000000000001
        Const nano As Double = 0.000000001
        Const micro As Double = 0.000001
        Const milli As Double = 0.001
        Const whole As Double = 1
        Const kilo As Double = 1000
        Const mega As Double = 1000000
        Const giga As Double = 1000000000
        Const tera As Double = 1000000000000
        Const peta As Double = 1000000000000000
        Const exa As Double = 1000000000000000000
        Dim DivideFact As Double
        Dim ScaleInt As Integer
        Dim ScaleNum As Integer
        Dim Temp As Double

        ' Starts at 1 so that branches not calling FindRoundValueDn cannot apply a stale factor.
        DivideFact = 1

        'find round value from realtime scale value
        If ScaleIn < 1 Then         'Less than one
            Temp = (ScaleIn / pico)
            If Temp < 1 Then      'em12
                ScaleOut = ScaleIn
            ElseIf ScaleIn / pico >= 1 And ScaleIn / pico < 1000 Then      'em12
                ScaleInt = ScaleIn / pico
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * pico * DivideFact
            ElseIf ScaleIn / nano >= 1 And ScaleIn / nano < 1000 Then      'em9
                ScaleInt = ScaleIn / nano
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * nano * DivideFact
            ElseIf ScaleIn / micro >= 1 And ScaleIn / micro < 1000 Then      'em6
                ScaleInt = ScaleIn / micro
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * micro * DivideFact
            ElseIf ScaleIn / milli >= 1 And ScaleIn / milli < 1000 Then      'em3
                ScaleInt = ScaleIn / milli
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * milli * DivideFact
            Else
                ScaleOut = ScaleIn
            End If
        Else        'ScaleIn >= 1
            If ScaleIn / whole >= 1 And ScaleIn / whole < 1000 Then         'e0
                ScaleInt = ScaleIn / whole
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * whole * DivideFact
            ElseIf ScaleIn / kilo >= 1 And ScaleIn / kilo < 1000 Then     'ep3
                ScaleInt = ScaleIn / kilo
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * kilo * DivideFact
            ElseIf ScaleIn / mega >= 1 And ScaleIn / mega < 1000 Then      'ep6
                ScaleInt = ScaleIn / mega
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * mega * DivideFact
            ElseIf ScaleIn / giga >= 1 And ScaleIn / giga < 1000 Then      'ep9
                ScaleInt = ScaleIn / giga
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * giga * DivideFact
            ElseIf ScaleIn / tera >= 1 And ScaleIn / tera < 1000 Then      'ep12
                ScaleInt = ScaleIn / tera
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * tera * DivideFact
            ElseIf ScaleIn / peta >= 1 And ScaleIn / peta < 1000 Then      'ep15
                ScaleInt = ScaleIn / peta
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * peta * DivideFact
            ElseIf ScaleIn / exa > 1 And ScaleIn / exa < 1000 Then      'ep18
                ScaleInt = ScaleIn / exa
                Call FindRoundValueDn(ScaleInt, DivideFact, ScaleNum)
                ScaleOut = ScaleNum * exa * DivideFact
            Else
                ScaleOut = ScaleIn
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps an integer to the next rung of the ladder 1, 2, 5, 10, 20, 50, 100, 200, 400, 500,
    ''' 1000, 2000, 4000, 8000. The result is strictly above the input for any input below 8000.
    ''' Select Case takes the first matching Case, so 2 falls in 2 To 4 and becomes 5, and only 1
    ''' reaches 1 To 2. Anything below 1, including 0 and negatives, becomes 1.
    ''' </summary>
    Sub FindRoundValueUp(ByVal Scale As Integer, ByRef NumOut As Integer)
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
    ''' Maps an integer to the rung below it on the ladder 1, 2, 5, 10, 20, 50, 100, 200, 400, 500,
    ''' 1000, 2000, 4000. For example, 6 to 10 give 5, 401 to 500 give 400, and 2 gives 1. At 1 or
    ''' below there is no lower rung, so it returns 1 with DivideFact 0.5, which callers multiply in
    ''' to get half a unit.
    ''' </summary>
    Sub FindRoundValueDn(ByVal Scale As Integer, ByRef DivideFact As Double, ByRef NumOut As Integer)
        ' Reset on every call so that a 0.5 from an earlier call cannot carry over through the
        ' ByRef argument.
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


    ''' <summary>
    ''' Widens the Y axis by one rung while keeping its centre: the current MajorDiv goes through
    ''' NextRoundScale, and the axis is rebuilt as majorGridCount of the new divisions around the
    ''' old midpoint. Example with majorGridCount 10: an axis of 9.998e9 to 10.002e9 with MajorDiv
    ''' 4e5 becomes MajorDiv 5e5 and 9.9975e9 to 10.0025e9. The step comes from MajorDiv, not from
    ''' the limits.
    ''' </summary>
    Sub ScaleZoomVoltRndUpY()
        Dim YUp As Double
        Dim YDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double

        YUp = chart.ViewXY.YAxes(0).Maximum
        YDn = chart.ViewXY.YAxes(0).Minimum
        YMidNum = 0
        YDelt = 0
        YMidNum = YDn + ((YUp - YDn) / 2)
        YDelt = chart.ViewXY.YAxes(0).MajorDiv
        YPredig = 0
        Call NextRoundScale(YDelt, YPredig)
        YDn = YMidNum - (YPredig * (majorGridCount / 2))
        YUp = YMidNum + (YPredig * (majorGridCount / 2))

        chart.BeginUpdate()
        chart.ViewXY.YAxes(0).Maximum = YUp
        chart.ViewXY.YAxes(0).Minimum = YDn
        ' MajorDiv is set straight to the new step, and the limits above already span
        ' majorGridCount of them.
        chart.ViewXY.YAxes(0).MajorDiv = YPredig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' Does the same centre-keeping rebuild as ScaleZoomVoltRndUpY, but takes the step from
    ''' PrevRoundScale, so the axis narrows by one rung. Example with majorGridCount 10: MajorDiv
    ''' 4e5 around 10e9 becomes 2e5, giving 9.999e9 to 10.001e9, and a 1e-3 division halves to 5e-4.
    ''' </summary>
    Sub ScaleZoomVoltRndDnY()
        Dim YUp As Double
        Dim YDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double

        YUp = chart.ViewXY.YAxes(0).Maximum
        YDn = chart.ViewXY.YAxes(0).Minimum
        YMidNum = 0
        YDelt = 0
        YMidNum = YDn + ((YUp - YDn) / 2)
        YDelt = chart.ViewXY.YAxes(0).MajorDiv
        YPredig = 0
        Call PrevRoundScale(YDelt, YPredig)
        YDn = YMidNum - (YPredig * (majorGridCount / 2))
        YUp = YMidNum + (YPredig * (majorGridCount / 2))

        chart.BeginUpdate()
        chart.ViewXY.YAxes(0).Maximum = YUp
        chart.ViewXY.YAxes(0).Minimum = YDn
        chart.ViewXY.YAxes(0).MajorDiv = YPredig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub
#End Region

#Region "Scrolling Scale Buttons"

    ''' <summary>
    ''' Pans the X axis right by one MajorDiv, moving both limits by the same amount so the span and
    ''' division size stay as they were. Example: 0 to 10 with MajorDiv 1 becomes 1 to 11.
    ''' </summary>
    Private Sub ScrollXUp()    'X Positive

        Dim XUp As Double
        Dim XDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double
        Dim YNextDig As Double

        YDelt = chart.ViewXY.XAxis.MajorDiv
        YMidNum = 0
        XDn = chart.ViewXY.XAxis.Minimum
        XUp = chart.ViewXY.XAxis.Maximum
        YPredig = 0
        YNextDig = 0
        YPredig = XUp + YDelt
        YNextDig = XDn + YDelt
        chart.BeginUpdate()
        chart.ViewXY.XAxis.Maximum = YPredig
        chart.ViewXY.XAxis.Minimum = YNextDig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub

    ''' <summary>
    ''' Pans the X axis left by one MajorDiv with the span unchanged; 0 to 10 with MajorDiv 1
    ''' becomes -1 to 9.
    ''' </summary>
    Private Sub ScrollXDn()    'X Negative

        Dim XUp As Double
        Dim XDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double
        Dim YNextDig As Double

        YDelt = chart.ViewXY.XAxis.MajorDiv
        YMidNum = 0
        XDn = chart.ViewXY.XAxis.Minimum
        XUp = chart.ViewXY.XAxis.Maximum
        YPredig = 0
        YNextDig = 0
        YPredig = XUp - YDelt
        YNextDig = XDn - YDelt
        chart.BeginUpdate()
        chart.ViewXY.XAxis.Maximum = YPredig
        chart.ViewXY.XAxis.Minimum = YNextDig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub

    ''' <summary>
    ''' Pans the Y axis up by one MajorDiv with the span unchanged; 9.998e9 to 10.002e9 with
    ''' MajorDiv 4e5 becomes 9.9984e9 to 10.0024e9.
    ''' </summary>
    Private Sub ScrollYUp()    'Y Positive

        Dim YUp As Double
        Dim YDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double
        Dim YNextDig As Double

        YDelt = chart.ViewXY.YAxes(0).MajorDiv
        YMidNum = 0
        YDn = chart.ViewXY.YAxes(0).Minimum
        YUp = chart.ViewXY.YAxes(0).Maximum
        YPredig = 0
        YNextDig = 0
        YPredig = YUp + YDelt
        YNextDig = YDn + YDelt
        chart.BeginUpdate()
        chart.ViewXY.YAxes(0).Maximum = YPredig
        chart.ViewXY.YAxes(0).Minimum = YNextDig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub

    ''' <summary>
    ''' Pans the Y axis down by one MajorDiv, the mirror of ScrollYUp, and repeated calls keep
    ''' moving the view with no bound set in this code.
    ''' </summary>
    Private Sub ScrollYDn()    'Y Negative

        Dim YUp As Double
        Dim YDn As Double
        Dim YMidNum As Double
        Dim YDelt As Double
        Dim YPredig As Double
        Dim YNextDig As Double

        YDelt = chart.ViewXY.YAxes(0).MajorDiv
        YMidNum = 0
        YDn = chart.ViewXY.YAxes(0).Minimum
        YUp = chart.ViewXY.YAxes(0).Maximum
        YPredig = 0
        YNextDig = 0
        YPredig = YUp - YDelt
        YNextDig = YDn - YDelt
        chart.BeginUpdate()
        chart.ViewXY.YAxes(0).Maximum = YPredig
        chart.ViewXY.YAxes(0).Minimum = YNextDig
        chart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub

#End Region

End Class
