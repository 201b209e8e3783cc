Imports System.Threading
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote

''' <summary>
''' Remote front end to the main model. Each IRemoteApp call is forwarded to the shared
''' IRealMainModel or to an analyzer object, while iOpComplete and sErrorMsg let a remote client
''' poll for progress and failures. Because the class inherits MarshalByRefObject, a remote caller
''' holds a proxy and every method body runs in this process, so these fields live here and not at
''' the client.
''' </summary>
Public Class RemotingModel
    Inherits MarshalByRefObject
    Implements IRemoteApp

    ''' <summary>
    ''' Created on demand by RunCWAnalysisDisplay and stays Nothing until the first CW number query.
    ''' </summary>
    Dim oSACW As OSACWAnalyzer
    ''' <summary>
    ''' Replaced with a new analyzer on each RunPulseAnalysis call. The GetPulse functions use
    ''' whatever instance is current, so they depend on RunPulseAnalysis having run first.
    ''' </summary>
    Dim oSAPulse As ORASegmentAnalyzer
    ''' <summary>
    ''' Created by ModeSet with mode 4, or on demand by StartStreamAcquisition.
    ''' StopStreamAcquisition skips the stop while it is still Nothing.
    ''' </summary>
    Dim oStream As StreamingADC

    ''' <summary>
    ''' Refreshed from the model's acquisition status by CheckStatus and blanked by ClearStatusMsg.
    ''' </summary>
    Dim sStatusMsg As String = "OK"
    ''' <summary>
    ''' Holds the message of the last caught exception. A later error overwrites it and only
    ''' ClearErrorStatus empties it, so a client can still read it long after the failing call.
    ''' </summary>
    Dim sErrorMsg As String = ""
    ''' <summary>
    ''' Completion flag polled through CheckOpComplete: 0 after ClearOpComplete, -1 while a tracked
    ''' command runs, and 1 once it ends, whether it succeeded or went through ErrorHandler. A
    ''' client can clear it, send a command, then poll until it reads 1.
    ''' </summary>
    Dim iOpComplete As Integer = 0

    ''' <summary>
    ''' Shared by every instance, so one assignment through RealMainModel serves all remote objects.
    ''' Nearly every method dereferences it, so it must be set before the first remote call or calls
    ''' fail with a NullReferenceException.
    ''' </summary>
    Shared IRealMainModel As IMainModel

    ''' <summary>
    ''' Write-only: the host injects the model here, and no member of this class hands it back out.
    ''' </summary>
    Public Shared WriteOnly Property RealMainModel() As IMainModel
        Set(ByVal Input As IMainModel)
            IRealMainModel = Input
        End Set
    End Property

    ''' <summary>
    ''' Marks the model status as remote activity first, then passes the text to the model
    ''' unchanged.
    ''' </summary>
    Public Sub Ping(ByVal sMsg As String) Implements IRemoteApp.Ping
        RemoteMsgStatusUpdate()
        IRealMainModel.Ping(sMsg)
    End Sub

    ''' <summary>
    ''' Round-trip check; the reply is exactly what the model's PingEcho returns.
    ''' </summary>
    Public Function PingEcho(ByVal sMsg As String) As String Implements IRemoteApp.PingEcho
        RemoteMsgStatusUpdate()
        Dim sResult As String = IRealMainModel.PingEcho(sMsg)
        Return sResult
    End Function

    ''' <summary>
    ''' The flag goes to -1 before the model call and to 1 after it, so a poller sees 1 only once
    ''' the model's StartAcquisition has returned. There is no Try here, so an exception reaches the
    ''' caller and leaves the flag at -1.
    ''' </summary>
    Public Sub StartAcquisition() Implements IRemoteApp.StartAcquisition
        iOpComplete = -1
        RemoteMsgStatusUpdate()
        IRealMainModel.StartAcquisition()
        iOpComplete = 1
    End Sub

    ''' <summary>
    ''' Same flag bracketing as StartAcquisition, also without a Try block.
    ''' </summary>
    Public Sub StopAcquisition() Implements IRemoteApp.StopAcquisition
        iOpComplete = -1
        RemoteMsgStatusUpdate()
        IRealMainModel.StopAcquisition()
        iOpComplete = 1
    End Sub

    ''' <summary>
    ''' Returns the model's acquisition status converted to String, with no state change and no
    ''' op-complete tracking.
    ''' </summary>
    Public Function RunningStatus() As String Implements IRemoteApp.RunningStatus
        RemoteMsgStatusUpdate()
        Return IRealMainModel.eAcquisitionStatus
    End Function

    ''' <summary>
    ''' Order matters here. Acquisition is stopped and given 2 s before the remote measurement
    ''' preset, and the full Preset is applied last.
    ''' </summary>
    Public Sub Preset() Implements IRemoteApp.Preset
        iOpComplete = -1
        RemoteMsgStatusUpdate()
        IRealMainModel.StopAcquisition()
        ' Fixed 2000 ms wait, so a remote Preset call blocks its caller for at least two seconds.
        Thread.Sleep(2000)
        IRealMainModel.SetRemoteMeasurementPreset()
        IRealMainModel.Preset()
        iOpComplete = 1
    End Sub

    ''' <summary>
    ''' The reply is a fixed prefix, a comma, then sIDNValue. For example, if sIDNValue held "A",
    ''' the client would receive "OSA:02.01.0058,A".
    ''' </summary>
    Public Function IDNReply() As String Implements IRemoteApp.IDNReply
        RemoteMsgStatusUpdate()
        Dim sIDNSimulated As String = "OSA:02.01.0058"
        Return (sIDNSimulated & "," & sIDNValue)
    End Function

    ''' <summary>
    ''' Mode numbers map to operating modes. For example, ModeSet(3, 10) selects CaptureDisplay with
    ''' VoltsVersusTime and 10 segments. The method also stops a running continuous sweep, clears
    ''' traces, resets smoothing and requests a Mode change.
    ''' </summary>
    Public Sub ModeSet(ByVal modeNumber As Integer, ByVal segmentCount As Integer) Implements IRemoteApp.ModeSet
        Try
            iOpComplete = -1
            ' Acquisition is stopped only when continuous sweep is on and the status is Running.
            ' bContinuousSweep is then cleared in every case.
            If bContinuousSweep And Status = StatusValues.Running Then IRealMainModel.StopAcquisition()
            bContinuousSweep = False
            RemoteMsgStatusUpdate()
            ' Set before the mode switch and not cleared anywhere in ModeSet; RunPulseAnalysis is
            ' the member here that resets it to False.
            bRemoteSegmentAnalysis = True
            ' 0 is SingleSweep, 1 is ContinuousSweep, 2 is CWCapture with FrequencyVersusTime, 3
            ' is CaptureDisplay and 4 is CaptureToFile. Any other number matches no Case and
            ' leaves mode and measurement as they were, while the steps after the Select still
            ' run.
            Select Case modeNumber
                Case 0
                    IRealMainModel.eOperatingMode = OperatingModes.SingleSweep
                    IRealMainModel.eMeasurementType = Measurements.VoltsVersusTime
                Case 1
                    IRealMainModel.eOperatingMode = OperatingModes.ContinuousSweep
                    IRealMainModel.eMeasurementType = Measurements.VoltsVersusTime
                Case 2
                    ' Only in this case is the measurement type set first, with 2 s given to the
                    ' model before the operating mode changes.
                    IRealMainModel.eMeasurementType = Measurements.FrequencyVersusTime
                    Thread.Sleep(2000)
                    IRealMainModel.eOperatingMode = OperatingModes.CWCapture
                Case 3
                    IRealMainModel.eOperatingMode = OperatingModes.CaptureDisplay
                    IRealMainModel.eMeasurementType = Measurements.VoltsVersusTime
                    IRealMainModel.iSegmentCount = segmentCount
                    nbrSegments = segmentCount
                Case 4
                    IRealMainModel.eOperatingMode = OperatingModes.CaptureToFile
                    IRealMainModel.eMeasurementType = Measurements.VoltsVersusTime
                    IRealMainModel.iSegmentCount = segmentCount
                    nbrSegments = segmentCount
            End Select
            ' Applied for every mode number. For example, ModeSet(0, 10) also sets 10 segments,
            ' even though only modes 3 and 4 assign the count inside the Select.
            IRealMainModel.iSegmentCount = segmentCount
            nbrSegments = segmentCount
            ' Old trace data is cleared and smoothing is reset to 64 on every mode change, which
            ' overwrites any earlier CWIFPointAverages value.
            IRealMainModel.ClearTraceDataValues()
            IRealMainModel.iSmoothingFactor = 64
            ' Changes is set to the Mode category before RequestChangeToModel, so the request is
            ' made with that category in place.
            Changes = ChangeValues.Mode
            IRealMainModel.RequestChangeToModel()
            ' Half-second pause after the change request and before any streaming object is
            ' created.
            Thread.Sleep(500)
            ' Only capture-to-file mode gets a fresh StreamingADC, which replaces any earlier one
            ' in oStream, and turns bStreamPanelEnabled on.
            If modeNumber = 4 Then
                oStream = New StreamingADC
                bStreamPanelEnabled = True
            End If
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            iOpComplete = 1
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the enum name through ToString, for example "VoltsVersusTime" after ModeSet(0, n).
    ''' </summary>
    Public Function MeasurementRead() As String Implements IRemoteApp.MeasurementRead
        RemoteMsgStatusUpdate()
        Return IRealMainModel.eMeasurementType.ToString
    End Function

    ''' <summary>
    ''' The integer is assigned straight to eMeasurementType with no range check. A running
    ''' continuous sweep is stopped and given 2 s first.
    ''' </summary>
    Public Sub MeasurementSet(ByVal measurement As Integer) Implements IRemoteApp.MeasurementSet
        Try
            iOpComplete = -1
            If bContinuousSweep And Status = StatusValues.Running Then
                IRealMainModel.StopAcquisition()
                Thread.Sleep(2000)
            End If
            bContinuousSweep = False
            RemoteMsgStatusUpdate()
            Dim mystatus As StatusValues = IRealMainModel.eAcquisitionStatus
            IRealMainModel.eMeasurementType = measurement
            ' SetRemoteMeasurement runs after the type is assigned, and only then is the
            ' Measurement-category change requested.
            IRealMainModel.SetRemoteMeasurement()
            Changes = ChangeValues.Measurement
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
            iOpComplete = 1
        End Try
    End Sub

    ''' <summary>
    ''' Returns the operating mode's name, for example "CWCapture" after ModeSet(2, n).
    ''' </summary>
    Public Function ModeRead() As String Implements IRemoteApp.ModeRead
        RemoteMsgStatusUpdate()
        Return IRealMainModel.eOperatingMode.ToString
    End Function

    ''' <summary>
    ''' Goes straight to the model, with no status update and no op-complete tracking.
    ''' </summary>
    Public Sub AutoscaleDisplay() Implements IRemoteApp.AutoscaleDisplay
        IRealMainModel.AutoScaleDisplay()
    End Sub

    ''' <summary>
    ''' Channels 1 to 4 map to bEnableRF1 to bEnableRF4. Any other number enables nothing but still
    ''' sets Changes and Status and requests a model change.
    ''' </summary>
    Public Sub ChannelEnable(ByVal channel As Integer) Implements IRemoteApp.ChannelEnable
        Try
            iOpComplete = -1
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    IRealMainModel.bEnableRF1 = True
                Case 2
                    IRealMainModel.bEnableRF2 = True
                Case 3
                    IRealMainModel.bEnableRF3 = True
                Case 4
                    IRealMainModel.bEnableRF4 = True
            End Select
            Changes = ChangeValues.Channel
            ' Status is set to RequestChange before the request, the same pattern the other
            ' channel, trigger and timing setters follow.
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of ChannelEnable that clears the flag instead; out-of-range numbers behave the same
    ''' way.
    ''' </summary>
    Public Sub ChannelDisable(ByVal channel As Integer) Implements IRemoteApp.ChannelDisable
        Try
            iOpComplete = -1
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    IRealMainModel.bEnableRF1 = False
                Case 2
                    IRealMainModel.bEnableRF2 = False
                Case 3
                    IRealMainModel.bEnableRF3 = False
                Case 4
                    IRealMainModel.bEnableRF4 = False
            End Select
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Any number other than 1 to 4 reports channel 1. If an exception is caught, the function
    ''' reaches its end without a Return and yields False, the Boolean default.
    ''' </summary>
    Public Function ChannelEnableRead(ByVal channel As Integer) As Boolean Implements IRemoteApp.ChannelEnableRead
        Try
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    Return IRealMainModel.bEnableRF1
                Case 2
                    Return IRealMainModel.bEnableRF2
                Case 3
                    Return IRealMainModel.bEnableRF3
                Case 4
                    Return IRealMainModel.bEnableRF4
                Case Else
                    Return IRealMainModel.bEnableRF1
            End Select
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Function

    ' Commands for Digital Measurement
    Public Sub ChannelEnableDetector(ByVal channel As Integer) Implements IRemoteApp.ChannelEnableDetector
        ' Only detectors 1 and 2 are handled. Any other number leaves both unchanged but still
        ' requests a Channel change.
        Try
            iOpComplete = -1
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    IRealMainModel.bEnableDT1 = True
                Case 2
                    IRealMainModel.bEnableDT2 = True
            End Select
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of ChannelEnableDetector that clears the detector flag.
    ''' </summary>
    Public Sub ChannelDisableDetector(ByVal channel As Integer) Implements IRemoteApp.ChannelDisableDetector
        Try
            iOpComplete = -1
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    IRealMainModel.bEnableDT1 = False
                Case 2
                    IRealMainModel.bEnableDT2 = False
            End Select
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub
    ''' <summary>
    ''' Any number other than 2 reports detector 1; a caught exception yields False.
    ''' </summary>
    Public Function ChannelEnableDetectorRead(ByVal channel As Integer) As Boolean Implements IRemoteApp.ChannelEnableDetectorRead
        Try
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    Return IRealMainModel.bEnableDT1
                Case 2
                    Return IRealMainModel.bEnableDT2
                Case Else
                    Return IRealMainModel.bEnableDT1
            End Select
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Function

    ''' <summary>
    ''' The full-scale value is written only when that channel is enabled. For example,
    ''' ChannelRange(3, 2.5) with bEnableRF3 False keeps the old dFullScaleVolts3, yet the change is
    ''' still requested and the flag ends at 1. There is no Try, so an exception leaves the flag at
    ''' -1.
    ''' </summary>
    Public Sub ChannelRange(ByVal channel As Integer, ByVal range As Double) Implements IRemoteApp.ChannelRange
        iOpComplete = -1
        RemoteMsgStatusUpdate()

        Select Case channel
            Case 1
                If IRealMainModel.bEnableRF1 Then IRealMainModel.dFullScaleVolts1 = range
            Case 2
                If IRealMainModel.bEnableRF2 Then IRealMainModel.dFullScaleVolts2 = range
            Case 3
                If IRealMainModel.bEnableRF3 Then IRealMainModel.dFullScaleVolts3 = range
            Case 4
                If IRealMainModel.bEnableRF4 Then IRealMainModel.dFullScaleVolts4 = range
        End Select
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
        iOpComplete = 1
    End Sub

    ''' <summary>
    ''' Any other channel number returns channel 1's range; a caught exception returns 0, the Double
    ''' default.
    ''' </summary>
    Public Function ChannelRangeRead(ByVal channel As Integer) As Double Implements IRemoteApp.ChannelRangeRead
        Try
            RemoteMsgStatusUpdate()
            Select Case channel
                Case 1
                    Return IRealMainModel.dFullScaleVolts1
                Case 2
                    Return IRealMainModel.dFullScaleVolts2
                Case 3
                    Return IRealMainModel.dFullScaleVolts3
                Case 4
                    Return IRealMainModel.dFullScaleVolts4
                Case Else
                    Return IRealMainModel.dFullScaleVolts1
            End Select
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Delegates auto-ranging of the enabled channels to the model, bracketed by the op-complete
    ''' flag.
    ''' </summary>
    Public Sub ChannelAutoRangeActiveChannels() Implements IRemoteApp.ChannelAutoRangeActiveChannels
        Try
            iOpComplete = -1
            RemoteMsgStatusUpdate()
            IRealMainModel.AutoRangeActiveChannels()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the RF source for detector 1 with no range check. Unlike most setters, it makes no
    ''' status update and does no op-complete tracking.
    ''' </summary>
    Public Sub ChannelDT1Source(ByVal channel As Integer) Implements IRemoteApp.ChannelDT1Source
        Try
            IRealMainModel.iDT1AssignRFChannel = channel
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 if an exception is caught.
    ''' </summary>
    Public Function ChannelDT1SourceRead() As Integer Implements IRemoteApp.ChannelDT1SourceRead
        Try
            RemoteMsgStatusUpdate()
            Return IRealMainModel.iDT1AssignRFChannel
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Function

    ''' <summary>
    ''' Detector 2 counterpart of ChannelDT1Source, with the same lack of checks and tracking.
    ''' </summary>
    Public Sub ChannelDT2Source(ByVal channel As Integer) Implements IRemoteApp.ChannelDT2Source
        Try
            IRealMainModel.iDT2AssignRFChannel = channel
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 if an exception is caught.
    ''' </summary>
    Public Function ChannelDT2SourceRead() As Integer Implements IRemoteApp.ChannelDT2SourceRead
        Try
            RemoteMsgStatusUpdate()
            Return IRealMainModel.iDT2AssignRFChannel
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' Tracks completion but, unlike the other setters with a flag, skips RemoteMsgStatusUpdate.
    ''' </summary>
    Public Sub DifferentialMode(ByVal enable As Boolean) Implements IRemoteApp.DifferentialMode
        Try
            iOpComplete = -1
            IRealMainModel.bDifferentialMode = enable
            Changes = ChangeValues.Channel
            Status = StatusValues.RequestChange
            IRealMainModel.RequestChangeToModel()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if an exception is caught.
    ''' </summary>
    Public Function DifferentialModeRead() As Boolean Implements IRemoteApp.DifferentialModeRead
        Try
            RemoteMsgStatusUpdate()
            Return IRealMainModel.bDifferentialMode
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try

    End Function

    ''' <summary>
    ''' The trigger and timing setters share one pattern: status update, model write, a Changes
    ''' category, Status = RequestChange, then the request. None of them use a Try or the
    ''' op-complete flag.
    ''' </summary>
    Public Sub TriggerModeAuto(ByVal mode As Boolean) Implements IRemoteApp.TriggerModeAuto
        RemoteMsgStatusUpdate()
        IRealMainModel.bAutoTrigger = mode
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    ''' <summary>
    ''' Select on a Boolean: False matches Case Is = False and gives "OFF", and True matches Case
    ''' bRemoteMode, which is True, and gives "ON". The result is therefore always one of the two.
    ''' </summary>
    Public Function TriggerModeRead() As String Implements IRemoteApp.TriggerModeRead
        RemoteMsgStatusUpdate()
        Dim bRemoteMode As Boolean = True
        Dim sMode As String = ""
        Select Case IRealMainModel.bAutoTrigger
            Case Is = False
                sMode = "OFF"
            Case bRemoteMode
                sMode = "ON"
        End Select
        Return sMode
    End Function

    ''' <summary>
    ''' The source text is stored exactly as the client sent it.
    ''' </summary>
    Public Sub TriggerSource(ByVal triggerSourceIn As String) Implements IRemoteApp.TriggerSource
        RemoteMsgStatusUpdate()
        IRealMainModel.sTriggerSource = triggerSourceIn
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TriggerSourceRead() As String Implements IRemoteApp.TriggerSourceRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.sTriggerSource)
    End Function

    ''' <summary>
    ''' The level is stored, then a Trigger-category change is requested.
    ''' </summary>
    Public Sub TriggerLevel(ByVal triggerLevel As Double) Implements IRemoteApp.TriggerLevel
        RemoteMsgStatusUpdate()
        IRealMainModel.dTriggerLevel = triggerLevel
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TriggerLevelRead() As Double Implements IRemoteApp.TriggerLevelRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dTriggerLevel)
    End Function

    ''' <summary>
    ''' The delay is filed under the Timing category, not Trigger, when the change is requested.
    ''' </summary>
    Public Sub TriggerDelay(ByVal delay As Double) Implements IRemoteApp.TriggerDelay
        RemoteMsgStatusUpdate()
        IRealMainModel.dTimeDelay = delay
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TriggerDelayRead() As Double Implements IRemoteApp.TriggerDelayRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dTimeDelay)
    End Function

    ''' <summary>
    ''' True stores "POS" and False stores "NEG"; TriggerPolarityRead returns that same text.
    ''' </summary>
    Public Sub TriggerPolarityPositive(ByVal polarity As Boolean) Implements IRemoteApp.TriggerPolarityPositive
        RemoteMsgStatusUpdate()
        If (polarity = True) Then
            IRealMainModel.sTriggerSlope = "POS"
        Else
            IRealMainModel.sTriggerSlope = "NEG"
        End If
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TriggerPolarityRead() As String Implements IRemoteApp.TriggerPolarityRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.sTriggerSlope)
    End Function

    ''' <summary>
    ''' The holdoff is stored, then a Trigger-category change is requested.
    ''' </summary>
    Public Sub TriggerHoldoff(ByVal holdoff As Double) Implements IRemoteApp.TriggerHoldoff
        RemoteMsgStatusUpdate()
        IRealMainModel.dTriggerHoldoff = holdoff
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TriggerHoldoffRead() As Double Implements IRemoteApp.TriggerHoldoffRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dTriggerHoldoff)
    End Function

    ''' <summary>
    ''' The timeout is stored, then a Timing-category change is requested.
    ''' </summary>
    Public Sub TimingTimeOut(ByVal timeout As Double) Implements IRemoteApp.TimingTimeOut
        RemoteMsgStatusUpdate()
        IRealMainModel.dTimeOut = timeout
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TimingTimeOutRead() As Double Implements IRemoteApp.TimingTimeOutRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dTimeOut)
    End Function

    ''' <summary>
    ''' The argument is treated as the sample interval, and the frequency is its reciprocal; for
    ''' example, 2E-9 gives 5E8. Zero gives positive infinity under Double division rather than an
    ''' exception.
    ''' </summary>
    Public Sub TimingSampleRate(ByVal samplerate As Double) Implements IRemoteApp.TimingSampleRate
        RemoteMsgStatusUpdate()
        IRealMainModel.dSampleInterval = samplerate
        IRealMainModel.dSampleFrequency = 1 / samplerate
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    ''' <summary>
    ''' Returns the interval last passed to TimingSampleRate, not the derived frequency.
    ''' </summary>
    Public Function TimingSampleRateRead() As Double Implements IRemoteApp.TimingSampleRateRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dSampleInterval)
    End Function


    ''' <summary>
    ''' The point count is stored as given, then a Timing-category change is requested.
    ''' </summary>
    Public Sub TimingSamplePoints(ByVal samplepoints As Integer) Implements IRemoteApp.TimingSamplePoints
        RemoteMsgStatusUpdate()
        IRealMainModel.iSamplePoints = samplepoints
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function TimingSamplePointsRead() As Integer Implements IRemoteApp.TimingSamplePointsRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.iSamplePoints)
    End Function

    ' Commands for CW Measurements
    Public Sub CWIFSubsamplingEnable(ByVal ifsubsamplingenable As Boolean) Implements IRemoteApp.CWIFSubsamplingEnable
        ' Unlike the trigger and timing setters, this request is made without setting a Changes
        ' category.
        RemoteMsgStatusUpdate()
        IRealMainModel.bIFSubSamplingEnabled = ifsubsamplingenable
        ' Hide the Analysis Window, if showing
        IRealMainModel.bShowCWControlPanelGUI = False
        ' Request Change to Model will turn the window back on
        ' Else it allows the user to brind the window up
        IRealMainModel.RequestChangeToModel()
    End Sub

    ''' <summary>
    ''' Same Boolean-to-text mapping as TriggerModeRead: "ON" or "OFF".
    ''' </summary>
    Public Function CWIFSubsamplingStateRead() As String Implements IRemoteApp.CWIFSubsamplingStateRead
        RemoteMsgStatusUpdate()
        Dim bRemoteMode As Boolean = True
        Dim sMode As String = ""
        Select Case IRealMainModel.bIFSubSamplingEnabled
            Case Is = False
                sMode = "OFF"
            Case bRemoteMode
                sMode = "ON"
        End Select
        Return sMode
    End Function

    ''' <summary>
    ''' The bounds are stored and the Nyquist zone calculated only while IF subsampling is on;
    ''' otherwise the call returns without doing anything. The results are read back through
    ''' CWIFFrequencyMinRead and CWIFFrequencyMaxRead.
    ''' </summary>
    Public Sub CWIFNyquistCalculate(ByVal freqMin As Double, ByVal freqMax As Double) Implements IRemoteApp.CWIFNyquistCalculate
        Try
            RemoteMsgStatusUpdate()
            If (IRealMainModel.bIFSubSamplingEnabled) Then
                IRealMainModel.dIFSubSamplingMinFrequency = freqMin
                IRealMainModel.dIFSubSamplingMaxFrequency = freqMax
                IRealMainModel.CalculateNyquistZone()
                Changes = ChangeValues.Timing
                Status = StatusValues.RequestChange
                IRealMainModel.RequestChangeToModel()
            End If
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same iSmoothingFactor that ModeSet resets to 64, so it takes lasting effect only
    ''' when sent after ModeSet.
    ''' </summary>
    Public Sub CWIFPointAverages(ByVal pointaverages As Integer) Implements IRemoteApp.CWIFPointAverages
        RemoteMsgStatusUpdate()
        IRealMainModel.iSmoothingFactor = pointaverages
        IRealMainModel.RequestChangeToModel()
    End Sub

    Public Function CWIFPointAveragesRead() As Integer Implements IRemoteApp.CWIFPointAveragesRead
        RemoteMsgStatusUpdate()
        Return IRealMainModel.iSmoothingFactor
    End Function

    ''' <summary>
    ''' Returns the band minimum computed by the model, not the freqMin passed to
    ''' CWIFNyquistCalculate.
    ''' </summary>
    Public Function CWIFFrequencyMinRead() As Double Implements IRemoteApp.CWIFFrequencyMinRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dNyquistBandMinimumFrequency)
    End Function

    ''' <summary>
    ''' Returns the band maximum computed by the model, not the freqMax passed in.
    ''' </summary>
    Public Function CWIFFrequencyMaxRead() As Double Implements IRemoteApp.CWIFFrequencyMaxRead
        RemoteMsgStatusUpdate()
        Return (IRealMainModel.dNyquistBandMaximumFrequency)
    End Function

    ''' <summary>
    ''' Forwards to the model after the status update; the disable call mirrors it.
    ''' </summary>
    Public Sub EnableCursorControls() Implements IRemoteApp.EnableCursorControls
        RemoteMsgStatusUpdate()
        IRealMainModel.EnableCursorControls()

    End Sub

    Public Sub DisableCursorControls() Implements IRemoteApp.DisableCursorControls
        RemoteMsgStatusUpdate()
        IRealMainModel.DisableCursorControls()
    End Sub

    ''' <summary>
    ''' Passes the cursor number on with no range check and no status update.
    ''' </summary>
    Public Sub CursorSelect(ByVal CursorNumber As Integer) Implements IRemoteApp.CursorSelect
        IRealMainModel.SelectCursor(CursorNumber)
    End Sub

    Public Sub CenterCursors() Implements IRemoteApp.CenterCursors
        IRealMainModel.CenterMarkersOnDisplay()
    End Sub

    ''' <summary>
    ''' Cursors 1 to 4 return their X value; any other number returns 0.
    ''' </summary>
    Public Function CursorPositionXRead(ByVal cursor As Integer) As Double Implements IRemoteApp.CursorPositionXRead
        RemoteMsgStatusUpdate()
        Dim dval As Double = 0
        Select Case cursor
            Case 1
                dval = IRealMainModel.dCursor1XValue
            Case 2
                dval = IRealMainModel.dCursor2XValue
            Case 3
                dval = IRealMainModel.dCursor3XValue
            Case 4
                dval = IRealMainModel.dCursor4XValue
        End Select
        Return dval
    End Function

    ''' <summary>
    ''' Cursors 1 to 4 return their Y value; any other number returns 0.
    ''' </summary>
    Public Function CursorPositionYRead(ByVal cursor As Integer) As Double Implements IRemoteApp.CursorPositionYRead
        RemoteMsgStatusUpdate()
        Dim dval As Double = 0
        Select Case cursor
            Case 1
                dval = IRealMainModel.dCursor1YValue
            Case 2
                dval = IRealMainModel.dCursor2YValue
            Case 3
                dval = IRealMainModel.dCursor3YValue
            Case 4
                dval = IRealMainModel.dCursor4YValue
        End Select
        Return dval
    End Function

    ''' <summary>
    ''' Most remote calls start here, so the model's status text shows "Remote Message" while a
    ''' client is active.
    ''' </summary>
    Private Sub RemoteMsgStatusUpdate()
        Dim msg As String = "Remote Message"
        IRealMainModel.UpdateModelStatus(msg)
    End Sub

    ''' <summary>
    ''' Called only from ErrorHandler.
    ''' </summary>
    Private Sub ErrorMsgStatusUpdate()
        Dim msg As String = "Remote Processing Error"
        IRealMainModel.UpdateModelStatus(msg)
    End Sub

    ''' <summary>
    ''' Blanks the model status; used by ClearErrorStatus and ClearStatusMsg.
    ''' </summary>
    Private Sub ClearMsgStatusUpdate()
        Dim msg As String = ""
        IRealMainModel.UpdateModelStatus(msg)
    End Sub

    ''' <summary>
    ''' Analysis runs only when the channel's frequency-versus-time Y array has more than one point;
    ''' with 0 or 1 points nothing runs, yet the flag still goes to 1. Channels outside 1 to 4 set
    ''' the flag and return. Any exception, including reading Length of an array that is Nothing,
    ''' becomes "No Valid FT Data on Channel " plus the number, for example "No Valid FT Data on
    ''' Channel 3".
    ''' </summary>
    Public Sub RunCWAnalysis(ByVal channel As Integer) Implements IRemoteApp.RunCWAnalysis
        iOpComplete = -1
        Dim errorMsg As String = ""
        Try
            Select Case channel
                Case 1
                    If IRealMainModel.dFrequencyVsTimeData1Y.Length > 1 Then IRealMainModel.RunCWAnalyzerRemotely(channel)
                Case 2
                    If IRealMainModel.dFrequencyVsTimeData2Y.Length > 1 Then IRealMainModel.RunCWAnalyzerRemotely(channel)
                Case 3
                    If IRealMainModel.dFrequencyVsTimeData3Y.Length > 1 Then IRealMainModel.RunCWAnalyzerRemotely(channel)
                Case 4
                    If IRealMainModel.dFrequencyVsTimeData4Y.Length > 1 Then IRealMainModel.RunCWAnalyzerRemotely(channel)
                Case Else
                    iOpComplete = 1
                    Exit Sub

            End Select
            iOpComplete = 1
        Catch ex As Exception
            errorMsg = "No Valid FT Data on Channel " & channel
            sErrorMsg = errorMsg
            ErrorHandler()
        End Try

    End Sub

    ''' <summary>
    ''' A visible analyzer is reused through ProcessCW; otherwise a new one is built and loaded with
    ''' OSARemoteLoad. On the first call oSACW is Nothing, so reading Visible throws and the empty
    ''' Catch lets execution fall through to the creation step.
    ''' </summary>
    Private Sub RunCWAnalysisDisplay()
        Try
            If oSACW.Visible Then
                oSACW.ProcessCW()
                Exit Sub
            End If
        Catch
        End Try

        oSACW = New OSACWAnalyzer
        oSACW.OSARemoteLoad()
        Return
    End Sub

    ''' <summary>
    ''' Empty body; the call returns without changing any state.
    ''' </summary>
    Public Sub StopCWAnalysis() Implements IRemoteApp.StopCWAnalysis

    End Sub

    ''' <summary>
    ''' Each CW setter stores its value twice: in a program-level variable, which the matching read
    ''' returns, and in the model property.
    ''' </summary>
    Public Sub CWModThreshold(ByVal threshold As Double) Implements IRemoteApp.CWModThreshold
        dCWModulationThreshold = threshold
        IRealMainModel.CWModulationThreshold = threshold
    End Sub

    ''' <summary>
    ''' Returns dCWModulationThreshold, not the model's CWModulationThreshold.
    ''' </summary>
    Public Function CWModThresholdRead() As Double Implements IRemoteApp.CWModThresholdRead
        RemoteMsgStatusUpdate()
        Return (dCWModulationThreshold)
    End Function

    ''' <summary>
    ''' Stores the factor in the variable and in the model's CWSmoothingFactor.
    ''' </summary>
    Public Sub CWSupplementalSmoothing(ByVal ssfactor As Integer) Implements IRemoteApp.CWSupplementalSmoothing
        iCWSupplementalSmoothing = ssfactor
        IRealMainModel.CWSmoothingFactor = ssfactor
    End Sub

    Public Function CWSupplementalSmoothingRead() As Integer Implements IRemoteApp.CWSupplementalSmoothingRead
        RemoteMsgStatusUpdate()
        Return (iCWSupplementalSmoothing)
    End Function

    ''' <summary>
    ''' Stores the threshold in the variable and in the model's iCWThresholdAnalysis.
    ''' </summary>
    Public Sub CWThreshold(ByVal threshold As Integer) Implements IRemoteApp.CWThreshold
        iCWThresholdValue = threshold
        IRealMainModel.iCWThresholdAnalysis = threshold
    End Sub

    Public Function CWThresholdRead() As Integer Implements IRemoteApp.CWThresholdRead
        RemoteMsgStatusUpdate()
        Return (iCWThresholdValue)
    End Function

    ''' <summary>
    ''' The margin arrives as a percent and reaches the model as a fraction, because the / operator
    ''' yields a Double; for example, 25 becomes 0.25. The integer percent is kept for
    ''' StartStopMarginRead.
    ''' </summary>
    Public Sub StartStopMargin(ByVal margin As Integer) Implements IRemoteApp.StartStopMargin
        margin = margin
        iCWStartStopMargin = margin
        IRealMainModel.CWMarginFactor = margin / 100
    End Sub

    Public Function StartStopMarginRead() As Integer Implements IRemoteApp.StartStopMarginRead
        RemoteMsgStatusUpdate()
        Return (iCWStartStopMargin)
    End Function

    ''' <summary>
    ''' The filter inputs go into the shared CW variables, RunCWAnalysisDisplay runs, and the result
    ''' is read from dCWReturnedData afterwards. "&gt;" maps to GT, "&lt;" to LT, "&gt;=" to GTE and
    ''' "&lt;=" to LTE, while "&lt;&gt;" selects BETWEEN the bounds. Any other text, including "",
    ''' returns all values.
    ''' </summary>
    Public Function GetCWNumberData(ByVal channel As Integer, ByVal readparameter As Integer, ByVal filterparameter As Integer, ByVal opvalue As String, ByVal lowerbound As Double, ByVal upperbound As Double) As Double() Implements IRemoteApp.GetCWNumberData
        Try
            iOpComplete = -1
            iCWChannel = channel
            iCWReadParameter = readparameter
            iCWFilterParameter = filterparameter
            dCWLowerBound = lowerbound
            dCWUpperBound = upperbound
            Select Case opvalue
                Case ">"
                    iCWOpCode = CWOpCodeDefinitions.eGT
                Case "<"
                    iCWOpCode = CWOpCodeDefinitions.eLT
                Case ">="
                    iCWOpCode = CWOpCodeDefinitions.eGTE
                Case "<="
                    iCWOpCode = CWOpCodeDefinitions.eLTE
                Case "<>"
                    iCWOpCode = CWOpCodeDefinitions.eBETWEEN
                Case Else
                    iCWOpCode = CWOpCodeDefinitions.eALL
            End Select

            ' The assignment after the ReDim makes the returned array the dCWReturnedData array
            ' itself. If dCWReturnedData is Nothing, reading Length throws and the Catch path
            ' answers instead.
            Dim dArray(0) As Double
            RunCWAnalysisDisplay()
            ReDim dArray(dCWReturnedData.Length - 1)
            dArray = dCWReturnedData
            iOpComplete = 1
            Return dArray
        Catch ex As Exception
            Dim dArray(0) As Double
            dArray(0) = 0
            sErrorMsg = ex.Message
            ErrorHandler()
            Return dArray
        End Try
    End Function

    ' Return all numbers associated with a specific CW parameter
    ' Selection for channel and parameter
    Public Function GetCWNumberDataAll(ByVal channel As Integer, ByVal readparameter As Integer) As Double() Implements IRemoteApp.GetCWNumberDataAll
        ' Same flow as GetCWNumberData with the opcode fixed to ALL; the filter parameter and
        ' bounds keep whatever the previous query left.
        Try
            iOpComplete = -1
            iCWChannel = channel
            iCWReadParameter = readparameter
            iCWOpCode = CWOpCodeDefinitions.eALL
            Dim dArray(0) As Double
            RunCWAnalysisDisplay()
            ReDim dArray(dCWReturnedData.Length - 1)
            dArray = dCWReturnedData
            iOpComplete = 1
            Return dArray
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
            Dim dArray(0) As Double
            dArray(0) = 0
            Return dArray
        End Try
    End Function

    ''' <summary>
    ''' Index lookup done as BETWEEN with both bounds equal to the index and the filter set to 0;
    ''' for example, index 5 sets both bounds to 5. It returns the first element, and an empty
    ''' result throws, is caught, and yields 0.
    ''' </summary>
    Public Function GetCWNumberDataIndex(ByVal channel As Integer, ByVal readparameter As Integer, ByVal index As Integer) As Double Implements IRemoteApp.GetCWNumberDataIndex
        Try
            iOpComplete = -1
            iCWChannel = channel
            iCWReadParameter = readparameter
            iCWFilterParameter = 0
            dCWLowerBound = index
            dCWUpperBound = index
            iCWOpCode = CWOpCodeDefinitions.eBETWEEN
            RunCWAnalysisDisplay()

            Dim dval As Double = 0
            dval = dCWReturnedData(0)
            iOpComplete = 1
            Return (dval)
        Catch ex As Exception
            Dim dval As Double = 0
            sErrorMsg = ex.Message
            ErrorHandler()
            Return (dval)
        End Try
    End Function

    ' Commands for Pulse Measurements
    Public Sub PulseRefAmp(ByVal start As Double, ByVal [stop] As Double) Implements IRemoteApp.PulseRefAmp
        ' The pulse setters only store program-level variables, with no model request, no status
        ' update and no op-complete tracking.
        dPulseRefAmpStart = start
        dPulseRefAmpStop = [stop]
    End Sub

    ''' <summary>
    ''' Returns the stored start value; PulseRefAmpStop returns the stop value.
    ''' </summary>
    Public Function PulseRefAmpStart() As Double Implements IRemoteApp.PulseRefAmpStart
        RemoteMsgStatusUpdate()
        Return (dPulseRefAmpStart)
    End Function

    Public Function PulseRefAmpStop() As Double Implements IRemoteApp.PulseRefAmpStop
        RemoteMsgStatusUpdate()
        Return (dPulseRefAmpStop)
    End Function

    Public Sub PulseRefFreq(ByVal start As Double, ByVal [stop] As Double) Implements IRemoteApp.PulseRefFreq
        dPulseRefFreqStart = start
        dPulseRefFreqStop = [stop]
    End Sub

    ''' <summary>
    ''' Returns the stored frequency start; PulseRefFreqStop returns the stop value.
    ''' </summary>
    Public Function PulseRefFreqStart() As Double Implements IRemoteApp.PulseRefFreqStart
        RemoteMsgStatusUpdate()
        Return (dPulseRefFreqStart)
    End Function

    Public Function PulseRefFreqStop() As Double Implements IRemoteApp.PulseRefFreqStop
        RemoteMsgStatusUpdate()
        Return (dPulseRefFreqStop)
    End Function

    ''' <summary>
    ''' Stores the ring setting as given, with no range check.
    ''' </summary>
    Public Sub PulseRingSetting(ByVal ringset As Integer) Implements IRemoteApp.PulseRingSetting
        iPulseEdgeRingSetting = ringset
    End Sub

    Public Function PulseRingSettingRead() As Integer Implements IRemoteApp.PulseRingSettingRead
        RemoteMsgStatusUpdate()
        Return (iPulseEdgeRingSetting)
    End Function

    ''' <summary>
    ''' Returns the value last stored by PulseRiseFallSet.
    ''' </summary>
    Public Function PulseRiseFallRead() As Integer Implements IRemoteApp.PulseRiseFallRead
        RemoteMsgStatusUpdate()
        Return (iPulseRiseFallSetting)
    End Function

    Public Sub PulseRiseFallSet(ByVal risefallvalue As Integer) Implements IRemoteApp.PulseRiseFallSet
        iPulseRiseFallSetting = risefallvalue
    End Sub

    ''' <summary>
    ''' Stores the minimum sensitivity as given.
    ''' </summary>
    Public Sub PulseSensitivity(ByVal sensitivity As Double) Implements IRemoteApp.PulseSensitivity
        dPulseMinSensitivity = sensitivity
    End Sub

    Public Function PulseSensitivityRead() As Double Implements IRemoteApp.PulseSensitivityRead
        RemoteMsgStatusUpdate()
        Return (dPulseMinSensitivity)
    End Function

    ''' <summary>
    ''' Stores the frequency smoothing as given.
    ''' </summary>
    Public Sub PulseSmoothing(ByVal smoothing As Integer) Implements IRemoteApp.PulseSmoothing
        iPulseFreqSmoothing = smoothing
    End Sub

    Public Function PulseSmoothingRead() As Integer Implements IRemoteApp.PulseSmoothingRead
        RemoteMsgStatusUpdate()
        Return (iPulseFreqSmoothing)
    End Function

    ''' <summary>
    ''' A new analyzer is built on every call, then initialized, configured and run over the files.
    ''' bRemoteSegmentAnalysis is reset to False only on success, so it stays True after a caught
    ''' exception.
    ''' </summary>
    Public Sub RunPulseAnalysis(ByVal channel As Integer) Implements IRemoteApp.RunPulseAnalysis
        Try
            iOpComplete = -1
            bRemoteSegmentAnalysis = True
            oSAPulse = New ORASegmentAnalyzer
            oSAPulse.SegmentAnalyzerInitialize()

            ' This enable will use the RSA settings and not require the full Control Window
            bStreamPanelEnabled = True

            oSAPulse.SetParametersForSegmentAnalysis()
            oSAPulse.ProcessFiles()
            bRemoteSegmentAnalysis = False
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try

    End Sub

    ''' <summary>
    ''' Sets only the model's plotting flag, with no change request.
    ''' </summary>
    Public Sub ShowCWGraphs(ByVal enable As Boolean) Implements IRemoteApp.ShowCWGraphs
        IRealMainModel.bPlotCWAnalysisData = enable
    End Sub


    ''' <summary>
    ''' Pulse counterpart of GetCWNumberData, with the same opvalue mapping into
    ''' CWOpCodeDefinitions. It uses the oSAPulse built by the last RunPulseAnalysis; if none
    ''' exists, the NullReferenceException is caught and the client gets {0}.
    ''' </summary>
    Public Function GetPulseData(ByVal channel As Integer, ByVal readparameter As Integer, ByVal filterparameter As Integer, ByVal opvalue As String, ByVal lowerbound As Double, ByVal upperbound As Double) As Double() Implements IRemoteApp.GetPulseData
        Try
            iOpComplete = -1
            iPulseChannel = channel
            iPulseReadParameter = readparameter
            iPulseFilterParameter = filterparameter
            dPulseLowerBound = lowerbound
            dPulseUpperBound = upperbound
            Select Case opvalue
                Case ">"
                    iPulseOpCode = CWOpCodeDefinitions.eGT
                Case "<"
                    iPulseOpCode = CWOpCodeDefinitions.eLT
                Case ">="
                    iPulseOpCode = CWOpCodeDefinitions.eGTE
                Case "<="
                    iPulseOpCode = CWOpCodeDefinitions.eLTE
                Case "<>"
                    iPulseOpCode = CWOpCodeDefinitions.eBETWEEN
                Case Else
                    iPulseOpCode = CWOpCodeDefinitions.eALL
            End Select

            Dim dArray(0) As Double
            oSAPulse.ProcessPulseRemotely()
            ' As in the CW version, the returned array is the dPulseReturnedData array itself.
            ReDim dArray(dPulseReturnedData.Length - 1)
            dArray = dPulseReturnedData
            iOpComplete = 1
            Return dArray
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
            Dim dArray(0) As Double
            dArray(0) = 0
            Return dArray
        End Try
    End Function

    ' Return all numbers associated with a specific Pulse parameter
    Public Function GetPulseNumberDataAll(ByVal channel As Integer, ByVal readparameter As Integer) As Double() Implements IRemoteApp.GetPulseNumberDataAll
        ' The opcode is fixed to ALL, while the filter parameter and bounds keep the values from
        ' the previous pulse query.
        Try
            iOpComplete = -1
            iPulseChannel = channel
            iPulseReadParameter = readparameter
            iPulseOpCode = CWOpCodeDefinitions.eALL
            Dim dArray(0) As Double
            oSAPulse.ProcessPulseRemotely()
            ReDim dArray(dPulseReturnedData.Length - 1)
            dArray = dPulseReturnedData
            iOpComplete = 1
            Return dArray
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
            Dim dArray(0) As Double
            dArray(0) = 0
            Return dArray
        End Try
    End Function

    ''' <summary>
    ''' Index lookup through BETWEEN with both bounds equal to the index; an empty result throws and
    ''' yields 0 through the Catch.
    ''' </summary>
    Public Function GetPulseNumberDataIndex(ByVal channel As Integer, ByVal readparameter As Integer, ByVal index As Integer) As Double Implements IRemoteApp.GetPulseNumberDataIndex
        Try
            iOpComplete = -1
            iPulseChannel = channel
            iPulseReadParameter = readparameter
            iPulseFilterParameter = 0
            dPulseLowerBound = index
            dPulseUpperBound = index
            iPulseOpCode = CWOpCodeDefinitions.eBETWEEN
            oSAPulse.ProcessPulseRemotely()

            Dim dval As Double = 0
            dval = dPulseReturnedData(0)
            iOpComplete = 1
            Return (dval)
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
            Dim dval As Double = 0
            Return (dval)
        End Try
    End Function

    ''' <summary>
    ''' Empty body; the call returns without changing any state.
    ''' </summary>
    Public Sub StopPulseAnalysis() Implements IRemoteApp.StopPulseAnalysis

    End Sub

    ''' <summary>
    ''' Creates the stream object if ModeSet(4) has not, and turns segmented mode on before
    ''' RunAcquisition. The flag goes to -1 only after that creation, and bRemoteSegmentAnalysis is
    ''' set but never cleared here.
    ''' </summary>
    Public Sub StartStreamAcquisition() Implements IRemoteApp.StartStreamAcquisition
        Try
            If oStream Is Nothing Then
                oStream = New StreamingADC
                bStreamPanelEnabled = True
            End If
            iOpComplete = -1
            bRemoteSegmentAnalysis = True
            oStream.bSegmentedMode = True
            oStream.RunAcquisition()
            iOpComplete = 1
        Catch ex As Exception
            sErrorMsg = ex.Message
            ErrorHandler()
        End Try
    End Sub

    ''' <summary>
    ''' When no stream exists the stop is skipped, yet the flag still ends at 1.
    ''' </summary>
    Public Sub StopStreamAcquisition() Implements IRemoteApp.StopStreamAcquisition
        iOpComplete = -1
        If oStream IsNot Nothing Then oStream.StopAcquisition()
        iOpComplete = 1
    End Sub

    ''' <summary>
    ''' Shared failure path. The caller has already stored the message, so this sets the model
    ''' status to "Remote Processing Error" and marks the command complete.
    ''' </summary>
    Private Sub ErrorHandler()
        ErrorMsgStatusUpdate()
        CheckErrorStatus()
        iOpComplete = 1
    End Sub


#Region "Remote Status and Error Check Functions"
    ''' <summary>
    ''' Returns the last error without clearing it; "" means no error since start or since the last
    ''' ClearErrorStatus.
    ''' </summary>
    Public Function CheckErrorStatus() As String Implements IRemoteApp.CheckErrorStatus
        Return sErrorMsg
    End Function

    ''' <summary>
    ''' Read only: -1 means running, 1 means finished (successfully or not), and 0 means cleared.
    ''' </summary>
    Public Function CheckOpComplete() As Integer Implements IRemoteApp.CheckOpComplete
        Return iOpComplete
    End Function

    ''' <summary>
    ''' Re-reads the model status on every call, so a blank left by ClearStatusMsg lasts only until
    ''' the next CheckStatus.
    ''' </summary>
    Public Function CheckStatus() As String Implements IRemoteApp.CheckStatus
        sStatusMsg = IRealMainModel.eAcquisitionStatus.ToString
        Return sStatusMsg
    End Function

    ''' <summary>
    ''' Clears the error text and the model's status line, but leaves iOpComplete untouched.
    ''' </summary>
    Public Sub ClearErrorStatus() Implements IRemoteApp.ClearErrorStatus
        sErrorMsg = ""
        ClearMsgStatusUpdate()
    End Sub

    ''' <summary>
    ''' Resetting to 0 before a new command keeps a 1 left by an earlier command from being taken as
    ''' this command's completion.
    ''' </summary>
    Public Sub ClearOpComplete() Implements IRemoteApp.ClearOpComplete
        iOpComplete = 0
    End Sub

    Public Sub ClearStatusMsg() Implements IRemoteApp.ClearStatusMsg
        sStatusMsg = ""
        ClearMsgStatusUpdate()
    End Sub
#End Region

    ''' <summary>
    ''' The path is stored on the model first, then the configuration is recalled from that same
    ''' path.
    ''' </summary>
    Public Sub RecallState(ByVal fullpathandname As String) Implements IRemoteApp.RecallState
        IRealMainModel.sFileNameForStorage = fullpathandname
        IRealMainModel.RecallConfigurationFile(fullpathandname)
    End Sub

    ''' <summary>
    ''' Unlike RecallState, saving leaves sFileNameForStorage unchanged.
    ''' </summary>
    Public Sub SaveState(ByVal fullpathandname As String) Implements IRemoteApp.SaveState
        IRealMainModel.SaveConfigurationToFile(fullpathandname)
    End Sub
End Class
