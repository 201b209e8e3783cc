Imports System.IO
Imports System.ComponentModel
Imports VisaComLib
Imports System.Math
Imports System.Threading
Imports ArctisClientLib
Imports System
Imports System.Runtime.InteropServices
Imports TvmLibGdf
Imports System.Xml.Serialization


Partial Public Class MainModel
    Implements IMainModel

#Region "UI vars and events"
#End Region

#Region "New UI Property Vars"


#End Region

#Region "ORA Property Variables"

#End Region

#Region "New Main Model Routines"

    ''' <summary>
    ''' Sets up the model in a fixed order: it loads the configuration, creates the five background
    ''' workers, sets defaults, and then chooses between simulated and hardware input. Hardware
    ''' input is chosen only when the hardware is detected and a license check passes, and only that
    ''' path starts the continuous acquisition loop.
    ''' </summary>
    Public Sub InitializeORA() Implements IMainModel.InitializeORA

        LoadConfigurationFile()

        ' Each worker is created with cancellation support, which StartAcquisition relies on when
        ' it calls CancelAsync on the single and CW workers.
        oBWSingleRun = New BackgroundWorker
        oBWSingleRun.WorkerSupportsCancellation = True
        oBWContRun = New BackgroundWorker
        oBWContRun.WorkerSupportsCancellation = True
        oBWContinuousLoop = New BackgroundWorker
        oBWContinuousLoop.WorkerSupportsCancellation = True
        oBWSegmentedRun = New BackgroundWorker
        oBWSegmentedRun.WorkerSupportsCancellation = True
        oBWCWRun = New BackgroundWorker
        oBWCWRun.WorkerSupportsCancellation = True


        ' Input starts as simulated. It switches to Hardware only on the licensed-hardware branch
        ' further down.
        Globals.DataInput = DataInputSource.Simulated

        Me.s_Version = "02.01.0058"
        Globals.Measurement = Measurements.VoltsVersusTime
        ' The global channel and detector arrays are reset to one element each before any
        ' acquisition, so code that reads them sees a length-1 array rather than Nothing.
        ClearTraceDataValues()

        s_Version = "02.01.0058"

        i_TriggerHoldoffTerm = 2
        i_TimeDelayTerm = 2
        b_DiffMode = False
        Globals.OVStatus = False
        ' The time window default is 2.5 in the unit chosen by i_TimeUnits, and the existing
        ' comments mark 0 as milliseconds.
        d_TimeWindowSetting = 2.5 'MS
        i_TimeWindowSetTerminator = 2
        i_TimeUnits = 0 'Default to MS
        Globals.nbrSegments = 1
        Globals.DT1Map = 1
        Globals.DT2Map = 2
        b_DisplayDet1Data = True
        b_DisplayDet2Data = False
        b_ApplyFreqToPhase = False
        d_FreqSetValueForPhase = 100.0
        d_FreqSetValueForPhase = 100000000
        i_CursorControlSelection = 0
        d_AvgFreqForPls = 0
        i_SmoothingFactor = 16
        i_PulseToUseForAvg = 1
        b_FreezeScale = False
        Globals.FTAverages = 1 'Player

        s_XAxisPerDiv = "50 us" 'Player
        s_YAxisPerDiv = "100 V" 'Player

        b_ShowCWControlPanelGUI = True
        b_CWAnalyzerRun = True
        i_CWSmoothingFactor = 1
        d_CWMarginFactor = 0.01
        d_CWModulationThreshold = 0.5
        i_CWThresholdAnalysis = 20000
        b_PlotCWAnalysisData = False

        ' The IF sub-sampling band runs from 100,000,000 to 150,000,000, which makes it 50,000,000
        ' wide.
        d_IFSubSamplingMaxFrequency = 150000000.0
        d_IFSubSamplingMinFrequency = 100000000.0

        ' The valid frequency range is 0 to 4,000,000,000. It is copied into Globals just below so
        ' that other code reads the same limits.
        d_MaxValidFrequency = 4000000000.0
        d_MinValidFrequency = 0

        Globals.dGlobalMaxValidFrequency = d_MaxValidFrequency
        Globals.dGlobalMinValidFrequency = d_MinValidFrequency

        ' Forced simulation skips hardware setup and licensing entirely, and no ModelUpdated event
        ' is raised on this path.
        If Globals.bForceSimulated = True Then
            Globals.bScopeInitialized = False
            Globals.DataInput = DataInputSource.Simulated
        Else
            ' InitialHardwareSetup fills the three Globals arguments passed here. ModelUpdated is
            ' raised straight afterwards, so listeners see the detection result before licensing
            ' is decided.
            Call InitialHardwareSetup(Globals.HardwarePresent, Globals.SerialNumber, Globals.OptionID)
            RaiseEvent ModelUpdated()
            If Globals.HardwarePresent = False Then
                Globals.DataInput = DataInputSource.Simulated
                Globals.bScopeInitialized = False
            Else
                ' The value matched against the serial number inside each license is
                ' Globals.OptionID, which is passed here as the serial-number argument.
                Call CheckLicenses(Globals.OptionID, Globals.HWLicensed)
                ' A true bOPTValid grants the license even when no license file matched.
                If Globals.HWLicensed = False And Globals.bOPTValid = True Then
                    Globals.HWLicensed = True
                End If
                If Globals.HWLicensed = True Then
                    Globals.bScopeInitialized = True
                    Globals.DataInput = DataInputSource.Hardware
                    Try
                        ' A failure to launch the translator only posts an error status. Hardware
                        ' mode stays in place.
                        Call CheckAndLaunchInterceptor()
                    Catch ex As Exception
                        Call Me.UpdateErrorStatus("Error Launching SCPI Translator")
                    End Try
                Else
                    ' Unlicensed hardware closes the instrument I/O and clears Globals.oSC and
                    ' Globals.rm before falling back to simulation, so both are Nothing
                    ' afterwards.
                    Globals.oSC.IO.Close()
                    Globals.oSC = Nothing
                    Globals.rm = Nothing
                    Globals.bScopeInitialized = False
                    Globals.DataInput = DataInputSource.Simulated
                    MsgBox("No Valid License Located.  Entering Simulation Mode", MsgBoxStyle.Critical, "Simulation Mode")
                End If
                ' Raised a second time so listeners see the final DataInput choice.
                RaiseEvent ModelUpdated()
                If Globals.DataInput = DataInputSource.Hardware Then
                    Try
                        Globals.TrigLoop = False
                        ' If a stop is already pending, the continuous loop worker is not started.
                        ' An exception from RunWorkerAsync is swallowed.
                        If Globals.Status = StatusValues.Stopping Then Exit Sub
                        Globals.bMainAcq = True
                        oBWContinuousLoop.RunWorkerAsync()
                    Catch ex As Exception
                    End Try
                End If
            End If
        End If

    End Sub

    Private Sub ApplyUIUpdates()


    End Sub
#End Region

#Region "Key required subroutines"
    ''' <summary>
    ''' Kills every running process named "Translator", then looks in Globals.sPathRemote for a file
    ''' whose path contains "Translator.exe". If one is found, it starts Translator.exe from that
    ''' folder, minimized, with fixed arguments. If no such file is found, nothing is restarted.
    ''' </summary>
    Private Sub CheckAndLaunchInterceptor()
        Dim CmdPath As String
        Dim sProcess() As Process
        Dim Line As Process
        Dim ProcessName As String
        Dim iProcessCount As Integer
        sProcess = System.Diagnostics.Process.GetProcesses()
        ProcessName = ""
        iProcessCount = 0

        ' Killing every copy first means at most the one started below is left running. An
        ' exception here reaches the caller's Try in InitializeORA.
        For Each Line In sProcess
            ProcessName = Line.ProcessName
            If ProcessName = "Translator" Then
                Line.Kill()
            End If
        Next

        'See if SCPI Translator Exists'
        Dim b_FileExists As Boolean
        b_FileExists = False
        Try
            ' If the folder does not exist, GetFiles throws. The Catch treats the file as absent
            ' and the method returns before starting anything.
            Dim FileList() As String = System.IO.Directory.GetFiles(Globals.sPathRemote)
            Dim d As Integer = FileList.Length
            Dim Count As Integer
            For Count = 0 To d - 1
                If FileList(Count).Contains("Translator.exe") Or FileList(Count).Contains("Agilent.Translator.exe") Then
                    b_FileExists = True
                    Exit For
                Else
                    'Continue'
                End If
            Next
        Catch ex As Exception
            'Not Present'
        End Try
        If b_FileExists = False Then
            Exit Sub
        End If
        ' The path is built by plain concatenation, so sPathRemote must already end with a path
        ' separator.
        CmdPath = Globals.sPathRemote & "Translator.exe"
        Dim Info3 As New System.Diagnostics.ProcessStartInfo
        Info3.FileName = CmdPath
        Info3.Arguments = "/r /log:1 /window:MIN"
        System.Diagnostics.Process.Start(Info3)

    End Sub

    ''' <summary>
    ''' ReDim without Preserve replaces each array with a single zero element and discards its old
    ''' data. dataValid is cleared first, so readers stop trusting the arrays before they change.
    ''' </summary>
    Public Sub ClearTraceDataValues() Implements IMainModel.ClearTraceDataValues
        Globals.dataValid = False
        ReDim Globals.CH1Data(0)
        ReDim Globals.CH1DataX(0)
        ReDim Globals.CH1DatadBm(0)
        ReDim Globals.CH2Data(0)
        ReDim Globals.CH2DataX(0)
        ReDim Globals.CH2DatadBm(0)
        ReDim Globals.CH3Data(0)
        ReDim Globals.CH3DataX(0)
        ReDim Globals.CH3DatadBm(0)
        ReDim Globals.CH4Data(0)
        ReDim Globals.CH4DataX(0)
        ReDim Globals.CH4DatadBm(0)
        ReDim Globals.CHDataX(0)
        ReDim Globals.DTDataX(0)
        ReDim Globals.DT1Data(0)
        ReDim Globals.DT1DataX(0)
        ReDim Globals.DT2Data(0)
        ReDim Globals.DT2DataX(0)
        ReDim Globals.DT3Data(0)
        ReDim Globals.DT3DataX(0)
        ReDim Globals.DT4Data(0)
        ReDim Globals.DT4DataX(0)
    End Sub

    ''' <summary>
    ''' Makes sure the license folder exists, then reads each file in it whole and passes its bytes
    ''' to ProcessText. It stops at the first file that sets Licensed True. Any exception raised
    ''' while reading or processing a file ends the search with Licensed False.
    ''' </summary>
    Private Sub CheckLicenses(ByVal SNInput As String, ByRef Licensed As Boolean)

        'Check Licences or set up to check licenses
        Licensed = False
        'Read all license files and pass serial number to ProcessText
        Dim LicPath As String
        LicPath = Globals.sPathLicense

        Try
            If System.IO.Directory.Exists(LicPath) = True Then
            Else
                System.IO.Directory.CreateDirectory(LicPath)
            End If
        Catch ex As Exception
            Me.UpdateErrorStatus("Error Creating License Directory")
        End Try

        Try
            'Get all the license files in the directory and try to match them to current mainframe serial number
            System.IO.Directory.SetCurrentDirectory(LicPath)
            Dim FileList() As String = System.IO.Directory.GetFiles(LicPath)
            Dim LenFileList As Integer = FileList.Length - 1
            Dim CntFileList As Integer

            For CntFileList = 0 To FileList.Length - 1
                Dim fs As New FileStream(FileList(CntFileList), FileMode.Open)
                ' An upper bound of Length - 1 gives a buffer of exactly Length bytes, filled by
                ' the single Read call below.
                Dim bytesArray(fs.Length - 1) As Byte
                fs.Read(bytesArray, 0, fs.Length)
                Call ProcessText(FileList(CntFileList), bytesArray, SNInput, Licensed)
                fs.Close()
                ' The first matching license ends the loop, so the order returned by GetFiles
                ' decides which file wins when several would match.
                If Licensed = True Then Exit Sub
            Next


        Catch ex As Exception
            Licensed = False
        End Try

    End Sub

    ''' <summary>
    ''' Unscrambles the license bytes and splits the text into fixed fields: characters 0–1 hold the
    ''' mode, 2–3 the month, 4–5 the day, 6–9 the year, and the rest the serial number. Mode "01"
    ''' licenses the hardware with no time limit. Mode "02" licenses it until the stored date,
    ''' subject to the registry check.
    ''' </summary>
    Private Sub ProcessText(ByVal LicFile As String, ByVal InBytes() As Byte, ByVal SerNo As String, ByRef HWLicensed As Boolean)

        Dim utf8 As New System.Text.UTF8Encoding
        ' Cleared first, so a file whose serial number does not match reports unlicensed.
        HWLicensed = False
        'ByteInput is the opened text file ( expanded from the license )
        Dim ByteInput() As Byte
        Dim ByteOutput() As Byte
        ByteInput = InBytes
        ' The key bytes are the UTF-8 encoding of this fixed literal.
        ByteOutput = utf8.GetBytes("Gal220Gal220Gal220Gal220Gal220")
        Dim ByteInput2() As Byte
        ReDim ByteInput2(0 To ByteInput.Length - 1)
        Dim iLines As Integer

        ' Each input byte is combined by XOR with the key byte at the same index, which undoes the
        ' same XOR applied when the file was made.
        For iLines = 0 To ByteInput.Length - 1
            ByteInput2(iLines) = ByteInput(iLines) Xor ByteOutput(iLines)
        Next

        'Then process ByteInput2 into a string
        Dim StrInput As String
        StrInput = utf8.GetString(ByteInput2)

        'Extract important info (Mode, Mo, Day Year, SerNo)
        Globals.LicMode = StrInput.Substring(0, 2) 'e.g., 01 or 02
        Globals.LicMonth = StrInput.Substring(2, 2)
        Globals.LicDay = StrInput.Substring(4, 2)
        Globals.LicYear = StrInput.Substring(6, 4)
        Globals.LicSerNo = StrInput.Substring(10, StrInput.Length - 10)

        'Now Check License If Serial Number Matches Current SerNo
        If Globals.LicSerNo = SerNo Then
            If Globals.LicMode = "01" Then
                HWLicensed = True 'Permanent License
            End If
            If Globals.LicMode = "02" Then 'Check Time
                ' The string fields are converted implicitly to Integer for the Date constructor.
                ' A non-numeric field or an impossible date throws.
                Dim tmeLicense As Date = New Date(Globals.LicYear, Globals.LicMonth, Globals.LicDay)
                Dim tmeNow As Date = Now
                ' The constructed date is midnight at the start of the expiry day, so the license
                ' stops being valid as that day begins.
                If tmeNow < tmeLicense Then
                    HWLicensed = True
                    ' CheckSetLicenseTime writes Globals.HWLicensed directly, not this method's
                    ' HWLicensed parameter.
                    CheckSetLicenseTime(SerNo, tmeLicense)
                End If
            End If
        Else
            'Check next license for file
        End If


    End Sub

    ''' <summary>
    ''' Keeps a registry key under LocalMachine for each serial number, holding an install date, a
    ''' last-run date, the expiry date and a lock flag. A new key is created and filled. For an
    ''' existing key, a later expiry resets everything. Otherwise a set lock flag, or a clock
    ''' earlier than the last-run date, marks the hardware unlicensed, and a normal run updates the
    ''' last-run date.
    ''' </summary>
    Private Sub CheckSetLicenseTime(ByVal SerialNum As String, ByVal LicenseExpDate As Date)
        Dim regOrafix As Microsoft.Win32.RegistryKey
        Dim keyPath As String = ""

        regOrafix = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Agilent\ORA\" & SerialNum)
        regOrafix = regOrafix

        ' This is the first time this serial number has been seen, so the key chain is created one
        ' level at a time, because each CreateSubKey needs a writable parent.
        If regOrafix Is Nothing Then
            regOrafix = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Agilent", True)
            regOrafix.CreateSubKey("ORA")
            regOrafix.Close()
            regOrafix = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Agilent\ORA", True)
            regOrafix.CreateSubKey(SerialNum)
            regOrafix.Close()

            keyPath = "SOFTWARE\Agilent\ORA\" & SerialNum

            regOrafix = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyPath, True)
            ' Both dates start as now and the lock flag starts at 0, meaning unlocked.
            regOrafix.SetValue("IDate", Now)
            regOrafix.SetValue("LRDate", Now)
            regOrafix.SetValue("EDate", LicenseExpDate)
            regOrafix.SetValue("LRFlag", 0)

            regOrafix.Close()
        Else
            keyPath = "SOFTWARE\Agilent\ORA\" & SerialNum

            regOrafix = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyPath, True)

            Dim dateTmp As New Date
            dateTmp = regOrafix.GetValue("EDate")

            ' A newer license with a later expiry resets all the bookkeeping, including clearing
            ' the lock flag, and returns early.
            If LicenseExpDate > dateTmp Then
                'A License has already been loaded but is getting updated.  Reset it and StartDate it
                regOrafix.SetValue("IDate", Now)
                regOrafix.SetValue("LRDate", Now)
                regOrafix.SetValue("EDate", LicenseExpDate)
                regOrafix.SetValue("LRFlag", 0)

                regOrafix.Close()

                Exit Sub
            End If

            Dim iLockValue As Integer

            iLockValue = regOrafix.GetValue("LRFlag")

            ' Once set, the lock flag stays non-zero. Only the later-expiry reset above clears it.
            If iLockValue <> 0 Then
                'LRFlag is enabled, meaning the software has already been locked'

                regOrafix.Close()
                Globals.HWLicensed = False

                Exit Sub
            End If

            Dim lastDate As New Date
            lastDate = regOrafix.GetValue("LRDate")

            ' A current time earlier than the stored last-run time shows that the clock has moved
            ' back. The lock flag is set, so later runs also fail until a license with a later
            ' expiry is loaded.
            If Now < lastDate Then
                'Date registry modified'
                Globals.HWLicensed = False
                regOrafix.SetValue("LRFlag", 1)

            Else
                'No change to date modification'
                regOrafix.SetValue("LRDate", Now)
            End If

            regOrafix.Close()

        End If

    End Sub

    ''' <summary>
    ''' Sets Running, clears the data and displays, and asks busy single and CW workers to cancel.
    ''' CancelAsync is only a request, and the 100 ms sleeps give each worker time to notice it. The
    ''' continuous loop worker is started only if it is not already running.
    ''' </summary>
    Public Sub StartAcquisition() Implements IMainModel.StartAcquisition
        Globals.Status = StatusValues.Running
        ClearTraceDataValues()
        RaiseEvent ClearDisplays()
        Globals.TrigLoop = False
        If oBWSingleRun.IsBusy = True Then 'Has acquisition already started?
            oBWSingleRun.CancelAsync()
            System.Threading.Thread.Sleep(100)
        End If
        If oBWCWRun.IsBusy = True Then 'Has acquisition already started?
            oBWCWRun.CancelAsync()
            System.Threading.Thread.Sleep(100)
        End If
        If oBWContinuousLoop.IsBusy = False Then 'Has Continuous Acquisition Loop Started
            oBWContinuousLoop.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Every flag is cleared before :STOP is sent. The Try keeps a missing instrument session from
    ''' stopping the rest of the shutdown.
    ''' </summary>
    Public Sub StopAcquisition() Implements IMainModel.StopAcquisition
        Try
            Globals.bMainAcq = False
            Globals.bStopAveraging = True
            Globals.Status = StatusValues.Stopping
            UpdateStatus("Stopping Acquisition...")
            If Globals.AcqBegun = True Then Globals.AcqBegun = False
            ' Clearing bContinuousSweep as well as setting the status means the
            ' ContinuousAcquisition loop ends even if it only ever sees the later Idle status.
            Globals.bContinuousSweep = False
            Globals.ProcessFlag = False
            Globals.dataValid = False
            Globals.bMultAcq = False

            Globals.oSC.WriteString(":STOP")
        Catch ex As Exception
        End Try

        b_TriggerActive = False
        RaiseEvent AcquiringUpdated()
        ' These flags ask the record functions and the acquisition object to end their own loops.
        Globals.RecExitFlag = True 'Flag the Record functions to end
        myAcquire.ExitFlag = True

        oBWSingleRun.Dispose()
        oBWContRun.Dispose()
        oBWContinuousLoop.Dispose()
        oBWCWRun.Dispose()


        Globals.Status = StatusValues.Idle

        UpdateStatus("Acquisition Stopped")
        b_TriggerActive = False
        RaiseEvent AcquiringUpdated()



    End Sub
    ''' <summary>
    ''' Runs once per sweep. It resets the change, retrigger, process and abort flags, clears the
    ''' displays and data, then dispatches on OperatingMode. Playback mode returns right after the
    ''' averaging reset, before any of those flags are touched. Only the single and CW branches
    ''' check first whether their worker is busy.
    ''' </summary>
    Public Sub MainAcquisition()

        Globals.Status = StatusValues.Running

        'Remove Averaging Values if operating in Average Mode
        If Globals.bAverageOn = True Then ResetAverageModel()

        'If The Model Is In Recall or Record Playback Mode Then Bail
        If Globals.bRecordPlaybackMode = True Then Exit Sub

        Globals.ChangeRequested = False 'Reset State Change Flag Every Sweep
        Globals.TrigLoop = False 'Do Not Retrigger If Trigger Not Immediately Found

        Globals.ProcessFlag = False
        Globals.AbortCollect = False
        RaiseEvent ClearDisplays()
        ClearTraceDataValues()

        Select Case Globals.OperatingMode
            Case OperatingModes.SingleSweep
                Globals.bOVFire = False
                RaiseEvent OVUpdated()
                If oBWSingleRun.IsBusy = False Then Call SingleAcquisition()

            Case OperatingModes.ContinuousSweep
                Globals.bOVFire = False
                RaiseEvent OVUpdated()
                Call ContinuousAcquisition()

            Case OperatingModes.CaptureDisplay
                Globals.bOVFire = False
                RaiseEvent OVUpdated()
                Call CaptureAcquisition()

            Case OperatingModes.CWCapture
                Globals.bOVFire = False
                RaiseEvent OVUpdated()
                If oBWCWRun.IsBusy = False Then Call CWAcquisition()

        End Select

    End Sub



    ''' <summary>
    ''' With averaging on, the work goes to RunMultipleAcquisitionsSingle. Otherwise the method
    ''' needs bScopeActive, clears the instrument status and input buffer, selects real-time
    ''' acquisition mode, sets the timeout and starts the single-run worker.
    ''' </summary>
    Public Sub SingleAcquisition()
        If Globals.bAverageOn = True Then 'Averaging
            Globals.bStopAveraging = False
            Call RunMultipleAcquisitionsSingle() 'This routine does 2 to 1024 averages
        Else

            Globals.SingleAcqComplete = False
            Globals.nbrSegments = 1
            Globals.bContinuousSweep = False

            Globals.AcqBegun = False


            If Globals.bScopeActive = True Then
                Globals.HWRecordSourceStatus = "Data Source:HW"
            Else

                MsgBox("No Hardware Found", MsgBoxStyle.Critical, "Hardware Error")
                Exit Sub
            End If
            Globals.oSC.WriteString("*CLS")
            Globals.oSC.IO.Clear()
            Globals.oSC.WriteString(":ACQ:MODE RTIM")
            UpdateStatus("")

            b_TriggerActive = True
            RaiseEvent AcquiringUpdated()
            Dim dTmpOut As Double = 0

            Try
                ' The timeout is d_IOTimeout times 1000, so a setting of 2.5 gives 2500.
                dTmpOut = d_IOTimeout * 1000

            Catch ex As Exception
                dTmpOut = 2000

            End Try

            myAcquire.TimeOutL = dTmpOut

            Globals.AcqAbsoluteTime = Now()
            ' ProcessFlag is set before the worker starts, to mark a sweep in progress.
            Globals.ProcessFlag = True
            Globals.bContinuousSweep = False

            If b_AutoTrigger = False Then UpdateStatus("Waiting For Trigger...")
            If oBWSingleRun.IsBusy = False Then oBWSingleRun.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as SingleAcquisition but has no averaging branch. It copies the
    ''' smoothing, Nyquist zone and sub-sampling settings into myCWAcquire before starting the CW
    ''' worker.
    ''' </summary>
    Public Sub CWAcquisition()

        Globals.SingleAcqComplete = False
        Globals.nbrSegments = 1
        Globals.bContinuousSweep = False
        Globals.AcqBegun = False


        If Globals.bScopeActive = True Then
            Globals.HWRecordSourceStatus = "Data Source:HW"
        Else

            MsgBox("No Hardware Found", MsgBoxStyle.Critical, "Hardware Error")
            Exit Sub
        End If

        Globals.oSC.WriteString("*CLS")
        Globals.oSC.IO.Clear()


        Globals.oSC.WriteString(":ACQ:MODE RTIM")


        UpdateStatus("")
        b_TriggerActive = True
        RaiseEvent AcquiringUpdated()
        Dim dTmpOut As Double = 0

        Try
            dTmpOut = d_IOTimeout * 1000

        Catch ex As Exception
            dTmpOut = 2000

        End Try

        myCWAcquire.TimeOutL = dTmpOut
        myCWAcquire.iSmoothing = i_SmoothingFactor
        myCWAcquire.bZoneUpper = b_NyquistZoneIsPositive
        myCWAcquire.iNyqZone = i_NyquistZone
        myCWAcquire.dNyqSRate = d_NyquistSampleRate
        myCWAcquire.bSubSamplingEnabled = b_IFSubSamplingEnabled
        Globals.AcqAbsoluteTime = Now()
        Globals.ProcessFlag = True
        Globals.bContinuousSweep = False

        If oBWCWRun.IsBusy = False Then oBWCWRun.RunWorkerAsync()


    End Sub
    ''' <summary>
    ''' Runs a polling loop on the calling thread, using DoEvents so the UI keeps responding. On
    ''' each pass it starts a continuous-run worker whenever ProcessFlag is False, handles a
    ''' RequestChange status by waiting for the worker to go idle and then calling ApplyChange, and
    ''' waits while ProcessFlag is True. The loop ends when bContinuousSweep is cleared or the
    ''' status becomes Stopping.
    ''' </summary>
    Public Sub ContinuousAcquisition()

        Globals.nbrSegments = 1

        'AcqBegun as set by StartAcquisition()
        'Used to set a portion of the FillArrays state machine

        Globals.Status = StatusValues.Running
        Globals.AcqBegun = True

        If Globals.bScopeActive = True Then

            Globals.HWRecordSourceStatus = "Data Source:HW"
        Else

            MsgBox("No Hardware Found", MsgBoxStyle.Critical, "Hardware Error")
            Exit Sub
        End If
        UpdateStatus("")
        b_TriggerActive = True
        RaiseEvent AcquiringUpdated()

        Globals.oSC.WriteString("*CLS")
        Globals.oSC.IO.Clear()
        Globals.oSC.WriteString(":ACQ:MODE RTIM")
        Dim dTmpOut As Double = 0

        Try
            dTmpOut = d_IOTimeout * 1000

        Catch ex As Exception
            dTmpOut = 2000

        End Try

        myAcquireCont.TimeOutL = dTmpOut

        ' Cleared so that the first pass starts a sweep at once.
        Globals.ProcessFlag = False
        ' The 5 ms poll interval allows at most about 200 checks a second in each wait loop.
        Dim arbitraryTModeShiftInms As Integer = 5
        Globals.bContinuousSweep = True 'Main Loop Until Terminated
        Do While (Globals.bContinuousSweep = True)
            My.Application.DoEvents()
            If Globals.Status = StatusValues.Stopping Then Exit Do
            Globals.bOVFire = False
            RaiseEvent OVUpdated()
            UpdateStatus("")

            If Globals.ProcessFlag = False Then 'Ready For The Next Sweep
                b_TriggerActive = True
                RaiseEvent AcquiringUpdated()
                If b_AutoTrigger = False Then UpdateStatus("Waiting For Trigger...")
                If oBWContRun.IsBusy = False Then oBWContRun.RunWorkerAsync()
            End If
            If Globals.Status = StatusValues.Stopping Then Exit Do

            My.Application.DoEvents()
            If Globals.Status = StatusValues.RequestChange Then
                myAcquire.ExitFlag = True
                oBWContRun.Dispose()
                Do Until oBWContRun.IsBusy = False
                    Try
                        My.Application.DoEvents()
                    Catch ex As Exception
                    End Try
                    ' This Exit Do leaves only the wait-for-worker loop, not the outer sweep loop.
                    If Globals.Status = StatusValues.Stopping Then Exit Do
                    Thread.Sleep(arbitraryTModeShiftInms)
                Loop
                ApplyChange()
                Globals.Status = StatusValues.Running
            End If

            My.Application.DoEvents()
            If Globals.Status = StatusValues.Stopping Then Exit Do
            ' Waits while the current sweep is in progress.
            Do While Globals.ProcessFlag = True
                Try
                    My.Application.DoEvents()
                Catch ex As Exception
                End Try
                Thread.Sleep(arbitraryTModeShiftInms)
                If Globals.Status = StatusValues.Stopping Then Exit Do
            Loop
            Thread.Sleep(arbitraryTModeShiftInms)
        Loop

        Try

            ' Cleanup runs however the loop ended and leaves the model Idle, with
            ' SingleAcqComplete set.
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            Globals.bContinuousSweep = False
            Globals.AcqBegun = False
            Globals.SingleAcqComplete = True

            Globals.ProcessFlag = False
            If Globals.bRunPreset = True Then
            End If

            Globals.Status = StatusValues.Idle
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' With averaging on, the work goes to RunMultipleAcquisitionsCapture. Otherwise the method
    ''' switches the instrument to segmented mode, sets the segment count, starts at segment index
    ''' 1, turns on time tags, and starts the segmented worker.
    ''' </summary>
    Public Sub CaptureAcquisition()

        If Globals.bAverageOn = True Then 'Averaging
            Globals.bStopAveraging = False

            Call RunMultipleAcquisitionsCapture() 'This routine does 2 to 1024 averages

        Else

            Globals.SingleAcqComplete = False
            ' The global count follows i_nbrSegments, and the same number is sent to the
            ' instrument below, so 10 segments sends ":ACQuire:SEGMented:COUNt 10".
            Globals.nbrSegments = i_nbrSegments

            Globals.AcqBegun = False


            If Globals.bScopeActive = True Then
                Globals.HWRecordSourceStatus = "Data Source:HW"
            Else

                MsgBox("No Hardware Found", MsgBoxStyle.Critical, "Hardware Error")
                Exit Sub
            End If
            Globals.oSC.WriteString("*CLS")
            Globals.oSC.IO.Clear()
            Globals.oSC.WriteString(":ACQuire:MODE SEGMented")
            Globals.oSC.WriteString(":ACQuire:SEGMented:COUNt " & CStr(Me.i_nbrSegments))
            Globals.oSC.WriteString(":ACQuire:SEGMented:INDex 1")
            Globals.oSC.WriteString(":ACQuire:SEGMented:TTAG ON")
            UpdateStatus("")

            b_TriggerActive = True
            RaiseEvent AcquiringUpdated()
            Dim dTmpOut As Double = 0

            Try
                dTmpOut = d_IOTimeout * 1000

            Catch ex As Exception
                dTmpOut = 2000

            End Try

            myAcqSegmented.TimeOutL = dTmpOut

            Globals.AcqAbsoluteTime = Now()
            Globals.ProcessFlag = True
            Globals.bContinuousSweep = False
            If oBWSegmentedRun.IsBusy = False Then oBWSegmentedRun.RunWorkerAsync()
        End If

    End Sub

#End Region

End Class
