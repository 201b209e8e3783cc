''' <summary>
''' Runs ADC captures from an instrument in segmented or continuous streaming mode, stores each run
''' in a timestamped folder and reports progress through LEDs, bars and time boxes. A button click
''' builds the run folder and starts the oBWStream worker. Its Acquire call programs the instrument
''' through oSC, attaches this form's handlers to the events of myAcquireSegStr or myAcquireVSA
''' (chosen by bSegmentedMode), and starts the matching acquisition worker plus the oBWAcqBar timing
''' bar. Those events then move the form through acquisition complete, data readout, optional file
''' conversion or segment analysis, timeout and error. StopAcquisition sets Status to Stopping so
''' that later events only re-enable the buttons. The time-window, unit and timeout controls mirror
''' the main ORA form and write changes back to it and to Globals, guarded by bFormReadyInitial so
''' values loaded at startup are not echoed back.
''' </summary>
Public Class StreamingADC
    ''' <summary>
    ''' Shared reference to the main model, taken from ORA.IMain on Load; the time window display
    ''' string, unit terminator and timeout are read from it and the timeout is written back to it.
    ''' </summary>
    Private Shared ICMain As IMainModel
    ''' <summary>
    ''' Stays True until Load has finished setting up, so SegmentedCaptureBox_CheckedChanged ignores
    ''' designer-time check changes before then.
    ''' </summary>
    Private bWaitForForm As Boolean = True
    Private bAutoAnalyzeSegments As Boolean = True
    ''' <summary>
    ''' Polled by Timer1_Tick; RunInitialMode runs only once this becomes True.
    ''' </summary>
    Private bReadyToInitialize As Boolean = False
    ''' <summary>
    ''' Set True when the user edits the time window here, so ADCStreamingPanelUpdate keeps the
    ''' locally derived value instead of copying the main form's controls.
    ''' </summary>
    Private bLocalChange As Boolean = False
    Dim pCount As Integer = 0
    ''' <summary>
    ''' Seed for the acquisition bar duration; Acquire overwrites it before each run and
    ''' AcqBarUpdate scales it by 1000 to get milliseconds.
    ''' </summary>
    Private AcqBarTime As Double = 1 / 1000000
    Dim OverallBarMax As Integer
    Dim OverallBarSet As Integer
    Dim ConvertBarMax As Integer
    Dim ConvertBarSet As Integer
    ''' <summary>
    ''' True until the first manual conversion, so the conversion dialog is seeded with path only
    ''' once and afterwards remembers the user's last choice.
    ''' </summary>
    Dim FirstFolder As Boolean
    Dim TimeMark As DateTime
    Dim AcqAbsoluteTime As DateTime
    Dim AcqSuccess As Boolean = False
    Dim HoldVertical As Boolean
    Dim HoldTrigger As Boolean
    Dim AcquireThread As System.Threading.Thread
    ''' <summary>
    ''' Selects which acquirer, events and progress source are used: myAcquireSegStr when True,
    ''' myAcquireVSA when False.
    ''' </summary>
    Public bSegmentedMode As Boolean = False
    Private oAnalyzer As ORASegmentAnalyzer
    Dim path As String = ""
    Dim pathOut As String = ""
    Dim StorePath As String = ""
    Dim pathConv As String = ""
    ''' <summary>
    ''' Two acquirer objects live for the form's lifetime, one per mode, so their progress and error
    ''' fields stay readable from the event handlers after a run.
    ''' </summary>
    Dim myAcquireSegStr As New StrAcquireSegmented
    Dim myAcquireVSA As New AcquireContinuousStream
    ''' <summary>
    ''' False while Load is filling controls; the time, unit and timeout handlers exit early until
    ''' it is True so startup values are not pushed to ORA or ICMain.
    ''' </summary>
    Dim bFormReadyInitial As Boolean = False

    ''' <summary>
    ''' Clears bFormReadyInitial first so control updates made by ADCStreamingPanelUpdate do not
    ''' fire write-back handlers, and clears bWaitForForm before setting SegmentedCaptureBox so the
    ''' mode handler runs for that assignment.
    ''' </summary>
    Private Sub StreamingADC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ICMain = ORA.IMain

        'initialize
        bFormReadyInitial = False
        StorePath = sPathCaptures
        bLocalChange = False
        StartBox.Text = ""
        EndBox.Text = ""
        ADCReadBox.Text = ""
        FileConvBox.Text = ""
        StrStatusDisplay.Text = "Streaming Capture Mode Enabled"
        StatusInd.Checked = True
        ' A failure to create the capture folder is only reported on the status line; loading
        ' continues and the acquisition later creates its own subfolder.
        Try
            If System.IO.Directory.Exists(StorePath) Then

            Else
                System.IO.Directory.CreateDirectory(StorePath)
            End If
        Catch ex As Exception
            StrStatusDisplay.Text = "Error creating directory"
        End Try
        path = sPathCaptures
        StartBox.Text = ""
        EndBox.Text = ""
        FilePathBox.Text = path
        ADCStreamingPanelUpdate()
        FirstFolder = True
        bWaitForForm = False
        Timer1.Enabled = True
        SegmentedCaptureBox.Checked = True
        bFormReadyInitial = True
    End Sub

    ''' <summary>
    ''' Refreshes the read-only mirror of the main form's settings: channel LEDs,
    ''' detector-to-channel mapping, formatted sample rate, point count, time window and timeout.
    ''' </summary>
    Sub ADCStreamingPanelUpdate()
        Dim dTimeSecondsFromTimeDisplay As Double
        Dim dTimeSecondsFromTimeText As Double 'final return value after proper display format
        Dim d_TermMultFactor As Double
        Dim saNumber() As String
        If Globals.ShowRF1 = True Then
            StrCH1LED.Checked = True
        Else
            StrCH1LED.Checked = False
        End If
        If Globals.ShowRF2 = True Then
            StrCH2LED.Checked = True
        Else
            StrCH2LED.Checked = False
        End If
        If Globals.ShowRF3 = True Then
            StrCH3Led.Checked = True
        Else
            StrCH3Led.Checked = False
        End If
        If Globals.ShowRF4 = True Then
            StrCH4Led.Checked = True
        Else
            StrCH4Led.Checked = False
        End If
        ' DT1Map and DT2Map values outside 1 to 4 leave the previous text in the box.
        Select Case Globals.DT1Map
            Case 1
                StrFTDET1ChanBox.Text = "RF1"
            Case 2
                StrFTDET1ChanBox.Text = "RF2"
            Case 3
                StrFTDET1ChanBox.Text = "RF3"
            Case 4
                StrFTDET1ChanBox.Text = "RF4"
        End Select
        Select Case Globals.DT2Map
            Case 1
                StrFTDet2ChanBox.Text = "RF1"
            Case 2
                StrFTDet2ChanBox.Text = "RF2"
            Case 3
                StrFTDet2ChanBox.Text = "RF3"
            Case 4
                StrFTDet2ChanBox.Text = "RF4"
        End Select
        UnitConverter("Sa/s", 1, Globals.sampleFrequency, Globals.strUnit)
        StrSampFreqBox.Text = Globals.strUnit
        StrSPoints.Text = CStr(Globals.samplePoints)
        UnitConverter("S", 1, Globals.TimeWindow, Globals.strUnit)
        StrTimeWindow2.Text = Globals.strUnit
        d_TermMultFactor = 1 'default
        ' The terminator index follows the same order as StrTimeSetTerm: 0 seconds, 1 ms, 2 us, 3
        ' ns; the factor converts seconds into that unit.
        Select Case ICMain.iTimeWindowSettingTerminator
            Case 0 '=s
                d_TermMultFactor = 1
            Case 1 '=ms
                d_TermMultFactor = 1000
            Case 2 '=us
                d_TermMultFactor = 1000000
            Case 3 '=ns
                d_TermMultFactor = 1000000000
            Case Else
                d_TermMultFactor = 1000000 'assume us?
        End Select

        ' Expects "value unit" separated by a space, such as "20 us"; the number is converted
        ' implicitly from the string in the divisions below.
        saNumber = ICMain.sSampleTimeWindowDisplay.Split(" "c)

        ' An unrecognised unit token leaves the time at 0.
        dTimeSecondsFromTimeDisplay = 0
        'figure out time magnitude
        Select Case UCase(saNumber(1))
            Case "S"
                dTimeSecondsFromTimeDisplay = saNumber(0) / 1

            Case "MS"
                dTimeSecondsFromTimeDisplay = saNumber(0) / 1000

            Case "US"
                dTimeSecondsFromTimeDisplay = saNumber(0) / 1000000

            Case "NS"
                dTimeSecondsFromTimeDisplay = saNumber(0) / 1000000000
        End Select

        'calculate times
        dTimeSecondsFromTimeText = dTimeSecondsFromTimeDisplay * d_TermMultFactor

        StrTimeWindVal.Value = dTimeSecondsFromTimeText

        ' Unless the user changed the window here, the main form's unit index and value replace
        ' the derived value set above.
        If bLocalChange = False Then
            StrTimeSetTerm.SelectedIndex = ORA.TimeSetTerm.SelectedIndex
            StrTimeWindVal.Value = ORA.TimeWindVal.Value
        End If

        ' If the stored timeout is outside the control's range the assignment throws, and the
        ' control falls back to its minimum.
        Try
            TimeOutSetCtlStr.Value = ICMain.dTimeOut
        Catch dbg As Exception
            TimeOutSetCtlStr.Value = TimeOutSetCtlStr.Minimum
        End Try
        Refresh()

    End Sub

    ''' <summary>
    ''' Formats d_NumberIn / d_TimeMultFactor with an SI prefix chosen from its absolute value and
    ''' returns "number prefixUnit" through s_ReturnedUnit; the sign is kept and only the magnitude
    ''' picks the range.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)
        'performs the unit conversion for any unit base value (Sa/s, points, s, voltage, etc.)
        'assumes input value for d_NumberIn is in UNITS not scaled values as displayed to user by this routine
        'comments assume s is the s_Base unit value ("time per" assumed to be removed from this variable)
        s_ReturnedUnit = ""
        Dim d_Number As Double = d_NumberIn / d_TimeMultFactor 'scale the number to be time based if necessary for proper calculations
        Dim d_PicoSec As Double = 0.000000000001
        Dim d_NanoSec As Double = 0.000000001
        Dim d_OneSec As Double = 1.0
        Dim d_MiliSec As Double = (1.0 / 1000.0)
        Dim d_MicroSec As Double = 0.000001

        'determine multiplier
        Dim d_KeySec As Double = 0.0001
        Dim d_KiloSec As Double = (1.0 * 1000.0)
        Dim d_MegaSec As Double = 1000000.0
        Dim d_GigaSec As Double = 1000000000.0

        Dim d_ReturnVal As Double = 0.0

        Dim s_returnstring As String = ""

        ' Ranges are chosen on the magnitude so negative values get the same prefix as positive
        ' ones.
        Dim d_UseValue As Double = System.Math.Abs(d_Number)

        ' Values below 1 take sub-unit prefixes, except dB and dBm, which are printed unscaled
        ' with three decimals.
        If d_UseValue < 1 Then
            'need to use m,u,n,p
            If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
                d_ReturnVal = d_Number
                s_returnstring = Format(d_ReturnVal, "#0.000")
                s_ReturnedUnit = s_returnstring + " " + s_BaseUnitVal
            Else

                ' In each range, if the scaled value rounds to 1000 it moves up one prefix.
                ' Example: 0.0009996 s falls in the micro range, 999.6 rounds to 1000, so it
                ' becomes 0.9996 mS.
                If d_UseValue < d_NanoSec Then
                    ' Zero also lands here and is printed with the pico prefix.
                    d_ReturnVal = (d_Number / d_PicoSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use pico seconds
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "p" + s_BaseUnitVal
                    Else
                        'use NanoSecond
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "n" + s_BaseUnitVal
                    End If
                ElseIf (d_UseValue >= d_NanoSec) AndAlso (d_UseValue <= (d_MicroSec - (0.0000001 * d_PicoSec))) Then
                    d_ReturnVal = (d_Number / d_NanoSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use nano seconds
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "n" + s_BaseUnitVal
                    Else
                        'use microSecond
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "u" + s_BaseUnitVal
                    End If
                ElseIf (d_UseValue >= d_MicroSec) AndAlso (d_UseValue <= (d_MiliSec - (0.0000001 * d_PicoSec))) Then
                    d_ReturnVal = (d_Number / d_MicroSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use us seconds
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "u" + s_BaseUnitVal
                    Else
                        'use milliSecond
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "m" + s_BaseUnitVal
                    End If
                ElseIf (d_UseValue >= d_MiliSec) AndAlso (d_UseValue <= (d_OneSec - (0.0000001 * d_PicoSec))) Then
                    d_ReturnVal = (d_Number / d_MiliSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use milliSeconds
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "m" + s_BaseUnitVal
                    Else
                        ' Values that round to 1000 ms are printed in the base unit with no
                        ' prefix.
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + s_BaseUnitVal
                    End If
                End If

            End If
        Else


            ' Values of one billion and above always use G with no further step up. Example: 2.5e9
            ' Sa/s gives 2.5 GSa/s, formatted with sNumFormat.
            If d_UseValue >= d_GigaSec Then 'use pGHz
                d_ReturnVal = (d_Number / d_GigaSec)
                s_returnstring = Format(d_ReturnVal, sNumFormat)
                s_ReturnedUnit = s_returnstring + " " + "G" + s_BaseUnitVal
            Else


                If d_UseValue >= d_MegaSec Then 'use pMHz
                    d_ReturnVal = (d_Number / d_MegaSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use M hz
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "M" + s_BaseUnitVal
                    Else
                        'use mGHz
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "G" + s_BaseUnitVal
                    End If
                ElseIf d_UseValue >= d_KiloSec Then ' use pkHz
                    d_ReturnVal = (d_Number / d_KiloSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then 'use K hz
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "K" + s_BaseUnitVal
                    Else
                        'use mMHz
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "M" + s_BaseUnitVal
                    End If
                ElseIf d_UseValue >= d_OneSec Then
                    d_ReturnVal = (d_Number / d_OneSec)
                    If System.Math.Round(d_ReturnVal) < 1000 Then
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + s_BaseUnitVal
                    Else
                        'use mkHz
                        d_ReturnVal = d_ReturnVal / 1000.0
                        s_returnstring = Format(d_ReturnVal, sNumFormat)
                        s_ReturnedUnit = s_returnstring + " " + "K" + s_BaseUnitVal
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the oBWAcqBar worker and animates AcqBar from 0 to 100 in eleven steps of 10,
    ''' spreading AcqBarTime over roughly ten intervals.
    ''' </summary>
    Sub AcqBarUpdate()
        Dim iUpdate As Integer
        Dim iWait As Double
        ' Converts the seconds set by Acquire into milliseconds. Example: AcqBarTime 0.01 becomes
        ' 10 ms, iWait 1, and each Sleep gets 0.95, which converts to 1 ms.
        AcqBarTime = AcqBarTime * 1000
        iWait = AcqBarTime / 10
        For iUpdate = 0 To 100 Step 10
            AcqBar.Value = iUpdate
            System.Threading.Thread.Sleep(0.95 * iWait)
            Update()
        Next
    End Sub

    ''' <summary>
    ''' Handler for the acquirers' progress events; reads ProgMax and ProgVal from the acquirer of
    ''' the current mode and shows them as a percentage.
    ''' </summary>
    Sub OverallBarUpdate()
        Dim iWait As Double
        Dim dProg As Integer
        If bSegmentedMode = True Then
            OverallBarMax = myAcquireSegStr.ProgMax
            OverallBarSet = myAcquireSegStr.ProgVal
        Else
            OverallBarMax = myAcquireVSA.ProgMax
            OverallBarSet = myAcquireVSA.ProgVal
        End If
        iWait = OverallBarMax / 100

        ' ProgMax must be nonzero; a zero maximum makes the percentage non-finite and CInt then
        ' throws. Example: 37 of 50 gives 74.
        Dim dPercent As Double = (OverallBarSet / OverallBarMax) * 100.0

        dProg = CInt(System.Math.Round(dPercent)) 'convert to nearest integer
        ' Only overshoot is clamped; values are expected to be non-negative.
        If dProg > 100 Then dProg = 100
        OverallBar.Value = dProg
        OverallBar.Update()
        Update()
    End Sub

    ''' <summary>
    ''' Same calculation as OverallBarUpdate, but it uses the OverallBarMax and OverallBarSet values
    ''' already stored instead of reading an acquirer.
    ''' </summary>
    Sub OverallBarUpdateSeg()
        Dim iWait As Double = OverallBarMax / 100
        Dim dProg As Integer
        Dim dPercent As Double = (OverallBarSet / OverallBarMax) * 100.0
        dProg = CInt(System.Math.Round(dPercent)) 'convert to nearest integer
        If dProg > 100 Then dProg = 100
        OverallBar.Value = dProg
        OverallBar.Update()
        Me.Update()
    End Sub

    ''' <summary>
    ''' Handler for myAcquireVSA.UpdateProgressBarFile; shows conversion progress as a percentage
    ''' capped at 100, and BarMaxConvOut must be nonzero.
    ''' </summary>
    Sub ConvertBarUpdate()
        ConvertBarMax = myAcquireVSA.BarMaxConvOut
        ConvertBarSet = myAcquireVSA.BarValConvOut
        Dim iWait As Double = ConvertBarMax / 100
        Dim dProg As Integer
        Dim dPercent As Double = (ConvertBarSet / ConvertBarMax) * 100.0
        dProg = CInt(System.Math.Round(dPercent)) 'convert to nearest integer
        If dProg > 100 Then dProg = 100
        ConvertBar.Value = dProg
        ConvertBar.Update()
        Me.Update()

    End Sub

    ''' <summary>
    ''' Uses the stored ConvertBarMax and ConvertBarSet without refreshing them from myAcquireVSA.
    ''' </summary>
    Sub ConvertBarUpdateSeg()
        Dim iWait As Double = ConvertBarMax / 100
        Dim dProg As Integer
        Dim dPercent As Double = (ConvertBarSet / ConvertBarMax) * 100.0
        dProg = CInt(System.Math.Round(dPercent)) 'convert to nearest integer
        If dProg > 100 Then dProg = 100
        ConvertBar.Value = dProg
        ConvertBar.Update()
        Me.Update()

    End Sub

    ''' <summary>
    ''' Marks the end of ADC readout with a millisecond timestamp and, when auto-convert is
    ''' selected, lights the conversion LED for the next stage.
    ''' </summary>
    Sub ADCReadDone()
        FileLED.Checked = False
        TimeMark = Now()
        ADCReadBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
        If AcqConvBtn.Checked = True Then
            ConvLED.Checked = True
        End If
        Me.Update()
    End Sub

    Sub ADCReadDoneSeg()
        FileLED.Checked = False
        TimeMark = Now()
        ADCReadBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
        If AcqConvBtn.Checked = True Then
            ConvLED.Checked = True
        End If
        Me.Update()
    End Sub

    ''' <summary>
    ''' Moves focus to Stop so the user can cancel straight away, then lights the capture LED green
    ''' with a gray inactive color.
    ''' </summary>
    Sub SetAcquisition()
        StopBtn.Select()
        Me.Update()
        OverallBar.Value = 0
        CaptLed.ActiveLedColor = Color.LimeGreen
        CaptLed.InactiveLedColor = Color.Gray
        CaptLed.Checked = True
        Me.Update()
    End Sub

    Sub FinishedAcquisition()
        StrStatusDisplay.Text = "All Captures Completed"
        CaptLed.Checked = False
        Dim dtime00 As DateTime = System.DateTime.Now
        ' The DateTime is converted implicitly to text in the current culture's format, not the
        ' millisecond format used elsewhere.
        EndBox.Text = dtime00
        Beep()
        pCount = 0
        Timer1.Enabled = False
        Me.Update()
    End Sub

    ''' <summary>
    ''' Stops the run, leaves the timeout message visible for two seconds, then aborts
    ''' AcquireThread.
    ''' </summary>
    Sub TimeoutAcquisition()
        StopAcquisition()
        StatusInd.ActiveLedColor = Color.Red
        StrStatusDisplay.Text = "Signal Timeout"
        Me.Update()
        System.Threading.Thread.Sleep(2000)
        AcquireThread.Abort()
    End Sub

    Private Sub SingleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleBtn.Click
        RunAcquisition()
    End Sub

    ''' <summary>
    ''' Closes any open analyzer, disables Single and manual convert until a completion, stop or
    ''' timeout event re-enables them, creates a timestamped run folder and starts the oBWStream
    ''' worker.
    ''' </summary>
    Sub RunAcquisition()
        Dim filestring As String

        Try
            ' oAnalyzer is Nothing until an analysis has run; the exception from that case is
            ' ignored.
            If oAnalyzer.Visible Then oAnalyzer.Close()
        Catch dbgex As Exception

        End Try

        SingleBtn.Enabled = False
        ManConvert.Enabled = False
        Label13.Text = "Scope Data Transferred"

        StartBox.Text = ""
        EndBox.Text = ""
        ADCReadBox.Text = ""
        FileConvBox.Text = ""
        AcqBar.Value = 0
        OverallBar.Value = 0
        StatusInd.ActiveLedColor = Color.LimeGreen
        TrigLED.Checked = True
        FileLED.Checked = True

        SetAcquisition()
        ' Builds Month_Day_Year_Hour_Minute_Second without zero padding, so a minute of 5 appears
        ' as 5 rather than 05.
        Dim astrrnow(10) As String
        astrrnow(0) = Now().Month
        astrrnow(1) = "_"
        astrrnow(2) = Now().Day
        astrrnow(3) = "_"
        astrrnow(4) = Now().Year
        astrrnow(5) = "_"
        astrrnow(6) = Now().Hour
        astrrnow(7) = "_"
        astrrnow(8) = Now().Minute
        astrrnow(9) = "_"
        astrrnow(10) = Now().Second
        filestring = String.Concat(astrrnow)
        'create new path for this acq testing
        path = sPathCaptures
        Dim sPathOrig As String = ""
        sPathOrig = path
        If bSegmentedMode = True Then
            path = sPathOrig + "Segmented"
        Else
            'continuous
            path = sPathOrig + "Continuous"
        End If
        ' newpath is shared with the continuous acquirer and the later segment analysis, which
        ' both read their files from this folder.
        newpath = path + "\" + filestring
        myAcquireVSA.sStreamPath = newpath
        sPulseCurrentAnalysisPath = newpath
        System.IO.Directory.CreateDirectory(newpath)
        FilePathBox.Text = newpath
        Update()

        ' Running is the state that StopAcquisition replaces with Stopping;
        ' DataReadoutCompleteEvent reads it to decide what to re-enable.
        Status = StatusValues.Running

        oBWStream.RunWorkerAsync()

    End Sub


    ''' <summary>
    ''' Body of the oBWStream worker: resets the bars, sets the instrument acquisition mode,
    ''' attaches handlers to the mode's acquirer, sets timeouts and starts the acquisition and bar
    ''' workers.
    ''' </summary>
    Private Sub Acquire()
        Dim errval As Long = 0
        Dim errmsg As String = ""
        Dim TransferStartTime As DateTime
        Dim barMax As Integer
        Dim barVal As Integer
        Dim dTimeoutTest As DateTime
        Dim transferError As Boolean = False
        Dim measVal As Double
        Dim timeMsg As String = "No Triggers Seen On Oscilloscope"

        'set up
        AcqBar.Value = AcqBar.Minimum
        ConvertBar.Value = ConvertBar.Minimum
        OverallBar.Value = OverallBar.Minimum
        Me.Update()

        If bSegmentedMode = False Then
            'we are in  continuous mode
            oSC.WriteString(":ACQ:MODE RTIM")
            StrStatusDisplay.Text = ""
            StatusInd.ActiveLedColor = Color.LimeGreen
            CaptLed.Checked = True
            TrigLED.Checked = True
            FileLED.Checked = True
            Me.Update()

            'connect events to methordcalls
            RemoveHandler myAcquireVSA.ADCErrorCont, AddressOf AcquireErrorHandler
            RemoveHandler myAcquireVSA.TimeoutEvtCont, AddressOf AcquisitionTimeoutEvent
            RemoveHandler myAcquireVSA.DataTransferredCont, AddressOf DataReadoutCompleteEvent
            RemoveHandler myAcquireVSA.AcqCompletedCont, AddressOf AcqCompletedSingleSegmentedEventHandler
            RemoveHandler myAcquireVSA.UpdateProgressCont, AddressOf OverallBarUpdate
            RemoveHandler myAcquireVSA.UpdateProgressBarFile, AddressOf ConvertBarUpdate
            RemoveHandler myAcquireVSA.VSAConverted, AddressOf VSAConversionComplete
            AddHandler myAcquireVSA.ADCErrorCont, AddressOf AcquireErrorHandler
            AddHandler myAcquireVSA.TimeoutEvtCont, AddressOf AcquisitionTimeoutEvent
            AddHandler myAcquireVSA.DataTransferredCont, AddressOf DataReadoutCompleteEvent
            AddHandler myAcquireVSA.AcqCompletedCont, AddressOf AcqCompletedSingleSegmentedEventHandler
            AddHandler myAcquireVSA.UpdateProgressCont, AddressOf OverallBarUpdate
            AddHandler myAcquireVSA.UpdateProgressBarFile, AddressOf ConvertBarUpdate
            AddHandler myAcquireVSA.VSAConverted, AddressOf VSAConversionComplete

            'Start Acquisition
            AcqAbsoluteTime = Now()
            TimeMark = Now()
            StartBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
            Update()
            ' dTimeOut is in seconds; both the instrument I/O and the acquirer take milliseconds.
            ' Example: 5 s becomes 5000.
            oSC.IO.Timeout = (ICMain.dTimeOut * 1000)
            myAcquireVSA.TimeOutL = CLng(ICMain.dTimeOut * 1000) 'convert to miliseconds
            ' In auto-convert mode the acquirer converts files after readout, and
            ' VSAConversionComplete re-enables the buttons when that finishes.
            If AcqConvBtn.Checked = True Then myAcquireVSA.bAutoConvert = True Else myAcquireVSA.bAutoConvert = False

            ' The bar duration in continuous mode is ten time windows.
            AcqBarTime = Globals.TimeWindowVal * 10
            ' Each worker is started only if idle, because RunWorkerAsync throws when a
            ' BackgroundWorker is still busy.
            If oBWAcqBar.IsBusy <> True Then
                oBWAcqBar.RunWorkerAsync()
            End If
            If oBWSingAcqContinuous.IsBusy <> True Then
                oBWSingAcqContinuous.RunWorkerAsync()
            End If

        Else
            'we are in single or segmented mode
            oSC.WriteString(":ACQ:MODE SEGM")
            ' The segment count comes from Globals.nbrSegments, which CapturesBox keeps current in
            ' segmented mode.
            oSC.WriteString(":ACQ:SEGM:COUN " & Globals.nbrSegments)
            StrStatusDisplay.Text = ""
            StatusInd.ActiveLedColor = Color.LimeGreen
            CaptLed.Checked = True
            TrigLED.Checked = True
            FileLED.Checked = True
            Me.Update()

            'connect events to methordcalls
            RemoveHandler myAcquireSegStr.ADCError, AddressOf AcquireErrorHandler
            RemoveHandler myAcquireSegStr.TimeoutEvt, AddressOf AcquisitionTimeoutEvent
            RemoveHandler myAcquireSegStr.DataTransferred, AddressOf DataReadoutCompleteEvent
            RemoveHandler myAcquireSegStr.AcqCompleted, AddressOf AcqCompletedSingleSegmentedEventHandler
            RemoveHandler myAcquireSegStr.UpdateProgress, AddressOf OverallBarUpdate
            AddHandler myAcquireSegStr.ADCError, AddressOf AcquireErrorHandler
            AddHandler myAcquireSegStr.TimeoutEvt, AddressOf AcquisitionTimeoutEvent
            AddHandler myAcquireSegStr.DataTransferred, AddressOf DataReadoutCompleteEvent
            AddHandler myAcquireSegStr.AcqCompleted, AddressOf AcqCompletedSingleSegmentedEventHandler
            AddHandler myAcquireSegStr.UpdateProgress, AddressOf OverallBarUpdate

            'Start Acquisition
            AcqAbsoluteTime = Now()
            TimeMark = Now()
            StartBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
            Update()
            oSC.IO.Timeout = (ICMain.dTimeOut * 1000)
            myAcquireSegStr.TimeOutL = CLng(ICMain.dTimeOut * 1000) 'convert to miliseconds

            ' The bar duration scales with the segment count. Example: a 0.001 window with 10
            ' segments gives 0.1 s, which AcqBarUpdate turns into 100 ms.
            AcqBarTime = Globals.TimeWindowVal * Globals.nbrSegments * 10
            If oBWAcqBar.IsBusy <> True Then
                oBWAcqBar.RunWorkerAsync()
            End If
            If oBWSingAcqSegmented.IsBusy <> True Then
                oBWSingAcqSegmented.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared error handler for both acquirers: shows the current mode's error text in red, holds
    ''' it for two seconds, then stops; any exception here is swallowed.
    ''' </summary>
    Private Sub AcquireErrorHandler()
        Try
            'Acquire Error
            StatusInd.ActiveLedColor = Color.Red
            If bSegmentedMode = True Then
                StrStatusDisplay.Text = myAcquireSegStr.ErrorMessage
            Else
                StrStatusDisplay.Text = myAcquireVSA.ErrorMessage
            End If
            Me.Update()
            System.Threading.Thread.Sleep(2000)
            StopAcquisition()


        Catch dbg As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Ends the timing bar worker and fills the bar. It is attached to both acquirers' completion
    ''' events but tests myAcquireSegStr.ErrorFlagL in either mode; the readout status is shown only
    ''' when that flag is False.
    ''' </summary>
    Private Sub AcqCompletedSingleSegmentedEventHandler()
        oBWAcqBar.CancelAsync()
        AcqBar.Value = 100
        Me.Update()
        CaptLed.ActiveLedColor = Color.Yellow
        If myAcquireSegStr.ErrorFlagL = True Then
        Else
            TrigLED.Checked = False
            FileLED.Checked = True
            StrStatusDisplay.Text = "Acquisition Complete...Reading ADC Data and Storing File"
            Me.Update()
            TimeMark = Now()
            EndBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
            Me.Update()
        End If

    End Sub

    ''' <summary>
    ''' Handler for data readout completion. If a stop was requested it only re-enables the buttons;
    ''' otherwise the next step depends on mode.
    ''' </summary>
    Private Sub DataReadoutCompleteEvent()
        CaptLed.Checked = False
        StrStatusDisplay.Text = "Data Readout Complete"
        AcqBar.Value = AcqBar.Minimum
        OverallBar.Value = OverallBar.Minimum
        Me.Update()
        ADCReadBox.Text = Format(Now(), "dd-MMM-yyyy HH:mm:ss.fff")
        FileLED.Checked = False

        If AcqConvBtn.Checked = True Then
            ConvLED.Checked = True
            TimeMark = Now()
            Me.Update()
        End If
        If Status = StatusValues.Stopping Then
            SingleBtn.Enabled = True
            ManConvert.Enabled = True
        Else 'we are not stopping
            ' When segment analysis is driven remotely, nothing is re-enabled here.
            If bRemoteSegmentAnalysis = False Then
                ' Segmented runs with auto analysis start oBWSegmAnalyzer; acquire-only runs
                ' re-enable the buttons; in auto-convert mode the buttons wait for
                ' VSAConversionComplete.
                If bSegmentedMode = True And bAutoAnalyzeSegments = True Then

                    If oBWSegmAnalyzer.IsBusy <> True Then oBWSegmAnalyzer.RunWorkerAsync()
                    SingleBtn.Enabled = True
                    ManConvert.Enabled = True
                Else
                    If AcqOnlyBtn.Checked = True Then
                        SingleBtn.Enabled = True
                        ManConvert.Enabled = True

                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last step of a continuous run with auto-convert: stamps the conversion time and re-enables
    ''' Single and manual convert.
    ''' </summary>
    Private Sub VSAConversionComplete()
        CaptLed.Checked = False
        StrStatusDisplay.Text = "VSA File Conversion Complete"
        ConvertBar.Value = ConvertBar.Minimum
        Me.Update()
        FileConvBox.Text = Format(Now(), "dd-MMM-yyyy HH:mm:ss.fff")
        ConvLED.Checked = False
        SingleBtn.Enabled = True
        ManConvert.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears the instrument's I/O and sends *CLS to clear its status, ignoring errors, before
    ''' showing the timeout in yellow and resetting the form for a new run.
    ''' </summary>
    Private Sub AcquisitionTimeoutEvent()
        Try
            oSC.IO.Clear()
            oSC.WriteString("*CLS")
        Catch dbg As Exception

        End Try
        StatusInd.ActiveLedColor = Color.Yellow
        StrStatusDisplay.Text = "Signal Timeout ... Check Signal or Trigger"
        StatusInd.Checked = True
        CaptLed.Checked = False
        TrigLED.Checked = False
        Me.Update()
        StopAcquisition()
        Me.Update()
        SingleBtn.Enabled = True
        ManConvert.Enabled = True
        StopAcquisition()
        Me.Update()
    End Sub

    Private Sub ExitStreamBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitStreamBtn.Click
        ExitStreamer()
    End Sub

    ''' <summary>
    ''' Hides the form instead of closing it, turns off the streaming panel flag, sets
    ''' samplePointsSet to 100000 and returns the main form to single display. Also called from
    ''' FormClosing; all exceptions are swallowed.
    ''' </summary>
    Private Sub ExitStreamer()
        Try
            Try
                If oAnalyzer.Visible Then oAnalyzer.Close()
            Catch dbgex As Exception
                Dim dtestex As Exception = dbgex
            End Try

            Me.Hide()

            bStreamPanelEnabled = False
            samplePointsSet = 100000
            ORA.SingDisplay.Checked = True
            ORA.Update()
            ORA.Show()
        Catch dgbw As Exception
            Dim testdbg = dgbw
        End Try
    End Sub

    Private Sub AcqSetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetAcquisition()
    End Sub

    ''' <summary>
    ''' Lets the user choose the capture root. The appended backslash is needed because
    ''' RunAcquisition and FilePathBox_Click join names to sPathCaptures without a separator.
    ''' </summary>
    Private Sub SelectFolderForStorage()

        Try
            'change to use main folder for pas so stream dialog remembers last instance
            path = sPathCaptures

            FolderBrowserDialog1.Description = "Select Folder to Store Captured Files"
            FolderBrowserDialog1.SelectedPath = path
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                path = FolderBrowserDialog1.SelectedPath & "\" 'changed on 01/30/10 due to potential issue with change in file path return
                FilePathBox.Text = path
                sPathCaptures = path
                Me.Update()
            Else
                ' On cancel, path has already been reset to sPathCaptures while pathOut keeps its
                ' earlier value.
                Exit Sub
            End If
            pathOut = path

        Catch ex As Exception
            StrStatusDisplay.Text = "Invalid Path"
            StatusInd.ActiveLedColor = Color.Red
        End Try
    End Sub
    Private Sub ChoosePathBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChoosePathBtn.Click
        SelectFolderForStorage()
    End Sub

    Private Sub StopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBtn.Click
        StopAcquisition()
        StrStatusDisplay.Text = "Acquisition Stopped By User"
    End Sub

    ''' <summary>
    ''' Marks the run as Stopping so later events only re-enable the buttons, clears the time boxes,
    ''' bars and LEDs, and then waits one second while still processing messages.
    ''' </summary>
    Public Sub StopAcquisition()
        Dim blimiter As Boolean
        Status = StatusValues.Stopping
        SingleBtn.Enabled = True
        ManConvert.Enabled = True
        blimiter = False
        Dim timeA01 As DateTime = Now()
        StartBox.Text = ""
        EndBox.Text = ""
        ADCReadBox.Text = ""
        FileConvBox.Text = ""
        OverallBar.Value = 0
        AcqBar.Value = 0
        ConvertBar.Value = 0
        ConvLED.Checked = False
        CaptLed.Checked = False
        Update()
        blimiter = False
        timeA01 = Now()
        ' DoEvents keeps the form responsive and lets queued events be handled during the
        ' one-second wait.
        While blimiter = False
            My.Application.DoEvents()
            If Now() > (timeA01.AddSeconds(1)) Then blimiter = True
        End While

        ' The display is cleared again because events handled during the wait may have filled
        ' boxes or bars.
        StartBox.Text = ""
        EndBox.Text = ""
        ADCReadBox.Text = ""
        FileConvBox.Text = ""
        ConvertBar.Value = 0
        ConvLED.Checked = False
        OverallBar.Value = 0
        AcqBar.Value = 0
        CaptLed.Checked = False
        FileLED.Checked = False
        Update()

    End Sub

    ''' <summary>
    ''' Runs the whole acquisition setup off the UI thread so RunAcquisition returns at once.
    ''' </summary>
    Private Sub oBWStream_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWStream.DoWork
        Acquire()
    End Sub

    Private Sub oBWStream_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWStream.RunWorkerCompleted

    End Sub

    Private Sub oBWAcqBar_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWAcqBar.DoWork
        AcqBarUpdate()
    End Sub

    ''' <summary>
    ''' Completion logic for a read worker: shows completion, stamps the conversion time in
    ''' auto-convert mode, re-enables the buttons and runs the segment analyzer in segmented auto
    ''' mode.
    ''' </summary>
    Private Sub oBWRead_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        CaptLed.Checked = False
        StrStatusDisplay.Text = "Acquisition Complete"
        Me.Update()
        If AcqConvBtn.Checked = True Then
            TimeMark = Now()
            FileConvBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
            Me.Update()
        End If
        FileLED.Checked = False
        SingleBtn.Enabled = True
        ManConvert.Enabled = True
        If bSegmentedMode = True And bAutoAnalyzeSegments = True Then
            RunSegmentAnalyzer()

        End If
    End Sub

    Private Sub ShowInputBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowInputBtn.Click
        StreamControls()
    End Sub

    ''' <summary>
    ''' Disposes any existing Controls window and creates a fresh one, so each click opens a new
    ''' instance; bHoldChange is set before it is shown.
    ''' </summary>
    Private Sub StreamControls()
        Try
            myControls.Dispose()

        Catch dbgx As Exception

        End Try
        If myControls.IsDisposed = True Then myControls = New Controls
        myControls.bHoldChange = True
        myControls.Show()
        myControls.Focus()
    End Sub
    Private Sub ManConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManConvert.Click
        ConvertVSAFiles()
    End Sub

    ''' <summary>
    ''' Manual conversion of raw files in a user-chosen folder; myAcquireVSA.ManConvertFiles runs on
    ''' oBWManConvert, and ConvertComplete reports the finish time through VSAConverted.
    ''' </summary>
    Public Sub ConvertVSAFiles()

        ' The remove-then-add pairs keep one subscription each. VSAConversionComplete may also
        ' stay attached from an earlier continuous run, and then both handlers run.
        RemoveHandler myAcquireVSA.ADCErrorCont, AddressOf AcquireErrorHandler
        AddHandler myAcquireVSA.ADCErrorCont, AddressOf AcquireErrorHandler
        RemoveHandler myAcquireVSA.VSAConverted, AddressOf ConvertComplete
        AddHandler myAcquireVSA.VSAConverted, AddressOf ConvertComplete
        StatusInd.ActiveLedColor = Color.LimeGreen
        ManConvert.Enabled = False
        StrStatusDisplay.Text = "Converting Files"
        Label13.Text = "File Conversion Started:"
        StartBox.Text = ""
        EndBox.Text = ""
        ADCReadBox.Text = ""
        FileConvBox.Text = ""
        AcqBar.Value = 0
        OverallBar.Value = 0
        ConvertBar.Value = 0

        Try
            'change to use main folder for pas so stream dialog remembers last instance
            If FirstFolder = True Then
                FolderBrowserDialog2.SelectedPath = path
                FirstFolder = False
            End If

            FolderBrowserDialog2.Description = "Select Folder to Convert Raw Files to SDF Format For VSA"
            If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
                pathConv = FolderBrowserDialog2.SelectedPath 'updated to new convert path

                ConvLED.Checked = True
                ConvertBar.Value = 0

                TimeMark = Now()
                ADCReadBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
                Me.Update()
                myAcquireVSA.ConvFilePath = pathConv
                If oBWManConvert.IsBusy <> True Then
                    oBWManConvert.RunWorkerAsync()
                End If
            Else
                StrStatusDisplay.Text = ""
                ManConvert.Enabled = True
                Exit Sub
            End If

        Catch ex As Exception
            StrStatusDisplay.Text = "Invalid Path"
            StatusInd.ActiveLedColor = Color.Yellow
        End Try
    End Sub
    Public Sub ConvertComplete()
        TimeMark = Now()
        FileConvBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
        Me.Update()
        StrStatusDisplay.Text = "ADC Files Converted"
        StatusInd.ActiveLedColor = Color.LimeGreen
    End Sub

    Private Sub oBWManConvert_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWManConvert.DoWork

        myAcquireVSA.ManConvertFiles()

    End Sub
    ''' <summary>
    ''' Re-enables manual conversion and clears the LED whether the conversion succeeded or failed.
    ''' </summary>
    Private Sub oBWManConvert_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWManConvert.RunWorkerCompleted
        ManConvert.Enabled = True
        ConvLED.Checked = False
    End Sub

    ''' <summary>
    ''' Switches the form between segmented mode, which is acquire-only with segment count and
    ''' analysis options, and continuous mode, which has conversion options; it also sends the
    ''' matching mode commands to the instrument.
    ''' </summary>
    Private Sub SegmentedCaptureBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SegmentedCaptureBox.CheckedChanged


        If bWaitForForm = False Then ' default
            If SegmentedCaptureBox.Checked = True Then
                Label4.Text = "Pts/Seg:"
                bSegmentedMode = True
                ' Segmented mode forces acquire-only, so no conversion stage follows readout and
                ' the conversion controls are hidden.
                AcqOnlyBtn.Checked = True
                AcqOnlyBtn.Visible = False
                AcqConvBtn.Visible = False
                ManConvert.Visible = False
                SegLbl.Visible = True
                CapturesBox.Visible = True
                ConvertBar.Visible = False
                ConvLED.Visible = False
                Label1.Visible = False
                AnalyzeSegmentBox.Visible = True
                Update()

                nbrSegments = CapturesBox.Value
                SetSegmentedMode()
            Else
                'continuous mode selected
                Label4.Text = "#Points:"
                SingleBtn.Enabled = True
                bSegmentedMode = False
                ' bSegmentedMode is cleared first so this reset of CapturesBox does not overwrite
                ' nbrSegments through CapturesBox_ValueChanged.
                CapturesBox.Value = 10
                AcqOnlyBtn.Visible = True
                AcqConvBtn.Visible = True
                ManConvert.Visible = True
                SegLbl.Visible = False
                CapturesBox.Visible = False
                ConvertBar.Visible = True
                ConvLED.Visible = True
                Label1.Visible = True
                AnalyzeSegmentBox.Visible = False
                SetContinuousMode()
                Me.Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the instrument in segmented acquisition with nbrSegments segments, starting at segment
    ''' 1 with time tags on.
    ''' </summary>
    Sub SetSegmentedMode()
        'set up mode here
        oSC.WriteString(":ACQ:MODE SEGM")
        oSC.WriteString(":ACQ:SEGM:COUN " & Globals.nbrSegments)
        oSC.WriteString(":ACQ:SEGM:IND 1") 'start with segment #1
        oSC.WriteString(":ACQ:SEGM:TTAG ON")
    End Sub

    Sub SetContinuousMode()
        'set up mode here
        oSC.WriteString(":ACQ:MODE RTIM")
    End Sub

    ''' <summary>
    ''' The segment count follows the box only in segmented mode, so continuous-mode resets of the
    ''' box leave nbrSegments unchanged.
    ''' </summary>
    Private Sub CapturesBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CapturesBox.ValueChanged
        If bSegmentedMode = True Then
            nbrSegments = CapturesBox.Value
        End If
    End Sub

    ''' <summary>
    ''' Creates a new analyzer form, points it at the last run folder newpath, processes the segment
    ''' files before showing it modally, and disposes it once it closes.
    ''' </summary>
    Public Sub RunSegmentAnalyzer()
        'Set up Segmented analzyer form
        oAnalyzer = New ORASegmentAnalyzer

        oAnalyzer.SegmentAnalyzerInitialize()
        oAnalyzer.path = newpath
        oAnalyzer.FilePathBox.Text = newpath
        oAnalyzer.SetAnalyzerDirectory()

        'process segment files
        oAnalyzer.ProcessPASSegmentFiles()

        'display form
        oAnalyzer.ShowDialog()
        oAnalyzer.Dispose()
    End Sub

    Private Sub AnalyzeSegmentBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyzeSegmentBox.CheckedChanged

        If AnalyzeSegmentBox.Checked = True Then
            bAutoAnalyzeSegments = True
        Else
            bAutoAnalyzeSegments = False
        End If

    End Sub


    Private Sub FilePathBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathBox.MouseEnter
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub FilePathBox_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathBox.MouseLeave
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Lets the user pick an earlier segmented run folder and opens the analyzer on it; the second
    ''' SelectedPath assignment replaces the first, so the dialog opens in the Segmented subfolder
    ''' of the capture root.
    ''' </summary>
    Private Sub FilePathBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePathBox.Click

        Dim paths As String

        Try

            paths = sPathCaptures

            FolderBrowserDialog3.SelectedPath = paths
            FolderBrowserDialog3.Description = "Select Folder to Recall Previously Recorded Segment Files"
            FolderBrowserDialog3.SelectedPath = paths & "Segmented\"
            If FolderBrowserDialog3.ShowDialog = Windows.Forms.DialogResult.OK Then
                paths = FolderBrowserDialog3.SelectedPath
                FilePathBox.Text = paths
                Me.Update()
            Else

                ' On cancel, neither pathOut nor the analyzer is changed.
                Exit Sub
            End If
            pathOut = paths

            'Set up Segmented analzyer form
            oAnalyzer = New ORASegmentAnalyzer

            oAnalyzer.SegmentAnalyzerInitialize()
            oAnalyzer.path = pathOut
            oAnalyzer.FilePathBox.Text = pathOut

            oAnalyzer.SetAnalyzerDirectory()

            'process segment files
            oAnalyzer.ProcessPASSegmentFiles()

            'display form
            oAnalyzer.ShowDialog()
            oAnalyzer.Dispose()

        Catch ex As Exception

            StrStatusDisplay.Text = "Invalid Path"
            StatusInd.ActiveLedColor = Color.Red


        End Try

    End Sub

    Private Sub FilePathBox_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FilePathBox.MouseMove
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub
    ''' <summary>
    ''' Puts the form in segmented mode at startup; without a hardware trigger, Single stays
    ''' disabled and the status line explains why.
    ''' </summary>
    Sub RunInitialMode()
        SegmentedCaptureBox.Checked = True

        If Globals.HwTrigger = True Then
            SingleBtn.Enabled = True
        Else
            SingleBtn.Enabled = False
            StrStatusDisplay.Text = "HW Trigger Required for Segmented Capture Mode"
        End If
        bSegmentedMode = True 'changed here 10/13/09 to always initiate segmented mode when functionality is added back in
        AcqOnlyBtn.Checked = True
        AcqOnlyBtn.Visible = False
        AcqConvBtn.Visible = False
        ManConvert.Visible = False
        SegLbl.Visible = True
        CapturesBox.Visible = True
        ConvertBar.Visible = False
        ConvLED.Visible = False
        Label1.Visible = False
        If Globals.HwTrigger = False Then ShowInputBtn.Text = "Hide Input Controls"

        AnalyzeSegmentBox.Visible = True
        Me.Update()

    End Sub
    ''' <summary>
    ''' Polls until bReadyToInitialize is True, then disables itself first so RunInitialMode runs
    ''' only once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If bReadyToInitialize = True Then
            Timer1.Enabled = False
            RunInitialMode() 'initialize button state and analysis mode
        End If
    End Sub

    ''' <summary>
    ''' Time-window doubling and halving are done by the main form, which holds the setting mirrored
    ''' here.
    ''' </summary>
    Private Sub StrUpTBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrUpTBtn.Click
        If bFormReadyInitial = False Then Exit Sub
        ORA.TimeDouble()
    End Sub

    Private Sub StrDnTBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrDnTBtn.Click
        If bFormReadyInitial = False Then Exit Sub
        ORA.TimeHalf()
    End Sub

    ''' <summary>
    ''' Copies the local value and unit to Globals and the main form, then applies them with
    ''' TimeManSet; bLocalChange keeps ADCStreamingPanelUpdate from overwriting the local value.
    ''' </summary>
    Private Sub StrTimeSetTerm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrTimeSetTerm.SelectedIndexChanged
        If bFormReadyInitial = False Then Exit Sub
        bLocalChange = True
        Globals.StreamTimeSetValue = StrTimeWindVal.Value
        Globals.StreamTimeSetTermIndex = StrTimeSetTerm.SelectedIndex
        ORA.TimeSetTerm.SelectedIndex = StrTimeSetTerm.SelectedIndex
        ORA.TimeWindVal.Value = StrTimeWindVal.Value
        ORA.TimeWindVal.Value = Globals.StreamTimeSetValue
        ORA.TimeManSet()
    End Sub

    Private Sub StrSampFreqBox_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles StrSampFreqBox.LinkClicked
        If bFormReadyInitial = True Then ORA.AdjustTimeSettings()

    End Sub

    Private Sub StrSPoints_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles StrSPoints.LinkClicked
        If bFormReadyInitial = True Then ORA.AdjustTimeSettings()
    End Sub

    Private Sub StrTimeSetVal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If bFormReadyInitial = False Then Exit Sub
            Globals.StreamTimeSetValue = StrTimeWindVal.Value
            Globals.StreamTimeSetTermIndex = StrTimeSetTerm.SelectedIndex
            ORA.TimeWindVal.Value = Globals.StreamTimeSetValue
            ORA.TimeManSet()

        End If
    End Sub

    Private Sub oBWSingAcqSegmented_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSingAcqSegmented.DoWork
        myAcquireSegStr.Acquire()
    End Sub

    Private Sub oBWSingAcqSegmented_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWSingAcqSegmented.RunWorkerCompleted

    End Sub

    ''' <summary>
    ''' Writes the timeout in seconds back to the model, where Acquire converts it to milliseconds;
    ''' skipped during Load so the value read from the model is not written back.
    ''' </summary>
    Private Sub TimeOutSetCtlStr_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeOutSetCtlStr.ValueChanged
        If bFormReadyInitial = False Then Exit Sub
        ICMain.dTimeOut = TimeOutSetCtlStr.Value

    End Sub

    ''' <summary>
    ''' Segment analysis runs on its own worker so DataReadoutCompleteEvent can re-enable the
    ''' buttons without waiting for the analyzer dialog.
    ''' </summary>
    Private Sub oBWSegmAnalyzer_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSegmAnalyzer.DoWork
        RunSegmentAnalyzer()
    End Sub

    Private Sub StreamingADC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ExitStreamer()

    End Sub

    Private Sub oBWSingAcqContinuous_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSingAcqContinuous.DoWork

        myAcquireVSA.Acquire()
    End Sub

    ''' <summary>
    ''' Maps unit letters to unit indexes: u to 2 (us), m to 1 (ms), n to 3 (ns); unlike
    ''' StrTimeWindVal_KeyPress it does not force a change event when the index is already selected.
    ''' </summary>
    Private Sub StrTimeSetVal2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim myKey As Char = e.KeyChar
        Select Case myKey
            Case "u"c
                StrTimeSetTerm.SelectedIndex = 2
            Case "U"c
                StrTimeSetTerm.SelectedIndex = 2
            Case "m"c
                StrTimeSetTerm.SelectedIndex = 1
            Case "M"c
                StrTimeSetTerm.SelectedIndex = 1
            Case "n"c
                StrTimeSetTerm.SelectedIndex = 3
            Case "N"c
                StrTimeSetTerm.SelectedIndex = 3
        End Select

    End Sub

    ''' <summary>
    ''' Lets a unit letter typed in the value box switch the unit; both letter cases are handled.
    ''' </summary>
    Private Sub StrTimeWindVal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StrTimeWindVal.KeyPress
        'this routine performs the same function as the itemIndex change allowing mu, unit re-basing with key terminator selector entry

        If Globals.bHoldExecute = True Then Exit Sub
        Dim myKey As Char = e.KeyChar
        Select Case myKey
            Case "u"c
                ' Selecting a different index first makes SelectedIndexChanged fire even when the
                ' target unit is already selected, so typing u while in us still goes through 2 to
                ' 1 to 2 and applies the value.
                StrTimeSetTerm.SelectedIndex = 1 'force set of ms units so change to "us" will always work.
                StrTimeSetTerm.SelectedIndex = 2
            Case "U"c
                StrTimeSetTerm.SelectedIndex = 1 'force set of ms units so change to "us" will always work.
                StrTimeSetTerm.SelectedIndex = 2
            Case "m"c
                ' For m the detour goes through index 2, because index 1 is the target.
                StrTimeSetTerm.SelectedIndex = 2
                StrTimeSetTerm.SelectedIndex = 1
            Case "M"c
                StrTimeSetTerm.SelectedIndex = 2
                StrTimeSetTerm.SelectedIndex = 1
            Case "n"c
                StrTimeSetTerm.SelectedIndex = 1 'force set of ms units so change to "ns" will always work.
                StrTimeSetTerm.SelectedIndex = 3
            Case "N"c
                StrTimeSetTerm.SelectedIndex = 1
                StrTimeSetTerm.SelectedIndex = 3
        End Select
    End Sub
    Private Sub StrTimeWindVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrTimeWindVal.ValueChanged
    End Sub

    ''' <summary>
    ''' Enter applies the typed value the same way as a unit change: the value goes to Globals and
    ''' the main form, then TimeManSet runs.
    ''' </summary>
    Private Sub StrTimeWindVal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles StrTimeWindVal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If bFormReadyInitial = False Then Exit Sub
            bLocalChange = True
            Globals.StreamTimeSetValue = StrTimeWindVal.Value
            Globals.StreamTimeSetTermIndex = StrTimeSetTerm.SelectedIndex
            ORA.TimeSetTerm.SelectedIndex = StrTimeSetTerm.SelectedIndex
            ORA.TimeWindVal.Value = StrTimeWindVal.Value
            ORA.TimeWindVal.Value = Globals.StreamTimeSetValue
            ORA.TimeManSet()

        End If
    End Sub

    ''' <summary>
    ''' Button form of the same apply sequence, so a value can be applied without changing the unit
    ''' or pressing Enter.
    ''' </summary>
    Private Sub ManTimeSetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManTimeSetBtn.Click

        If bFormReadyInitial = False Then Exit Sub
        bLocalChange = True
        Globals.StreamTimeSetValue = StrTimeWindVal.Value
        Globals.StreamTimeSetTermIndex = StrTimeSetTerm.SelectedIndex
        ORA.TimeSetTerm.SelectedIndex = StrTimeSetTerm.SelectedIndex
        ORA.TimeWindVal.Value = StrTimeWindVal.Value
        ORA.TimeWindVal.Value = Globals.StreamTimeSetValue
        ORA.TimeManSet()

    End Sub
End Class
