' Draws acquired channel data onto a shared chart and scales its axes, as part of the ORA form.
' PlotData is the entry point: it checks data validity, over-voltage and stopping state, then
' dispatches on Measurement to a per-measurement plotter, while the three Inv methods queue
' delegates onto the form's thread with BeginInvoke. The volts and power plotters read channel
' arrays and enable flags from IMain and push them into the series ls1 to ls4, lsdt1, lsdt2 and
' the averaging series. Two shared flags govern them: NewDataVolt limits each data set to one
' plotting pass, and FirstRun gates the one-time automatic axis fit. The show and hide helpers
' toggle markers and lines on the six main series, and ConvertDTDataToDB turns detector voltages
' held in Globals into dB.
Imports System.Threading
Imports System.Math
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats

Partial Public Class ORA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns on point markers for the four RF series and the two detected series; calls made before
    ''' bFormInitialized is set are ignored.
    ''' </summary>
    Private Sub ShowPoints()
        If Not bFormInitialized Then Exit Sub

        ' BeginUpdate and EndUpdate bracket the six property changes so they are applied to the
        ' chart as one batch.
        chart.BeginUpdate()
        ls1.PointsVisible = True
        ls2.PointsVisible = True
        ls3.PointsVisible = True
        ls4.PointsVisible = True
        lsdt1.PointsVisible = True
        lsdt2.PointsVisible = True
        chart.EndUpdate()

    End Sub
    ''' <summary>
    ''' Same guard and batching as ShowPoints but for the connecting lines; lsavg1 and lsavg2 are
    ''' not touched here or in the other three toggles.
    ''' </summary>
    Private Sub ShowLines()
        If Not bFormInitialized Then Exit Sub

        chart.BeginUpdate()
        ls1.LineVisible = True
        ls2.LineVisible = True
        ls3.LineVisible = True
        ls4.LineVisible = True
        lsdt1.LineVisible = True
        lsdt2.LineVisible = True
        chart.EndUpdate()

    End Sub
    ''' <summary>
    ''' Reverse of ShowPoints; only marker visibility changes, so lines stay as ShowLines or
    ''' HideLines left them.
    ''' </summary>
    Private Sub HidePoints()
        If Not bFormInitialized Then Exit Sub

        chart.BeginUpdate()
        ls1.PointsVisible = False
        ls2.PointsVisible = False
        ls3.PointsVisible = False
        ls4.PointsVisible = False
        lsdt1.PointsVisible = False
        lsdt2.PointsVisible = False
        chart.EndUpdate()
    End Sub

    ''' <summary>
    ''' Reverse of ShowLines; markers keep whatever visibility ShowPoints or HidePoints gave them.
    ''' </summary>
    Private Sub HideLines()
        If Not bFormInitialized Then Exit Sub

        chart.BeginUpdate()
        ls1.LineVisible = False
        ls2.LineVisible = False
        ls3.LineVisible = False
        ls4.LineVisible = False
        lsdt1.LineVisible = False
        lsdt2.LineVisible = False
        chart.EndUpdate()
    End Sub

    ''' <summary>
    ''' BeginInvoke posts delCW to the form's thread and returns at once, so the caller must not
    ''' assume the plot has happened when this returns.
    ''' </summary>
    Private Sub PlotDataCWInv()
        Me.BeginInvoke(delCW)
    End Sub

    ''' <summary>
    ''' Same asynchronous hand-off, for del.
    ''' </summary>
    Private Sub PlotDataInv()
        Me.BeginInvoke(del)
    End Sub

    ''' <summary>
    ''' Same asynchronous hand-off, for delMod.
    ''' </summary>
    Private Sub UpdateModelInv()
        Me.BeginInvoke(delMod)
    End Sub

    ''' <summary>
    ''' Returns without drawing when dataValid is False, when the four CH buffers hold four or fewer
    ''' samples in total, or when Status is Stopping.
    ''' </summary>
    Public Sub PlotData()
        If Not dataValid Then Exit Sub

        ' Over-voltage does not stop plotting; it only shows the label, turns the LED red and sets
        ' the status text, and in continuous sweep the calling thread is blocked 100 ms on each
        ' such pass.
        If bOVFire Then
            OVLabel.Visible = True
            StatusInd.ActiveLedColor = Color.Red
            StatusDisplay.Text = "Channel Over Voltage"
            If bContinuousSweep Then Thread.Sleep(100)
        End If

        Dim fMaxVal As Double = 0.0
        If FreezeScale.Checked Then
            'Do Nothing
        End If

        ' Counts samples across all four buffers, so one sample in each gives 4 and is treated as
        ' no data, while a single buffer of 5 samples passes.
        If CH1Data.Length + CH2Data.Length + CH3Data.Length + CH4Data.Length <= 4 Then
            StatusDisplay.Text = "No Data Available to Plot"
            Exit Sub
        End If

        ' Checked after the over-voltage and no-data messages, so a stop request suppresses
        ' drawing but not those messages.
        If Status = StatusValues.Stopping Then Exit Sub

        Select Case Measurement  'which measurement type are we plotting
            Case Measurements.VoltsVersusTime 'extreme zoom in time, relative power units, arbitrary units
                PlotVoltsVsTime()

            ' Frequency and Phase share PlotFreqVsTime and both differential cases share
            ' PlotFreqVsTimeDiff; any other Measurement value draws nothing.
            Case Measurements.FrequencyVersusTime
                PlotFreqVsTime()

            Case Measurements.PhaseVersusTime
                PlotFreqVsTime()

            Case Measurements.PowerVersusTime
                PlotPwrVsTime()

            Case Measurements.DifferentialFrequency
                PlotFreqVsTimeDiff()

            Case Measurements.DifferentialPhase
                PlotFreqVsTimeDiff()

        End Select

    End Sub

    ''' <summary>
    ''' Runs only while NewDataVolt is True and clears it at the end, so repeated calls for the same
    ''' data do nothing. On FirstRun it also fits both axes to the data; later passes leave the axes
    ''' unchanged. Exceptions are reported through DisplayError rather than propagated.
    ''' </summary>
    Public Sub PlotVoltsVsTime()
        Dim fMaxVal As Double = 0.0
        Dim fMinVal As Double = 0.0
        Dim fMaxValY As Double = 0.0
        Dim fMinValY As Double = 0.0

        Try
            If NewDataVolt = True Then ' plot has never happened yet for this trace
                ' Each enabled RF channel overwrites fMinVal and fMaxVal, so the highest-numbered
                ' enabled RF channel alone sets the X extent; with RF1 and RF3 enabled only RF3's
                ' time values count. With no RF channel enabled both stay 0.0, and detected
                ' channels never contribute here.
                If IMain.bEnableRF1 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel1RFDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel1RFDataX)
                End If

                If IMain.bEnableRF2 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel2RFDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel2RFDataX)
                End If

                If IMain.bEnableRF3 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel3RFDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel3RFDataX)
                End If

                If IMain.bEnableRF4 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel4RFDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel4RFDataX)
                End If

                ' Stored on every pass, not only on FirstRun.
                XMaxValue = fMaxVal
                XMinValue = fMinVal

                ' Per channel: disabled hides the series; enabled with one point or fewer leaves
                ' the series exactly as the previous pass left it; otherwise its values are
                ' replaced.
                If IMain.bEnableRF1 Then
                    If IMain.dChannel1RFDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not ls1.Visible Then ls1.Visible = True
                        ls1.SetValues(IMain.dChannel1RFDataX, IMain.dChannel1RFDataY)
                        chart.EndUpdate()

                        ' Channel 1 seeds the Y extent directly and later channels only widen it;
                        ' the extent is gathered only on FirstRun because only the axis fit below
                        ' uses it.
                        If FirstRun Then
                            fMinValY = StatsFunctions.MinValue(IMain.dChannel1RFDataY)
                            fMaxValY = StatsFunctions.MaxValue(IMain.dChannel1RFDataY)
                        End If


                    End If
                Else
                    chart.BeginUpdate()
                    ls1.Visible = False
                    chart.EndUpdate()
                End If

                If IMain.bEnableRF2 Then
                    If IMain.dChannel2RFDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not ls2.Visible Then ls2.Visible = True
                        ls2.SetValues(IMain.dChannel2RFDataX, IMain.dChannel2RFDataY)
                        chart.EndUpdate()

                        ' Since fMinValY and fMaxValY start at 0.0, when RF1 did not seed them the
                        ' extent always includes zero; RF2 alone spanning 2 to 5 yields 0 to 5.
                        If FirstRun Then
                            If StatsFunctions.MinValue(IMain.dChannel2RFDataY) < fMinValY Then
                                fMinValY = StatsFunctions.MinValue(IMain.dChannel2RFDataY)
                            End If
                            If StatsFunctions.MaxValue(IMain.dChannel2RFDataY) > fMaxValY Then
                                fMaxValY = StatsFunctions.MaxValue(IMain.dChannel2RFDataY)
                            End If
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    ls2.Visible = False
                    chart.EndUpdate()
                End If

                If IMain.bEnableRF3 Then
                    If IMain.dChannel3RFDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not ls3.Visible Then ls3.Visible = True
                        ls3.SetValues(IMain.dChannel3RFDataX, IMain.dChannel3RFDataY)
                        chart.EndUpdate()

                        If FirstRun Then
                            If StatsFunctions.MinValue(IMain.dChannel3RFDataY) < fMinValY Then
                                fMinValY = StatsFunctions.MinValue(IMain.dChannel3RFDataY)
                            End If
                            If StatsFunctions.MaxValue(IMain.dChannel3RFDataY) > fMaxValY Then
                                fMaxValY = StatsFunctions.MaxValue(IMain.dChannel3RFDataY)
                            End If
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    ls3.Visible = False
                    chart.EndUpdate()
                End If

                If IMain.bEnableRF4 Then
                    If IMain.dChannel4RFDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not ls4.Visible Then ls4.Visible = True
                        ls4.SetValues(IMain.dChannel4RFDataX, IMain.dChannel4RFDataY)

                        chart.EndUpdate()

                        If FirstRun Then
                            If StatsFunctions.MinValue(IMain.dChannel4RFDataY) < fMinValY Then
                                fMinValY = StatsFunctions.MinValue(IMain.dChannel4RFDataY)
                            End If
                            If StatsFunctions.MaxValue(IMain.dChannel4RFDataY) > fMaxValY Then
                                fMaxValY = StatsFunctions.MaxValue(IMain.dChannel4RFDataY)
                            End If
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    ls4.Visible = False
                    chart.EndUpdate()
                End If

                ' Detected traces share the chart and also widen the Y extent, so the first-pass Y
                ' axis covers RF and detected data together.
                If IMain.bEnableDT1 Then
                    If IMain.dChannel1DetectedDataY.Length > 1 Then

                        chart.BeginUpdate()

                        If Not lsdt1.Visible Then lsdt1.Visible = True


                        lsdt1.SetValues(IMain.dChannel1DetectedDataX, IMain.dChannel1DetectedDataY)
                        chart.EndUpdate()

                        If FirstRun Then
                            If StatsFunctions.MinValue(IMain.dChannel1DetectedDataY) < fMinValY Then
                                fMinValY = StatsFunctions.MinValue(IMain.dChannel1DetectedDataY)
                            End If
                            If StatsFunctions.MaxValue(IMain.dChannel1DetectedDataY) > fMaxValY Then
                                fMaxValY = StatsFunctions.MaxValue(IMain.dChannel1DetectedDataY)
                            End If
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    lsdt1.Visible = False
                    chart.EndUpdate()
                End If

                If IMain.bEnableDT2 Then
                    If IMain.dChannel2DetectedDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not lsdt2.Visible Then lsdt2.Visible = True
                        lsdt2.SetValues(IMain.dChannel2DetectedDataX, IMain.dChannel2DetectedDataY)
                        chart.EndUpdate()

                        If FirstRun Then
                            If StatsFunctions.MinValue(IMain.dChannel2DetectedDataY) < fMinValY Then
                                fMinValY = StatsFunctions.MinValue(IMain.dChannel2DetectedDataY)
                            End If
                            If StatsFunctions.MaxValue(IMain.dChannel2DetectedDataY) > fMaxValY Then
                                fMaxValY = StatsFunctions.MaxValue(IMain.dChannel2DetectedDataY)
                            End If
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    lsdt2.Visible = False
                    chart.EndUpdate()
                End If
                ' Repaints the form now, before the axis fit.
                Me.Update()

                'Force zoom and center on first pass only
                If FirstRun Then
                    ' Only RF Y lengths are counted. Exiting here leaves FirstRun and NewDataVolt
                    ' True, so the next call replots the same data and retries the fit.
                    If (IMain.dChannel1RFDataY.Length + IMain.dChannel2RFDataY.Length + IMain.dChannel3RFDataY.Length + IMain.dChannel4RFDataY.Length) <= 4 Then
                        Exit Sub
                    End If

                    chart.BeginUpdate()
                    Dim fVMax As Double = 0.0

                    Dim fVMin As Double = 0.0
                    Dim fCenter As Double = 0.0
                    Dim fSpan As Double = 0.0
                    Dim fub As Double = 0.0

                    ' The X axis is centered on the data midpoint with majorGridCount divisions,
                    ' each fub wide, where fub comes from NextRoundScale applied to the raw
                    ' per-division span. Data from 0 to 8 with 10 divisions gives center 4 and
                    ' span 0.8; if fub comes back as 1 the axis runs from -1 to 9.
                    fCenter = fMinVal + (fMaxVal - fMinVal) / 2.0
                    fSpan = (fMaxVal - fMinVal) / CDbl(majorGridCount)
                    fub = 0.0
                    NextRoundScale(fSpan, fub)
                    fVMin = fCenter - ((fub) * (majorGridCount / 2.0))
                    fVMax = fCenter + ((fub) * (majorGridCount / 2.0))

                    chart.ViewXY.XAxis.MajorDivCount = majorGridCount
                    chart.ViewXY.XAxis.MajorDiv = (fVMax - fVMin) / majorGridCount
                    chart.ViewXY.XAxis.Maximum = fVMax
                    chart.ViewXY.XAxis.Minimum = fVMin

                    Dim fTop As Double = 0.0
                    Dim fBot As Double = 0.0

                    ' A negative peak is passed to NextRoundScale as its magnitude and the result
                    ' negated, so fTop keeps the sign of the data.
                    If fMaxValY < 0.0 Then
                        NextRoundScale(NMathFunctions.Abs(fMaxValY), fTop)
                        fTop = -1.0 * fTop
                    Else
                        NextRoundScale(fMaxValY, fTop)
                    End If

                    ' A ratio above 0.9 means the peak would sit in the top tenth of the axis, so
                    ' NextRoundScale is applied once more to fTop; a peak of 0.95 against an fTop
                    ' of 1 triggers this.
                    If Abs(fMaxValY / fTop) > 0.9 Then NextRoundScale(fTop, fTop)

                    ' With a negative minimum the axis is symmetric about zero. If the minimum
                    ' outweighs the maximum, e.g. -7 against 3, the bottom comes from
                    ' NextRoundScale(7) negated and the top mirrors it; otherwise the bottom
                    ' mirrors fTop. A non-negative minimum gets its own bottom from
                    ' PrevRoundScale.
                    If fMinValY < 0.0 Then
                        If fMinValY < -1.0 * fMaxValY Then
                            NextRoundScale(-1.0 * fMinValY, fBot)
                            fBot = -1.0 * fBot
                            fTop = -1.0 * fBot
                        Else
                            fBot = -1.0 * fTop
                        End If
                    Else
                        PrevRoundScale(fMinValY, fBot)
                    End If

                    ' Dividing the range by majorGridCount places the first and last grid lines on
                    ' fBot and fTop.
                    chart.ViewXY.YAxes.Item(0).SetRange(fBot, fTop)
                    chart.ViewXY.YAxes.Item(0).MajorDivCount = majorGridCount
                    chart.ViewXY.YAxes.Item(0).MajorDiv = (fTop - fBot) / majorGridCount
                    chart.EndUpdate()

                    ' Runs after both axes are set; clearing FirstRun afterwards stops later
                    ' passes from refitting.
                    ReadDisplayScalePerDivision()
                    FirstRun = False
                End If
                NewDataVolt = False
            End If
        Catch ex As Exception
            DisplayError("Data Plot Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Plots detected power for each channel that is both enabled and selected by its CH button,
    ''' optionally with its averaged trace, and shows the peak power as text. Uses the same
    ''' NewDataVolt and FirstRun gating as PlotVoltsVsTime, but reports errors on the status
    ''' display.
    ''' </summary>
    Public Sub PlotPwrVsTime()

        Dim fMaxVal As Double = 0.0

        Dim fMinVal As Double = 0.0
        ' fMaxValY starts at -100.0, so the top of the Y extent is never below -100; fMinValY
        ' starts at 0.0, so the bottom is never above zero.
        Dim fMaxValY As Double = -100.0
        Dim fMinValY As Double = 0.0

        Dim fMaxPwr As Double = -100.0

        Try
            If NewDataVolt = True Then ' plot has never happened yet for this trace

                ' DT2 overrides DT1, and the extent comes from the detected X arrays, not the
                ' power X arrays plotted below.
                If IMain.bEnableDT1 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel1DetectedDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel1DetectedDataX)
                End If

                If IMain.bEnableDT2 Then
                    fMinVal = StatsFunctions.MinValue(IMain.dChannel2DetectedDataX)
                    fMaxVal = StatsFunctions.MaxValue(IMain.dChannel2DetectedDataX)
                End If

                XMaxValue = fMaxVal
                XMinValue = fMinVal

                ' The RF series are hidden unconditionally since this view shows only detected
                ' power.
                chart.BeginUpdate()
                ls1.Visible = False
                ls2.Visible = False
                ls3.Visible = False
                ls4.Visible = False
                chart.EndUpdate()

                ' If the channel is off or its button is unchecked, both its raw trace and its
                ' averaged trace are hidden.
                If IMain.bEnableDT1 And CH1FreqPhaseBtn.Checked Then
                    If IMain.dChannel1DetectedPowerDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not lsdt1.Visible Then lsdt1.Visible = True

                        lsdt1.SetValues(IMain.dChannel1DetectedPowerDataX, IMain.dChannel1DetectedPowerDataY)
                        chart.EndUpdate()

                        If StatsFunctions.MinValue(IMain.dChannel1DetectedPowerDataY) < fMinValY Then
                            fMinValY = StatsFunctions.MinValue(IMain.dChannel1DetectedPowerDataY)
                        End If

                        If StatsFunctions.MaxValue(IMain.dChannel1DetectedPowerDataY) > fMaxValY Then
                            fMaxValY = StatsFunctions.MaxValue(IMain.dChannel1DetectedPowerDataY)
                        End If

                        ' Channel 1 overwrites fMaxPwr while channel 2 only raises it, so the
                        ' displayed figure is the larger of the two peaks; -12 and -8 gives -8.
                        ' With neither channel plotted it stays -100.
                        fMaxPwr = StatsFunctions.MaxValue(IMain.dChannel1DetectedPowerDataY)

                        ' The averaged trace reuses the raw trace's X values; FTavgDisplay shows
                        ' the current average count, written by each averaging channel with the
                        ' same value.
                        If IMain.bAveragingEnable Then
                            chart.BeginUpdate()
                            If Not lsavg1.Visible Then lsavg1.Visible = True
                            lsavg1.SetValues(IMain.dChannel1DetectedPowerDataX, IMain.dChannel1DetectedAveragedPowerDataY)
                            chart.EndUpdate()
                            FTavgDisplay.Text = IMain.iCurrentAverageCount
                        Else
                            chart.BeginUpdate()
                            lsavg1.Visible = False
                            chart.EndUpdate()
                        End If

                    End If
                Else
                    chart.BeginUpdate()
                    lsdt1.Visible = False
                    lsavg1.Visible = False
                    chart.EndUpdate()
                End If

                If IMain.bEnableDT2 And CH2FreqPhaseBtn.Checked Then
                    If IMain.dChannel2DetectedPowerDataY.Length > 1 Then
                        chart.BeginUpdate()
                        If Not lsdt2.Visible Then lsdt2.Visible = True
                        lsdt2.SetValues(IMain.dChannel2DetectedPowerDataX, IMain.dChannel2DetectedPowerDataY)
                        chart.EndUpdate()

                        If StatsFunctions.MaxValue(IMain.dChannel2DetectedPowerDataY) > fMaxPwr Then
                            fMaxPwr = StatsFunctions.MaxValue(IMain.dChannel2DetectedPowerDataY)
                        End If

                        If StatsFunctions.MinValue(IMain.dChannel2DetectedPowerDataY) < fMinValY Then
                            fMinValY = StatsFunctions.MinValue(IMain.dChannel2DetectedPowerDataY)
                        End If

                        If StatsFunctions.MaxValue(IMain.dChannel2DetectedPowerDataY) > fMaxValY Then
                            fMaxValY = StatsFunctions.MaxValue(IMain.dChannel2DetectedPowerDataY)
                        End If

                        If IMain.bAveragingEnable Then
                            chart.BeginUpdate()
                            If Not lsavg2.Visible Then lsavg2.Visible = True
                            lsavg2.SetValues(IMain.dChannel2DetectedPowerDataX, IMain.dChannel2DetectedAveragedPowerDataY)
                            chart.EndUpdate()
                            FTavgDisplay.Text = IMain.iCurrentAverageCount
                        Else
                            chart.BeginUpdate()
                            lsavg2.Visible = False
                            chart.EndUpdate()
                        End If
                    End If
                Else
                    chart.BeginUpdate()
                    lsdt2.Visible = False
                    lsavg2.Visible = False
                    chart.EndUpdate()
                End If

                ' strUnit is filled by UnitConverter from the peak power and shown, even when no
                ' channel was drawn.
                UnitConverter("dBm", 1, fMaxPwr, strUnit)
                PAvFreqResult.Text = strUnit
                Me.Update()

                ' Stored on every pass, unlike the Y extent in the volts plot.
                PwrYMaxVAlue = fMaxValY
                PwrYMinValue = fMinValY

                'Force x zoom and center on first pass only
                If FirstRun Then
                    ' Needs more than two power samples across both channels; exiting leaves
                    ' FirstRun and NewDataVolt True, as in the volts path.
                    If (IMain.dChannel1DetectedPowerDataY.Length + IMain.dChannel2DetectedPowerDataY.Length) <= 2 Then
                        Exit Sub
                    End If
                    chart.BeginUpdate()
                    Dim fVMax As Double = 0.0

                    Dim fVMin As Double = 0.0
                    Dim fCenter As Double = 0.0
                    Dim fSpan As Double = 0.0
                    Dim fub As Double = 0.0

                    fCenter = fMinVal + (fMaxVal - fMinVal) / 2.0
                    fSpan = (fMaxVal - fMinVal) / CDbl(majorGridCount)
                    fub = 0.0
                    NextRoundScale(fSpan, fub)
                    fVMin = fCenter - ((fub) * (majorGridCount / 2.0))
                    fVMax = fCenter + ((fub) * (majorGridCount / 2.0))

                    chart.ViewXY.XAxis.Maximum = fVMax
                    chart.ViewXY.XAxis.Minimum = fVMin
                    chart.ViewXY.XAxis.MajorDivCount = majorGridCount
                    chart.ViewXY.XAxis.MajorDiv = (fVMax - fVMin) / majorGridCount


                    Dim pVMax As Double = 0.0

                    Dim pVMin As Double = 0.0
                    Dim pCenter As Double = 0.0
                    Dim pSpan As Double = 0.0
                    Dim pub As Double = 0.0

                    ' Unlike the volts plot, the Y axis is centered on the midpoint of the power
                    ' extent rather than on zero. From -40 to 0 with 10 divisions, center is -20
                    ' and span 4; if pub is 5 the axis runs from -45 to 5.
                    pCenter = fMinValY + (fMaxValY - fMinValY) / 2.0
                    pSpan = (fMaxValY - fMinValY) / CDbl(majorGridCount)
                    pub = 0.0
                    NextRoundScale(pSpan, pub)
                    pVMin = pCenter - ((pub) * (majorGridCount / 2.0))
                    pVMax = pCenter + ((pub) * (majorGridCount / 2.0))

                    chart.ViewXY.YAxes.Item(0).SetRange(pVMin, pVMax)
                    chart.ViewXY.YAxes.Item(0).MajorDivCount = majorGridCount
                    chart.ViewXY.YAxes.Item(0).MajorDiv = (pVMax - pVMin) / majorGridCount

                    chart.EndUpdate()

                    ReadDisplayScalePerDivision()
                    FirstRun = False
                End If
                NewDataVolt = False
            End If
        Catch ex As Exception
            ' The LED is not reset here, and the calling thread is blocked for one second after
            ' the message is shown.
            StatusDisplay.Text = "Data Plot Error: " & ex.Message
            StatusInd.ActiveLedColor = Color.Red
            Me.Update()
            Thread.Sleep(1000)
        End Try
    End Sub

    ''' <summary>
    ''' Only chan 1 and 2 are handled, reading Globals.DT1Data or DT2Data and writing DT1DataDB or
    ''' DT2DataDB.
    ''' </summary>
    Private Sub ConvertDTDataToDB(ByVal chan As Integer)
        'Converts raw voltage data into dB relative to the 0 dB calibration value
        Dim DBData() As Double = New Double(0) {}
        Dim VoltageData() As Double = New Double(0) {}

        Select Case chan

            Case 1
                ReDim VoltageData(Globals.DT1Data.Length - 1)
                ReDim DBData(Globals.DT1Data.Length - 1)
                ' VoltageData now refers to Globals.DT1Data itself rather than to the array just
                ' sized, so only DBData's sizing matters.
                VoltageData = Globals.DT1Data
            Case 2
                ReDim VoltageData(Globals.DT2Data.Length - 1)
                ReDim DBData(Globals.DT2Data.Length - 1)
                VoltageData = Globals.DT2Data
        End Select
        ' Any other chan leaves both arrays at one element; the loop runs once and the second
        ' Select stores nothing.
        Dim i As Integer = 0
        For i = 0 To VoltageData.Length - 1
            ' Voltage-ratio dB: a sample ten times ZerodBCalValue gives 20 dB, one equal to it
            ' gives 0 dB, and half of it gives about -6.02 dB.
            DBData(i) = 20 * NMathFunctions.Log10(VoltageData(i) / Globals.ZerodBCalValue)
        Next


        Select Case chan
            Case 1
                ReDim Globals.DT1DataDB(VoltageData.Length - 1)
                ' The array just sized is discarded; Globals.DT1DataDB ends up referring to
                ' DBData.
                Globals.DT1DataDB = DBData
            Case 2
                ReDim Globals.DT2DataDB(VoltageData.Length - 1)
                Globals.DT2DataDB = DBData
        End Select

    End Sub

End Class
