' Drives oscilloscope acquisitions through BackgroundWorkers and sets channel ranges
' automatically. The public run loops configure the instrument with SCPI strings, start one worker
' per pass, and then wait on the UI thread with DoEvents until the matching completion handler
' sets SingleAcqComplete or CaptureComplete. Each DoWork handler either calls its acquire object
' or, when Status is Stopping, marks the pass finished without touching hardware. Its
' RunWorkerCompleted handler then processes data when bReadData is set, or posts a trigger-timeout
' alert. Preset and the two auto-range routines cancel the continuous workers, wait a bounded time
' for them to stop, reconfigure the channels, and then restart the continuous loop worker.
Option Strict Off

Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Math
Imports Arction.LightningChartUltimate
Imports System.Threading.Thread

Partial Public Class MainModel
    Implements IMainModel

#Region "Data"

    ' Events

#Region "Async Procedures"


#End Region
#End Region

#Region "Procedures"

    ''' <summary>
    ''' Runs FTAverages+1 real-time acquisitions one after another; for example, FTAverages = 1
    ''' gives passes j = 0 and j = 1. Each pass starts oBWSingleRun and blocks here until its
    ''' RunWorkerCompleted sets SingleAcqComplete. Without hardware it shows an error and returns
    ''' before any instrument I/O.
    ''' </summary>
    Public Sub RunMultipleAcquisitionsSingle()
        bMultAcq = True
        SingleAcqComplete = False
        nbrSegments = 1
        bContinuousSweep = False
        AcqBegun = False
        If bScopeActive Then
            HWRecordSourceStatus = "Data Source:HW"
        Else
            MsgBox("No Hardware Found", MsgBoxStyle.Critical, "Hardware Error")
            Exit Sub
        End If
        ' *CLS clears the instrument status before the switch to real-time mode, and clearing IO
        ' drops any pending bytes so later reads match later queries.
        oSC.WriteString("*CLS")
        oSC.IO.Clear()
        oSC.WriteString(":ACQ:MODE RTIM")

        Dim td As Double = 0
        Dim ex As System.Exception

        ' d_IOTimeout is in seconds and TimeOutL takes milliseconds, so 2 s becomes 2000. If the
        ' conversion throws, 2000 ms is used.
        Try
            td = d_IOTimeout * 1000
        Catch ex
            td = 2000
        End Try
        myAcquire.TimeOutL = td
        AcqAbsoluteTime = Now
        ProcessFlag = True
        Dim j As Integer
        For j = 0 To FTAverages
            ' bStopAveraging and bMultAcq are checked at the top of each pass and inside the wait,
            ' so a stop set elsewhere ends the loop within about one 5 ms sleep. A worker already
            ' started is left to finish on its own.
            If bStopAveraging Then Exit Sub
            SingleAcqComplete = False
            AcqBegun = False
            UpdateStatus("")
            b_TriggerActive = True
            RaiseEvent AcquiringUpdated()
            If Not bMultAcq Then Exit Sub
            AcqAbsoluteTime = Now
            ' If the worker is still busy from an earlier pass, no new run is queued, and the wait
            ' below continues until that run's completion sets the flag.
            If Not oBWSingleRun.IsBusy Then
                oBWSingleRun.RunWorkerAsync()
            End If

            ' DoEvents keeps the UI message loop running. RunWorkerCompleted is delivered through
            ' that loop when the worker was started from the UI thread, so without DoEvents
            ' SingleAcqComplete would never become True here.
            While SingleAcqComplete = False
                My.Application.DoEvents()
                Sleep(5)
                If Not bMultAcq Then Exit Sub
            End While
        Next
    End Sub
    ''' <summary>
    ''' Segmented counterpart of the single run. It configures i_nbrSegments segments starting at
    ''' index 1 with time tags, then runs FTAverages+1 passes of oBWSegmentedRun, each waiting for
    ''' CaptureComplete from the completion handler. Unlike the single version, it does not check
    ''' for hardware first.
    ''' </summary>
    Public Sub RunMultipleAcquisitionsCapture()
        bMultAcq = True
        nbrSegments = i_nbrSegments
        oSC.WriteString("*CLS")
        oSC.IO.Clear()
        oSC.WriteString(":ACQuire:MODE SEGMented")
        oSC.WriteString(":ACQuire:SEGMented:COUNt " & CStr(i_nbrSegments))
        oSC.WriteString(":ACQuire:SEGMented:INDex 1")
        oSC.WriteString(":ACQuire:SEGMented:TTAG ON")
        Dim j As Integer
        For j = 0 To FTAverages
            ' Exceptions while setting up a pass are swallowed, and the wait below still runs for
            ' that pass.
            Try
                My.Application.DoEvents()
                If bStopAveraging Then Exit Sub
                CaptureComplete = False
                AcqBegun = False
                UpdateStatus("")
                b_TriggerActive = True
                RaiseEvent AcquiringUpdated()
                Dim td As Double
                td = d_IOTimeout * 1000
                myAcqSegmented.TimeOutL = td

                AcqAbsoluteTime = Now
                If Not bMultAcq Then Exit Sub
                If Not oBWSegmentedRun.IsBusy Then oBWSegmentedRun.RunWorkerAsync()
            Catch ex As System.Exception
                ex = ex
            End Try

            While CaptureComplete = False
                My.Application.DoEvents()
                Sleep(5)
                If Not bMultAcq Then Exit Sub
            End While
        Next j
    End Sub
#End Region

#Region "BackgroundWorker"
#Region "Single Acquisition"

    ''' <summary>
    ''' Runs on the worker thread. When a stop is pending it marks the pass done and skips the
    ''' hardware. Otherwise the blocking Acquire call does the transfer, and RunWorkerCompleted
    ''' judges the outcome through bReadData.
    ''' </summary>
    Private Sub oBWSingleRun_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSingleRun.DoWork
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            myAcquire.Acquire()
        End If
    End Sub

    ''' <summary>
    ''' Runs after DoWork. On a normal finish it processes data only if the acquisition set
    ''' bReadData, and otherwise reports a trigger timeout. In both cases it clears the trigger
    ''' indicator, sets SingleAcqComplete to release the waiting loop, and returns Status to Idle.
    ''' </summary>
    Private Sub oBWSingleRun_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWSingleRun.RunWorkerCompleted
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            If bReadData Then
                bReadData = bReadData
                ProcessData()
            Else
                UpdateAlertStatus("Signal Timeout...Check Trigger")
            End If
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            Status = StatusValues.Idle
            UpdateStatus("Single Acquisition Complete")
        End If
    End Sub

#End Region

#Region "CW Acquire"
    ''' <summary>
    ''' Follows the same pattern as the single acquisition, but drives the CW acquire object.
    ''' </summary>
    Private Sub oBWCWRun_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWCWRun.DoWork
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("CW Acquisition Stopped")
        Else
            myCWAcquire.Acquire()
        End If
    End Sub

    ''' <summary>
    ''' Completion for CW runs passes the data to ProcessLongFTData instead of ProcessData and ends
    ''' by reporting System Ready.
    ''' </summary>
    Private Sub oBWCWRun_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWCWRun.RunWorkerCompleted
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("CW Acquisition Stopped")
        Else
            If bReadData Then
                ProcessLongFTData()
            Else
                UpdateAlertStatus("Signal Timeout...Check Trigger")
            End If
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            Status = StatusValues.Idle
            UpdateStatus("System Ready")
        End If
    End Sub

#End Region
#Region "Continuous Sweep"

    ''' <summary>
    ''' ProcessFlag is raised before Acquire so it stays set for the whole continuous-sweep
    ''' transfer; the completion handler clears it.
    ''' </summary>
    Private Sub oBWContRun_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWContRun.DoWork
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            ProcessFlag = True
            myAcquireCont.Acquire()

        End If
    End Sub

    ''' <summary>
    ''' Unlike the single and segmented handlers, this one leaves Status unchanged. It processes
    ''' data only while Status is Running, so a sweep that ended in any other state is dropped
    ''' without an alert.
    ''' </summary>
    Private Sub oBWContRun_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWContRun.RunWorkerCompleted
        UpdateStatus("")
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            If Status = StatusValues.Running Then
                If bReadData Then
                    bReadData = bReadData
                    ProcessData()
                Else
                    UpdateAlertStatus("Signal Timeout...Check Trigger")
                End If
            End If
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
        End If
    End Sub
#End Region
#Region "Segmented Run"

    ''' <summary>
    ''' Segmented acquisition worker. It reads through myAcqSegmented, whose timeout the capture
    ''' loop sets before each start.
    ''' </summary>
    Private Sub oBWSegmentedRun_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWSegmentedRun.DoWork
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            myAcqSegmented.Acquire()
        End If
    End Sub

    ''' <summary>
    ''' On the normal path it sets CaptureComplete, the flag RunMultipleAcquisitionsCapture waits
    ''' on, rather than SingleAcqComplete.
    ''' </summary>
    Private Sub oBWSegmentedRun_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWSegmentedRun.RunWorkerCompleted
        If Status = StatusValues.Stopping Then
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            SingleAcqComplete = True
            ProcessFlag = False
            UpdateStatus("Acquisition Stopped")
        Else
            If bReadData Then
                ProcessData()
            Else
                UpdateAlertStatus("Signal Timeout...Check Trigger")
            End If
            b_TriggerActive = False
            RaiseEvent AcquiringUpdated()
            CaptureComplete = True
            ProcessFlag = False
            Status = StatusValues.Idle
            UpdateStatus("Segmented Acquisition Complete")
        End If
    End Sub

#End Region
#Region "Continuous Loop"

    ''' <summary>
    ''' The continuous loop worker runs MainAcquisition on its worker thread until that routine
    ''' returns. Preset and auto-range start it again after stopping it.
    ''' </summary>
    Private Sub oBWContinuousLoop_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWContinuousLoop.DoWork
        MainAcquisition()
    End Sub


#End Region
#End Region

#Region "Auto-Range"
    ''' <summary>
    ''' Returns the instrument and model to a default state, and the order of steps matters.
    ''' Continuous workers are stopped first so nothing reads from the instrument during setup.
    ''' Memories, horizontal settings, flags and hardware are then reset, and only after that is the
    ''' continuous loop restarted for hardware input. bHoldExecute and bPresetting stay True for the
    ''' whole sequence.
    ''' </summary>
    Private Sub PresetState()

        RaiseEvent PresetForm()
        bPresetting = True
        bHoldExecute = True
        bPerDivisionControl = True
        Dim sgTimeout As Double
        sgTimeout = oSC.IO.Timeout
        UpdateStatus("Presetting Hardware")
        ' CancelAsync only requests a stop, so the loop polls for up to 7 s. If a worker is still
        ' busy at the deadline, bMainAcq is cleared and setup continues while that worker runs.
        If bContinuousSweep Then
            StopAcquisition()
            oBWContRun.CancelAsync()
            oBWContinuousLoop.CancelAsync()
            Dim EndTim As Date
            EndTim = Now.AddSeconds(7)
            Do While ((oBWContRun.IsBusy = True) Or (oBWContinuousLoop.IsBusy = True))
                My.Application.DoEvents()
                Sleep(10)
                If Now > EndTim Then
                    bMainAcq = False
                    Exit Do
                End If
            Loop
        End If

        ' Clears the four waveform memories on the instrument so old reference traces don't remain
        ' after the preset.
        oSC.WriteString(":WMEMORY1:CLEAR")
        oSC.WriteString(":WMEMORY2:CLEAR")
        oSC.WriteString(":WMEMORY3:CLEAR")
        oSC.WriteString(":WMEMORY4:CLEAR")

        samplePointsSet = 2000

        SetHorizontalParams()
        If Not (myPlayer Is Nothing) Then
            If myPlayer.Visible Then
                myPlayer.Hide()
            End If
        End If
        ' Resets analysis flags to defaults: averaging off with FTAverages = 1, which makes the
        ' run loops above do two passes, and a single segment.
        dataValid = False
        b_DiffMode = False
        b_FreezeScale = False
        bMultAcq = False
        bAverageOn = False
        FTAverages = 1
        Dim EndTime As Date = Now.AddSeconds(8)
        ClearTraceDataValues()
        RaiseEvent ClearDisplays()
        nbrSegments = 1
        InitialHardwareSetup(True, SerialNumber, OptionID)
        UpdateStatus("System is Preset")
        RaiseEvent ModelUpdated()
        FirstRun = True
        FirstRunY = True
        ' The continuous loop is restarted only for hardware input, only when no stop is pending,
        ' and only when neither continuous worker is still busy after the wait above.
        If DataInput = DataInputSource.Hardware Then
            Try
                Globals.TrigLoop = False
                If Status = StatusValues.Stopping Then Exit Try
                bMainAcq = True
                If Not (oBWContinuousLoop.IsBusy Or oBWContRun.IsBusy) Then oBWContinuousLoop.RunWorkerAsync()    'for acquisition
            Catch ex As Exception
                UpdateErrorStatus("Error During Preset")
            End Try
        End If
        bHoldExecute = False
        bPresetting = False
        RaiseEvent PresetComplete()
    End Sub
    ''' <summary>
    ''' Finds, for each shown channel, the smallest full scale that does not overflow. Continuous
    ''' sweep is paused during the search and resumed at the end if it was active on entry.
    ''' </summary>
    Private Sub AutoRangeChannels()
        Dim bResume As Boolean = False
        If Globals.OperatingMode = OperatingModes.ContinuousSweep Then bResume = True
        StopAcquisition()
        OperatingMode = OperatingModes.SingleSweep
        ' Workers are stopped here only when a continuous sweep is actually running, with the wait
        ' capped at 7 s as in PresetState.
        If bContinuousSweep And Status = StatusValues.Running Then 'handle first acq trace
            StopAcquisition()
            oBWContRun.CancelAsync()
            oBWContinuousLoop.CancelAsync()
            Dim EndTim As Date
            EndTim = Now.AddSeconds(7)
            Do While ((oBWContRun.IsBusy = True) Or (oBWContinuousLoop.IsBusy = True))
                My.Application.DoEvents()
                Sleep(10)
                If Now > EndTim Then
                    bMainAcq = False
                    Exit Do
                End If
            Loop

        End If

        RaiseEvent ClearDisplays()
        ClearTraceDataValues()
        UpdateStatus("Auto-Ranging Channels")
        Dim j As Integer = 1
        Dim k As Integer = 0

        Dim fs As Double
        InitFSValues()
        Dim rf1 As String
        Dim rf2 As String
        Dim rf3 As String
        Dim rf4 As String
        fs = 0

        ' Tries full scales from the smallest, FSValues(11) = 0.004, to the largest, FSValues(0) =
        ' 20. Each try sets the range to twice fs with zero offset, digitizes, and waits for *OPC?
        ' so the capture is finished before GetChannelOVData reads the overflow state. The first
        ' fs that leaves bOVFire False is kept. For example, if 0.004 through 0.08 overflow and
        ' 0.2 does not, fullScale1Set = 0.2 and the range sent was 0.4. If all twelve overflow,
        ' fullScale1Set keeps its previous value.
        If ShowRF1 Then
            For k = 11 To 0 Step -1 ' increment the full scales
                fs = FSValues(k)
                bOVFire = False
                oSC.WriteString(":CHAN1:RANG " & fs * 2 & ";OFFS 0")
                fullScale1 = fs
                'display will update
                AcqStatus = AcqStatusValues.Running
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                rf1 = oSC.ReadString()

                GetChannelOVData(1)
                If bOVFire Then
                    bOVFire = bOVFire
                Else
                    fullScale1Set = fs
                    Exit For
                End If
            Next k
        End If

        ' Runs the same search for channel 2 and stores the result in fullScale2Set.
        If ShowRF2 Then
            For k = 11 To 0 Step -1 ' increment the full scales
                fs = FSValues(k)
                bOVFire = False
                oSC.WriteString(":CHAN2:RANG " & fs * 2 & ";OFFS 0")
                fullScale1 = fs
                'display will update
                AcqStatus = AcqStatusValues.Running
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                rf2 = oSC.ReadString()

                GetChannelOVData(2)
                If bOVFire Then
                    bOVFire = bOVFire
                Else
                    fullScale2Set = fs
                    Exit For
                End If
            Next k
        End If

        ' Runs the same search for channel 3 and stores the result in fullScale3Set.
        If ShowRF3 Then
            For k = 11 To 0 Step -1 ' increment the full scales
                fs = FSValues(k)
                bOVFire = False
                oSC.WriteString(":CHAN3:RANG " & fs * 2 & ";OFFS 0")
                fullScale1 = fs
                'display will update
                AcqStatus = AcqStatusValues.Running
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                rf3 = oSC.ReadString
                GetChannelOVData(3)
                If bOVFire Then
                    bOVFire = bOVFire
                Else
                    fullScale3Set = fs
                    Exit For
                End If
            Next k
        End If

        ' Runs the same search for channel 4 and stores the result in fullScale4Set.
        If ShowRF4 Then
            For k = 11 To 0 Step -1 ' increment the full scales
                fs = FSValues(k)
                bOVFire = False
                oSC.WriteString(":CHAN4:RANG " & fs * 2 & ";OFFS 0")
                fullScale1 = fs
                'display will update
                AcqStatus = AcqStatusValues.Running
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                rf4 = oSC.ReadString
                GetChannelOVData(4)
                If bOVFire Then
                    bOVFire = bOVFire
                Else
                    fullScale4Set = fs
                    Exit For
                End If
            Next k
        End If
        ' The chosen full scales are written to the instrument and then read back, so the model
        ' matches what the instrument accepted.
        SetChannelParams()
        GetChannelParams()
        OperatingMode = OperatingModes.SingleSweep
        ' When continuous sweep was active on entry, the ContDisplay check box on ORA is ticked
        ' and redrawn before the mode is switched back.
        If bResume Then
            ORA.ContDisplay.Checked = True
            ORA.Update()
            Sleep(25)
            OperatingMode = OperatingModes.ContinuousSweep
        End If
        RaiseEvent ChannelsUpdated()
        UpdateStatus("Channel Ranges Set")
        FirstRun = True
        FirstRunY = True
        ' Continuous workers are cancelled again here whether or not a sweep was resumed, so the
        ' loop worker is restarted from a fresh start.
        oBWContRun.CancelAsync()
        oBWContinuousLoop.CancelAsync()
        Dim EndTime As Date
        EndTime = Now.AddSeconds(7)
        Do While ((oBWContRun.IsBusy = True) Or (oBWContinuousLoop.IsBusy = True))
            My.Application.DoEvents()
            Sleep(10)
            If Now > EndTime Then
                bMainAcq = False
                Exit Do
            End If
        Loop
        ' RunWorkerAsync needs the loop worker to have finished; the wait above gives it up to 7
        ' s, and a worker still busy after it is left running.
        If Not oBWContinuousLoop.IsBusy Then oBWContinuousLoop.RunWorkerAsync()


    End Sub
    ''' <summary>
    ''' Lets the instrument's own autoscale choose the ranges, then snaps each shown channel's full
    ''' scale down to an entry of FSValues. It then writes the channel, horizontal and trigger
    ''' settings back out. The IO timeout is raised to 5000 ms for the slow autoscale and restored
    ''' to d_IOTimeout * 1000 at the end.
    ''' </summary>
    Private Sub AutoRangeScope()
        StopAcquisition()
        ClearIO()
        oSC.IO.Timeout = (5000)
        Dim bResume As Boolean = False
        If Globals.OperatingMode = OperatingModes.ContinuousSweep Then bResume = True
        StopAcquisition()
        OperatingMode = OperatingModes.SingleSweep
        StopAcquisition()
        oBWContRun.CancelAsync()
        oBWContinuousLoop.CancelAsync()
        Dim EndTim As Date
        ' Uses a shorter 2 s wait than the other routines. Exceptions during the wait are ignored
        ' so autoscale still runs.
        EndTim = Now.AddSeconds(2)
        Try
            Do While ((oBWContRun.IsBusy = True) Or (oBWContinuousLoop.IsBusy = True))
                My.Application.DoEvents()
                Sleep(10)
                If Now > EndTim Then
                    bMainAcq = False
                    Exit Do
                End If
            Loop
        Catch ex As Exception
        End Try

        RaiseEvent ClearDisplays()
        ClearTraceDataValues()
        UpdateStatus("Auto-Ranging Channels")
        ClearIO()
        ' Autoscale is limited to displayed channels. *OPC? blocks until it finishes, and a failed
        ' read clears IO instead of aborting.
        oSC.WriteString("AUTOSCALE:CHAN DISP")
        oSC.WriteString("AUTOSCALE")
        Dim result As String = ""
        Try
            oSC.WriteString("*OPC?")
            result = oSC.ReadString()
        Catch ex As Exception
            ClearIO()
        End Try
        ' Stops the running acquisition and takes one digitize, so GetChannelParams reads the
        ' ranges that autoscale left behind.
        oSC.WriteString(":STOP")

        Try
            oSC.WriteString(":DIG")
            oSC.WriteString("*OPC?")
            result = oSC.ReadString()
        Catch ex As Exception
            ClearIO()
        End Try

        GetChannelParams()
        InitFSValues()
        Dim i As Integer
        i = 0

        ' the AUTORANGING is working off the auto scale that was set by the auto scale command

        If Globals.ShowRF1 Then
            ' Chooses the first table entry not larger than the current full scale, scanning from
            ' largest to smallest. For fullScale1 = 0.5, the entries 20, 8, 4, 2 and 0.8 are
            ' skipped and 0.4 is chosen. An exact match such as 2 is kept as is. If fullScale1 is
            ' below 0.004, the loop ends with no change.
            For i = 0 To 11 Step +1 ' increment the full scales to find a good approx full scale
                If Globals.FSValues(i) > fullScale1 Then
                    Continue For 'need more divisions to step down into
                End If

                If Globals.FSValues(i) < fullScale1 Then
                    fullScale1 = FSValues(i)
                Else
                    fullScale1 = FSValues(i)
                End If
                Exit For
            Next i
        End If


        ' Applies the same snapping to channel 2's full scale.
        If ShowRF2 Then
            For i = 0 To 11 Step +1 ' increment the full scales
                If FSValues(i) > fullScale2 Then
                    Continue For 'need more divisions to step down into
                End If
                If FSValues(i) < fullScale2 Then
                    fullScale2 = FSValues(i)
                Else
                    fullScale2 = FSValues(i)
                End If

                Exit For
            Next i
        End If

        ' Applies the same snapping to channel 3's full scale.
        If ShowRF3 Then
            For i = 0 To 11 Step +1 ' increment the full scales
                If FSValues(i) > fullScale3 Then
                    Continue For 'need more divisions to step down into
                End If
                If FSValues(i) < fullScale3 Then
                    fullScale3 = FSValues(i)
                Else
                    fullScale3 = FSValues(i)
                End If
                Exit For
            Next i
        End If

        ' Applies the same snapping to channel 4's full scale.
        If ShowRF4 Then
            For i = 0 To 11 Step +1 ' increment the full scales
                If FSValues(i) > fullScale4 Then
                    Continue For 'need more divisions to step down into
                End If
                If FSValues(i) < fullScale4 Then
                    fullScale4 = FSValues(i)
                Else
                    fullScale4 = FSValues(i)
                End If
                Exit For
            Next i
        End If
        ' Response headers are turned off before the parameters are re-read. The snapped values
        ' become the set points, and all offsets are reset to zero.
        oSC.WriteString(":SYST:HEAD OFF")
        fullScale1Set = Globals.fullScale1
        fullScale2Set = Globals.fullScale2
        fullScale3Set = Globals.fullScale3
        fullScale4Set = Globals.fullScale4
        offset1Set = 0
        offset2Set = 0
        offset3Set = 0
        offset4Set = 0

        ' DT1Map and DT2Map hold channel numbers 1 to 4, and each DT trace is switched on when its
        ' mapped channel is shown. Neither trace is switched off here, and a map value outside 1
        ' to 4 leaves it unchanged.
        Select Case Globals.DT1Map
            Case 1
                If ShowRF1 Then ShowDT1 = True
            Case 2
                If ShowRF2 Then ShowDT1 = True
            Case 3
                If ShowRF3 Then ShowDT1 = True
            Case 4
                If ShowRF4 Then ShowDT1 = True
        End Select
        Select Case Globals.DT2Map
            Case 1
                If ShowRF1 Then ShowDT2 = True
            Case 2
                If ShowRF2 Then ShowDT2 = True
            Case 3
                If ShowRF3 Then ShowDT2 = True
            Case 4
                If ShowRF4 Then ShowDT2 = True
        End Select
        ' Each Set is followed by its Get, so the model reflects the values the instrument
        ' actually holds.
        SetChannelParams()
        GetChannelParams()
        SetHorizontalParams()
        GetHorizontalParams()
        SetTriggerParams()
        GetTriggerParams()
        UpdateStatus("Channel Ranges Set")
        FirstRun = True
        FirstRunY = True

        ' Continuous sweep is resumed only if it was active on entry. After a 2 s wait, the loop
        ' worker is restarted only if it is no longer busy.
        If bResume Then
            OperatingMode = OperatingModes.ContinuousSweep
            oBWContRun.CancelAsync()
            oBWContinuousLoop.CancelAsync()
            Dim EndTime As Date
            EndTime = Now.AddSeconds(2)
            Do While ((oBWContRun.IsBusy = True) Or (oBWContinuousLoop.IsBusy = True))
                My.Application.DoEvents()
                Sleep(10)
                If Now > EndTime Then
                    bMainAcq = False
                    Exit Do
                End If
            Loop
            If Not oBWContinuousLoop.IsBusy Then oBWContinuousLoop.RunWorkerAsync()
        End If
        ' Puts the timebase reference at the left edge and returns the IO timeout from the 5000 ms
        ' used for autoscale to d_IOTimeout seconds expressed in milliseconds.
        oSC.WriteString(":TIM:REF LEFT")
        oSC.IO.Timeout = (d_IOTimeout * 1000)

    End Sub

    ''' <summary>
    ''' Fills the twelve-entry full-scale table in descending order from 20 to 0.004. Both
    ''' auto-range routines rely on this order: AutoRangeChannels scans from index 11 upward for the
    ''' smallest fit, and AutoRangeScope scans from index 0 to snap values down.
    ''' </summary>
    Private Sub InitFSValues()
        FSValues(0) = 20
        FSValues(1) = 8
        FSValues(2) = 4
        FSValues(3) = 2
        FSValues(4) = 0.8
        FSValues(5) = 0.4
        FSValues(6) = 0.2
        FSValues(7) = 0.08
        FSValues(8) = 0.04
        FSValues(9) = 0.02
        FSValues(10) = 0.008
        FSValues(11) = 0.004
    End Sub


#End Region
End Class
