' Holds the main model's state and its notification surface for the user interface, behind the
' IMainModel interface. Acquisition helper objects are created with the instance, while the SDF
' header objects from AgtSdf5xLib and the two background workers start as Nothing. Each IMainModel
' notification is implemented as an event here. Protected fields keep settings, plot arrays,
' cursor positions, progress values and Nyquist and CW analysis parameters. The prefix on each
' field name gives its type: s_ String, b_ Boolean, d_ Double, i_ Integer.
Imports System.ComponentModel
Imports AgtSdf5xLib


Partial Public Class MainModel
    Implements IMainModel

    '-----------------------------------------------------------------------
    ' Class objects
    '-----------------------------------------------------------------------

    Public myAcquire As New AcquireNormal
    ''' <summary>
    ''' A second AcquireNormal instance, separate from myAcquire, so any state either object holds
    ''' is not shared between them.
    ''' </summary>
    Public myAcquireCont As New AcquireNormal
    ''' <summary>
    ''' Created with the model alongside the other acquisition objects, so all four exist before any
    ''' member of the class runs.
    ''' </summary>
    Public myAcqSegmented As New AcquireSegmented
    Public myCWAcquire As New AcquireLongFreqVsTime

    '-----------------------------------------------------------------------
    ' SDF objects
    '-----------------------------------------------------------------------

    Private oFile As AgtSdf5xLib.SdfFile
    ''' <summary>
    ''' These header fields are declared without New, so each stays Nothing until assigned and must
    ''' be checked before any member is used.
    ''' </summary>
    Private oFileHdr As AgtSdf5xLib.SdfFileHdr
    Private oMeasHdr As AgtSdf5xLib.SdfMeasHdr
    Private oDataHdr As AgtSdf5xLib.SdfDataHdr
    Private oVectHdr As AgtSdf5xLib.SdfVectHdr
    Private oChanHdr As AgtSdf5xLib.SdfChanHdr
    ''' <summary>
    ''' Private and not Protected like the model data below, so derived classes cannot read or reset
    ''' it.
    ''' </summary>
    Private d_LastFreqValue As Double

    '------------------------------------------------------------
    ' Model to GUI events 
    '------------------------------------------------------------

    ' General Events (update the UI):
    Private Event StatusUpdate As IMainModel.StatusUpdatedEventHandler Implements IMainModel.StatusUpdated
    ''' <summary>
    ''' StatusUpdate and ErrorUpdate are Private, so code can subscribe to them only through an
    ''' IMainModel reference, not through a MainModel reference.
    ''' </summary>
    Private Event ErrorUpdate As IMainModel.ErrorUpdatedEventHandler Implements IMainModel.ErrorUpdated
    ''' <summary>
    ''' The remaining events are Public, so handlers can attach either through MainModel directly or
    ''' through the IMainModel interface.
    ''' </summary>
    Public Event ChannelsUpdated As IMainModel.ChannelsUpdatedEventHandler Implements IMainModel.ChannelsUpdated
    Public Event TimingUpdated As IMainModel.TimingUpdatedEventHandler Implements IMainModel.TimingUpdated
    Public Event TriggerUpdated As IMainModel.TriggerUpdatedEventHandler Implements IMainModel.TriggerUpdated
    Public Event ClearDisplays As IMainModel.ClearDisplaysEventHandler Implements IMainModel.ClearDisplays
    Public Event AlertUpdated As IMainModel.AlertUpdatedEventHandler Implements IMainModel.AlertUpdated
    Public Event OVUpdated As IMainModel.OVUpdatedEventHandler Implements IMainModel.OVUpdated
    Public Event AcquiringUpdated As IMainModel.AcquiringUpdatedEventHandler Implements IMainModel.AcquiringUpdated
    Public Event ModelUpdated As IMainModel.ModelUpdatedEventHandler Implements IMainModel.ModelUpdated
    ''' <summary>
    ''' Two separate plot notifications are declared, DataReadyToPlot and DataReadyToPlotCW, each
    ''' with its own handler type, so a subscriber to one does not receive the other.
    ''' </summary>
    Public Event DataReadyToPlot As IMainModel.DataReadyToPlotEventHandler Implements IMainModel.DataReadyToPlot
    Public Event DataReadyToPlotCW As IMainModel.DataReadyToPlotCWEventHandler Implements IMainModel.DataReadyToPlotCW
    Public Event AverageReset As IMainModel.AverageResetEventHandler Implements IMainModel.AverageReset
    Public Event FrequencyAppliedToPhase As IMainModel.FrequencyAppliedToPhaseEventHandler Implements IMainModel.FrequencyAppliedToPhase
    Public Event UpdateDisplayScalingAndCursors As IMainModel.UpdateDisplayScalingAndCursorsEventHandler Implements IMainModel.UpdateDisplayScalingAndCursors
    Public Event RecordingLoaded As IMainModel.RecordingLoadedEventHandler Implements IMainModel.RecordingLoaded
    Public Event UpdateCWAcquisitionProgress As IMainModel.UpdateCWAcquisitionProgressEventHandler Implements IMainModel.UpdateCWAcquisitionProgress
    Public Event CWNyquistBandUpdated As IMainModel.CWNyquistBandUpdatedEventHandler Implements IMainModel.CWNyquistBandUpdated
    Public Event UpdateCursorControls As IMainModel.UpdateCursorControlsEventHandler Implements IMainModel.UpdateCursorControls
    Public Event UpdateCursorNumber As IMainModel.UpdateCursorNumberEventHandler Implements IMainModel.UpdateCursorNumber
    Public Event UpdateAutoscaleDisplay As IMainModel.UpdateAutoscaleDisplayEventHandler Implements IMainModel.UpdateAutoscaleDisplay
    Public Event UpdateMarkerDisplay As IMainModel.UpdateMarkerDisplayEventHandler Implements IMainModel.UpdateMarkerDisplay
    Public Event SystemUpdated As IMainModel.SystemUpdatedEventHandler Implements IMainModel.SystemUpdated
    Public Event MeasurementUpdated As IMainModel.MeasurementUpdatedEventHandler Implements IMainModel.MeasurementUpdated
    Public Event RemoteMeasurementPresetUpdated As IMainModel.RemoteMeasurementPresetUpdatedEventHandler Implements IMainModel.RemoteMeasurementPresetUpdated
    Public Event RemoteMeasurementUpdated As IMainModel.RemoteMeasurementUpdatedEventHandler Implements IMainModel.RemoteMeasurementUpdated
    ''' <summary>
    ''' Local and remote CW analysis results are separate events, so a handler on one sees nothing
    ''' raised on the other.
    ''' </summary>
    Public Event CWAnalysisDataReady As IMainModel.CWAnalysisDataReadyEventHandler Implements IMainModel.CWAnalysisDataReady
    Public Event CWAnalysisDataReadyRemote As IMainModel.CWAnalysisDataReadyRemoteEventHandler Implements IMainModel.CWAnalysisDataReadyRemote
    Public Event UpdateCWAnalysisParameters As IMainModel.UpdateCWAnalysisParametersEventHandler Implements IMainModel.UpdateCWAnalysisParameters
    Public Event UpdateDisplayScalingForTime As IMainModel.UpdateDisplayScalingForTimeEventHandler Implements IMainModel.UpdateDisplayScalingForTime
    Public Event PresetComplete As IMainModel.PresetCompleteEventHandler Implements IMainModel.PresetComplete
    Public Event PresetForm As IMainModel.PresetFormEventHandler Implements IMainModel.PresetForm
    '------------------------------------------------------------
    ' Model data
    '------------------------------------------------------------

    ' Make copies of each behaviour parameter:
    Protected s_Version As String
    ''' <summary>
    ''' Being Protected, these fields can be read and changed directly by derived classes, bypassing
    ''' any event the model would otherwise raise.
    ''' </summary>
    Protected s_Status As String
    Protected s_ErrorStatus As String
    Protected s_AlertStatus As String
    ''' <summary>
    ''' The time window is held both as text here and as a Double in d_TimeWindowSetting, and
    ''' nothing in these declarations keeps the two in step.
    ''' </summary>
    Protected s_TimeWindowValue As String
    Protected s_SamplePointsValue As String
    Protected s_SampleIntervalValue As String
    Protected s_SampleFrequencyValue As String
    Protected s_DataInputSource As String
    Protected s_ExtRefStatus As String
    Protected b_AutoTrigger As Boolean
    Protected b_DiffMode As Boolean
    Protected b_ApplyFreqToPhase As Boolean
    Protected b_FreezeScale As Boolean
    Protected d_AvgFreqForPls As Double
    Protected d_FreqSetValueForPhase As Double
    Protected d_TimeWindowSetting As Double
    Protected d_FreqSlopeValue As Double
    Protected i_CurrentAverageCount As Integer
    Protected i_nbrSegments As Integer
    Protected i_PulseToUseForAvg As Integer
    Protected i_SmoothingFactor As Integer
    Protected i_TimeUnits As Integer
    Protected i_TimeWindowSetTerminator As Integer
    Protected i_TriggerHoldoffTerm As Integer
    Protected i_TimeDelayTerm As Integer
    Protected i_NumberOfPulses As Integer
    Protected s_YAxisPerDiv As String
    Protected s_XAxisPerDiv As String
    Protected s_FreqAppliedForPhase As String
    Protected s_FileNameForStorage As String
    Protected b_ApplySmoothing As Boolean
    Protected b_DisplayDet1Data As Boolean
    Protected b_DisplayDet2Data As Boolean
    Protected b_TriggerActive As Boolean
    ''' <summary>
    ''' Both workers start as Nothing. Because they are WithEvents, assigning a new BackgroundWorker
    ''' moves any Handles-bound handlers from the old instance to the new one.
    ''' </summary>
    Private WithEvents oBWSingleRun As System.ComponentModel.BackgroundWorker
    Private WithEvents oBWContRun As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' These arrays are declared without a size, so each is Nothing until assigned, and code must
    ''' check for Nothing before reading Length. X and Y arrays are separate, so nothing here forces
    ''' a pair to have equal lengths.
    ''' </summary>
    Protected d_Pwr1DataX() As Double
    Protected d_Pwr1DataY() As Double
    Protected d_Pwr2DataX() As Double
    Protected d_Pwr2DataY() As Double
    ''' <summary>
    ''' The averaged power arrays have no X arrays of their own.
    ''' </summary>
    Protected d_Pwr1AvgDataY() As Double
    Protected d_Pwr2AvgDataY() As Double
    Protected d_FT1DataX() As Double
    Protected d_FT1DataY() As Double
    Protected d_FT2DataX() As Double
    Protected d_FT2DataY() As Double
    Protected d_FT3DataX() As Double
    Protected d_FT3DataY() As Double
    Protected d_FT4DataX() As Double
    Protected d_FT4DataY() As Double
    Protected d_DiffABDataX() As Double
    Protected d_DiffABDataY() As Double
    Protected d_PT1DataX() As Double
    Protected d_PT1DataY() As Double
    Protected d_PT2DataX() As Double
    Protected d_PT2DataY() As Double
    ''' <summary>
    ''' The averaged FT and PT arrays are Y only, like the averaged power arrays.
    ''' </summary>
    Protected d_FT1DataYAvg() As Double
    Protected d_FT2DataYAvg() As Double
    Protected d_PT1DataYAvg() As Double
    Protected d_PT2DataYAvg() As Double
    ''' <summary>
    ''' Difference data gets its own X, Y and averaged-Y arrays, apart from d_DiffABDataX and
    ''' d_DiffABDataY above.
    ''' </summary>
    Protected d_FTDiffX() As Double
    Protected d_FTDiffY() As Double
    Protected d_FTDiffYAvg() As Double
    Protected d_PTDiffX() As Double
    Protected d_PTDiffY() As Double
    Protected d_PTDiffYAvg() As Double
    ''' <summary>
    ''' These axis limits default to 0.0, so until set, each minimum equals its maximum and the
    ''' range is zero.
    ''' </summary>
    Protected d_XMaxVal As Double
    Protected d_XMinVal As Double
    Protected d_YMaxVal As Double
    Protected d_YMinVal As Double
    ''' <summary>
    ''' Four cursors, each stored as a separate X and Y Double, all starting at 0.0.
    ''' </summary>
    Protected d_Cursor1X As Double
    Protected d_Cursor1Y As Double
    Protected d_Cursor2X As Double
    Protected d_Cursor2Y As Double
    Protected d_Cursor3X As Double
    Protected d_Cursor3Y As Double
    Protected d_Cursor4X As Double
    Protected d_Cursor4Y As Double
    ''' <summary>
    ''' The progress counters all start at 0, and nothing here keeps i_ProgressValue at or below
    ''' i_ProgressBarMax.
    ''' </summary>
    Protected i_ProgressBarSet As Integer
    Protected i_ProgressBarMax As Integer
    Protected i_ProgressValue As Integer
    ''' <summary>
    ''' The sub-sampling limits, the band center, minimum and maximum, and the sample rate are
    ''' independent Doubles, and nothing in these declarations checks that minimum is at or below
    ''' maximum.
    ''' </summary>
    Protected d_IFSubSamplingMaxFrequency As Double
    Protected d_IFSubSamplingMinFrequency As Double
    Protected d_NyquistBandCenter As Double
    Protected d_NyquistBandMin As Double
    Protected d_NyquistBandMax As Double
    Protected b_IFSubSamplingEnabled As Boolean
    Protected d_NyquistSampleRate As Double
    ''' <summary>
    ''' i_NyquistZone and b_NyquistZoneIsPositive are stored apart, so a zone number and its sign
    ''' flag can be set independently.
    ''' </summary>
    Protected i_NyquistZone As Integer
    Protected b_NyquistZoneIsPositive As Boolean
    Protected b_ShowCWControlPanelGUI As Boolean
    Protected b_CWAnalyzerRun As Boolean
    Protected i_CWAnalysisChannel As Integer
    Protected i_CWSmoothingFactor As Integer
    Protected d_CWMarginFactor As Double
    Protected d_CWModulationThreshold As Double
    Protected i_CursorControlSelection As Integer
    Protected i_CursorXControlValue As Integer
    Protected i_CursorYControlValue As Integer
    ''' <summary>
    ''' The ArrayList is not created here, so it is Nothing until assigned. It holds untyped Object
    ''' items, so readers must cast each element.
    ''' </summary>
    Protected o_CWList As ArrayList
    Protected b_PlotCWAnalysisData As Boolean
    ''' <summary>
    ''' CW slope and smoothed data are held as separate X and Y arrays, like the plot arrays above,
    ''' and start as Nothing.
    ''' </summary>
    Protected d_CWSlopeDataX() As Double
    Protected d_CWSlopeDataY() As Double
    Protected d_CWSmoothDataX() As Double
    Protected d_CWSmoothDataY() As Double
    Protected i_CWThresholdAnalysis As Integer
    ''' <summary>
    ''' Both flags default to False until set.
    ''' </summary>
    Protected b_Det1BWNormal As Boolean
    Protected b_Det2BWNormal As Boolean
    ''' <summary>
    ''' The valid frequency limits both start at 0.0, so until assigned, the minimum and maximum are
    ''' equal.
    ''' </summary>
    Protected d_MaxValidFrequency As Double
    Protected d_MinValidFrequency As Double
    Protected d_IOTimeout As Double
    ''' <summary>
    ''' Stored as an Integer code rather than an enum, so any Integer value can be assigned.
    ''' </summary>
    Protected i_PointLineMode As Integer

End Class
