' Stand-in for the remote host's contract (the remote-control interface that a test program drives
' over .NET Remoting). Written from RemotingModel's Implements clauses: one member for each.
Namespace Agilent.DigitalTestApps.RemotableAppDemo.Remote

    Public Interface IRemoteApp
        Sub Ping(ByVal sMsg As String)
        Function PingEcho(ByVal sMsg As String) As String
        Sub StartAcquisition()
        Sub StopAcquisition()
        Function RunningStatus() As String
        Sub Preset()
        Function IDNReply() As String
        Sub ModeSet(ByVal modeNumber As Integer, ByVal segmentCount As Integer)
        Function MeasurementRead() As String
        Sub MeasurementSet(ByVal measurement As Integer)
        Function ModeRead() As String
        Sub AutoscaleDisplay()
        Sub ChannelEnable(ByVal channel As Integer)
        Sub ChannelDisable(ByVal channel As Integer)
        Function ChannelEnableRead(ByVal channel As Integer) As Boolean
        Sub ChannelEnableDetector(ByVal channel As Integer)
        Sub ChannelDisableDetector(ByVal channel As Integer)
        Function ChannelEnableDetectorRead(ByVal channel As Integer) As Boolean
        Sub ChannelRange(ByVal channel As Integer, ByVal range As Double)
        Function ChannelRangeRead(ByVal channel As Integer) As Double
        Sub ChannelAutoRangeActiveChannels()
        Sub ChannelDT1Source(ByVal channel As Integer)
        Function ChannelDT1SourceRead() As Integer
        Sub ChannelDT2Source(ByVal channel As Integer)
        Function ChannelDT2SourceRead() As Integer
        Sub DifferentialMode(ByVal enable As Boolean)
        Function DifferentialModeRead() As Boolean
        Sub TriggerModeAuto(ByVal mode As Boolean)
        Function TriggerModeRead() As String
        Sub TriggerSource(ByVal triggerSourceIn As String)
        Function TriggerSourceRead() As String
        Sub TriggerLevel(ByVal triggerLevel As Double)
        Function TriggerLevelRead() As Double
        Sub TriggerDelay(ByVal delay As Double)
        Function TriggerDelayRead() As Double
        Sub TriggerPolarityPositive(ByVal polarity As Boolean)
        Function TriggerPolarityRead() As String
        Sub TriggerHoldoff(ByVal holdoff As Double)
        Function TriggerHoldoffRead() As Double
        Sub TimingTimeOut(ByVal timeout As Double)
        Function TimingTimeOutRead() As Double
        Sub TimingSampleRate(ByVal samplerate As Double)
        Function TimingSampleRateRead() As Double
        Sub TimingSamplePoints(ByVal samplepoints As Integer)
        Function TimingSamplePointsRead() As Integer
        Sub CWIFSubsamplingEnable(ByVal ifsubsamplingenable As Boolean)
        Function CWIFSubsamplingStateRead() As String
        Sub CWIFNyquistCalculate(ByVal freqMin As Double, ByVal freqMax As Double)
        Sub CWIFPointAverages(ByVal pointaverages As Integer)
        Function CWIFPointAveragesRead() As Integer
        Function CWIFFrequencyMinRead() As Double
        Function CWIFFrequencyMaxRead() As Double
        Sub EnableCursorControls()
        Sub DisableCursorControls()
        Sub CursorSelect(ByVal CursorNumber As Integer)
        Sub CenterCursors()
        Function CursorPositionXRead(ByVal cursor As Integer) As Double
        Function CursorPositionYRead(ByVal cursor As Integer) As Double
        Sub RunCWAnalysis(ByVal channel As Integer)
        Sub StopCWAnalysis()
        Sub CWModThreshold(ByVal threshold As Double)
        Function CWModThresholdRead() As Double
        Sub CWSupplementalSmoothing(ByVal ssfactor As Integer)
        Function CWSupplementalSmoothingRead() As Integer
        Sub CWThreshold(ByVal threshold As Integer)
        Function CWThresholdRead() As Integer
        Sub StartStopMargin(ByVal margin As Integer)
        Function StartStopMarginRead() As Integer
        Function GetCWNumberData(ByVal channel As Integer, ByVal readparameter As Integer, ByVal filterparameter As Integer, ByVal opvalue As String, ByVal lowerbound As Double, ByVal upperbound As Double) As Double()
        Function GetCWNumberDataAll(ByVal channel As Integer, ByVal readparameter As Integer) As Double()
        Function GetCWNumberDataIndex(ByVal channel As Integer, ByVal readparameter As Integer, ByVal index As Integer) As Double
        Sub PulseRefAmp(ByVal start As Double, ByVal [stop] As Double)
        Function PulseRefAmpStart() As Double
        Function PulseRefAmpStop() As Double
        Sub PulseRefFreq(ByVal start As Double, ByVal [stop] As Double)
        Function PulseRefFreqStart() As Double
        Function PulseRefFreqStop() As Double
        Sub PulseRingSetting(ByVal ringset As Integer)
        Function PulseRingSettingRead() As Integer
        Function PulseRiseFallRead() As Integer
        Sub PulseRiseFallSet(ByVal risefallvalue As Integer)
        Sub PulseSensitivity(ByVal sensitivity As Double)
        Function PulseSensitivityRead() As Double
        Sub PulseSmoothing(ByVal smoothing As Integer)
        Function PulseSmoothingRead() As Integer
        Sub RunPulseAnalysis(ByVal channel As Integer)
        Sub ShowCWGraphs(ByVal enable As Boolean)
        Function GetPulseData(ByVal channel As Integer, ByVal readparameter As Integer, ByVal filterparameter As Integer, ByVal opvalue As String, ByVal lowerbound As Double, ByVal upperbound As Double) As Double()
        Function GetPulseNumberDataAll(ByVal channel As Integer, ByVal readparameter As Integer) As Double()
        Function GetPulseNumberDataIndex(ByVal channel As Integer, ByVal readparameter As Integer, ByVal index As Integer) As Double
        Sub StopPulseAnalysis()
        Sub StartStreamAcquisition()
        Sub StopStreamAcquisition()
        Function CheckErrorStatus() As String
        Function CheckOpComplete() As Integer
        Function CheckStatus() As String
        Sub ClearErrorStatus()
        Sub ClearOpComplete()
        Sub ClearStatusMsg()
        Sub RecallState(ByVal fullpathandname As String)
        Sub SaveState(ByVal fullpathandname As String)
    End Interface

End Namespace
