Imports CenterSpace.NMath.Core

Imports Arction.WinForms.Charting
Imports Arction.WinForms.Charting.SeriesXY
Imports Arction.WinForms.Charting.Annotations
Imports Arction.WinForms.Charting.LineStyles
Imports Arction.WinForms.Charting.Views.MarkerMapView
Imports Arction.WinForms.Charting.MarkerShapes
Imports Arction.WinForms.Charting.Views.LineChartView
Imports Arction.WinForms.Charting.Axes

Imports VB = Microsoft.VisualBasic

Partial Public Class ORA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sends DIGitize, then reads the CH1 waveform and builds its time axis. On a failed DIG it
    ''' leaves dataValid False and returns without reading.
    ''' </summary>
    Public Sub ORA_Acquire()
        'deff the acquisition routine to be used with the AB Worker thread process
        'It sets the scope to an acquire state (DIGitize) and then grabs data 
        'Runs in the AB worker thread

        Dim triggertime As DateTime
        Dim timeoutold As Integer
        Dim stateold As Integer

        Dim sIO As String = ""
        StatusInd.ActiveLedColor = System.Drawing.Color.LimeGreen    'OK

        ' Data is marked invalid until a read completes, so a failed or partial read is never
        ' taken as new data.
        Globals.dataValid = False

        Dim bError As Boolean = False
        Dim sExactTrace As String
        sIO = ""
        Globals.dataValid = False
        Dim lTimeoutms As Long = 1500
        Dim bCheckForTimeout As Boolean = False
        ' The trigger deadline is now plus lTimeoutms (1500 ms).
        triggertime = Now.AddMilliseconds(lTimeoutms)

        Try
            'acquire
            Globals.oSC.WriteString(":DIG")

        Catch ex As Exception
            DisplayError("Acquisition Error:" & ex.Message)
            Exit Sub
        End Try

        'following executes unless a timeout occurred (desynced segment mode analysis)
        If Not bCheckForTimeout Then
            Try
                Dim nlist As Integer = 0
                Dim cList As String = ""

                'Read Data for CH 1
                Dim newsamples As Integer
                Dim curtracename As String
                Dim acsxold As String = ""
                Dim xinccheck As String = ""
                Dim xinc As Double
                Dim xorcheck As String = ""
                Dim [xor] As Double
                Dim i As Integer
                Dim aDataArray() As Double
                Dim bDataValid As Boolean
                Dim bFirstPass As Boolean = False
                Dim bProcessTrace As Boolean
                Dim bError1 As Boolean
                Dim ex1 As Exception

                'grab data for all active channels that are visible on the display
                'set the timing scales for each of the different channels
                'store the data to the globals variables as defined in globals.vb


                ReDim aDataArray(Globals.nbrSegments - 1)
                bFirstPass = False
                bProcessTrace = False
                bDataValid = False

                'grab ch1 data if visible
                If Globals.ShowRF1 Then
                    Try
                        Globals.oSC.WriteString(":WAV:SOUR CHAN1")
                        ' ReadList below parses comma-separated text, so the ASCII format must be
                        ' selected before DATA is queried.
                        Globals.oSC.WriteString(":WAV:FORM ASC")
                        Globals.oSC.WriteString(":WAV:POIN?")
                        Globals.samplePoints = Globals.oSC.ReadString()
                        ReDim Globals.CH1Data(Globals.samplePoints - 1)
                        Globals.oSC.WriteString(":WAV:DATA?")

                        Globals.CH1Data = Globals.oSC.ReadList(VisaComLib.IEEEASCIIType.ASCIIType_R8, ",")
                        Globals.dataValid = True
                        Globals.NewDataVolt = True
                    Catch ex1
                        Globals.dataValid = False
                        Globals.NewDataVolt = False
                    End Try

                    ' The time axis is built once, from the first visible channel read, and the
                    ' other channels are plotted against the same time axis.
                    If Not bProcessTrace Then
                        Globals.oSC.WriteString(":WAV:XINC?")
                        xinccheck = Globals.oSC.ReadString()
                        ' The reply is converted straight to Double, which works only because
                        ' headers are off; a non-numeric reply throws here and is reported by the
                        ' outer Catch.
                        xinc = xinccheck
                        Globals.oSC.WriteString(":WAV:XOR?")
                        xorcheck = Globals.oSC.ReadString()
                        [xor] = xorcheck

                        ReDim Globals.CHDataX(Globals.CH1Data.Length - 1)
                        ' DoubleVector(length, start, step) fills start + i*step, so sample i sits
                        ' at XOR + i*XINC; for XOR = -1e-6 s and XINC = 1e-9 s the first three
                        ' times are -1e-6, -0.999e-6 and -0.998e-6 s.
                        Dim data As New CenterSpace.NMath.Core.DoubleVector(Globals.CH1Data.Length, [xor], xinc)
                        Globals.CHDataX = data.ToArray()
                        bProcessTrace = True
                    End If


                End If

                ' end of grabbing data for ch1

                'grab ch2 data if visible
                If Globals.ShowRF2 Then
                End If

                'grab ch3 data if visible
                If Globals.ShowRF3 Then
                End If

                'grab ch4 data if visible
                If Globals.ShowRF4 Then
                End If

                'grab DT1 data if visible
                If Globals.ShowDT1 Then

                End If

                'grab DT2 data if visible
                If Globals.ShowDT2 Then
                End If

                Globals.dataValid = True

            Catch ex As Exception
                ' Any failure while reading marks the data invalid and shows the message as a
                ' critical error.
                Globals.dataValid = False
                sIO = "Error Collecting Data: " & ex.Message

                bError = True
                MsgBox(sIO, MsgBoxStyle.Critical, "Acquisition Error")
            End Try

        Else
            'Else a timeout occurred during collection, therefore no valid scope initialization
            Globals.dataValid = False
            StatusDisplay.Text = "Signal Timeout"
            StatusInd.ActiveLedColor = System.Drawing.Color.Yellow 'Problem or canceled by user
        End If



    End Sub
    Public Sub UnZoomAllGraphs()
    End Sub
    ''' <summary>
    ''' Puts the scope and the control panel into the default continuous-sweep state. It must run
    ''' before the mode handlers act, since they return while bScopeInitialized is False.
    ''' </summary>
    Public Sub InitialHWState()
        'deff to set the state of the oscilloscope prior to the start of
        'acquisiitons.

        Globals.bScopeInitialized = False

        ' The VISA timeout is in milliseconds and matches the 1500 ms used for the acquisition
        ' timeout.
        Globals.oSC.IO.Timeout = 1500
        ' Pending I/O is cleared first, then the instrument is reset to defaults, and then its
        ' status registers are cleared, before any query is sent.
        Globals.oSC.IO.Clear()
        Globals.oSC.WriteString("*RST")
        Globals.oSC.WriteString("*CLS")
        Globals.oSC.WriteString("*IDN?")
        Globals.sIDNValue = Globals.oSC.ReadString()

        ' With headers off, query replies carry only the value, so the XINC, XOR and POIN replies
        ' can be converted directly to numbers.
        Globals.oSC.WriteString(":SYST:HEAD OFF")

        ' DT1 reads CH1 and DT2 reads CH2 by default.
        Globals.DT1Map = ChannelMapping.ChannelOne
        Globals.DT2Map = ChannelMapping.ChannelTwo
        Globals.ActiveChannel = ChannelMapping.ChannelOne

        Globals.oSC.WriteString(":CHAN1:DISP ON")
        Globals.oSC.WriteString(":FUNC2:DISP ON")
        Globals.oSC.WriteString(":CHAN2:DISP OFF")
        Globals.oSC.WriteString(":CHAN3:DISP OFF")
        Globals.oSC.WriteString(":CHAN4:DISP OFF")
        Globals.oSC.WriteString(":FUNC4:DISP OFF")


        Globals.fullScale1Set = 4
        Globals.fullScale1 = 4
        Globals.fullScale2 = 4
        Globals.fullScale2Set = 4
        Globals.fullScale3 = 4
        Globals.fullScale3Set = 4
        Globals.fullScale4 = 4
        Globals.fullScale4Set = 4


        Globals.offset1 = 0
        Globals.offset1Set = 0
        Globals.offset2 = 0
        Globals.offset2Set = 0
        Globals.offset3 = 0
        Globals.offset3Set = 0
        Globals.offset4 = 0
        Globals.offset4Set = 0

        'RF 1 and DT 1 on
        'RF 2,3,4 and DT 2 off
        Globals.ShowRF1Set = True
        Globals.ShowRF2Set = False
        Globals.ShowRF3Set = False
        Globals.ShowRF4Set = False
        Globals.ShowDT1Set = True
        Globals.ShowDT2Set = False

        Globals.oSC.WriteString(":TIM:RANG 2.5e-6")
        ' Auto point count and auto sample rate are turned off so the fixed point count set next
        ' is kept.
        Globals.oSC.WriteString(":ACQ:POIN:AUTO OFF")
        Globals.oSC.WriteString(":ACQ:SRAT:AUTO OFF")
        Globals.oSC.WriteString(":ACQ:POIN " & Globals.sInitialSamplePoints)
        Globals.oSC.WriteString(":TIM:REF LEFT")
        Globals.oSC.WriteString(":ACQ:AVER OFF")
        Globals.oSC.WriteString(":TRIG:EDGE:SOUR CHAN1;SLOP POS")
        Globals.oSC.WriteString(":TRIG:LEV CHAN1, 0")
        ' AUTO sweep lets the scope trigger on its own when no rising edge through 0 V on CH1
        ' arrives.
        Globals.oSC.WriteString(":TRIG:SWE AUTO")
        ' A 10 µs holdoff after each trigger.
        Globals.oSC.WriteString(":TRIG:HOLD  10e-6")
        Globals.oSC.WriteString(":TRIG:HYST HSEN")
        Globals.oSC.WriteString(":STOP")
        Globals.oSC.WriteString(":CDIS")



        'Update controls and diag panels
        Globals.bControlInitialized = False

        Globals.myControls.CH1Sel.Checked = True
        Globals.myControls.CH1LED.Checked = True
        Globals.myControls.CH2Sel.Checked = False
        Globals.myControls.CH2LED.Checked = False
        Globals.myControls.CH3Sel.Checked = False
        Globals.myControls.CH3LED.Checked = False
        Globals.myControls.CH4Sel.Checked = False
        Globals.myControls.CH4LED.Checked = False
        Globals.myControls.ShowRF1Btn.Checked = True
        Globals.myControls.ShowRF2Btn.Checked = False
        Globals.myControls.ShowRF3Btn.Checked = False
        Globals.myControls.ShowRF4Btn.Checked = False
        Globals.myControls.Fs1.SelectedIndex = 2
        Globals.myControls.VOff1.Value = 0

        '(FFT selection)
        Globals.myControls.DT1Set.SelectedIndex = 0
        Globals.myControls.DT2Set.SelectedIndex = 1
        Globals.myControls.ShowDET1.Checked = True
        Globals.myControls.ShowDET2.Checked = False

        'Sets the different Trigger Parameters
        Globals.myControls.DiffCheckBox.Checked = False
        Globals.myControls.SwTrigBtn.Checked = True
        Globals.myControls.TrigChanSel.SelectedIndex = 0
        Globals.myControls.TrigSlopeSel.SelectedIndex = 0

        'Update the time out value
        Globals.myControls.TimeOutSetCtl.Value = 0.5D
        Globals.myControls.Update()
        Globals.bControlInitialized = True
        Globals.myControls.Hide()

        'Completed in setting up the default operating mode when the scope is powered up
        Globals.SwTrigger = True
        ' Set only after all controls are loaded. The mode handlers return while this is False, so
        ' the radio buttons and checkboxes changed above do not send mode requests during
        ' start-up.
        Globals.bScopeInitialized = True


        'Update cross-form display objects
        OVLabel.Visible = False
        StatusInd.Checked = True
        StatusDisplay.Text = "Oscilloscope Initialized"
        SourceLabel.Text = "Data Source: HW"

        Globals.OperatingMode = OperatingModes.ContinuousSweep

        Globals.bScopeActive = True                  'Send message to ABfunctions 


        Me.Update()

        ' ORA_Acquire reads CH1 only when ShowRF1 is True, so CH1 display is switched on here as
        ' well as in ShowRF1Set.
        Globals.ShowRF1 = True
        Globals.ShowDT1 = True
        Globals.FirstRun = True
        Globals.FirstRunY = True

    End Sub
    Private Sub PresetFormItems()

    End Sub


    Private Sub StartBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartBtn.Click
        'First reset any zoom and add the background thread to the queue  
        ClearLineSeries()
        ' RunWorkerAsync throws if the worker is already busy, so a second start is accepted only
        ' after the previous run has finished.
        oBWADCRun.RunWorkerAsync()
        StopBtn.Select()

    End Sub

    Private Sub oBWADCRun_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWADCRun.DoWork
        'This is the worker thread execution. It runs in the background while the main UI thread continues to operate.
        'The VISA.dll calls are ran in whatever thread they are called from (the myACQ is called by and runs in the
        'context of the background thread).

        'Initialize the progress bar to zero
        CWProgress.Value = 0
        'Start the operating mode
        If Globals.Status <> StatusValues.Running Then
            IMain.StartAcquisition()

        End If

    End Sub

    Private Sub SingDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingDisplay.CheckedChanged
        'operating mode set to singleshot... perform a stop and display a single trace
        'single shot mode forces use of FFT if analysis method is set
        'also saves data if that panel is on screen

        If Globals.bHoldModeChange Then Exit Sub

        If Globals.bScopeInitialized = False Then   'executed on startup before HW ajusted
            Exit Sub

        End If

        'Modified to fix the stuck in CASE I (stopping) indefinitely issue


        If SingDisplay.Checked Then

            SegmentBox.ReadOnly = True

            ' At least one frequency/phase channel must be selected; CH1 is chosen when neither
            ' is.
            If ((CH1FreqPhaseBtn.Checked = False) And (CH2FreqPhaseBtn.Checked = False)) Then
                CH1FreqPhaseBtn.Checked = True
            End If

            'Set the sample size back to the default points or to the limit so the screen fits when changing modes
            If Globals.samplePoints > Globals.iNumberOfDisplayPointsLimit Then
                Globals.samplePointsSet = Globals.iNumberOfDisplayPointsLimit
                Globals.Changes = ChangeValues.Timing
                Globals.Status = StatusValues.RequestChange
                IMain.RequestChangeToModel()
            End If

            IMain.eOperatingMode = OperatingModes.SingleSweep
            Globals.Changes = ChangeValues.Mode
            Globals.Status = StatusValues.RequestChange

            IMain.RequestChangeToModel()
        End If
    End Sub


    Private Sub ContDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContDisplay.CheckedChanged

        'continuous data acquire and measurement set
        If Globals.bHoldModeChange Then Exit Sub

        If Globals.bScopeInitialized = False Then   'executed on startup before Hw ajusted
            Exit Sub
        End If

        'Modified to fix the stuck in CASE I (stopping) indefinitely issue

        'perform change of data acq mode
        If ContDisplay.Checked Then

            SegmentBox.ReadOnly = True 'disable user change of # segments in segmented analysis

            If ((CH1FreqPhaseBtn.Checked = False) And (CH2FreqPhaseBtn.Checked = False)) Then
                CH1FreqPhaseBtn.Checked = True
            End If

            'Set the sample size back to the default points or to the limit so the screen fits when changing modes
            If Globals.samplePoints > Globals.iNumberOfDisplayPointsLimit Then
                Globals.samplePointsSet = Globals.iNumberOfDisplayPointsLimit
                Globals.Changes = ChangeValues.Timing
                Globals.Status = StatusValues.RequestChange

                IMain.RequestChangeToModel()
            End If

            IMain.eOperatingMode = OperatingModes.ContinuousSweep
            Globals.Changes = ChangeValues.Mode
            Globals.Status = StatusValues.RequestChange

            IMain.RequestChangeToModel()

        End If

    End Sub

    Private Sub DeepCapture_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeepCapture.CheckedChanged

        If Globals.bHoldModeChange Then Exit Sub

        If Globals.bScopeInitialized = False Then   'executed on startup before HW ajusted
            Exit Sub

        End If

        'Modified to fix the stuck in CASE I (stopping) indefinitely issue

        If DeepCapture.Checked Then

            SegmentBox.ReadOnly = False
            If ((CH1FreqPhaseBtn.Checked = False) And (CH2FreqPhaseBtn.Checked = False)) Then
                CH1FreqPhaseBtn.Checked = True
            End If

            'Set the sample size back to the default points or to the limit so the screen fits when changing modes
            If Globals.samplePoints > Globals.iNumberOfDisplayPointsLimit Then
                Globals.samplePointsSet = Globals.iNumberOfDisplayPointsLimit
                Globals.Changes = ChangeValues.Timing
                Globals.Status = StatusValues.RequestChange

                IMain.RequestChangeToModel()
            End If

            IMain.eOperatingMode = OperatingModes.CaptureDisplay
            Globals.Changes = ChangeValues.Mode
            Globals.Status = StatusValues.RequestChange

            IMain.RequestChangeToModel()

        End If

    End Sub

    Private Sub StreamBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StreamBtn.CheckedChanged
        'Modified to fix the stuck in CASE I (stopping) indefinitely issue

        If Globals.bHoldModeChange Then Exit Sub
        If Globals.bScopeInitialized = False Then   'executed on startup before HW ajusted
            Exit Sub
        End If

        If StreamBtn.Checked Then

            PlotTimer.Enabled = True    'enable plotting 

            SegmentBox.ReadOnly = True  'disable user setting of # segments in segmented analysis

            Globals.bRemoteSegmentAnalysis = False

            ' A running continuous sweep is stopped before streaming takes over the instrument.
            If Globals.bContinuousSweep = True And Globals.Status = StatusValues.Running Then
                IMain.StopAcquisition()
            End If


            ' Clearing the status registers and aborting pending I/O keeps stale replies from the
            ' previous mode out of the streaming session.
            Globals.oSC.WriteString("*CLS")            'Clear the status registers in preparation for the next state
            Globals.oSC.IO.Clear()   'abort pending I/O

            If ((CH1FreqPhaseBtn.Checked = False) And (CH2FreqPhaseBtn.Checked = False)) Then
                CH1FreqPhaseBtn.Checked = True
            End If

            IMain.eOperatingMode = OperatingModes.CaptureToFile
            Globals.Changes = ChangeValues.Mode
            Globals.Status = StatusValues.RequestChange


            IMain.RequestChangeToModel()

        End If


    End Sub


    ''' <summary>
    ''' Hides the control and timing panels and this form, then opens a new streaming form for
    ''' capture to file.
    ''' </summary>
    Public Sub CaptureToFileMode()

        ' Errors from hiding a panel are ignored so the streaming form still opens.
        Try
            If Globals.myControls.Visible Then Globals.myControls.Hide()
        Catch ex As Exception
        End Try

        Try
            If myTimeSet.Visible Then myTimeSet.Hide()
        Catch ex As Exception
        End Try

        Me.Hide()

        oStream = New StreamingADC
        ' Set before Show so the flag is already True while the streaming form is open.
        Globals.bStreamPanelEnabled = True ' notify that streamingADC form is created
        oStream.Show()

    End Sub

    ''' <summary>
    ''' The remote variant hides only the panels. It keeps this form enabled and creates no
    ''' streaming form.
    ''' </summary>
    Public Sub CaptureToFileModeRemote()

        'version of streaming ADC used in remote mode

        Try
            If Globals.myControls.Visible Then Globals.myControls.Hide()
        Catch ex As Exception
        End Try

        Try
            If myTimeSet.Visible Then myTimeSet.Hide()
        Catch ex As Exception
        End Try
        Me.Enabled = True


    End Sub

    Private Sub oBWSingAcq_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSingAcq.DoWork
        'Action taken in step two when a single acquisition is taken

        If Globals.Status = StatusValues.Stopping Then
            TrigLed.Checked = False     'User requested to STOP from a single acq worked thread or other act.
            Globals.SingleAcqComplete = True
            Globals.ProcessFlag = False
            DisplayStatus("Acquisition Stopped")
        Else

            myAcquire.Acquire()

        End If

    End Sub


    Private Sub oBWSingAcq_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWSingAcq.RunWorkerCompleted
        'Once completed executing, process the data if the data is valid

        Dim refreshcolor As System.Drawing.Color

        ' Status is checked again because a stop can arrive while the acquisition is running; in
        ' that case the data is not plotted.
        If Globals.Status = StatusValues.Stopping Then
            TrigLed.Checked = False     'User requested to STOP from a single acq worked thread or other act.
            Globals.SingleAcqComplete = True
            Globals.ProcessFlag = False
            DisplayStatus("Acquisition Stopped")
            Exit Sub
        End If

        If Globals.bReadData Then
            PlotData()
        Else
            StatusInd.ActiveLedColor = System.Drawing.Color.Yellow 'timeout
            StatusDisplay.Text = "Signal Timeout...Check Trigger"
            ' RunWorkerCompleted runs on the thread that started the worker, so the form stays
            ' frozen for these 750 ms while the timeout message is shown.
            System.Threading.Thread.Sleep(750)      'Pause for user to observe 
        End If

        ' These flags are set on both the plotted path and the timeout path.
        TrigLed.Checked = False         'One acq or single shot mode - set flags that ab acq is complete
        Globals.SingleAcqComplete = True
        Globals.ProcessFlag = False
    End Sub


    Private Sub DisplaySelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelect.SelectedIndexChanged
        'User has selected a different type of measurement
        'set the global measured variable and start the iMain object running
        'turn off the remove frequency button if it is on

        If Globals.bHoldMeasChange Then Exit Sub

        ' Remove-frequency is cleared whenever the measurement type changes.
        If RemoveFreqBox.Checked Then
            RemoveFreqBox.Checked = False

        End If

        SetMeasurement()
        CheckMeasurementAnnotation()
        Globals.bRefreshAutoscale = True

    End Sub
    ''' <summary>
    ''' Maps the display selection to a measurement type and sends a Measurement change request to
    ''' the model.
    ''' </summary>
    Public Sub SetMeasurement()

        ' The combo box items must stay in this index order. Any other index leaves
        ' eMeasurementType as it was, but the request is still sent.
        Select Case DisplaySelect.SelectedIndex
            Case 0
                IMain.eMeasurementType = Measurements.VoltsVersusTime
                Exit Select
            Case 1
                IMain.eMeasurementType = Measurements.PowerVersusTime
            Case 2
                IMain.eMeasurementType = Measurements.FrequencyVersusTime
            Case 3
                IMain.eMeasurementType = Measurements.PhaseVersusTime
            Case 4
                ' Differential measurements need differential mode enabled on the control panel;
                ' otherwise volts versus time is used and the user is alerted.
                If IMain.bDifferentialMode = True Then
                    IMain.eMeasurementType = Measurements.DifferentialFrequency
                Else
                    IMain.eMeasurementType = Measurements.VoltsVersusTime
                    DisplayAlert("Differential Mode Not Enabled on Control Panel")
                End If
            Case 5
                If IMain.bDifferentialMode = True Then
                    IMain.eMeasurementType = Measurements.DifferentialPhase
                Else
                    IMain.eMeasurementType = Measurements.VoltsVersusTime
                    DisplayAlert("Differential Mode Not Enabled on Control Panel")
                End If
        End Select
        ' The request is sent for every selection, including the volts fallback.
        Globals.Changes = ChangeValues.Measurement
        Globals.Status = StatusValues.RequestChange
        IMain.RequestChangeToModel()

    End Sub
End Class
