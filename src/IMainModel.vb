' Declares the contract between the application's model and whatever drives or displays it.
' Parameterless events announce that some part of the model changed. Properties expose settings
' and the captured or processed data arrays, and methods request actions such as acquisition,
' configuration, file storage, cursor handling and CW analysis. Because no event carries
' arguments, a listener learns only that something changed and must then read the relevant
' properties from the same model instance. The interface holds no state or logic of its own, so
' call order and which method raises which event are left to the implementing class.
Imports Arction.LightningChartUltimate
Imports System.ComponentModel

''' <summary>
''' An implementing class must supply every event, property and method below with matching names and
''' signatures through Implements clauses. Code holding an IMainModel reference can attach handlers
''' with AddHandler, or declare a WithEvents field of this type.
''' </summary>
Public Interface IMainModel

#Region "System Settings"

    '****************************
    '*
    '*   System Settings Functions
    '*
    '****************************

    '****************************
    '*
    '*   Public Model Events
    '*
    '****************************
    Event StatusUpdated()
    ''' <summary>
    ''' Every event here has an empty parameter list, so a handler receives no message, value or
    ''' channel number. It has to read the related property from the model after the event fires.
    ''' </summary>
    Event ErrorUpdated()
    Event AlertUpdated()
    Event SystemUpdated()
    Event ChannelsUpdated()
    Event TimingUpdated()
    Event TriggerUpdated()
    Event AverageReset()
    Event RecordingLoaded()

    Event FrequencyAppliedToPhase()
    Event ClearDisplays()
    Event OVUpdated()
    Event MeasurementUpdated()
    Event AcquiringUpdated()

    Event ModelUpdated()
    ''' <summary>
    ''' Ordinary and CW plotting use separate events, so a view that draws both kinds of result must
    ''' subscribe to each one.
    ''' </summary>
    Event DataReadyToPlot()
    Event DataReadyToPlotCW()

    Event UpdateDisplayScalingAndCursors()
    Event UpdateDisplayScalingForTime()

    Event UpdateCWAcquisitionProgress()
    Event CWNyquistBandUpdated()

    Event UpdateCursorControls()
    Event UpdateCursorNumber()
    Event UpdateMarkerDisplay()
    Event UpdateAutoscaleDisplay()

    Event RemoteMeasurementPresetUpdated()
    Event RemoteMeasurementUpdated()
    ''' <summary>
    ''' The local and remote CW results are signalled by different events, so a handler attached to
    ''' one does not run when the other fires.
    ''' </summary>
    Event CWAnalysisDataReady()
    Event CWAnalysisDataReadyRemote()

    Event PresetComplete()
    Event PresetForm()
    Event UpdateCWAnalysisParameters()

    '****************************
    '*
    '*   Read-only Displayed Values
    '*
    '****************************
    ReadOnly Property StatusMessage() As String 'Read-only
    ReadOnly Property ErrorStatusMessage() As String 'Read-only
    ReadOnly Property AlertMessage() As String 'Read-only
    ReadOnly Property SoftwareVersion() As String 'Read-only
    ''' <summary>
    ''' These display strings have getters only, so a consumer can show them but cannot assign them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property sSamplePointsDisplay() As String 'Read-only
    ReadOnly Property sSampleFrequencyDisplay() As String 'Read-only
    ReadOnly Property sSampleIntervalDisplay() As String 'Read-only
    ReadOnly Property sSampleTimeWindowDisplay() As String 'Read-only
    ReadOnly Property sDataInputSourceDisplay() As String 'Read-only

    '****************************
    '*
    '*   Control Settings
    '*
    '****************************
    Property iCursorXControlValue() As Integer
    Property iCursorYControlValue() As Integer
    Property iCursorControlSelection() As Integer
    Property iPointLineMode() As Integer
    '*****************************************************************
    '*
    '*   System Channel Properties - Switching and Scaling
    '*
    '*****************************************************************
    Property bEnableRF1() As Boolean
    Property bEnableRF2() As Boolean
    Property bEnableRF3() As Boolean
    Property bEnableRF4() As Boolean
    Property bEnableDT1() As Boolean
    Property bEnableDT2() As Boolean
    ''' <summary>
    ''' The interface sets no range for the integer channel assignments or for the enable flags'
    ''' combinations; checking them is left to the implementation.
    ''' </summary>
    Property iDT1AssignRFChannel() As Integer
    Property iDT2AssignRFChannel() As Integer
    ReadOnly Property bOVStatus() As Boolean 'Read-only value
    '*****************************************************************
    '*
    '*   System Channel Properties - Switching and Scaling
    '*
    '*****************************************************************
    Property dFullScaleVolts1() As Double
    Property dFullScaleVolts2() As Double
    Property dFullScaleVolts3() As Double
    Property dFullScaleVolts4() As Double
    Property dOffsetVolts1() As Double
    Property dOffsetVolts2() As Double
    Property dOffsetVolts3() As Double
    Property dOffsetVolts4() As Double
    '***********************************************************
    '*
    '*   System Source Selection Properties
    '*
    '***********************************************************
    Property eDataInputSource() As DataInputSource
    '************************************************************
    '*
    '*   Measurement Mode Definitions
    '*
    '************************************************************
    Property eMeasurementType() As Measurements
    ''' <summary>
    ''' Takes an OperatingModes value from 0 for SingleSweep up to 4 for CaptureToFile.
    ''' </summary>
    Property eOperatingMode() As OperatingModes
    '************************************************************
    '*
    '*   System Control Properties
    '*
    '************************************************************
    ReadOnly Property eAcquisitionStatus() As StatusValues 'ReadOnly
    Property bDisplayDetector1ProcessedResults() As Boolean
    Property bDisplayDetector2ProcessedResults() As Boolean
    Property bTriggerActive() As Boolean
    Property sExternalReferenceStatus() As String
    '****************************************************************
    '*
    '*   System Timing Properties
    '*
    '****************************************************************
    Property iSamplePoints() As Integer
    ''' <summary>
    ''' Sample frequency and sample interval are both writable. Nothing in the interface keeps them
    ''' consistent, so whether setting one adjusts the other depends on the implementation.
    ''' </summary>
    Property dSampleFrequency() As Double
    Property dSampleInterval() As Double
    Property dTimeDelay() As Double
    Property iTimeDelayTerminator() As Integer
    Property iSegmentCount() As Integer
    Property sTriggerSource() As String
    Property sTriggerSlope() As String
    Property dTriggerLevel() As Double
    Property bAutoTrigger() As Boolean
    Property dTriggerHoldoff() As Double
    Property iTriggerHoldoffTerm() As Integer
    Property dTimeOut() As Double
    Property sYAxisPerDivision() As String
    Property sXAxisPerDivision() As String
    '****************************************************************
    '*
    '*   System Averaging Properties
    '*
    '****************************************************************
    Property bAveragingEnable() As Boolean
    Property iNumberOfSelectedAverages() As Integer
    Property iCurrentAverageCount() As Integer
    '****************************************************************
    '*
    '*   Frequency to Phase Calibration Properties
    '*
    '****************************************************************
    Property bApplyFrequencyToPhase() As Boolean
    Property dFrequencySetValueForPhase() As Double
    Property dFrequencySlopeValueForPhase() As Double
    Property sFrequencyAppliedForPhase() As String
    '****************************************************************
    '*
    '*   Signal Chain Properties
    '*
    '****************************************************************
    Property bSmoothingEnable() As Boolean
    Property iSmoothingFactor() As Integer
    Property iPulseToUseForAverage() As Integer
    '****************************************************************
    '*
    '*   Results Data Property Arrays
    '*
    '****************************************************************
    Property dPulseFrequencyArray() As Double()
    ReadOnly Property dAverageFrequencyOfPulse() As Double
    ReadOnly Property iNumberOfPulsesAcquired() As Integer
    '*****************************************************************
    '*
    '*   System Properties - Differential Mode
    '*
    '*****************************************************************
    Property bDifferentialMode() As Boolean
    '*****************************************************************
    '*
    '*   System Properties - Time Units during Capture
    '*
    '*****************************************************************
    Property dTimeWindowSetting() As Double
    Property iTimeWindowSettingTerminator() As Integer
    Property bFreezeAutoscaling() As Boolean
    Property iTimeUnits() As Integer
    ReadOnly Property iProgressBarValue() As Integer
    '*****************************************************************
    '*
    '*   System Properties - Min/Max valid frequencies
    '*
    '*****************************************************************
    Property dMaxValidFrequency() As Double
    Property dMinValidFrequency() As Double
    '*****************************************************************
    '*
    '*   System Properties - File Name for Data Storage
    '*
    '*****************************************************************
    Property sFileNameForStorage() As String
    '****************************
    '*
    '*   Control Scale Settings
    '*
    '****************************
    Property dXMaxScaleValue() As Double
    Property dXMinScaleValue() As Double
    Property dYMaxScaleValue() As Double
    Property dYMinScaleValue() As Double
    '****************************
    '*
    '*   Cursor Control
    '*
    '****************************
    Property dCursor1XValue() As Double
    Property dCursor1YValue() As Double
    Property dCursor2XValue() As Double
    Property dCursor2YValue() As Double
    Property dCursor3XValue() As Double
    Property dCursor3YValue() As Double
    Property dCursor4XValue() As Double
    Property dCursor4YValue() As Double
#End Region

#Region "Read/Write Displayed Captured Data"

    '**************************************************************
    '* Captured Data Retained for Display
    '*

    ReadOnly Property dChannel1RFDataX() As Double()
    ReadOnly Property dChannel1RFDataY() As Double()
    ReadOnly Property dChannel2RFDataX() As Double()
    ReadOnly Property dChannel2RFDataY() As Double()
    ReadOnly Property dChannel3RFDataX() As Double()
    ReadOnly Property dChannel3RFDataY() As Double()
    ReadOnly Property dChannel4RFDataX() As Double()
    ReadOnly Property dChannel4RFDataY() As Double()
    ReadOnly Property dDiffABDataX() As Double()
    ReadOnly Property dDiffABDataY() As Double()

    '***************************************************************
    '* Detector Display Properties
    '*
    ReadOnly Property dChannel1DetectedDataX() As Double()
    ReadOnly Property dChannel1DetectedDataY() As Double()
    ReadOnly Property dChannel2DetectedDataX() As Double()
    ReadOnly Property dChannel2DetectedDataY() As Double()

    ReadOnly Property dChannel1DetectedPowerDataX() As Double()
    ReadOnly Property dChannel1DetectedPowerDataY() As Double()
    ReadOnly Property dChannel2DetectedPowerDataX() As Double()
    ReadOnly Property dChannel2DetectedPowerDataY() As Double()

    '****************************************************************
    '* Average Power Data Array Property
    '*
    ReadOnly Property dChannel1DetectedAveragedPowerDataY() As Double()
    ReadOnly Property dChannel2DetectedAveragedPowerDataY() As Double()

    '************************************************************
    '*
    '* Frequency Measured Data Properties
    '*
    '************************************************************
    ReadOnly Property dFrequencyVsTimeData1X() As Double()
    ReadOnly Property dFrequencyVsTimeData1Y() As Double()
    ReadOnly Property dFrequencyVsTimeData2X() As Double()
    ReadOnly Property dFrequencyVsTimeData2Y() As Double()
    ReadOnly Property dFrequencyVsTimeData3X() As Double()
    ReadOnly Property dFrequencyVsTimeData3Y() As Double()
    ReadOnly Property dFrequencyVsTimeData4X() As Double()
    ReadOnly Property dFrequencyVsTimeData4Y() As Double()

    '************************************************************
    '*
    '* Frequency/Phase Averaged Measured Data Properties
    '*
    '************************************************************
    'frequency averaged data
    ReadOnly Property dFrequencyVsTimeData1YAvg() As Double()
    ReadOnly Property dFrequencyVsTimeData2YAvg() As Double()
    'phase averaged data
    ReadOnly Property dPhaseVsTimeData1YAvg() As Double()
    ''' <summary>
    ''' The channel-2 phase members use the spelling dPhave, here and in dPhaveVsTimeData2Y.
    ''' Implementing classes and callers must use these exact names in Implements clauses and
    ''' property access.
    ''' </summary>
    ReadOnly Property dPhaveVsTimeData2YAvg() As Double()

    '************************************************************
    '*
    '* Phase Measured Data Properties
    '*
    '************************************************************
    'unwrapped phase data
    ReadOnly Property dPhaseVsTimeData1X() As Double()
    ReadOnly Property dPhaseVsTimeData1Y() As Double()
    ReadOnly Property dPhaseVsTimeData2X() As Double()
    ReadOnly Property dPhaveVsTimeData2Y() As Double()
    '************************************************************
    '*
    '* Frequency and Phase Differential Data Properties
    '*
    '************************************************************
    ReadOnly Property dFrequencyVsTimeDifferentialX() As Double()
    ReadOnly Property dFrequencyVsTimeDifferentialY() As Double()

    'unwrapped phase data
    ReadOnly Property dPhaseVsTimeDataDifferentialX() As Double()
    ReadOnly Property dPhaseVsTimeDataDifferentialY() As Double()

    'differential averaged results
    ReadOnly Property dFrequencyVsTimeDataDifferentialYAvg() As Double()
    ReadOnly Property dPhaseVsTimeDataDifferentialYAvg() As Double()

#Region "CW Analysis Results Properties"
    '****************************************************************
    '* CW Analysis Results Properties
    '*
    Property bPlotCWAnalysisData() As Boolean

    ''' <summary>
    ''' The CW result arrays are read-only, while bPlotCWAnalysisData above is writable, so a
    ''' consumer can toggle plotting but cannot supply the data.
    ''' </summary>
    ReadOnly Property dCWSmoothedAnalysisDataX() As Double()
    ReadOnly Property dCWSmoothedAnalysisDataY() As Double()
    ReadOnly Property dCWSlopeAnalysisDataX() As Double()
    ReadOnly Property dCWSlopeAnalysisDataY() As Double()

#End Region

#End Region

#Region "ADC SubSampling Parameters"
    '****************************************************************
    '*
    '* IF Subsampling parameters - Frequency ranges and controls
    '*
    '****************************************************************
    Property dIFSubSamplingMinFrequency() As Double
    Property dIFSubSamplingMaxFrequency() As Double
    ReadOnly Property dNyquistBandMinimumFrequency() As Double
    ReadOnly Property dNyquistBandCenterFrequency() As Double
    ReadOnly Property dNyquistBandMaximumFrequency() As Double
    Property bIFSubSamplingEnabled() As Boolean
    ReadOnly Property iNyquistZone() As Integer
    ReadOnly Property dNyquistSampleRate() As Double
    ReadOnly Property bNyquistZoneIsUpper() As Boolean
#End Region

#Region "CW Analysis Properties"
    '*
    '* Properties used to initialize 
    Property bShowCWControlPanelGUI() As Boolean
    Property bCWAnalyzerRun() As Boolean
    ''' <summary>
    ''' ArrayList holds its elements as Object, so code reading this list must cast each element
    ''' back to its actual type. A wrong cast fails at run time rather than at compile time.
    ''' </summary>
    Property oCWList() As ArrayList
    Property CWAnalysisChannel() As Integer
    '*
    '*   CW Analysis Properties
    Property CWSmoothingFactor() As Integer
    Property CWMarginFactor() As Double
    ''' <summary>
    ''' Unlike the other CW settings, these three members have no prefix letters, and callers must
    ''' use the names exactly as declared.
    ''' </summary>
    Property CWModulationThreshold() As Double 'Deg/uS
    '*
    Property iCWThresholdAnalysis() As Integer
#End Region

#Region "Synchronized Delta Gain Compression Test"

    Property bDet1BWNormal() As Boolean
    Property bDet2BWNormal() As Boolean
#End Region

    '****************************
    '*
    '*   Model Methods
    '*
    Sub InitialHardwareSetup(ByRef HWPresent As Boolean, ByRef SerialNumber As String, ByRef OptionIDNum As String)
    Sub ExitApplication()
    Sub UpdateChannelSettings()
    Sub UpdateTimingSettings()
    Sub UpdateTriggerSettings()
    Sub UpdateGUISettings()
    Sub ReadChannelSettings()
    Sub ReadTimingSettings()
    Sub ReadTriggerSettings()
    Sub StartAcquisition()
    Sub StopAcquisition()
    Sub Preset()
    Sub AutoRangeActiveChannels()
    Sub ChangeTimeUnits()
    Sub ApplyFrequencyToPhase()
    ''' <summary>
    ''' Saving and recalling configuration each take a single file name and return nothing, so any
    ''' failure has to be reported through the status and error members rather than a return value.
    ''' </summary>
    Sub SaveConfigurationToFile(ByVal sFileName As String)
    Sub RecallConfigurationFile(ByVal sFileName As String)
    Sub InitializeORA()
    Sub ClearTraceDataValues()
    Sub ResetAverages()
    Sub RequestChangeToModel()
    ''' <summary>
    ''' Takes the file name first and the channel second, the reverse of the SDF, CSV and
    ''' formatted-data variants below. Callers switching between them must swap the argument order
    ''' to match.
    ''' </summary>
    Sub SaveSignalToFile(ByVal sFileName As String, ByVal iChannelNumber As Integer)
    Sub SaveSignalToFileAsSDF(ByVal iChannelNumber As Integer, ByVal sFileName As String)
    Sub SaveSignalToFileAsCSV(ByVal iChannelNumber As Integer, ByVal sFileName As String)
    ''' <summary>
    ''' Takes the channel, file name, data set and a name for that data set, in that order.
    ''' </summary>
    Sub SaveFormattedDataToFile(ByVal iChannelNumber As Integer, ByVal sFileName As String, ByVal oDataSet As FormattedResults, ByVal sDataSetName As String)
    ''' <summary>
    ''' Takes separate files for RF data and detector data, with the RF file first, which is the
    ''' same order UpdateContinuousCaptureRecordingFile uses.
    ''' </summary>
    Sub RecallRecordingFile(ByVal sFileNameRFData As String, ByVal sFileNameDETData As String)
    Sub RecallContinuousCaptureRecordingFile(ByVal sFilePathName As String)
    Sub UpdateContinuousCaptureRecordingFile(ByVal sRFFileName As String, ByVal sDETFileName As String)
    Sub ReProcessDataForPlotting()

#Region "Remote Command Interface"

    ''' <summary>
    ''' Ping returns nothing, while PingEcho returns a string. Only the function form gives the
    ''' caller a reply to check.
    ''' </summary>
    Sub Ping(ByVal sMsg As String)
    Function PingEcho(ByVal sMsg As String) As String


#End Region

#Region "Cursor Controls"
    '***************************************************************
    '*
    '*   Enable and Set Cursor Values and Mode
    '*
    '***************************************************************
    Sub EnableCursorControls()
    Sub DisableCursorControls()
    ''' <summary>
    ''' The cursor number is a plain Integer with no declared range. Four X/Y cursor pairs exist
    ''' above, but validating the number is left to the implementation.
    ''' </summary>
    Sub SelectCursor(ByVal iCursorNumber As Integer)

#End Region

    '****************************
    '*
    '*   Model Communications
    '*
    Sub UpdateModelStatus(ByVal sMsg As String)
    ''' <summary>
    ''' Status, alert and error messages each have their own setter method here, while the matching
    ''' message properties are read-only. These methods are the only declared way to change those
    ''' messages from outside.
    ''' </summary>
    Sub UpdateModelAlertStatus(ByVal sAlertMsg As String)
    Sub UpdateModelErrorStatus(ByVal sErrorMsg As String)
    Sub AutoScaleDisplay()
    Sub CenterMarkersOnDisplay()
    Sub SetRemoteMeasurementPreset()
    Sub SetRemoteMeasurement()
    ''' <summary>
    ''' External and internal reference selection are two separate methods rather than one Boolean
    ''' setter. sExternalReferenceStatus remains a separate writable string.
    ''' </summary>
    Sub SetReferenceExternal()
    Sub SetReferenceInternal()
    Sub ClearCapturedFiles()
    Sub CalculateNyquistZone()

#Region "CW Analysis"
    ''' <summary>
    ''' The local and remote analyzer runs both take a channel number with no declared range.
    ''' </summary>
    Sub RunCWAnalyzer(ByVal iChannel As Integer)
    Sub RunCWAnalyzerRemotely(ByVal iChannel As Integer)

#End Region


End Interface

''' <summary>
''' Stored as a 16-bit Short with implicit values 0 for Idle through 3 for SocketError.
''' </summary>
Public Enum SocketStatEnum As Short
    Idle
    Active
    ReplyReady
    SocketError
End Enum

''' <summary>
''' Members take implicit values in declaration order, so inserting a new member in the middle
''' renumbers every later one. That matters to any code that stores or compares the numbers.
''' </summary>
Public Enum OperatingModes As Short
    SingleSweep
    ContinuousSweep
    CWCapture
    CaptureDisplay
    CaptureToFile
End Enum

''' <summary>
''' Values run 0 to 5 in declaration order. The two differential measurements sit at 4 and 5, after
''' the four single-channel measurement kinds.
''' </summary>
Public Enum Measurements As Short
    VoltsVersusTime
    PowerVersusTime
    FrequencyVersusTime
    PhaseVersusTime
    DifferentialFrequency
    DifferentialPhase
End Enum

''' <summary>
''' The square brackets around SegmentedCapture are escaped-identifier syntax only. The member is
''' still referenced as RecordingMode.SegmentedCapture, and its value is 2.
''' </summary>
Public Enum RecordingMode As Short

    SingleRecord
    ContinuousCapture
    [SegmentedCapture]

End Enum

''' <summary>
''' Values run 0 for Idle through 5 for Stopping. The middle three describe stages of applying a
''' requested change, in the order they are declared.
''' </summary>
Public Enum StatusValues As Short
    Idle
    Running
    RequestChange        'E8300 Being Modified
    ReadyToApplyChange   'Model receiving requested values
    ChangeApplied        'New values requested have been applied
    Stopping             'Transition between run modes
End Enum

''' <summary>
''' Fixed is written in brackets as an escaped identifier and has value 0, while Increasing is 1 and
''' Decreasing is 2. The bracketed name is referenced as eFreqModulationOnCW.Fixed.
''' </summary>
Public Enum eFreqModulationOnCW As Short
    [Fixed]
    Increasing
    Decreasing
End Enum
