' Copies the instrument state held in IMain onto this form's controls, chart series and menus, and
' reacts to acquisition results, errors and timeouts. GetCurrentStatus is the broad refresh: it
' either hands off to SetSimulationMode and stops, or fills every control from IMain and then
' calls GetTrigStatus, GetOVStatus and ReadDisplayScalePerDivision. UpdateGUIFromStatus and
' UpdateGUIForMeas set the mode and measurement selectors with bHoldModeChange or bHoldMeasChange
' raised only while the selector changes. RecordMode plays RecData back as overlapping chunks
' through PlotData until RecExitFlag is set. The error and timeout handlers show a status, pause,
' and then clear the shared loop flags TrigLoop, ProcessFlag and bContThreadRunning.
Imports System.Threading
Imports CenterSpace.NMath.Stats

Partial Public Class ORA
    Inherits Form

    'Get Current Instrument Status
    Public Sub GetCurrentStatus()
        Dim iTemp As Integer

        ' A simulated source hands off to SetSimulationMode and returns at once, so nothing below
        ' runs in that case; a source matching none of the three cases leaves the label unchanged
        ' and the refresh continues.
        Select Case IMain.eDataInputSource
            Case DataInputSource.Hardware
                SourceLabel.Text = "Data Source: HW"
            Case DataInputSource.Recording
                SourceLabel.Text = "Data Source: Rec"
            Case DataInputSource.Simulated
                Call SetSimulationMode()
                Exit Sub
        End Select

        ExtRefLbl.Text = IMain.sExternalReferenceStatus

        If IMain.bOVStatus = True Then
            OVLabel.Visible = True
        Else
            OVLabel.Visible = False
        End If

        'Update Time units
        TimeSetTerm.SelectedIndex = IMain.iTimeWindowSettingTerminator
        UnitsBox.SelectedIndex = IMain.iTimeUnits


        ' Get the time units
        chart.BeginUpdate()
        ' sTimeUnits is a form-level string that this method does not set, so the axis caption
        ' shows whatever was last stored there.
        chart.ViewXY.XAxis.Units.Text = sTimeUnits
        chart.EndUpdate()

        SegmentBox.Text = CStr(IMain.iSegmentCount)

        UpdateMarkerPanel()

        ' The display flags are applied first and then overridden: with
        ' bDisplayDetector1ProcessedResults True but bEnableDT1 False, CH1FreqPhaseBtn ends
        ' unchecked.
        CH1FreqPhaseBtn.Checked = IMain.bDisplayDetector1ProcessedResults
        CH2FreqPhaseBtn.Checked = IMain.bDisplayDetector2ProcessedResults

        'Turn off the display of a detector that is not enabled
        If Not IMain.bEnableDT1 Then CH1FreqPhaseBtn.Checked = False
        If Not IMain.bEnableDT2 Then CH2FreqPhaseBtn.Checked = False

        ' IMain keeps the phase reference frequency in Hz and the control shows MHz, so 2,500,000
        ' Hz appears as 2.5.
        FBiasControl.Value = IMain.dFrequencySetValueForPhase / 1000000

        PointAverages.Value = IMain.iSmoothingFactor

        PulseSetForFreq.Value = IMain.iPulseToUseForAverage

        bHoldExecute = True
        bHoldExecute = False
        TimeSetTerm.SelectedIndex = IMain.iTimeWindowSettingTerminator
        UnitsBox.SelectedIndex = IMain.iTimeUnits

        FreezeScale.Checked = IMain.bFreezeAutoscaling

        YPerDivA.Text = IMain.sYAxisPerDivision
        XPerDivA.Text = IMain.sXAxisPerDivision

        ' A selected average count of zero is shown as the text "OFF" rather than "0";
        ' GetAveragingStatus applies the same rule.
        If IMain.iNumberOfSelectedAverages <> 0 Then
            FTavgSet.Text = CStr(IMain.iNumberOfSelectedAverages)
        Else
            FTavgSet.Text = "OFF"
        End If

        FTavgDisplay.Text = CStr(IMain.iCurrentAverageCount)

        SegmentBox.Text = CStr(IMain.iSegmentCount)
        FreqRefLabel.Text = IMain.sFrequencyAppliedForPhase

        If IMain.bApplyFrequencyToPhase Then
            RemoveFreqBox.Checked = True
        Else
            RemoveFreqBox.Checked = False
        End If

        ' Set channel display
        iTemp = IMain.iDT1AssignRFChannel
        ' Maps the detector's RF channel number to its label; a value outside RF1 to RF4 leaves
        ' the box text as it was.
        Select Case iTemp
            Case eRFMode.RF1
                FTDET1ChanBox.Text = "RF1"

            Case eRFMode.RF2
                FTDET1ChanBox.Text = "RF2"

            Case eRFMode.RF3
                FTDET1ChanBox.Text = "RF3"

            Case eRFMode.RF4
                FTDET1ChanBox.Text = "RF4"
        End Select

        iTemp = IMain.iDT2AssignRFChannel
        Select Case iTemp
            Case eRFMode.RF1
                FTDet2ChanBox.Text = "RF1"

            Case eRFMode.RF2
                FTDet2ChanBox.Text = "RF2"

            Case eRFMode.RF3
                FTDet2ChanBox.Text = "RF3"

            Case eRFMode.RF4
                FTDet2ChanBox.Text = "RF4"
        End Select

        'Process Scaling 

        UnitConverter("Hz", 1, IMain.dAverageFrequencyOfPulse, strUnit)
        ' strUnit is read straight after being passed to UnitConverter with the average pulse
        ' frequency in Hz, so this label shows the text that call left there.
        PAvFreqResult.Text = strUnit

        Call GetTrigStatus()
        Call GetOVStatus()

        ' There is no Else here, so leaving CW capture does not show FreqTimeBox again in this
        ' method.
        If IMain.eOperatingMode = OperatingModes.CWCapture Then
            FreqTimeBox.Visible = False
        End If


        ' Points shows markers only, Both shows markers and lines, and any other value, including
        ' unknown ones, falls to lines only, so lines are the default.
        Select Case IMain.iPointLineMode
            Case eMarkerChoice.Points
                Call ShowPoints()
                Call HideLines()
                LineBox.Checked = False
                PointBox.Checked = True
            Case eMarkerChoice.Both
                Call ShowPoints()
                Call ShowLines()
                LineBox.Checked = True
                PointBox.Checked = True
            Case Else
                Call HidePoints()
                Call ShowLines()
                LineBox.Checked = True
                PointBox.Checked = False
        End Select


        CWProgress.Value = 0

        If IMain.bIFSubSamplingEnabled Then
            IfSubSampleBox.Checked = True
        Else
            IfSubSampleBox.Checked = False
        End If

        Select Case IMain.iTimeUnits
            Case eTimeUnits.Ms


            Case eTimeUnits.Us


        End Select

        ' The CW analyzer menu is usable only in CW capture mode and is disabled in every other
        ' mode.
        If IMain.eOperatingMode = OperatingModes.CWCapture Then
            CWAnalyzerToolStripMenuItem.Enabled = True

        Else
            CWAnalyzerToolStripMenuItem.Enabled = False
        End If

        ' Both differential measurements show only the difference series; every other measurement
        ' hides it and lets each RF and detector series follow its enable flag.
        Select Case IMain.eMeasurementType
            Case Measurements.DifferentialFrequency
                ' Turn off the plotting
                chart.BeginUpdate()
                ls1.Visible = False
                ls2.Visible = False
                ls3.Visible = False
                ls4.Visible = False
                lsdt1.Visible = False
                lsdt2.Visible = False
                lsdiff.Visible = True

                chart.EndUpdate()
            Case Measurements.DifferentialPhase
                ' Turn off the plotting
                chart.BeginUpdate()
                ls1.Visible = False
                ls2.Visible = False
                ls3.Visible = False
                ls4.Visible = False
                lsdt1.Visible = False
                lsdt2.Visible = False
                lsdiff.Visible = True
                chart.EndUpdate()
            Case Else
                ' Turn on plotting series if required. (Deep Capture Mode)
                chart.BeginUpdate()
                ' Both branches set the same series visibility; only the chart title differs, and
                ' it is changed only for FrequencyVersusTime, so other measurement types keep
                ' whatever title was last set.
                If IMain.bDifferentialMode Then
                    If IMain.eMeasurementType = Measurements.FrequencyVersusTime Then
                        chart.Title.Text = "Differential Frequency vs Time"
                    End If

                    ls1.Visible = IMain.bEnableRF1
                    ls2.Visible = IMain.bEnableRF2
                    ls3.Visible = IMain.bEnableRF3
                    ls4.Visible = IMain.bEnableRF4
                    lsdt1.Visible = IMain.bEnableDT1
                    lsdt2.Visible = IMain.bEnableDT2

                    lsdiff.Visible = False

                Else
                    If IMain.eMeasurementType = Measurements.FrequencyVersusTime Then
                        chart.Title.Text = "Frequency vs Time"
                    End If

                    ls1.Visible = IMain.bEnableRF1
                    ls2.Visible = IMain.bEnableRF2
                    ls3.Visible = IMain.bEnableRF3
                    ls4.Visible = IMain.bEnableRF4
                    lsdt1.Visible = IMain.bEnableDT1
                    lsdt2.Visible = IMain.bEnableDT2

                    lsdiff.Visible = False
                End If
                chart.EndUpdate()
        End Select

        ' The averaged series are only hidden here when averaging is off; nothing in this method
        ' shows them, so turning averaging on leaves their visibility to other code.
        If Not IMain.bAveragingEnable Then
            lsavg1.Visible = False
            lsavg2.Visible = False
        End If

        ' In CW capture the pulse average frequency text written above is cleared again and its
        ' label hidden.
        If IMain.eOperatingMode = OperatingModes.CWCapture Then
            PAvFreqResult.Text = ""
            PAvFreqLbl.Visible = False
        End If

        ' Per-division scale text is read last, after the axis units and series visibility have
        ' been set.
        Call ReadDisplayScalePerDivision()

    End Sub
    'End GetCurrentSTatus


    Private Sub UpdateGUIFromStatus()
        'Updates GUI after Acquisition and "Status Info" Recall

        Select Case IMain.eOperatingMode
            ' The mode radio button is checked only while bHoldModeChange is True, so the flag is
            ' raised for exactly that assignment and dropped straight after.
            Case OperatingModes.CaptureDisplay
                bHoldModeChange = True
                DeepCapture.Checked = True
                bHoldModeChange = False
                Try
                    ' Segment count is parsed from the box text; non-numeric text such as "abc"
                    ' makes CInt throw, and the catch resets both the count and the box to 3.
                    nbrSegments = CInt(SegmentBox.Text)
                Catch ex As Exception
                    nbrSegments = 3
                    SegmentBox.Text = "3"
                End Try

                Label6.Text = "Pts/Seg:"
                bContinuousSweep = False

                DisplaySelect.Visible = True
                FreqTimeBox.Visible = True
                CWProgress.Visible = False


                If Not myCWControl Is Nothing Then
                    If myCWControl.Visible Then myCWControl.Visible = False
                End If
                IfSubSampleBox.Visible = False
                ' Any exception raised while reaching the RF buttons on myControls is swallowed,
                ' so the rest of the mode switch still completes.
                Try
                    myControls.ShowRF1Btn.Enabled = True
                    myControls.ShowRF2Btn.Enabled = True
                    myControls.ShowRF3Btn.Enabled = True
                    myControls.ShowRF4Btn.Enabled = True
                Catch ex As Exception
                End Try
                FreqTimeBox.Visible = False

            Case OperatingModes.CaptureToFile
                bHoldModeChange = True
                StreamBtn.Checked = True
                bHoldModeChange = False
                DisplaySelect.Visible = True
                bContinuousSweep = False
                FreqTimeBox.Visible = True
                CWProgress.Visible = False


                If Not myCWControl Is Nothing Then
                    If myCWControl.Visible Then myCWControl.Visible = False
                End If
                IfSubSampleBox.Visible = False
                Try
                    myControls.ShowRF1Btn.Enabled = True
                    myControls.ShowRF2Btn.Enabled = True
                    myControls.ShowRF3Btn.Enabled = True
                    myControls.ShowRF4Btn.Enabled = True
                Catch ex As Exception
                End Try
                ' bRemoteSegmentAnalysis picks which capture-to-file setup runs, local or remote;
                ' exactly one of them is called.
                If Not bRemoteSegmentAnalysis Then
                    Call CaptureToFileMode()
                Else
                    Call CaptureToFileModeRemote()
                End If

            ' Unlike the other modes, this case leaves bContinuousSweep unchanged and does not
            ' touch the RF buttons on myControls.
            Case OperatingModes.ContinuousSweep
                bHoldModeChange = True
                ContDisplay.Checked = True
                bHoldModeChange = False
                Label6.Text = "#Points:"
                DisplaySelect.Visible = True
                FreqTimeBox.Visible = True
                CWProgress.Visible = False


                If Not myCWControl Is Nothing Then
                    If myCWControl.Visible Then myCWControl.Visible = False
                End If
                IfSubSampleBox.Visible = False

                FreqTimeBox.Visible = False

            Case OperatingModes.SingleSweep
                bHoldModeChange = True
                SingDisplay.Checked = True
                bHoldModeChange = False
                Label6.Text = "#Points:"
                bContinuousSweep = False
                DisplaySelect.Visible = True
                FreqTimeBox.Visible = True
                CWProgress.Visible = False

                If Not myCWControl Is Nothing Then
                    If myCWControl.Visible Then myCWControl.Visible = False
                End If

                Try
                    myControls.ShowRF1Btn.Enabled = True
                    myControls.ShowRF2Btn.Enabled = True
                    myControls.ShowRF3Btn.Enabled = True
                    myControls.ShowRF4Btn.Enabled = True
                Catch ex As Exception

                End Try
                IfSubSampleBox.Visible = False
                FreqTimeBox.Visible = False

            ' Entering CW capture clears trace data both in IMain and on the chart, forces
            ' PointAverages to 64, shows the IF sub-sampling option and enables StartBtn.
            Case OperatingModes.CWCapture
                bHoldModeChange = True
                LongFT.Checked = True
                bHoldModeChange = False
                Label6.Text = "#Points:"
                bContinuousSweep = False
                PAvFreqResult.Text = ""
                PAvFreqLbl.Visible = False

                DisplaySelect.Visible = False
                FreqTimeBox.Visible = False
                CWProgress.Visible = True
                IMain.ClearTraceDataValues()
                ClearDisplayTraces()

                PointAverages.Value = 64

                IfSubSampleBox.Visible = True
                Try
                    myControls.ShowRF1Btn.Enabled = True
                    myControls.ShowRF2Btn.Enabled = True
                    myControls.ShowRF3Btn.Enabled = True
                    myControls.ShowRF4Btn.Enabled = True
                Catch ex As Exception

                End Try
                StartBtn.Enabled = True

        End Select
        ' Repaints the form synchronously so the new mode layout appears before control returns to
        ' the caller.
        Me.Update()

    End Sub
    'End UpdateGUIFromStatus


    Private Sub UpdateGUIForMeas()
        'Updates GUI after Segment Setting changes
        bHoldMeasChange = True
        ' The measurement enum value is used directly as the list index, so DisplaySelect's item
        ' order must match the Measurements enum order.
        DisplaySelect.SelectedIndex = IMain.eMeasurementType
        bHoldMeasChange = False
        Me.Update()

        ' Volts versus time hides the pulse average frequency label and result; nothing here shows
        ' them again for other measurements.
        If IMain.eMeasurementType = Measurements.VoltsVersusTime Then
            PAvFreqLbl.Visible = False
            PAvFreqResult.Visible = False
        End If

        CheckMeasurementAnnotation()

    End Sub
    'End UpdateGUIForMeas


    Private Sub UpdateGUIRemoteMeasPreset()
        ' A remote measurement preset rebuilds the form through InitializeMainForm rather than
        ' updating single controls.
        Call InitializeMainForm()
    End Sub
    'End UpdateGUIRemoteMeasPreset


    Private Sub UpdateGUIRemoteMeasSet()
        ' Updates GUI to match STDF Display
        Call UpdateDisplayAnnotation()
    End Sub
    'End UpdateGUIMeasSet


    Private Sub GetRecordingStatus()
        'Display Recording file name
        DisplayStatus("Recording File Loaded: " & IMain.sFileNameForStorage)

        ' Loading a recording switches the source label and disables hardware input controls.
        SourceLabel.Text = "Data Source:Rec"
        Call DisableHWInput()
    End Sub
    'End GetRecordingStatus

    Private Sub UpdateDisplayScalingForTime()
        'Update display scaling given time response for time
    End Sub

    Private Sub GetDisplayScalingAndCursors()
        'Get the current display scaling (X,Y values and cursors (if controls enabled))
        Dim tempYRange As Double
        Dim tempXRange As Double

        ' Axis limits come straight from the scale values stored in IMain, inside one
        ' BeginUpdate/EndUpdate pair so the chart redraws once.
        chart.BeginUpdate()
        chart.ViewXY.XAxis.Maximum = IMain.dXMaxScaleValue
        chart.ViewXY.XAxis.Minimum = IMain.dXMinScaleValue
        chart.ViewXY.YAxes(0).Maximum = IMain.dYMaxScaleValue
        chart.ViewXY.YAxes(0).Minimum = IMain.dYMinScaleValue

        tempYRange = (IMain.dYMaxScaleValue - IMain.dYMinScaleValue)
        tempXRange = (IMain.dXMaxScaleValue - IMain.dXMinScaleValue)
        ' Each axis gets ten major divisions, so X from 0 to 0.005 gives a division of 0.0005;
        ' equal maximum and minimum give a division of zero.
        chart.ViewXY.XAxis.MajorDiv = tempXRange / 10.0
        chart.ViewXY.YAxes(0).MajorDiv = tempYRange / 10.0
        chart.EndUpdate()
        Call ReadDisplayScalePerDivision()

        ' With cursor controls enabled, markers are shown, the sliders are set to their minimum,
        ' the form is repainted and paused for 50 ms, and only then are the four cursor lines
        ' placed at the positions stored in IMain.
        If bCursorControlsEnabled Then

            ShowMkrs()
            CentMkrBtn.Text = "Hide Markers"

            If Not CursorYSet.Visible Then
                Call EnableCursorControls()

            End If
            CursorXSet.Value = CursorXSet.Minimum
            CursorYSet.Value = CursorYSet.Minimum
            Me.Update()
            Thread.Sleep(50)

            chart.BeginUpdate()
            ' Each cursor takes its X position on its line series and its Y value on its constant
            ' line, and the chart is updated after each of the first three pairs.
            lsc1.ValueAtXAxis = IMain.dCursor1XValue
            cl1.Value = IMain.dCursor1YValue
            chart.Update()

            lsc2.ValueAtXAxis = IMain.dCursor2XValue
            cl2.Value = IMain.dCursor2YValue
            chart.Update()

            lsc3.ValueAtXAxis = IMain.dCursor3XValue
            cl3.Value = IMain.dCursor3YValue
            chart.Update()

            lsc4.ValueAtXAxis = IMain.dCursor4XValue
            cl4.Value = IMain.dCursor4YValue
            chart.EndUpdate()
            Me.Update()
            Call UpdateMarkers()

        Else
            ' With cursor controls disabled the markers are hidden and the cursor controls are
            ' turned off only if CursorYSet is still visible.
            Call HideMkrs()
            CentMkrBtn.Text = "Show Markers"
            If CursorYSet.Visible Then
                Call DisableCursorControls()
            End If

        End If

        Call ReadDisplayScalePerDivision()


        Me.Update()
    End Sub
    'End GetDisplayScalingAndCursors


    Private Sub MatchDisplayToXWindow(ByVal xMax As Double)
        'Sets display of Y Axis, given length of X or Time Window

        If IMain.dCursor1XValue = IMain.dCursor2XValue And IMain.dCursor2XValue = IMain.dCursor3XValue And IMain.dCursor3XValue = IMain.dCursor4XValue Then
            ' if all markers are at the same position, hide
            MkrPanelBottom.Visible = False
            MkrPanelTop.Visible = False
        Else
            ' The panels are hidden only when all four cursor X values are exactly equal as
            ' doubles; any single difference shows both panels.
            MkrPanelBottom.Visible = True
            MkrPanelTop.Visible = True
        End If

        ' Adjust scale around current time window

        Select Case Measurement
            ' The switch uses the form's own Measurement value, not IMain; the differential
            ' measurements reuse the frequency and phase zooms, and any other value leaves scaling
            ' untouched.
            Case Measurements.VoltsVersusTime
                ScaleZoomA()


            Case Measurements.FrequencyVersusTime
                ScaleZoomFT()

            Case Measurements.PhaseVersusTime
                ScaleZoomPT()

            Case Measurements.PowerVersusTime
                ScaleZoomPwrT()

            Case Measurements.DifferentialFrequency
                ScaleZoomFT()

            Case Measurements.DifferentialPhase
                ScaleZoomPT()
        End Select


    End Sub 'MatchDisplayToXWindow


    ''' <summary>
    ''' CursorYSet visibility serves as the sign of whether cursor controls are on, so they are only
    ''' enabled or disabled when that differs from bCursorControlsEnabled.
    ''' </summary>
    Private Sub UpdateCursorControlValues()
        If bCursorControlsEnabled Then
            If Not CursorYSet.Visible Then Call EnableCursorControls()
            MkrSelect.SelectedIndex = IMain.iCursorControlSelection
            ' The stored selection and slider positions from IMain are restored when enabled; when
            ' disabled, the selection and both sliders are reset to zero.
            CursorXSet.Value = IMain.iCursorXControlValue
            CursorYSet.Value = IMain.iCursorYControlValue

        Else
            If CursorYSet.Visible Then Call DisableCursorControls()
            MkrSelect.SelectedIndex = 0
            CursorXSet.Value = 0
            CursorYSet.Value = 0
        End If

    End Sub 'UpdateCursorControlValues


    ''' <summary>
    ''' Shows the selected average count, or "OFF" for zero, and the running count, repeating the
    ''' averaging part of GetCurrentStatus.
    ''' </summary>
    Private Sub GetAveragingStatus()
        'update display with averaging information
        If IMain.iNumberOfSelectedAverages <> 0 Then

            FTavgSet.Text = CStr(IMain.iNumberOfSelectedAverages)
        Else

            FTavgSet.Text = "OFF"
        End If

        FTavgDisplay.Text = CStr(IMain.iCurrentAverageCount)

    End Sub
    'end GetAveragingStatus


    Private Sub GetPhaseFreqStatus()
        'update display with phase frequency settings 
        If IMain.bApplyFrequencyToPhase Then
            ' Repeats the phase frequency part of GetCurrentStatus: the apply-frequency checkbox
            ' and the MHz value of the Hz setting.
            RemoveFreqBox.Checked = True
        Else
            RemoveFreqBox.Checked = False
        End If
        FBiasControl.Value = IMain.dFrequencySetValueForPhase / 1000000
    End Sub
    'end GetPhaseFreqStatus


    Private Sub UpdateDisplayTimingInformation()
        'Update display with timing information
        Dim dStartTimeValue, dTimeWindowVal As Double
        Dim dMultiplier As Double
        Dim sArr() As String

        TimeWindow2.Text = IMain.sSampleTimeWindowDisplay
        SampFreqBox.Text = IMain.sSampleFrequencyDisplay
        sPoints.Text = IMain.sSamplePointsDisplay

        TimeSetTerm.SelectedIndex = IMain.iTimeWindowSettingTerminator



        ' Terminator index 0 to 3 maps to a multiplier of 1, 1,000, 1,000,000 and 1,000,000,000;
        ' any other index uses 1,000,000.
        dMultiplier = 1
        Select Case IMain.iTimeWindowSettingTerminator
            Case 0
                dMultiplier = 1
            Case 1
                dMultiplier = 1000
            Case 2
                dMultiplier = 1000000
            Case 3
                dMultiplier = 1000000000
            Case Else
                dMultiplier = 1000000
        End Select


        ' need to convert to desired time units, and then multiple or divide
        ' by multiplier, according to ratio.  eg. time window is 5 ms, then
        ' in ns, this is 5000, so 5000/ 1000 * 1000000 Need to put in time base units, ie
        ' S, first, then multiply by desired ratio, ie, if desired time is us = 1.

        sArr = IMain.sSampleTimeWindowDisplay.Split(" "c)

        ' The display string must be a number, one space and a unit; with no second token sArr(1)
        ' throws, and a unit other than S, MS, US or NS leaves the start value at zero.
        dStartTimeValue = 0

        Select Case UCase(sArr(1))
            Case "S"
                dStartTimeValue = CDbl(sArr(0)) / 1
            Case "MS"
                dStartTimeValue = CDbl(sArr(0)) / 1000
            Case "US"
                dStartTimeValue = CDbl(sArr(0)) / 1000000
            Case "NS"
                dStartTimeValue = CDbl(sArr(0)) / 1000000000
        End Select

        ' The window is first turned into seconds and then scaled by the multiplier, so "5 ms"
        ' with terminator 2 gives 5 / 1000 = 0.005 and then 0.005 × 1,000,000 = 5000.
        dTimeWindowVal = dStartTimeValue * dMultiplier
        ' Put timing information on GUI
        TimeWindVal.Value = dTimeWindowVal

    End Sub
    'end UpdateDisplayTimingInformation


    Public Sub GetOVStatus()
        'Get current OV status and updates GUI
        If IMain.bOVStatus = True Then
            ' Mirrors bOVStatus onto the overload label; GetCurrentStatus sets the same label
            ' early and then calls this again.
            OVLabel.Visible = True
        Else
            OVLabel.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Mirrors bTriggerActive onto TrigLed; GetCurrentStatus calls it after the pulse frequency
    ''' result is filled in.
    ''' </summary>
    Public Sub GetTrigStatus()
        'Get current Trig status and updates GUI
        If IMain.bTriggerActive = True Then
            TrigLed.Checked = True
        Else
            TrigLed.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Disables the main, acquisition and time groups and most menus, and hides the detector
    ''' controls; nothing in this method turns them back on, and GetCurrentStatus returns right
    ''' after calling it.
    ''' </summary>
    Public Sub SetSimulationMode()
        'Place instrument into simulation mode
        'Disable mouse

        SourceLabel.Text = "Simulation Mode"
        SourceLabel.ForeColor = Color.MediumBlue
        StatusInd.ActiveLedColor = Color.LightBlue
        StatusInd.InactiveLedColor = Color.LightBlue
        MainGroup.Enabled = False
        AcqGroup.Enabled = False
        SettingsBtn.Visible = False
        SettingsBtn.Enabled = False
        TimeGroup.Enabled = False
        PresetToolStripMenuItem.Enabled = False
        StateToolStripMenuItem.Enabled = False
        StateToolStripMenuItem1.Enabled = False
        SaveSignalToolStripMenuItem.Enabled = False
        SignalRF2ToolStripMenuItem.Enabled = False
        SignalRF3ToolStripMenuItem.Enabled = False
        SignalRF4ToolStripMenuItem.Enabled = False
        ControlToolStripMenuItem.Enabled = False
        UtilitiesToolStripMenuItem.Enabled = False
        ADCParameterCalculatorToolStripMenuItem.Enabled = False
        CH1FreqPhaseBtn.Visible = False
        CH2FreqPhaseBtn.Visible = False
        FTDET1ChanBox.Visible = False
        FTDet2ChanBox.Visible = False
    End Sub
    'End SetSimulationMode


    Private Sub UpdateLocalProgressBar()
        'Updates local Progress Bar
        CWProgress.Value = IMain.iProgressBarValue
        ' Repaints the bar and then the form at once so progress shows while the caller is still
        ' busy.
        CWProgress.Update()
        Me.Update()
    End Sub
    'End UpdateLocalProgressBar


    Public Sub RecordMode()
        'Play back the recorded data in overlapping sub records
        Dim pointIndex As Integer = 0
        Dim dataIndex As Integer
        dataIndex = 0
        Dim startIndex As Integer = 0

        RecExitFlag = False
        ' Each chunk is a tenth of the record by integer division, so 10,005 points gives 1000; a
        ' record under 10 points gives zero-length chunks and an overlap step of zero.
        SubRecPts = RecData.Length \ 10
        ' Overlap is the step between chunk starts, taken from this record's chunk length. For
        ' example, 1000 points at a setting of 25 gives 1000 - 250 = 750, so each chunk shares 250
        ' points with the one before.
        overlap = CInt(Math.Round(SubRecPts - OverLapSetValue * 0.01 * SubRecPts))
        samplePoints = SubRecPts
        ' The chunk's time span is the sample interval times the chunk length, and the text from
        ' UnitConverter is parsed back with CDbl, so it must be purely numeric.
        TimeWindowVal = sampleInterval * SubRecPts
        UnitConverter("S", 1, TimeWindowVal, strUnit)
        TimeWindow = CDbl(strUnit)
        fullScale1 = StatsFunctions.MaxValue(RecData) * 3.05
        ReDim Preserve CH1Data(SubRecPts - 1)
        ReDim Preserve CH1DataX(SubRecPts - 1)

        ' Runs until RecExitFlag is set elsewhere; each pass copies one chunk starting at
        ' startIndex into CH1Data and plots it.
        Do While Not RecExitFlag
            TrigLed.Checked = True
            ReDim CH1Data(SubRecPts - 1)

            For pointIndex = 0 To SubRecPts - 1
                CH1Data(pointIndex) = RecData(dataIndex)
                dataIndex = dataIndex + 1
                ' At the end of the record the copy stops and CH1Data is cut to the points taken:
                ' a 10,005-point record and a chunk starting at 9,750 gives 255 points, and the
                ' next read restarts at index 0.
                If dataIndex >= RecData.Length Then
                    dataIndex = 0
                    ReDim Preserve CH1Data(pointIndex)
                    Exit For
                End If
            Next

            ' The start moves on by the overlap step, so with a step of 750 chunks begin at 0,
            ' 750, 1500 and so on, returning to 0 once past the end.
            startIndex = startIndex + overlap
            If startIndex >= RecData.Length Then startIndex = 0
            dataIndex = startIndex

            ' After a 25 ms pause both data flags are raised before PlotData, so the plotting code
            ' sees a new volts chunk on every pass.
            Thread.Sleep(25)
            dataValid = True
            NewDataVolt = True
            Me.PlotData()
        Loop
    End Sub
    'End RecordMode


    Public Sub SingleAcquisitionComplete()
        ' Turns the trigger LED off, plots the finished record and then clears ProcessFlag, in
        ' that order.
        TrigLed.Checked = False
        Me.PlotData()
        ProcessFlag = False
    End Sub
    'End SingleAcquisitionComplete


    Public Sub AcquireErrorHandler()
        ' The LED turns red, and AcqBegun picks which acquire object's error message is shown,
        ' myAcquireCont if set and myAcquire otherwise.
        StatusInd.ActiveLedColor = Color.Red
        If AcqBegun Then
            StatusDisplay.Text = myAcquireCont.ErrorMessage
        Else
            StatusDisplay.Text = myAcquire.ErrorMessage
        End If
        Me.Update()
        ' The 2 s pause keeps the message on screen before the loop flags are cleared and the
        ' acquisition loops can stop.
        Thread.Sleep(2000)
        TrigLoop = False
        ProcessFlag = False
        bContThreadRunning = False
    End Sub
    'End AcquireErrorHandler


    Public Sub AcquisitionTimeoutEvent()
        ' The LED turns yellow and the timeout text stays for 2.5 s before the loop flags are
        ' cleared and the single-acquisition worker is asked to cancel.
        StatusInd.ActiveLedColor = Color.Yellow
        StatusDisplay.Text = "Signal Timeout ... Check Signal or Trigger"
        TrigLed.Checked = False
        Me.Update()
        Thread.Sleep(2500)
        TrigLoop = False
        ProcessFlag = False
        bContThreadRunning = False
        ' BackgroundWorker.CancelAsync only requests cancellation; the worker has to check its
        ' pending flag to stop, and the call throws if the worker does not support cancellation.
        oBWSingAcq.CancelAsync()
    End Sub
    'End AcquisitionTimeoutEvent

End Class
