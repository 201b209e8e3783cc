' Draws frequency- or phase-versus-time traces, and their differential counterparts, onto a
' LightningChart XY chart using sample arrays held on IMain. The Measurement mode and the channel
' buttons decide which raw and averaged line series are filled, and every series change sits
' inside a chart.BeginUpdate/EndUpdate pair. Both methods reset the shared Y-limit fields (FTY*,
' PTY*) and show the pulse's average frequency with a unit picked by magnitude. Axes are rescaled
' only while FirstRun is True: the data span is cut into majorGridCount divisions, each width is
' passed through NextRoundScale, and the result is centred on the data midpoint. After rescaling,
' ReadDisplayScalePerDivision is called and FirstRun is cleared, so later calls refresh only the
' traces. Exceptions go to DisplayError instead of propagating.
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Matrix
Imports CenterSpace.NMath.Analysis
Imports OSC = AgtSdf5xLib
Imports Arction.LightningChartUltimate.SeriesXY
Imports CenterSpace.NMath.Stats

Partial Public Class ORA
    Inherits System.Windows.Forms.Form

#Region " Declarations"

#End Region

#Region " Initializing & Configuring Data Plots"
    ''' <summary>
    ''' Handles channel 1 and then channel 2 with the same steps. When both buttons are checked,
    ''' channel 2's MinValue and MaxValue overwrite channel 1's, so the first-run Y scaling follows
    ''' channel 2's data.
    ''' </summary>
    Public Sub PlotFreqVsTime()
        Dim MaxValue As Double
        Dim MinValue As Double

        Dim dataMaxX As Double
        Dim dataMinX As Double

        'Current Values
        Dim minX As Double
        Dim maxX As Double

        Dim minY As Double
        Dim maxY As Double
        Dim rangeY As Double
        Dim roundedRangeY As Double
        Dim adjMinY As Double
        Dim adjMaxY As Double
        Dim maxY2 As Double

        'New Values
        Dim minX2 As Double
        Dim maxX2 As Double
        Dim rangeX As Double
        Dim roundedRangeX As Double
        Dim adjMinX As Double
        Dim adjMaxX As Double
        Dim FreqAvg As Double
        Try

            ' These seeds are kept only when no channel data is read below, and the first-run
            ' scaling then waits for a later call.
            MinValue = 100000000.0R
            MaxValue = -100.0R
            bFreqDataValid = False

            dataMinX = 0.0R
            dataMaxX = 0.0R
            dataMinX = 0.0R
            dataMaxX = 0.0R

            If dataValid = True Then


                ' These are reset on every call. Whichever of the frequency (FTY) or phase (PTY)
                ' pair the current mode does not fill below keeps these inverted seeds, with the
                ' minimum far above the maximum.
                FTYMinValue = 100000000000.0R
                FTYMaxValue = 0.0001R

                PTYMinValue = 100000000000.0R
                PTYMaxValue = 0.00001R

                ' The lsdt1/lsdt2 series are hidden on every plot pass, whatever the channel
                ' selection.
                chart.BeginUpdate()
                lsdt1.Visible = False
                lsdt2.Visible = False
                chart.EndUpdate()

                ' Dividing by 1e6 gives the value in MHz if the source is in Hz. For example,
                ' 2.5e9 gives 2500, which is above 1000, so "GHz" is used with 2.5. A value of 5e5
                ' gives 0.5, which is below 1, so "KHz" is used with 500. Exactly 1000 stays in
                ' MHz.
                FreqAvg = IMain.dAverageFrequencyOfPulse / 1000000.0R


                If FreqAvg > 1000 Then
                    UnitConverter("GHz", 1, FreqAvg / 1000, strUnit)
                    PAvFreqResult.Text = strUnit
                ElseIf FreqAvg < 1 Then
                    UnitConverter("KHz", 1, FreqAvg * 1000, strUnit)
                    PAvFreqResult.Text = strUnit
                Else
                    UnitConverter("MHz", 1, FreqAvg, strUnit)
                    PAvFreqResult.Text = strUnit
                End If

                ' With channel 1 unchecked, its raw and averaged series are hidden and its data is
                ' not read, so MinValue and MaxValue keep their seeds unless channel 2 sets them.
                If CH1FreqPhaseBtn.Checked = True Then
                    'put up averaged trace if toggle enables it
                    If IMain.bAveragingEnable = True Then
                        chart.BeginUpdate()
                        lsavg1.Visible = True
                        chart.EndUpdate()
                        If Measurement = Measurements.FrequencyVersusTime Then
                            chart.BeginUpdate()
                            ' The averaged trace shares the raw trace's X array, so both must have
                            ' the same length as the averaged Y array.
                            lsavg1.SetValues(IMain.dFrequencyVsTimeData1X, IMain.dFrequencyVsTimeData1YAvg)
                            chart.EndUpdate()
                        End If

                        If Measurement = Measurements.PhaseVersusTime Then
                            chart.BeginUpdate()
                            lsavg1.SetValues(IMain.dPhaseVsTimeData1X, IMain.dPhaseVsTimeData1YAvg)
                            chart.EndUpdate()
                        End If

                        Me.FTavgDisplay.Text = IMain.iCurrentAverageCount
                    Else
                        chart.BeginUpdate()
                        lsavg1.Visible = False
                        chart.EndUpdate()
                    End If

                    If Measurement = Measurements.FrequencyVersusTime Then
                        chart.BeginUpdate()
                        ' Visibility is restored on both the frequency and phase paths.
                        If ls1.Visible = False Then
                            ls1.Visible = True
                        End If
                        ls1.SetValues(IMain.dFrequencyVsTimeData1X, IMain.dFrequencyVsTimeData1Y)
                        chart.EndUpdate()
                        ' The raw extremes drive the first-run Y axis. The mean ± 2σ limits below
                        ' are stored separately and do not affect the axis here.
                        MinValue = StatsFunctions.MinValue(IMain.dFrequencyVsTimeData1Y)
                        MaxValue = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData1Y)
                        'this is sort of a hack since I don't know which sample is breaching 100 GHz
                        FTYMaxValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeData1Y) + 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData1Y)
                        ' Example: a mean of 5.000e9 and a standard deviation of 1e6 give
                        ' FTYMaxValue 5.002e9 and FTYMinValue 4.998e9. A single far outlier widens
                        ' the standard deviation but cannot set the limit by itself.
                        FTYMinValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeData1Y) - 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData1Y)

                    End If

                    If Measurement = Measurements.PhaseVersusTime Then
                        chart.BeginUpdate()
                        If ls1.Visible = False Then
                            ls1.Visible = True
                        End If
                        ls1.SetValues(IMain.dPhaseVsTimeData1X, IMain.dPhaseVsTimeData1Y)
                        chart.EndUpdate()
                        MinValue = StatsFunctions.MinValue(IMain.dPhaseVsTimeData1Y)
                        MaxValue = StatsFunctions.MaxValue(IMain.dPhaseVsTimeData1Y)
                        ' For phase, the stored limits are the raw extremes rather than a ± 2σ
                        ' band.
                        PTYMaxValue = (MaxValue)
                        PTYMinValue = (MinValue)
                    End If

                Else
                    chart.BeginUpdate()
                    ls1.Visible = False
                    lsavg1.Visible = False
                    chart.EndUpdate()
                End If

                ' Channel 2 mirrors channel 1 but uses ls2/lsavg2 and the channel-2 arrays, with
                ' their names as they stand.
                If CH2FreqPhaseBtn.Checked = True Then
                    'put up averaged trace if toggle enables it
                    If IMain.bAveragingEnable = True Then
                        chart.BeginUpdate()
                        lsavg2.Visible = True
                        chart.EndUpdate()
                        If Measurement = Measurements.FrequencyVersusTime Then
                            chart.BeginUpdate()
                            lsavg2.SetValues(IMain.dFrequencyVsTimeData2X, IMain.dFrequencyVsTimeData2YAvg)
                            chart.EndUpdate()
                        End If

                        If Measurement = Measurements.PhaseVersusTime Then
                            chart.BeginUpdate()
                            lsavg2.SetValues(IMain.dPhaseVsTimeData2X, IMain.dPhaveVsTimeData2YAvg)
                            chart.EndUpdate()
                        End If

                        ' Both channels write the same average-count display, so the value shown
                        ' is the last one written.
                        Me.FTavgDisplay.Text = IMain.iCurrentAverageCount
                    Else
                        chart.BeginUpdate()
                        lsavg2.Visible = False
                        chart.EndUpdate()
                    End If

                    If Measurement = Measurements.FrequencyVersusTime Then
                        chart.BeginUpdate()
                        If ls2.Visible = False Then
                            ls2.Visible = True
                        End If
                        ls2.SetValues(IMain.dFrequencyVsTimeData2X, IMain.dFrequencyVsTimeData2Y)
                        chart.EndUpdate()
                        MinValue = StatsFunctions.MinValue(IMain.dFrequencyVsTimeData2Y)
                        MaxValue = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData2Y)
                        FTYMaxValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeData2Y) + 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData2Y)
                        FTYMinValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeData2Y) - 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeData2Y)

                    End If

                    If Measurement = Measurements.PhaseVersusTime Then
                        chart.BeginUpdate()
                        If ls2.Visible = False Then
                            ls2.Visible = True
                        End If
                        ls2.SetValues(IMain.dPhaseVsTimeData2X, IMain.dPhaveVsTimeData2Y)
                        chart.EndUpdate()
                        MinValue = StatsFunctions.MinValue(IMain.dPhaveVsTimeData2Y)
                        MaxValue = StatsFunctions.MaxValue(IMain.dPhaveVsTimeData2Y)
                        PTYMaxValue = (MaxValue)
                        PTYMinValue = (MinValue)
                    End If

                Else
                    chart.BeginUpdate()
                    ls2.Visible = False
                    lsavg2.Visible = False
                    chart.EndUpdate()
                End If
            End If

            ' This check runs after the series are updated, so traces are still drawn. With, for
            ' example, four channel arrays of one element each (total 4), the method leaves before
            ' XMinValue/XMaxValue and the axes are touched.
            If CH1Data.Length + CH2Data.Length + CH3Data.Length + CH4Data.Length <= 4 Then
                Exit Sub
            End If


            ' When both detector flags are set, detector 2's X range replaces detector 1's. When
            ' neither flag is set, dataMinX and dataMaxX stay 0.
            If Measurement = Measurements.FrequencyVersusTime Then
                If IMain.bDisplayDetector1ProcessedResults = True Then
                    dataMinX = StatsFunctions.MinValue(IMain.dFrequencyVsTimeData1X)
                    dataMaxX = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData1X)
                End If

                If IMain.bDisplayDetector2ProcessedResults = True Then
                    dataMinX = StatsFunctions.MinValue(IMain.dFrequencyVsTimeData2X)
                    dataMaxX = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeData2X)
                End If
            End If


            If Measurement = Measurements.PhaseVersusTime Then
                If IMain.bDisplayDetector1ProcessedResults = True Then
                    dataMinX = StatsFunctions.MinValue(IMain.dPhaseVsTimeData1X)
                    dataMaxX = StatsFunctions.MaxValue(IMain.dPhaseVsTimeData1X)
                End If

                If IMain.bDisplayDetector2ProcessedResults = True Then
                    dataMinX = StatsFunctions.MinValue(IMain.dPhaseVsTimeData2X)
                    dataMaxX = StatsFunctions.MaxValue(IMain.dPhaseVsTimeData2X)
                End If
            End If

            ' These are published on every call that passes the length check, not only on the
            ' first run.
            XMaxValue = (dataMaxX)
            XMinValue = (dataMinX)

            ' The MaxValue >= MinValue test fails only when the seeds survived, which leaves
            ' FirstRun True so scaling is tried again on a later call.
            If FirstRun = True AndAlso MaxValue >= MinValue Then
                chart.BeginUpdate()

                maxX = 0.0R
                minX = 0.0R

                ' maxX2 is the midpoint of the data. Example: a span of 0 to 10e-6 with
                ' majorGridCount 10 gives rangeX 1e-6. If NextRoundScale yields 1e-6, minX = 5e-6
                ' − 5e-6 = 0 and maxX = 10e-6.
                maxX2 = dataMinX + (dataMaxX - dataMinX) / 2.0R
                ' CDbl forces floating-point division, so a sub-unit division width keeps its
                ' fraction.
                rangeX = (dataMaxX - dataMinX) / CDbl(majorGridCount)
                roundedRangeX = 0.0R
                NextRoundScale(rangeX, roundedRangeX)

                'adjust to round value
                minX = maxX2 - (roundedRangeX * (CDbl(majorGridCount) / 2.0R))
                maxX = maxX2 + (roundedRangeX * (CDbl(majorGridCount) / 2.0R))

                chart.ViewXY.XAxis.Maximum = maxX
                chart.ViewXY.XAxis.Minimum = minX

                chart.ViewXY.XAxis.MajorDivCount = majorGridCount
                ' Because maxX − minX equals roundedRangeX × majorGridCount, MajorDiv comes out
                ' equal to roundedRangeX.
                chart.ViewXY.XAxis.MajorDiv = (maxX - minX) / CDbl(majorGridCount)

                adjMinY = 0.0R
                adjMaxY = 0.0R


                ' This works the same way as the X axis, using the MinValue and MaxValue left by
                ' the last channel processed. If no channel was read, the seeds from the top of
                ' the method leave MaxValue below MinValue and scaling waits for a later call.
                maxY2 = MinValue + (MaxValue - MinValue) / 2.0R
                rangeY = (MaxValue - MinValue) / CDbl(majorGridCount)
                roundedRangeY = 0.0R
                NextRoundScale(rangeY, roundedRangeY)

                'adjust to round value
                adjMinY = maxY2 - (roundedRangeY * (CDbl(majorGridCount) / 2.0R))
                adjMaxY = maxY2 + (roundedRangeY * (CDbl(majorGridCount) / 2.0R))

                ' SetRange applies the minimum and maximum together instead of setting them one at
                ' a time.
                chart.ViewXY.YAxes(0).SetRange(adjMinY, adjMaxY)

                chart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
                chart.ViewXY.YAxes(0).MajorDiv = (adjMaxY - adjMinY) / CDbl(majorGridCount)

                chart.EndUpdate()
                ' Called after EndUpdate, so it runs once the new X and Y ranges have been
                ' applied.
                ReadDisplayScalePerDivision()
                ' Once cleared, later calls in this method update only the series and the X limit
                ' fields, leaving any user zoom in place.
                FirstRun = False
            End If
        Catch ex As Exception
            ' The error is reported with a fixed prefix and the Sub returns normally. Any steps
            ' after the failing line are skipped for that call.
            DisplayError("Data Plot Error:" & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Draws one differential series, lsdiff, and reuses lsavg1 for its averaged trace. Unlike
    ''' PlotFreqVsTime, all work is inside the dataValid test and the X range is read only on the
    ''' first run. There is no MaxValue &gt;= MinValue guard, and XMinValue/XMaxValue are not
    ''' updated.
    ''' </summary>
    Public Sub PlotFreqVsTimeDiff()
        Dim MaxValue As Double
        Dim MinValue As Double

        Dim dataMaxX As Double
        Dim dataMinX As Double

        'Current Values
        Dim minDiffX As Double
        Dim maxDiffX As Double

        Dim minDiffY As Double
        Dim maxDiffY As Double
        Dim rangeDiffY As Double
        Dim roundedRangeDiffY As Double
        Dim adjMinDiffY As Double
        Dim adjMaxDiffY As Double
        Dim maxDiffY2 As Double

        'New Values
        Dim minDiffX2 As Double
        Dim maxDiffX2 As Double
        Dim rangeDiffX As Double
        Dim roundedRangeDiffX As Double
        Dim adjMinDiffX As Double
        Dim adjMaxDiffX As Double
        Dim FrequencyAverageFromPulse As Double
        Try


            If dataValid = True Then
                ' Here bFreqDataValid is cleared only when dataValid is True.
                bFreqDataValid = False
                dataMinX = 0.0R
                dataMaxX = 0.0R
                ' With zero seeds and neither differential mode active, the Y span is 0, so both
                ' first-run Y limits centre on 0.
                MaxValue = 0.0R
                MinValue = 0.0R

                FTYMinValue = 100000000000.0R
                FTYMaxValue = 0.0001R

                PTYMinValue = 100000000000.0R
                PTYMaxValue = 0.00001R

                FrequencyAverageFromPulse = IMain.dAverageFrequencyOfPulse / 1000000.0R

                If (FrequencyAverageFromPulse > 1000) Then
                    UnitConverter("GHz", 1, FrequencyAverageFromPulse / 1000, strUnit)
                    PAvFreqResult.Text = strUnit
                ElseIf (FrequencyAverageFromPulse < 1) Then
                    UnitConverter("KHz", 1, FrequencyAverageFromPulse * 1000, strUnit)
                    PAvFreqResult.Text = strUnit
                Else
                    UnitConverter("MHz", 1, FrequencyAverageFromPulse, strUnit)
                    PAvFreqResult.Text = strUnit
                End If

                ' lsdiff is made visible before the mode is checked. It stays visible even when
                ' neither differential mode matches and no values are set.
                If lsdiff.Visible = False Then
                    chart.BeginUpdate()
                    lsdiff.Visible = True
                    chart.EndUpdate()
                End If

                If Measurement = Measurements.DifferentialFrequency Then
                    chart.BeginUpdate()
                    lsdiff.SetValues(IMain.dFrequencyVsTimeDifferentialX, IMain.dFrequencyVsTimeDifferentialY)
                    chart.EndUpdate()
                    MinValue = StatsFunctions.MinValue(IMain.dFrequencyVsTimeDifferentialY)
                    MaxValue = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeDifferentialY)

                    FTYMaxValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeDifferentialY) + 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeDifferentialY)
                    FTYMinValue = StatsFunctions.Mean(IMain.dFrequencyVsTimeDifferentialY) - 2 * StatsFunctions.StandardDeviation(IMain.dFrequencyVsTimeDifferentialY)
                End If
                If Measurement = Measurements.DifferentialPhase Then
                    chart.BeginUpdate()
                    lsdiff.SetValues(IMain.dPhaseVsTimeDataDifferentialX, IMain.dPhaseVsTimeDataDifferentialY)
                    chart.EndUpdate()
                    MinValue = StatsFunctions.MinValue(IMain.dPhaseVsTimeDataDifferentialY)
                    MaxValue = StatsFunctions.MaxValue(IMain.dPhaseVsTimeDataDifferentialY)
                    PTYMaxValue = (MaxValue)
                    PTYMinValue = (MinValue)
                End If

                ' lsavg1 is the same series that PlotFreqVsTime uses for channel 1's averaged
                ' trace, so whichever method runs last decides its contents.
                If IMain.bAveragingEnable = True Then
                    chart.BeginUpdate()
                    lsavg1.Visible = True
                    chart.EndUpdate()
                    If Measurement = Measurements.DifferentialFrequency Then
                        chart.BeginUpdate()
                        ' The averaged differential frequency trace reuses the raw differential X
                        ' array.
                        lsavg1.SetValues(IMain.dFrequencyVsTimeDifferentialX, IMain.dFrequencyVsTimeDataDifferentialYAvg)
                        chart.EndUpdate()
                    End If

                    If Measurement = Measurements.DifferentialPhase Then
                        chart.BeginUpdate()
                        lsavg1.SetValues(IMain.dPhaseVsTimeDataDifferentialX, IMain.dPhaseVsTimeDataDifferentialYAvg)
                        chart.EndUpdate()
                    End If

                    Me.FTavgDisplay.Text = IMain.iCurrentAverageCount
                Else
                    chart.BeginUpdate()
                    lsavg1.Visible = False
                    chart.EndUpdate()
                End If

                minDiffY = 0.0R
                maxDiffY = 0.0R

                ' The X range is computed only here, so on later calls dataMinX and dataMaxX stay
                ' 0 and go unused.
                If FirstRun = True Then

                    'find x-axis min/max in current samples and adjust scale
                    If Measurement = Measurements.DifferentialFrequency Then
                        dataMinX = StatsFunctions.MinValue(IMain.dFrequencyVsTimeDifferentialX)
                        dataMaxX = StatsFunctions.MaxValue(IMain.dFrequencyVsTimeDifferentialX)
                    End If

                    If Measurement = Measurements.DifferentialPhase Then
                        dataMinX = StatsFunctions.MinValue(IMain.dPhaseVsTimeDataDifferentialX)
                        dataMaxX = StatsFunctions.MaxValue(IMain.dPhaseVsTimeDataDifferentialX)
                    End If

                    ' This check sits inside the first-run branch, after the series are drawn.
                    ' Leaving here keeps FirstRun True, so scaling is tried again on the next
                    ' call.
                    If CH1Data.Length + CH2Data.Length + CH3Data.Length + CH4Data.Length <= 4 Then
                        Exit Sub
                    End If

                    chart.BeginUpdate()

                    adjMinDiffX = 0.0R
                    adjMaxDiffX = 0.0R

                    ' Uses the same midpoint-and-rounded-division scheme as PlotFreqVsTime.
                    maxDiffX2 = dataMinX + (dataMaxX - dataMinX) / 2.0R
                    rangeDiffX = (dataMaxX - dataMinX) / CDbl(majorGridCount)
                    roundedRangeDiffX = 0.0R
                    NextRoundScale(rangeDiffX, roundedRangeDiffX)

                    'adjust to round value
                    adjMinDiffX = maxDiffX2 - (roundedRangeDiffX * (CDbl(majorGridCount) / 2.0R))
                    adjMaxDiffX = maxDiffX2 + (roundedRangeDiffX * (CDbl(majorGridCount) / 2.0R))
                    'set chart data
                    chart.ViewXY.XAxis.Maximum = adjMaxDiffX
                    chart.ViewXY.XAxis.Minimum = adjMinDiffX
                    chart.ViewXY.XAxis.MajorDivCount = majorGridCount
                    chart.ViewXY.XAxis.MajorDiv = (adjMaxDiffX - adjMinDiffX) / CDbl(majorGridCount)

                    'find current y-axis range per division


                    adjMinDiffY = 0.0R
                    adjMaxDiffY = 0.0R

                    ' Example: MinValue −2 and MaxValue 6 with majorGridCount 8 give midpoint 2
                    ' and rangeDiffY 1. If NextRoundScale yields 1, the axis runs from −2 to 6.
                    maxDiffY2 = MinValue + (MaxValue - MinValue) / 2.0R
                    rangeDiffY = (MaxValue - MinValue) / CDbl(majorGridCount)
                    roundedRangeDiffY = 0.0R
                    NextRoundScale(rangeDiffY, roundedRangeDiffY)

                    'adjust to round value
                    adjMinDiffY = maxDiffY2 - (roundedRangeDiffY * (CDbl(majorGridCount) / 2.0R))
                    adjMaxDiffY = maxDiffY2 + (roundedRangeDiffY * (CDbl(majorGridCount) / 2.0R))
                    'set chart data

                    chart.ViewXY.YAxes(0).SetRange(adjMinDiffY, adjMaxDiffY)
                    chart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
                    ' MajorDiv again equals the rounded division width, since the limits lie
                    ' exactly majorGridCount widths apart.
                    chart.ViewXY.YAxes(0).MajorDiv = (adjMaxDiffY - adjMinDiffY) / CDbl(majorGridCount)

                    chart.EndUpdate()
                    ReadDisplayScalePerDivision()
                    ' Clearing FirstRun happens only after a full rescale. An early exit above
                    ' leaves it set.
                    FirstRun = False
                End If
            End If
        Catch ex As Exception
            ' The same prefix as in PlotFreqVsTime is used, so the message does not show which of
            ' the two methods failed.
            DisplayError("Data Plot Error:" & ex.Message)

        End Try

    End Sub

#End Region

End Class
