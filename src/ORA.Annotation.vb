' Switches the ORA form between measurement types and handles time-window doubling, stopping, and
' the background sweep worker. CheckMeasurementAnnotation sets the Show* trace flags and the
' chart's title, axis labels and base unit strings inside one chart BeginUpdate/EndUpdate pair. It
' then clears the traces, calls UpdateDisplayAnnotation to set side-panel visibility and the zoom
' scaling, and reloads data from the recording or reprocesses it. The shared bHoldExecute flag
' makes CheckMeasurementAnnotation return at once while controls are being changed in code.
' TimeDouble either widens the sub-record window over recorded data or stages *Set timing values,
' marks Changes and Status, and only then calls IMain.RequestChangeToModel.
Imports System, System.Threading
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data
Imports System.IO.Path
Imports System.Security
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrinterSettings
Imports System.Drawing
Imports Microsoft.Win32
Imports AgilentRFTestApps
Imports Arction.LightningChartUltimate 
Imports Arction.LightningChartUltimate.Markers
Imports Arction.LightningChartUltimate.Axes
Imports AgtSdf5xListenerLib

Partial Public Class ORA
    Inherits System.Windows.Forms.Form


#Region "ORA Control Click Handlers"

    ''' <summary>
    ''' The reconfiguration runs in a fixed order: early recording exit, averaging reset, chart
    ''' labels per type, trace clear, panel refresh, and finally a data reload. Any call made while
    ''' bHoldExecute is True returns without doing anything.
    ''' </summary>
    Public Sub CheckMeasurementAnnotation()
        'this completely updates the display in to new measurement type
        'it is called when measurement type changed and when LO amplitude and frequency settings were unknown
        If bHoldExecute = True Then Exit Sub
        ' A recording with no detector file can only show RF1 as volts versus time. This branch
        ' forces that type and returns before the averaging reset and the per-type Select below.
        If DataInput = DataInputSource.Recording Then
            If bDetectorFilePresent = False Then
                'In Image Mode Only RF1 data is available and Volts vs Time
                NewDataVolt = True
                dataValid = True
                ShowRF1 = True
                ShowRF2 = False
                ShowRF3 = False
                ShowRF4 = False
                ShowDT1 = False
                ShowDT2 = False
                IMain.eMeasurementType = Measurements.VoltsVersusTime
                ' bHoldExecute is raised around the index change so that any call back into this
                ' method caused by the change returns immediately instead of re-running the whole
                ' setup.
                bHoldExecute = True
                DisplaySelect.SelectedIndex = 0
                bHoldExecute = False
                ClearDisplayTraces() 'go clear the old time valued trace data
                FirstRun = True
                FirstRunY = True
                ' The panel is refreshed after IMain.eMeasurementType is forced to
                ' VoltsVersusTime, so UpdateDisplayAnnotation takes its volts branch.
                UpdateDisplayAnnotation()
                'update the screen traces
                If dataValid = True Then
                    ' The detector file name is blanked first, so the reload is given only the RF
                    ' recording. RecordModeInUse 0 recalls a stored recording and 1 refreshes a
                    ' continuous-capture recording; any other value reloads nothing.
                    sDETRecording = ""
                    If RecordModeInUse = 0 Then
                        IMain.RecallRecordingFile(sRFRecording, sDETRecording)
                    ElseIf RecordModeInUse = 1 Then
                        IMain.UpdateContinuousCaptureRecordingFile(sRFRecording, sDETRecording)
                    End If
                End If
                StartBtn.Select()
                Exit Sub
            End If
        End If

        ' With averaging on, IMain stops averaging and resets its accumulated averages. With it
        ' off, the selected average count is zeroed. bAverageOn itself is left unchanged.
        If bAverageOn Then
            IMain.bAveragingEnable = False
            IMain.ResetAverages()
        Else
            IMain.iNumberOfSelectedAverages = 0

        End If
        ' All title and axis edits below are batched until the EndUpdate after the Select.
        ' UpdateChartTitle also wraps its own change in BeginUpdate/EndUpdate.
        chart.BeginUpdate()
        ' Each case sets the axis titles and units and the three base unit strings used elsewhere
        ' for scaling and markers. PowerVersusTime is the only case where the marker unit (dB)
        ' differs from the Y unit (dBm).
        Select Case IMain.eMeasurementType
            Case Measurements.VoltsVersusTime
                ' Trace flags are rewritten here only for recordings; with live input the current
                ' Show* selection is kept. The four single-channel types share this pattern,
                ' except that PowerVersusTime hides RF1 while keeping DT1.
                If DataInput = DataInputSource.Recording Then
                    NewDataVolt = True
                    dataValid = True
                    ShowRF1 = True
                    ShowRF2 = False
                    ShowRF3 = False
                    ShowRF4 = False
                    ShowDT1 = True
                    ShowDT2 = False
                End If
                CH1FreqPhaseBtn.Enabled = True
                CH2FreqPhaseBtn.Enabled = True
                ' In single-channel types the CH2 button is unticked but left enabled, so the user
                ' can still turn it on.
                If CH2FreqPhaseBtn.Checked = True Then CH2FreqPhaseBtn.Checked = False
                ShowDiff = False
                UpdateChartTitle("Volts vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Volts"
                chart.ViewXY.YAxes(0).Units.Text = "V"
                sBaseUnits = "s"
                sBaseUnitsY = "V"
                sBaseUnitsYMkr = "V"

            Case Measurements.PowerVersusTime
                If DataInput = DataInputSource.Recording Then
                    NewDataVolt = True
                    dataValid = True
                    ShowRF1 = False
                    ShowRF2 = False
                    ShowRF3 = False
                    ShowRF4 = False
                    ShowDT1 = True
                    ShowDT2 = False
                End If
                ShowDiff = False
                CH1FreqPhaseBtn.Enabled = True
                CH2FreqPhaseBtn.Enabled = True
                If CH2FreqPhaseBtn.Checked = True Then CH2FreqPhaseBtn.Checked = False
                UpdateChartTitle("Power vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Power"
                chart.ViewXY.YAxes(0).Units.Text = "dBm"
                sBaseUnits = "s"
                sBaseUnitsY = "dBm"
                sBaseUnitsYMkr = "dB"

            Case Measurements.FrequencyVersusTime
                If DataInput = DataInputSource.Recording Then
                    NewDataVolt = True
                    dataValid = True
                    ShowRF1 = True
                    ShowRF2 = False
                    ShowRF3 = False
                    ShowRF4 = False
                    ShowDT1 = True
                    ShowDT2 = False
                End If
                UpdateChartTitle("Frequency vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Frequency"
                chart.ViewXY.YAxes(0).Units.Text = "MHz"
                sBaseUnits = "s"
                sBaseUnitsY = "MHz"
                sBaseUnitsYMkr = "MHz"
                ShowDiff = False
                CH1FreqPhaseBtn.Enabled = True
                CH2FreqPhaseBtn.Enabled = True
                If CH2FreqPhaseBtn.Checked = True Then CH2FreqPhaseBtn.Checked = False
            Case Measurements.PhaseVersusTime
                If DataInput = DataInputSource.Recording Then
                    NewDataVolt = True
                    dataValid = True
                    ShowRF1 = True
                    ShowRF2 = False
                    ShowRF3 = False
                    ShowRF4 = False
                    ShowDT1 = True
                    ShowDT2 = False
                End If
                UpdateChartTitle("Phase vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Phase"
                chart.ViewXY.YAxes(0).Units.Text = "deg"
                sBaseUnits = "s"
                sBaseUnitsY = "deg"
                sBaseUnitsYMkr = "deg"
                ShowDiff = False
                CH1FreqPhaseBtn.Enabled = True
                CH2FreqPhaseBtn.Enabled = True
                If CH2FreqPhaseBtn.Checked = True Then CH2FreqPhaseBtn.Checked = False
            ' Differential modes turn on the RF channel named by DT1Map and the one named by
            ' DT2Map. A map value outside 1 to 4 turns on nothing. Flags are only set True here,
            ' never cleared, so earlier RF flags survive. For example, DT1Map=2 and DT2Map=4 set
            ' ShowRF2 and ShowRF4, while ShowRF1 and ShowRF3 keep whatever they were.
            Case Measurements.DifferentialFrequency
                NewDataVolt = True
                dataValid = True
                UpdateChartTitle("Differential Frequency vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Frequency"
                chart.ViewXY.YAxes(0).Units.Text = "Hz"
                sBaseUnits = "s"
                sBaseUnitsY = "Hz"
                sBaseUnitsYMkr = "Hz"
                Select Case DT1Map
                    Case 1
                        ShowRF1 = True
                    Case 2
                        ShowRF2 = True
                    Case 3
                        ShowRF3 = True
                    Case 4
                        ShowRF4 = True
                End Select

                Select Case DT2Map
                    Case 1
                        ShowRF1 = True
                    Case 2
                        ShowRF2 = True
                    Case 3
                        ShowRF3 = True
                    Case 4
                        ShowRF4 = True
                End Select
                ' Both detector traces and the difference trace are always shown in differential
                ' modes, whatever the input source. NewDataVolt and dataValid are also set for
                ' live input, unlike in the single-channel cases.
                ShowDT1 = True
                ShowDT2 = True
                ShowDiff = True
                ' Both channel buttons are ticked and then disabled, so a differential measurement
                ' always uses both channels. bHoldExecute is held around the changes so that any
                ' call back into this method during them exits at once.
                bHoldExecute = True
                CH1FreqPhaseBtn.Checked = True
                CH2FreqPhaseBtn.Checked = True
                CH1FreqPhaseBtn.Enabled = False
                CH2FreqPhaseBtn.Enabled = False
                bHoldExecute = False
            ' This mirrors DifferentialFrequency but with phase labels in degrees; the same
            ' DT1Map/DT2Map rules apply.
            Case Measurements.DifferentialPhase
                NewDataVolt = True
                dataValid = True
                UpdateChartTitle("Differential Phase vs Time")
                chart.ViewXY.XAxis.Title.Text = "Time"
                chart.ViewXY.XAxis.Units.Text = sTimeUnits
                chart.ViewXY.YAxes(0).Title.Text = "Phase"
                chart.ViewXY.YAxes(0).Units.Text = "deg"
                sBaseUnits = "s"
                sBaseUnitsY = "deg"
                sBaseUnitsYMkr = "deg"
                Select Case DT1Map
                    Case 1
                        ShowRF1 = True
                    Case 2
                        ShowRF2 = True
                    Case 3
                        ShowRF3 = True
                    Case 4
                        ShowRF4 = True
                End Select

                Select Case DT2Map
                    Case 1
                        ShowRF1 = True
                    Case 2
                        ShowRF2 = True
                    Case 3
                        ShowRF3 = True
                    Case 4
                        ShowRF4 = True
                End Select
                ShowDT1 = True
                ShowDT2 = True
                ShowDiff = True
                bHoldExecute = True
                CH1FreqPhaseBtn.Checked = True
                CH2FreqPhaseBtn.Checked = True
                CH1FreqPhaseBtn.Enabled = False
                CH2FreqPhaseBtn.Enabled = False
                bHoldExecute = False
        End Select
        ' Traces are cleared only after the chart labels are committed. UpdateDisplayAnnotation
        ' then picks the zoom scaling that matches the new type.
        chart.EndUpdate()
        ClearDisplayTraces()
        UpdateDisplayAnnotation()
        ' Recordings are re-read with the current sDETRecording. Unlike the early exit above, that
        ' name is not blanked here, so detector data loads along with RF.
        If DataInput = DataInputSource.Recording Then
            If RecordModeInUse = 0 Then
                IMain.RecallRecordingFile(sRFRecording, sDETRecording)
            ElseIf RecordModeInUse = 1 Then
                IMain.UpdateContinuousCaptureRecordingFile(sRFRecording, sDETRecording)
            End If
        Else
            ' Live data is reprocessed for plotting only when it is valid and no continuous sweep
            ' is running; during a continuous sweep nothing is reprocessed here.
            If dataValid = True Then
                If bContinuousSweep = False Then IMain.ReProcessDataForPlotting()
            End If
        End If
        ' Focus ends on the Start button on this path, just as on the early recording exit.
        StartBtn.Select()
    End Sub


    ''' <summary>
    ''' Does nothing until bFormInitialized is set, so calls made during form construction leave the
    ''' title untouched.
    ''' </summary>
    Private Sub UpdateChartTitle(ByVal sTitleText As String)
        If Not (bFormInitialized) Then Exit Sub
        chart.BeginUpdate()
        chart.Title.Text = sTitleText
        chart.EndUpdate()
    End Sub

    ''' <summary>
    ''' Sets which averaging, peak/average readout and frequency-bias controls are visible for the
    ''' current measurement type. Each case ends with the zoom scaling for that type: ScaleZoomA for
    ''' volts, ScaleZoomPwrT for power, ScaleZoomFT for both frequency types, and ScaleZoomPT for
    ''' both phase types.
    ''' </summary>
    Public Sub UpdateDisplayAnnotation()
        Select Case IMain.eMeasurementType
            Case Measurements.VoltsVersusTime
                ' Volts versus time hides every averaging control and forces the average count to
                ' 1 with the readout showing OFF.
                FreqTimeBox.Visible = False
                AvgLabel.Visible = False
                FTavgDisplay.Visible = False
                FTAveragesBox.SelectedIndex = 0
                FTavgSet.Visible = False
                IncAvgLED.Visible = False
                IncAvgBtn.Visible = False
                DecAvgBtn.Visible = False
                DecAvgLED.Visible = False
                PAvFreqLbl.Visible = False
                PAvFreqResult.Visible = False
                FTAverages = 1
                FTavgSet.Text = "OFF"
                ' Any exception from reaching AutoRangeBtn is swallowed, so the rest of the panel
                ' update always finishes. Volts is the only type that shows the button.
                Try
                    myControls.AutoRangeBtn.Visible = True            'enable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                ScaleZoomA()
            Case Measurements.PowerVersusTime
                FreqTimeBox.Visible = True
                AvgLabel.Visible = True
                FTavgDisplay.Visible = True
                FTAveragesBox.SelectedIndex = 0
                FTAverages = 1
                FTavgSet.Text = "OFF"
                Try
                    myControls.AutoRangeBtn.Visible = False            'disable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                ' Power shows a Peak readout and hides the frequency-removal and bias controls.
                FreqTimeBox.Text = "Power vs Time"
                PAvFreqLbl.Visible = True
                PAvFreqLbl.Text = "Peak:"
                PAvFreqResult.Visible = True
                RemoveFreqBox.Visible = False
                FBiasControl.Visible = False
                Label54.Visible = False
                PulseSetForFreq.Visible = False
                FreqSetManLbl.Visible = False
                FTavgSet.Visible = True
                IncAvgLED.Visible = True
                IncAvgBtn.Visible = True
                DecAvgBtn.Visible = True
                DecAvgLED.Visible = True
                ScaleZoomPwrT()

            Case Measurements.FrequencyVersusTime
                FreqTimeBox.Visible = True
                RemoveFreqBox.Visible = False
                FBiasControl.Visible = False
                FreqSetManLbl.Visible = False
                FreqRefLabel.Visible = False
                FreqTimeBox.Text = "Frequency vs Time"
                FTDET1ChanBox.Text = FTDet1Name
                FTDet2ChanBox.Text = FTDet2Name
                AvgLabel.Visible = True
                FTavgDisplay.Visible = True
                FTAveragesBox.SelectedIndex = 0
                FTavgSet.Visible = True
                IncAvgLED.Visible = True
                IncAvgBtn.Visible = True
                DecAvgBtn.Visible = True
                DecAvgLED.Visible = True
                ' With averaging on, the readout shows IMain's selected count, which is converted
                ' to text. Otherwise the count is reset to 1 and shown as OFF. When averaging is
                ' off, CheckMeasurementAnnotation has already zeroed IMain's count.
                If bAverageOn = True Then
                    FTavgDisplay.Visible = True
                    FTavgSet.Text = IMain.iNumberOfSelectedAverages

                Else
                    FTAveragesBox.SelectedIndex = 0
                    FTAverages = 1
                    FTavgSet.Text = "OFF"
                End If
                RemoveFreqBox.Checked = False
                Try
                    myControls.AutoRangeBtn.Visible = False            'disable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                PAvFreqLbl.Visible = True
                PAvFreqLbl.Text = "Avg:"
                PAvFreqResult.Visible = True
                Label49.Visible = True
                Label54.Visible = True
                PointAverages.Visible = True
                PulseSetForFreq.Visible = True
                ScaleZoomFT()
            ' Phase types show the frequency-removal and bias controls that frequency types hide.
            ' RemoveFreqBox is always left unticked after a type change.
            Case Measurements.PhaseVersusTime
                FreqTimeBox.Visible = True
                RemoveFreqBox.Visible = True
                FBiasControl.Visible = True
                FreqSetManLbl.Visible = True
                FreqTimeBox.Text = "Phase vs Time"
                FTDET1ChanBox.Text = FTDet1Name
                FTDet2ChanBox.Text = FTDet2Name
                AvgLabel.Visible = True
                FTavgSet.Visible = True
                IncAvgLED.Visible = True
                IncAvgBtn.Visible = True
                DecAvgBtn.Visible = True
                DecAvgLED.Visible = True
                If (bAverageOn = True) Then
                    FTavgDisplay.Visible = True
                    FTavgSet.Text = IMain.iNumberOfSelectedAverages
                Else
                    FTAveragesBox.SelectedIndex = 0
                    FTAverages = 1
                    FTavgSet.Text = "OFF"
                End If

                ' FTavgDisplay is made visible whether or not averaging is on.
                FTavgDisplay.Visible = True
                RemoveFreqBox.Checked = False
                Try
                    myControls.AutoRangeBtn.Visible = False            'disable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                PAvFreqLbl.Visible = True
                PAvFreqLbl.Text = "Avg:"
                PAvFreqResult.Visible = True
                RemoveFreqBox.Visible = True
                RemoveFreqBox.Checked = False
                FBiasControl.Visible = True
                Label49.Visible = True
                Label54.Visible = True
                PointAverages.Visible = True
                PulseSetForFreq.Visible = True
                FreqSetManLbl.Visible = True
                ScaleZoomPT()
            Case Measurements.DifferentialFrequency
                FreqTimeBox.Visible = True
                RemoveFreqBox.Visible = False
                FBiasControl.Visible = False
                FreqSetManLbl.Visible = False
                FreqRefLabel.Visible = False
                FreqTimeBox.Text = "Diff. Frequency vs Time"
                FTDET1ChanBox.Text = FTDet1Name
                FTDet2ChanBox.Text = FTDet2Name
                AvgLabel.Visible = True
                FTavgDisplay.Visible = True
                FTAveragesBox.SelectedIndex = 0
                FTavgSet.Visible = True
                IncAvgLED.Visible = True
                IncAvgBtn.Visible = True
                DecAvgBtn.Visible = True
                DecAvgLED.Visible = True
                If (bAverageOn = True) Then
                    FTavgDisplay.Visible = True
                    FTavgSet.Text = IMain.iNumberOfSelectedAverages
                Else
                    FTAveragesBox.SelectedIndex = 0
                    FTAverages = 1
                    FTavgSet.Text = "OFF"
                End If
                RemoveFreqBox.Checked = False
                Try
                    myControls.AutoRangeBtn.Visible = False            'disable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                PAvFreqLbl.Visible = True
                PAvFreqLbl.Text = "Avg:"
                PAvFreqResult.Visible = True
                Label49.Visible = True
                Label54.Visible = True
                PointAverages.Visible = True
                PulseSetForFreq.Visible = True
                ScaleZoomFT()
            Case Measurements.DifferentialPhase
                FreqTimeBox.Visible = True
                RemoveFreqBox.Visible = True
                FBiasControl.Visible = True
                FreqSetManLbl.Visible = True
                FreqRefLabel.Visible = False
                FreqTimeBox.Text = "Diff. Phase vs Time"
                FTDET1ChanBox.Text = FTDet1Name
                FTDet2ChanBox.Text = FTDet2Name
                AvgLabel.Visible = True
                FTavgDisplay.Visible = True
                FTAveragesBox.SelectedIndex = 0
                ' Of all the cases, only this one changes FTAveragesBox visibility.
                FTAveragesBox.Visible = False
                FTavgSet.Visible = True
                IncAvgLED.Visible = True
                IncAvgBtn.Visible = True
                DecAvgBtn.Visible = True
                DecAvgLED.Visible = True
                If (bAverageOn = True) Then
                    FTavgDisplay.Visible = True
                    FTavgSet.Text = IMain.iNumberOfSelectedAverages
                Else
                    FTAveragesBox.SelectedIndex = 0
                    FTAverages = 1
                    FTavgSet.Text = "OFF"
                End If
                RemoveFreqBox.Checked = False
                Try
                    myControls.AutoRangeBtn.Visible = False            'disable AutoRange against all four screen channels
                Catch ex As Exception
                End Try
                PAvFreqLbl.Visible = True
                PAvFreqLbl.Text = "Avg:"
                PAvFreqResult.Visible = True
                RemoveFreqBox.Visible = True
                FBiasControl.Visible = True
                Label49.Visible = True
                Label54.Visible = True
                PointAverages.Visible = True
                PulseSetForFreq.Visible = True
                FreqSetManLbl.Visible = True
                ScaleZoomPT()
        End Select


        ' Every annotation refresh returns the units selector to its first entry before the marker
        ' panel is redrawn. Changing the index only when it differs avoids a redundant assignment.
        If UnitsBox.SelectedIndex <> 0 Then UnitsBox.SelectedIndex = 0
        UpdateMarkerPanel()

    End Sub
    ''' <summary>
    ''' Runs on the BackgroundWorker. TrigLed stays lit from the start of ORA_Acquire until
    ''' RunWorkerCompleted clears it.
    ''' </summary>
    Private Sub oBWContSweep_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWContSweep.DoWork
        TrigLed.Checked = True
        ORA_Acquire()
    End Sub
    ''' <summary>
    ''' Runs after the acquisition finishes: it plots the data and clears TrigLoop.
    ''' </summary>
    Private Sub oBWContSweep_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWContSweep.RunWorkerCompleted
        TrigLed.Checked = False
        PlotData()
        TrigLoop = False
    End Sub

    ''' <summary>
    ''' The progress bar is always reset. A running acquisition is simply stopped. When idle with
    ''' averaging on, acquisition is stopped and the accumulated averages are cleared as well. When
    ''' idle with averaging off, nothing else happens.
    ''' </summary>
    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        CWProgress.Value = 0
        If (Status <> StatusValues.Idle) Then
            IMain.StopAcquisition()
        Else
            If (bAverageOn = True) Then
                IMain.StopAcquisition()
                ClearAveraging()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The display-scale refresh flag is raised before the time window changes. DnTBtn does the
    ''' same before halving.
    ''' </summary>
    Private Sub UpTBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles UpTBtn.Click
        bRefreshDisplayScale = True
        TimeDouble()

    End Sub

    Private Sub DnTBtn_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles DnTBtn.Click
        bRefreshDisplayScale = True
        TimeHalf()

    End Sub
    ''' <summary>
    ''' Doubles the displayed time window at a fixed sample interval. For recorded data only the
    ''' visible slice grows. For live modes new timing is staged and sent to the model.
    ''' </summary>
    Public Sub TimeDouble()
        Dim iChannel, ichan, iCount As Integer
        Dim CUTotal As Double
        Dim Totaltime As Double
        Dim iNbrDataStreams As Integer
        ' Recorded data: the slice is capped at the whole recording. For example, RecData.Length
        ' 10000 at sampleInterval 1e-6 gives 0.01 s. With SubRecPts 4000 the new window is 0.008
        ' s, or 8000 points. The next press asks for 0.016 s, which is capped to 0.01 s, or 10000
        ' points.
        If HWRecordSourceStatus.Contains("Rec") Then
            iChannel = 0
            ichan = 0
            CUTotal = RecData.Length * sampleInterval
            Totaltime = 0
            Totaltime = SubRecPts * sampleInterval * 2
            If (Totaltime > CUTotal) Then Totaltime = CUTotal
            SubRecPts = Totaltime / sampleInterval
            sPoints.Text = SubRecPts
            TimeWindowVal = sampleInterval * SubRecPts
            ' UnitConverter fills strUnit from the new window length. That same text is shown and
            ' handed to IMain as the X-axis per-division string.
            UnitConverter("S", 1, TimeWindowVal, strUnit)
            TimeWindow2.Text = strUnit
            IMain.sXAxisPerDivision = strUnit
        Else
            ' CW capture doubles the point count with no display limit check. The *Set values,
            ' Changes and Status must all be set before RequestChangeToModel is called.
            If OperatingMode = OperatingModes.CWCapture Then
                samplePointsSet = samplePoints * 2
                sampleIntervalSet = sampleInterval
                sampleFrequencySet = sampleFrequency
                TimeWindowSet = samplePointsSet * sampleIntervalSet
                Changes = ChangeValues.Timing
                Status = StatusValues.RequestChange
                IMain.RequestChangeToModel()
            ElseIf OperatingMode <> OperatingModes.CaptureToFile Then

                ' CaptureDisplay counts one data stream per segment; other live modes count one.
                ' The doubled count times the streams must fit the segmented display limit. For
                ' example, 50000 points and 4 segments gives 400000, which is allowed within a
                ' 500000 limit.
                iNbrDataStreams = 1
                If OperatingMode = OperatingModes.CaptureDisplay Then
                    iNbrDataStreams = nbrSegments
                End If
                If (samplePoints * 2 * iNbrDataStreams) <= iNumberOfDisplayPointsLimitSegmented Then
                    samplePointsSet = samplePoints * 2
                    sampleIntervalSet = sampleInterval
                    sampleFrequencySet = sampleFrequency
                    TimeWindowSet = samplePointsSet * sampleIntervalSet
                    Changes = ChangeValues.Timing
                    Status = StatusValues.RequestChange
                    IMain.RequestChangeToModel()
                Else
                    ' When the doubled request is too large, the message is shown and repainted, a
                    ' beep sounds, and the UI thread pauses 1.5 s before the clamped request is
                    ' sent. For example, 100000 points and 4 segments needs 800000, so with a
                    ' limit of 500000 the request is clamped to 125000 points per stream.
                    StatusDisplay.Text = "Desired Display Points Exceeds Maximum of " & iNumberOfDisplayPointsLimit & " points."
                    Update()
                    Beep()
                    Thread.Sleep(1500)
                    ' Instead of the doubled count, the request is clamped to the segmented
                    ' display limit shared across all data streams, at the same interval.
                    samplePointsSet = iNumberOfDisplayPointsLimitSegmented \ iNbrDataStreams
                    sampleIntervalSet = sampleInterval
                    sampleFrequencySet = sampleFrequency
                    TimeWindowSet = samplePointsSet * sampleIntervalSet
                    Changes = ChangeValues.Timing
                    Status = StatusValues.RequestChange
                    IMain.RequestChangeToModel()
                    Update()


                End If
                ' The streaming settings panel is refreshed only when it is open, so it shows the
                ' new timing.
                If bStreamPanelEnabled = True Then 'update the ADC NSSettings Form if Open
                    oStream.ADCStreamingPanelUpdate()
                End If

            Else
                ' Capture-to-file always doubles the point count with no display limit check, then
                ' sends the same timing request as the live modes.
                iNbrDataStreams = 1
                If oStream.SegmentedCaptureBox.Checked Then
                    iNbrDataStreams = nbrSegments
                End If
                samplePointsSet = samplePoints * 2
                sampleIntervalSet = sampleInterval
                sampleFrequencySet = sampleFrequency
                TimeWindowSet = samplePointsSet * sampleIntervalSet
                Changes = ChangeValues.Timing
                Status = StatusValues.RequestChange
                IMain.RequestChangeToModel()
                If bStreamPanelEnabled = True Then 'update the ADC NSSettings Form if Open
                    oStream.ADCStreamingPanelUpdate()
                End If

            End If
        End If
    End Sub


#End Region 'ORA Control Click Handlers

#Region "MenuItem Click Handlers"


#End Region 'MenuItem Click Handlers


End Class
