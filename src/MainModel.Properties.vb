' Exposes the model's state to a controller through the IMainModel interface, mostly as properties
' that read or write one private field each. The instrument settings (full scale, offset, sample
' frequency, sample interval, time delay, trigger holdoff, trigger level, slope, source, sample
' points and the display enable flags) behave differently: the getter reads one field and the
' setter writes a separate field whose name ends in Set. A value written to one of these is
' therefore not returned by the getter until other code copies it across. The array properties
' hand out the stored array references themselves, so the caller and the model share the same
' arrays. UpdateState calls the channel, horizontal and trigger parameter routines in that order.
Option Explicit On

Imports System.Math
Imports System.ComponentModel

Imports Arction.LightningChartUltimate

Partial Public Class MainModel
    Implements IMainModel

#Region "Controller Interface members"

    ''' <summary>
    ''' Declared WithEvents, so any method of this class whose Handles clause names this worker is
    ''' attached when a BackgroundWorker is assigned to the field. It is detached again when the
    ''' field is replaced or set to Nothing.
    ''' </summary>
    Private WithEvents oBWContinuousLoop As BackgroundWorker
    ''' <summary>
    ''' Same WithEvents binding as the continuous-loop worker. Each of the three workers is a
    ''' separate field, so their handlers attach to whichever worker object each field currently
    ''' holds.
    ''' </summary>
    Private WithEvents oBWSegmentedRun As BackgroundWorker
    ''' <summary>
    ''' Third worker field. Assigning a new BackgroundWorker here rebinds this field's Handles
    ''' clauses to the new object and leaves the other two workers untouched.
    ''' </summary>
    Private WithEvents oBWCWRun As BackgroundWorker

#End Region

#Region "'Property Definitions"

#Region " TabPage Properties"

#Region "Continuous Tab Page Properties"

    'Implemented for code maintenance and testing.
    Public Property iPointLineMode() As Integer Implements IMainModel.iPointLineMode
        Get
            ' Returns the stored mode number unchanged. No set of valid modes is enforced, so any
            ' Integer the setter received comes back as is.
            Return i_PointLineMode
        End Get
        Set(ByVal Value As Integer)
            i_PointLineMode = Value
        End Set
    End Property

    'Implemented for code maintenance and testing.
    Public Property dMaxValidFrequency() As Double Implements IMainModel.dMaxValidFrequency
        Get
            Return d_MaxValidFrequency
        End Get
        Set(ByVal Value As Double)
            ' Stored independently of dMinValidFrequency, with no check that the maximum stays
            ' above the minimum. A caller that sets both bounds must keep their order itself.
            d_MaxValidFrequency = Value
        End Set
    End Property

    'Implemented for code maintenance and testing.
    Public Property dMinValidFrequency() As Double Implements IMainModel.dMinValidFrequency
        Get
            Return d_MinValidFrequency
        End Get
        Set(ByVal Value As Double)
            ' Accepts any Double, including negative values or NaN; nothing here compares it with
            ' d_MaxValidFrequency.
            d_MinValidFrequency = Value
        End Set
    End Property

    'Implemented for code maintenance and testing.
    Public Property bDet1BWNormal() As Boolean Implements IMainModel.bDet1BWNormal
        Get
            ' Plain flag for the first detector. Writing it triggers no other action inside this
            ' property.
            Return b_Det1BWNormal
        End Get
        Set(ByVal Value As Boolean)
            b_Det1BWNormal = Value
        End Set
    End Property

    'Implemented for code maintenance and testing.
    Public Property bDet2BWNormal() As Boolean Implements IMainModel.bDet2BWNormal
        Get
            ' Kept in a separate field from the first detector's flag, so the two detectors can be
            ' set to different states.
            Return b_Det2BWNormal
        End Get
        Set(ByVal Value As Boolean)
            b_Det2BWNormal = Value
        End Set
    End Property

#End Region

#Region "CW Trend Analysis Tab Page Properties"
    Public Property iCWThresholdAnalysis() As Integer Implements IMainModel.iCWThresholdAnalysis
        Get
            ' Integer selector stored as given; no range of allowed values is checked here.
            Return i_CWThresholdAnalysis
        End Get
        Set(ByVal Value As Integer)
            i_CWThresholdAnalysis = Value
        End Set
    End Property

    Public Property bPlotCWAnalysisData() As Boolean Implements IMainModel.bPlotCWAnalysisData
        Get
            ' Flag only; changing it does not itself redraw or clear any CW data held by the
            ' model.
            Return b_PlotCWAnalysisData
        End Get
        Set(ByVal Value As Boolean)
            b_PlotCWAnalysisData = Value
        End Set
    End Property

    Public ReadOnly Property dCWSlopeAnalysisDataX() As Double() Implements IMainModel.dCWSlopeAnalysisDataX
        Get
            ' Returns the array object held in d_CWSlopeDataX itself, not a copy. Changes made to
            ' it later inside the model are seen by the caller, and a caller that writes into it
            ' changes the model's data.
            Return d_CWSlopeDataX
        End Get
    End Property

    Public ReadOnly Property dCWSlopeAnalysisDataY() As Double() Implements IMainModel.dCWSlopeAnalysisDataY
        Get
            ' Paired by index with dCWSlopeAnalysisDataX. The getter does not check that the two
            ' arrays have the same length, so a consumer that zips them should check this itself.
            Return d_CWSlopeDataY
        End Get
    End Property

    Public ReadOnly Property dCWSmoothedAnalysisDataX() As Double() Implements IMainModel.dCWSmoothedAnalysisDataX
        Get
            ' Same shared-reference behaviour as the slope arrays: the smoothed X array is handed
            ' out without copying.
            Return d_CWSmoothDataX
        End Get
    End Property

    Public ReadOnly Property dCWSmoothedAnalysisDataY() As Double() Implements IMainModel.dCWSmoothedAnalysisDataY
        Get
            ' Y counterpart of the smoothed X array. Its length is not checked against
            ' d_CWSmoothDataX.
            Return d_CWSmoothDataY
        End Get
    End Property

    Public Property sExternalReferenceStatus() As String Implements IMainModel.sExternalReferenceStatus
        Get
            Return s_ExtRefStatus
        End Get
        Set(ByVal Value As String)
            ' Stores the status text as given. A Nothing value is stored too, so readers should
            ' allow for it.
            s_ExtRefStatus = Value
        End Set
    End Property

    Public Property CWMarginFactor() As Double Implements IMainModel.CWMarginFactor
        Get
            Return d_CWMarginFactor
        End Get
        Set(ByVal Value As Double)
            ' Any Double is accepted, including zero, negative values or NaN. No range check is
            ' applied to the margin factor here.
            d_CWMarginFactor = Value
        End Set
    End Property

    Public Property CWModulationThreshold() As Double Implements IMainModel.CWModulationThreshold
        Get
            Return d_CWModulationThreshold
        End Get
        Set(ByVal Value As Double)
            ' Threshold stored without validation. Its relation to CWMarginFactor, if any, is not
            ' enforced in this property.
            d_CWModulationThreshold = Value
        End Set
    End Property

    Public Property CWSmoothingFactor() As Integer Implements IMainModel.CWSmoothingFactor
        Get
            Return i_CWSmoothingFactor
        End Get
        Set(ByVal Value As Integer)
            ' Zero or negative smoothing factors are not rejected here; any Integer written is
            ' returned unchanged by the getter.
            i_CWSmoothingFactor = Value
        End Set
    End Property

    Public Property CWAnalysisChannel() As Integer Implements IMainModel.CWAnalysisChannel
        Get
            Return i_CWAnalysisChannel
        End Get
        Set(ByVal Value As Integer)
            ' Channel number stored as given. It is not checked against the four channels exposed
            ' elsewhere in this class.
            i_CWAnalysisChannel = Value
        End Set
    End Property

    'This is used to pass string array from CW Trend Analysis module to CW Trend  plot
    Public Property oCWList() As ArrayList Implements IMainModel.oCWList
        Get
            ' Returns the same ArrayList object that was last assigned, so items added by one side
            ' are visible to the other without reassigning the property. ArrayList holds untyped
            ' Object entries, so readers must cast each item.
            Return o_CWList
        End Get
        Set(ByVal Value As ArrayList)
            o_CWList = Value
        End Set
    End Property

    Public Property bCWAnalyzerRun() As Boolean Implements IMainModel.bCWAnalyzerRun
        Get
            Return b_CWAnalyzerRun
        End Get
        Set(ByVal Value As Boolean)
            ' Run flag stored as given. Setting it does not start or stop any of the
            ' BackgroundWorker fields declared above.
            b_CWAnalyzerRun = Value
        End Set
    End Property

    Public Property iCursorControlSelection() As Integer Implements IMainModel.iCursorControlSelection
        Get
            ' Integer selector for cursor control. It is held apart from the Double cursor
            ' coordinates further down and is not linked to them here.
            Return i_CursorControlSelection
        End Get
        Set(ByVal Value As Integer)
            i_CursorControlSelection = Value
        End Set
    End Property

    Public Property iCursorXControlValue() As Integer Implements IMainModel.iCursorXControlValue
        Get
            ' Integer control value, stored separately from the Double dCursorNXValue properties.
            ' Writing it does not move any cursor coordinate in this class.
            Return i_CursorXControlValue
        End Get
        Set(ByVal Value As Integer)
            i_CursorXControlValue = Value
        End Set
    End Property

    Public Property iCursorYControlValue() As Integer Implements IMainModel.iCursorYControlValue
        Get
            ' Y counterpart of iCursorXControlValue, with the same independent, unvalidated
            ' storage.
            Return i_CursorYControlValue
        End Get
        Set(ByVal Value As Integer)
            i_CursorYControlValue = Value
        End Set
    End Property

    Public Property bShowCWControlPanelGUI() As Boolean Implements IMainModel.bShowCWControlPanelGUI
        Get
            ' GUI visibility flag only; the model does nothing else when it changes.
            Return b_ShowCWControlPanelGUI
        End Get
        Set(ByVal Value As Boolean)
            b_ShowCWControlPanelGUI = Value
        End Set
    End Property

#End Region

#End Region

#Region " IF SubSampling and Nyquist Zone Analysis Properties"

    Public ReadOnly Property bNyquistZoneIsUpper() As Boolean Implements IMainModel.bNyquistZoneIsUpper
        Get
            ' Reads the field b_NyquistZoneIsPositive under the name bNyquistZoneIsUpper. Being
            ' read-only, this value can change only through code inside the class.
            Return b_NyquistZoneIsPositive
        End Get
    End Property

    Public ReadOnly Property dNyquistSampleRate() As Double Implements IMainModel.dNyquistSampleRate
        Get
            ' Read-only. The controller cannot set the Nyquist sample rate through the interface;
            ' only class code assigns d_NyquistSampleRate.
            Return d_NyquistSampleRate
        End Get
    End Property

    Public ReadOnly Property iNyquistZone() As Integer Implements IMainModel.iNyquistZone
        Get
            ' Read-only zone number, assigned only by code inside the class.
            Return i_NyquistZone
        End Get
    End Property

    Public Property bIFSubSamplingEnabled() As Boolean Implements IMainModel.bIFSubSamplingEnabled
        Get
            ' Plain enable flag. Enabling it does not by itself recompute the Nyquist zone or band
            ' values exposed by the read-only properties nearby.
            Return b_IFSubSamplingEnabled
        End Get
        Set(ByVal Value As Boolean)
            b_IFSubSamplingEnabled = Value
        End Set
    End Property

    Public ReadOnly Property dNyquistBandCenterFrequency() As Double Implements IMainModel.dNyquistBandCenterFrequency
        Get
            ' Read-only band centre, assigned only by class code. It is independent of the two
            ' writable IF sub-sampling limits below.
            Return d_NyquistBandCenter
        End Get
    End Property

    Public ReadOnly Property dNyquistBandMaximumFrequency() As Double Implements IMainModel.dNyquistBandMaximumFrequency
        Get
            ' Read-only upper band edge, exposed without any check against d_NyquistBandMin.
            Return d_NyquistBandMax
        End Get
    End Property

    Public ReadOnly Property dNyquistBandMinimumFrequency() As Double Implements IMainModel.dNyquistBandMinimumFrequency
        Get
            ' Read-only lower band edge; see the note on the maximum.
            Return d_NyquistBandMin
        End Get
    End Property

    Public Property dIFSubSamplingMaxFrequency() As Double Implements IMainModel.dIFSubSamplingMaxFrequency
        Get
            Return d_IFSubSamplingMaxFrequency
        End Get
        Set(ByVal Value As Double)
            ' Stored without comparison to dIFSubSamplingMinFrequency, so the two limits can be
            ' written in either order and can even cross.
            d_IFSubSamplingMaxFrequency = Value
        End Set
    End Property
    Public Property dIFSubSamplingMinFrequency() As Double Implements IMainModel.dIFSubSamplingMinFrequency
        Get
            Return d_IFSubSamplingMinFrequency
        End Get
        Set(ByVal Value As Double)
            ' Minimum counterpart of the IF sub-sampling limit. It is stored as given, just like
            ' the maximum.
            d_IFSubSamplingMinFrequency = Value
        End Set
    End Property

#End Region

#Region "ProgessBar and LightningChart dependent properties"

    Public ReadOnly Property iProgressBarValue() As Integer Implements IMainModel.iProgressBarValue
        Get
            ' Read-only, so the progress value moves only when code inside the class assigns
            ' i_ProgressValue.
            Return i_ProgressValue
        End Get
    End Property

    'All plot data defined in LightningChart plot space coordinates
    Public Property dCursor1XValue() As Double Implements IMainModel.dCursor1XValue
        Get
            ' Each cursor keeps X and Y in separate Double fields, so moving a cursor takes two
            ' writes. A reader that runs between those two writes sees the new X paired with the
            ' old Y.
            Return d_Cursor1X
        End Get
        Set(ByVal Value As Double)
            d_Cursor1X = Value
        End Set
    End Property

    Public Property dCursor1YValue() As Double Implements IMainModel.dCursor1YValue
        Get
            ' Y coordinate of cursor 1, stored independently of its X.
            Return d_Cursor1Y
        End Get
        Set(ByVal Value As Double)
            d_Cursor1Y = Value
        End Set
    End Property

    Public Property dCursor2XValue() As Double Implements IMainModel.dCursor2XValue
        Get
            ' Cursor 2 follows the same two-field pattern as cursor 1, with no coupling between
            ' the cursors.
            Return d_Cursor2X
        End Get
        Set(ByVal Value As Double)
            d_Cursor2X = Value
        End Set
    End Property

    Public Property dCursor2YValue() As Double Implements IMainModel.dCursor2YValue
        Get
            Return d_Cursor2Y
        End Get
        Set(ByVal Value As Double)
            d_Cursor2Y = Value
        End Set
    End Property

    Public Property dCursor3XValue() As Double Implements IMainModel.dCursor3XValue
        Get
            ' Cursor 3 X coordinate; any Double is accepted, including values outside the current
            ' plot scale.
            Return d_Cursor3X
        End Get
        Set(ByVal Value As Double)
            d_Cursor3X = Value
        End Set
    End Property

    Public Property dCursor3YValue() As Double Implements IMainModel.dCursor3YValue
        Get
            Return d_Cursor3Y
        End Get
        Set(ByVal Value As Double)
            d_Cursor3Y = Value
        End Set
    End Property

    Public Property dCursor4XValue() As Double Implements IMainModel.dCursor4XValue
        Get
            ' Cursor 4 X coordinate. Nothing here clamps it to dXMinScaleValue and
            ' dXMaxScaleValue.
            Return d_Cursor4X
        End Get
        Set(ByVal Value As Double)
            d_Cursor4X = Value
        End Set
    End Property
    Public Property dCursor4YValue() As Double Implements IMainModel.dCursor4YValue
        Get
            Return d_Cursor4Y
        End Get
        Set(ByVal Value As Double)
            d_Cursor4Y = Value
        End Set
    End Property

    Public Property dXMaxScaleValue() As Double Implements IMainModel.dXMaxScaleValue
        Get
            ' X scale upper bound. Nothing keeps it above dXMinScaleValue, since each bound is
            ' written on its own.
            Return d_XMaxVal
        End Get
        Set(ByVal Value As Double)
            d_XMaxVal = Value
        End Set
    End Property

    Public Property dXMinScaleValue() As Double Implements IMainModel.dXMinScaleValue
        Get
            Return d_XMinVal
        End Get
        Set(ByVal Value As Double)
            ' X scale lower bound, stored without comparison to the upper bound.
            d_XMinVal = Value
        End Set
    End Property

    Public Property dYMaxScaleValue() As Double Implements IMainModel.dYMaxScaleValue
        Get
            ' Y scale upper bound; as with X, no ordering against dYMinScaleValue is enforced.
            Return d_YMaxVal
        End Get
        Set(ByVal Value As Double)
            d_YMaxVal = Value
        End Set
    End Property

    Public Property dYMinScaleValue() As Double Implements IMainModel.dYMinScaleValue
        Get
            ' Y scale lower bound, stored as given.
            Return d_YMinVal
        End Get
        Set(ByVal Value As Double)
            d_YMinVal = Value
        End Set
    End Property

    Public Property sFileNameForStorage() As String Implements IMainModel.sFileNameForStorage
        Get
            ' Returns the stored name unchanged; no path or extension checks are made on set or
            ' get.
            Return s_FileNameForStorage
        End Get
        Set(ByVal Value As String)
            s_FileNameForStorage = Value
        End Set
    End Property

#End Region

#Region "Analysis and Data Plotting Properties"
    Public Property bDifferentialMode() As Boolean Implements IMainModel.bDifferentialMode
        Get
            ' Mode flag only. Switching it does not clear or rebuild the differential arrays
            ' exposed below.
            Return b_DiffMode
        End Get
        Set(ByVal Value As Boolean)
            b_DiffMode = Value
        End Set
    End Property


    Public ReadOnly Property dFrequencyVsTimeDataDifferentialYAvg() As Double() Implements IMainModel.dFrequencyVsTimeDataDifferentialYAvg
        Get
            ' Returns the differential frequency averaged Y array by reference, so the caller sees
            ' later in-place updates to it.
            Return d_FTDiffYAvg
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeDifferentialX() As Double() Implements IMainModel.dFrequencyVsTimeDifferentialX
        Get
            ' X array for differential frequency data. Its length is not checked against d_FTDiffY
            ' or d_FTDiffYAvg.
            Return d_FTDiffX
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeDifferentialY() As Double() Implements IMainModel.dFrequencyVsTimeDifferentialY
        Get
            ' Y array paired by index with dFrequencyVsTimeDifferentialX.
            Return d_FTDiffY
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeDataDifferentialX() As Double() Implements IMainModel.dPhaseVsTimeDataDifferentialX
        Get
            ' Differential phase X array, handed out without copying.
            Return d_PTDiffX
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeDataDifferentialY() As Double() Implements IMainModel.dPhaseVsTimeDataDifferentialY
        Get
            ' Differential phase Y values, paired by index with d_PTDiffX.
            Return d_PTDiffY
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeDataDifferentialYAvg() As Double() Implements IMainModel.dPhaseVsTimeDataDifferentialYAvg
        Get
            ' Averaged differential phase Y array, returned by reference like the others.
            Return d_PTDiffYAvg
        End Get
    End Property

    Public ReadOnly Property iNumberOfPulsesAcquired() As Integer Implements IMainModel.iNumberOfPulsesAcquired
        Get
            ' Read-only count, assigned only inside the class. It is not tied to the lengths of
            ' the arrays below by this getter.
            Return i_NumberOfPulses
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData1X() As Double() Implements IMainModel.dFrequencyVsTimeData1X
        Get
            ' Channel 1 frequency X array. Averaged Y arrays are exposed only for channels 1 and 2
            ' and the differential set; channels 3 and 4 have only X and Y.
            Return d_FT1DataX
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData1Y() As Double() Implements IMainModel.dFrequencyVsTimeData1Y
        Get
            ' Y values for channel 1, paired by index with d_FT1DataX.
            Return d_FT1DataY
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData3X() As Double() Implements IMainModel.dFrequencyVsTimeData3X
        Get
            ' Channel 3 frequency X array, returned by reference.
            Return d_FT3DataX
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData3Y() As Double() Implements IMainModel.dFrequencyVsTimeData3Y
        Get
            ' Channel 3 Y values; there is no averaged counterpart for this channel.
            Return d_FT3DataY
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData4X() As Double() Implements IMainModel.dFrequencyVsTimeData4X
        Get
            ' Channel 4 frequency X array, returned by reference.
            Return d_FT4DataX
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData4Y() As Double() Implements IMainModel.dFrequencyVsTimeData4Y
        Get
            ' Channel 4 Y values, paired with d_FT4DataX.
            Return d_FT4DataY
        End Get
    End Property

    Public ReadOnly Property dDiffABDataX() As Double() Implements IMainModel.dDiffABDataX
        Get
            ' X array of the A–B difference data, handed out without copying.
            Return d_DiffABDataX
        End Get
    End Property

    Public ReadOnly Property dDiffABDataY() As Double() Implements IMainModel.dDiffABDataY
        Get
            ' Y array of the A–B difference, paired by index with d_DiffABDataX.
            Return d_DiffABDataY
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData1YAvg() As Double() Implements IMainModel.dFrequencyVsTimeData1YAvg
        Get
            ' Averaged channel 1 frequency Y; it uses the same X array as dFrequencyVsTimeData1Y.
            Return d_FT1DataYAvg
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData2X() As Double() Implements IMainModel.dFrequencyVsTimeData2X
        Get
            ' Channel 2 frequency X array.
            Return d_FT2DataX
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData2Y() As Double() Implements IMainModel.dFrequencyVsTimeData2Y
        Get
            ' Channel 2 frequency Y values.
            Return d_FT2DataY
        End Get
    End Property

    Public ReadOnly Property dFrequencyVsTimeData2YAvg() As Double() Implements IMainModel.dFrequencyVsTimeData2YAvg
        Get
            ' Averaged channel 2 frequency Y array.
            Return d_FT2DataYAvg
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeData1X() As Double() Implements IMainModel.dPhaseVsTimeData1X
        Get
            ' Channel 1 phase X array, returned by reference.
            Return d_PT1DataX
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeData1Y() As Double() Implements IMainModel.dPhaseVsTimeData1Y
        Get
            ' Channel 1 phase Y values.
            Return d_PT1DataY
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeData1YAvg() As Double() Implements IMainModel.dPhaseVsTimeData1YAvg
        Get
            ' Averaged channel 1 phase Y values.
            Return d_PT1DataYAvg
        End Get
    End Property

    Public ReadOnly Property dPhaseVsTimeData2X() As Double() Implements IMainModel.dPhaseVsTimeData2X
        Get
            ' Channel 2 phase X array.
            Return d_PT2DataX
        End Get
    End Property

    Public ReadOnly Property dPhaveVsTimeData2Y() As Double() Implements IMainModel.dPhaveVsTimeData2Y
        Get
            ' The property name is spelled as declared in IMainModel; it returns d_PT2DataY, the
            ' channel 2 phase Y values.
            Return d_PT2DataY
        End Get
    End Property

    Public ReadOnly Property dPhaveVsTimeData2YAvg() As Double() Implements IMainModel.dPhaveVsTimeData2YAvg
        Get
            ' Averaged channel 2 phase Y array, under the same interface spelling.
            Return d_PT2DataYAvg
        End Get
    End Property

    Public ReadOnly Property dChannel1DetectedAveragedPowerDataY() As Double() Implements IMainModel.dChannel1DetectedAveragedPowerDataY
        Get
            ' Averaged detected power for channel 1, returned by reference.
            Return d_Pwr1AvgDataY
        End Get
    End Property

    Public ReadOnly Property dChannel2DetectedAveragedPowerDataY() As Double() Implements IMainModel.dChannel2DetectedAveragedPowerDataY
        Get
            ' Averaged detected power for channel 2.
            Return d_Pwr2AvgDataY
        End Get
    End Property

    Public ReadOnly Property dChannel1DetectedPowerDataX() As Double() Implements IMainModel.dChannel1DetectedPowerDataX
        Get
            ' Channel 1 detected power X array.
            Return d_Pwr1DataX
        End Get
    End Property

    Public ReadOnly Property dChannel1DetectedPowerDataY() As Double() Implements IMainModel.dChannel1DetectedPowerDataY
        Get
            ' Channel 1 detected power Y values, paired by index with d_Pwr1DataX.
            Return d_Pwr1DataY
        End Get
    End Property

    Public ReadOnly Property dChannel2DetectedPowerDataX() As Double() Implements IMainModel.dChannel2DetectedPowerDataX
        Get
            ' Channel 2 detected power X array.
            Return d_Pwr2DataX
        End Get
    End Property

    Public ReadOnly Property dChannel2DetectedPowerDataY() As Double() Implements IMainModel.dChannel2DetectedPowerDataY
        Get
            ' Channel 2 detected power Y values.
            Return d_Pwr2DataY
        End Get
    End Property

    Public Property sFrequencyAppliedForPhase() As String Implements IMainModel.sFrequencyAppliedForPhase
        Get
            Return s_FreqAppliedForPhase
        End Get
        Set(ByVal Value As String)
            ' Stored as text; it is not parsed into dFrequencySetValueForPhase or any other
            ' numeric field here.
            s_FreqAppliedForPhase = Value
        End Set
    End Property

    Public Property dPulseFrequencyArray() As Double() Implements IMainModel.dPulseFrequencyArray
        Get
            ' Read-write array. Both the getter and the setter pass the array reference, so after
            ' a set the caller and the model share one array, and the caller's later element
            ' changes show up in the model.
            Return PulseFreqArray
        End Get
        Set(ByVal Value As Double())
            PulseFreqArray = Value
        End Set
    End Property

    Public Property dFrequencySlopeValueForPhase() As Double Implements IMainModel.dFrequencySlopeValueForPhase
        Get
            Return d_FreqSlopeValue
        End Get
        Set(ByVal Value As Double)
            ' Slope value stored without validation.
            d_FreqSlopeValue = Value
        End Set
    End Property

    Public Property bSmoothingEnable() As Boolean Implements IMainModel.bSmoothingEnable
        Get
            Return b_ApplySmoothing
        End Get
        Set(ByVal Value As Boolean)
            ' Flag backed by b_ApplySmoothing. It is independent of iSmoothingFactor, so enabling
            ' smoothing does not check that a usable factor has been set.
            b_ApplySmoothing = Value
        End Set
    End Property

    Public Property bAveragingEnable() As Boolean Implements IMainModel.bAveragingEnable
        Get
            Return bAverageOn
        End Get
        Set(ByVal Value As Boolean)
            ' Backed by the field bAverageOn. It is independent of iNumberOfSelectedAverages and
            ' iCurrentAverageCount.
            bAverageOn = Value
        End Set
    End Property

    Public Property dTimeOut() As Double Implements IMainModel.dTimeOut
        Get
            Return d_IOTimeout
        End Get
        Set(ByVal Value As Double)
            ' Stored as a Double with no unit conversion or range check in this property.
            d_IOTimeout = Value
        End Set
    End Property

#End Region

#Region " *** Channel Parmeters ***"

    'Property used to program instrument and thus defined in Oscope units
    Public Property dFullScaleVolts1() As Double Implements IMainModel.dFullScaleVolts1
        Get
            ' Reads fullScale1, while the setter writes fullScale1Set. For example, setting 0.5
            ' and reading straight back returns whatever fullScale1 held before, not 0.5, unless
            ' other code has copied fullScale1Set across in between.
            Return fullScale1
        End Get
        Set(ByVal Value As Double)
            fullScale1Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dFullScaleVolts2() As Double Implements IMainModel.dFullScaleVolts2
        Get
            ' Same split as channel 1: the getter reads fullScale2 and the setter writes
            ' fullScale2Set.
            Return fullScale2
        End Get
        Set(ByVal Value As Double)
            fullScale2Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dFullScaleVolts3() As Double Implements IMainModel.dFullScaleVolts3
        Get
            ' The getter reads fullScale3; the setter writes fullScale3Set.
            Return fullScale3
        End Get
        Set(ByVal Value As Double)
            fullScale3Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dFullScaleVolts4() As Double Implements IMainModel.dFullScaleVolts4
        Get
            ' The getter reads fullScale4; the setter writes fullScale4Set.
            Return fullScale4
        End Get
        Set(ByVal Value As Double)
            fullScale4Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dOffsetVolts1() As Double Implements IMainModel.dOffsetVolts1
        Get
            ' Offsets follow the full-scale pattern: the getter reads offset1, but the setter
            ' writes offset1Set.
            Return offset1
        End Get
        Set(ByVal Value As Double)
            offset1Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dOffsetVolts2() As Double Implements IMainModel.dOffsetVolts2
        Get
            ' The getter reads offset2; the setter writes offset2Set.
            Return offset2
        End Get
        Set(ByVal Value As Double)
            offset2Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dOffsetVolts3() As Double Implements IMainModel.dOffsetVolts3
        Get
            ' The getter reads offset3; the setter writes offset3Set.
            Return offset3
        End Get
        Set(ByVal Value As Double)
            offset3Set = Value
        End Set
    End Property

    'Property used to program instrument and thus defined in Oscope units
    Public Property dOffsetVolts4() As Double Implements IMainModel.dOffsetVolts4
        Get
            ' The getter reads offset4; the setter writes offset4Set.
            Return offset4
        End Get
        Set(ByVal Value As Double)
            offset4Set = Value
        End Set
    End Property

    Public ReadOnly Property dChannel1DetectedDataX() As Double() Implements IMainModel.dChannel1DetectedDataX
        Get
            ' Returns NewDTDataX, the same array object that dChannel2DetectedDataX returns, so
            ' both detected channels share one time axis. A change to it affects both.
            Return NewDTDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel1DetectedDataY() As Double() Implements IMainModel.dChannel1DetectedDataY
        Get
            Return DT1Data
        End Get
    End Property

    Public ReadOnly Property dChannel1RFDataX() As Double() Implements IMainModel.dChannel1RFDataX
        Get
            ' NewDataX is the array object returned by all four RF X properties, so the four RF
            ' channels are plotted against one shared time axis.
            Return NewDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel1RFDataY() As Double() Implements IMainModel.dChannel1RFDataY
        Get
            Return CH1Data
        End Get
    End Property

    Public ReadOnly Property dChannel2DetectedDataX() As Double() Implements IMainModel.dChannel2DetectedDataX
        Get
            ' Same object as dChannel1DetectedDataX, not a separate channel 2 axis.
            Return NewDTDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel2DetectedDataY() As Double() Implements IMainModel.dChannel2DetectedDataY
        Get
            Return DT2Data
        End Get
    End Property

    Public ReadOnly Property dChannel2RFDataX() As Double() Implements IMainModel.dChannel2RFDataX
        Get
            ' Same NewDataX array as channel 1 RF.
            Return NewDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel2RFDataY() As Double() Implements IMainModel.dChannel2RFDataY
        Get
            Return CH2Data
        End Get
    End Property

    Public ReadOnly Property dChannel3RFDataX() As Double() Implements IMainModel.dChannel3RFDataX
        Get
            ' Same NewDataX array as channels 1 and 2 RF.
            Return NewDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel3RFDataY() As Double() Implements IMainModel.dChannel3RFDataY
        Get
            Return CH3Data
        End Get
    End Property

    Public ReadOnly Property dChannel4RFDataX() As Double() Implements IMainModel.dChannel4RFDataX
        Get
            ' Same NewDataX array as the other RF channels.
            Return NewDataX
        End Get
    End Property

    ' This property returns the values in Volts
    Public ReadOnly Property dChannel4RFDataY() As Double() Implements IMainModel.dChannel4RFDataY
        Get
            Return CH4Data
        End Get
    End Property

#End Region


#Region "Trigger Parameters"

    Public Property bTriggerActive() As Boolean Implements IMainModel.bTriggerActive
        Get
            ' Flag stored as given; writing it does not itself arm or disarm any acquisition in
            ' this property.
            Return b_TriggerActive
        End Get
        Set(ByVal Value As Boolean)
            b_TriggerActive = Value
        End Set
    End Property

    'Read-Only property to get AlertMessage
    Public ReadOnly Property AlertMessage() As String Implements IMainModel.AlertMessage
        Get
            ' Read-only, assigned only by class code; it is held separately from
            ' ErrorStatusMessage and StatusMessage.
            Return s_AlertStatus
        End Get
    End Property

#End Region

#Region "Main Controller Interface Properties"

    'This property identifies whether or not to modify displayed phase value by applying computed frequency value.
    'This value is set by the operator in the GUI via a checkbox and a comboxbox
    'For the checked box, if true, apply measured frequency value to corresponding phase value.
    Public Property bApplyFrequencyToPhase() As Boolean Implements IMainModel.bApplyFrequencyToPhase
        Get
            ' Only the flag is stored here; the frequency values used with it live in separate
            ' properties and are not checked when the flag is set.
            Return b_ApplyFreqToPhase
        End Get
        Set(ByVal Value As Boolean)
            b_ApplyFreqToPhase = Value
        End Set
    End Property

    'This property identifies playing selected detector data in Detector Radio Button
    'Detector 1
    Public Property bDisplayDetector1ProcessedResults() As Boolean Implements IMainModel.bDisplayDetector1ProcessedResults
        Get
            ' Detector 1 display flag, independent of the detector 2 flag, so both, one or neither
            ' can be set.
            Return b_DisplayDet1Data
        End Get
        Set(ByVal Value As Boolean)
            b_DisplayDet1Data = Value
        End Set
    End Property

    'This property identifies playing selected detector data in Detector Radio Button
    'Detector 2
    Public Property bDisplayDetector2ProcessedResults() As Boolean Implements IMainModel.bDisplayDetector2ProcessedResults
        Get
            ' Detector 2 display flag, stored as given.
            Return b_DisplayDet2Data
        End Get
        Set(ByVal Value As Boolean)
            b_DisplayDet2Data = Value
        End Set
    End Property

    'This property freezes auto-scaling of data plot pane. This feature is added to 
    'allow user to view "home" plot in multi-pane window and when enabled disables
    'rescaling by Arction chart if it detects a change in the minimum or maximum
    'range of the data being plotted.
    Public Property bFreezeAutoscaling() As Boolean Implements IMainModel.bFreezeAutoscaling
        Get
            ' Plain flag; the model does no scaling itself in this property, it only holds the
            ' value for the chart side to read.
            Return b_FreezeScale
        End Get
        Set(ByVal Value As Boolean)
            b_FreezeScale = Value
        End Set
    End Property

    'This property accesses the average frequency value that is obtained by applying
    'an algorithm that removes outliers. These outliers occur when the instrument 
    'returns a frequency value that is not physically realizable because the number of
    'cycles used to determiner the frequudn is wrong or due to a spurious measured error.
    Public ReadOnly Property dAverageFrequencyOfPulse() As Double Implements IMainModel.dAverageFrequencyOfPulse
        Get
            ' Read-only, so the outlier-filtered average can change only through code inside the
            ' class.
            Return d_AvgFreqForPls
        End Get
    End Property


    'Property to get and set FreqForPhase calculated in the program
    Public Property dFrequencySetValueForPhase() As Double Implements IMainModel.dFrequencySetValueForPhase
        Get
            Return d_FreqSetValueForPhase
        End Get
        Set(ByVal Value As Double)
            ' Stored as given, separate from the string sFrequencyAppliedForPhase and from the
            ' slope value.
            d_FreqSetValueForPhase = Value
        End Set
    End Property

    'Property to get and set TimeWindowsetting in Oscope user units
    Public Property dTimeWindowSetting() As Double Implements IMainModel.dTimeWindowSetting
        Get
            Return d_TimeWindowSetting
        End Get
        Set(ByVal Value As Double)
            ' Double time window in scope units, stored without conversion; the point-count form
            ' is kept separately in iTimeWindowSettingTerminator.
            d_TimeWindowSetting = Value
        End Set
    End Property

    'This property provides access to the status of the instrument
    Public ReadOnly Property eAcquisitionStatus() As StatusValues Implements IMainModel.eAcquisitionStatus
        Get
            ' Read-only StatusValues enum, so the controller can observe acquisition state but not
            ' change it through this interface.
            Return Status
        End Get
    End Property

    Public Property iCurrentAverageCount() As Integer Implements IMainModel.iCurrentAverageCount
        Get
            ' Writable, so the controller can reset the running count. Nothing stops it from
            ' exceeding iNumberOfSelectedAverages.
            Return i_CurrentAverageCount
        End Get
        Set(ByVal Value As Integer)
            i_CurrentAverageCount = Value
        End Set
    End Property

    Public Property iNumberOfSelectedAverages() As Integer Implements IMainModel.iNumberOfSelectedAverages
        Get
            ' Backed by FTAverages. Zero or negative counts are not rejected here.
            Return FTAverages
        End Get
        Set(ByVal Value As Integer)
            FTAverages = Value
        End Set
    End Property

    Public Property iPulseToUseForAverage() As Integer Implements IMainModel.iPulseToUseForAverage
        Get
            ' Index stored without a bounds check against iNumberOfPulsesAcquired.
            Return i_PulseToUseForAvg
        End Get
        Set(ByVal Value As Integer)
            i_PulseToUseForAvg = Value
        End Set
    End Property

    Public Property iSmoothingFactor() As Integer Implements IMainModel.iSmoothingFactor
        Get
            ' Separate from CWSmoothingFactor, which holds the CW trend smoothing, so the two
            ' factors can differ.
            Return i_SmoothingFactor
        End Get
        Set(ByVal Value As Integer)
            i_SmoothingFactor = Value
        End Set
    End Property

    Public Property iTimeUnits() As Integer Implements IMainModel.iTimeUnits
        Get
            ' Integer unit code stored as given; no allowed set is checked.
            Return i_TimeUnits
        End Get
        Set(ByVal Value As Integer)
            i_TimeUnits = Value
        End Set
    End Property

    'Property to get and set TimeWindowsetting in number of points
    Public Property iTimeWindowSettingTerminator() As Integer Implements IMainModel.iTimeWindowSettingTerminator
        Get
            ' Point-count form of the time window, not derived from dTimeWindowSetting here, so
            ' the two can disagree.
            Return i_TimeWindowSetTerminator
        End Get
        Set(ByVal Value As Integer)
            i_TimeWindowSetTerminator = Value
        End Set
    End Property

    'Property for X Axis value/per division on the graph in oscope user units
    Public Property sXAxisPerDivision() As String Implements IMainModel.sXAxisPerDivision
        Get
            ' Stored as text; it is not parsed into dXMinScaleValue or dXMaxScaleValue.
            Return s_XAxisPerDiv
        End Get
        Set(ByVal Value As String)
            s_XAxisPerDiv = Value
        End Set
    End Property

    'Property for Y Axis value/per division on the graph in oscope user units
    Public Property sYAxisPerDivision() As String Implements IMainModel.sYAxisPerDivision
        Get
            ' Y per-division text, likewise not linked to the Y scale bounds.
            Return s_YAxisPerDiv
        End Get
        Set(ByVal Value As String)
            s_YAxisPerDiv = Value
        End Set
    End Property

#End Region

#Region "GUI Properties for Autotrigger, Scale Calculator and Reposition Pane"

    Public Property bAutoTrigger() As Boolean Implements IMainModel.bAutoTrigger
        Get
            ' Plain flag; setting it does not change bTriggerActive.
            Return b_AutoTrigger
        End Get

        Set(ByVal Value As Boolean)
            b_AutoTrigger = Value
        End Set

    End Property

#End Region '*** GUI Properties for Autotrigger, Scale Calculator and Reposition Pane ***


#Region  "*** Channel Parmeters ***"

#Region "Detected Data Display Enable Buttons"

    Public Property bEnableDT1() As Boolean Implements IMainModel.bEnableDT1
        Get
            ' Display enable flags follow the split pattern: the getter reads ShowDT1, but the
            ' setter writes ShowDT1Set.
            Return ShowDT1
        End Get
        Set(ByVal Value As Boolean)
            ShowDT1Set = Value
        End Set
    End Property

    Public Property bEnableDT2() As Boolean Implements IMainModel.bEnableDT2
        Get
            ' The getter reads ShowDT2; the setter writes ShowDT2Set.
            Return ShowDT2
        End Get
        Set(ByVal Value As Boolean)
            ShowDT2Set = Value
        End Set
    End Property

    Public Property bEnableRF1() As Boolean Implements IMainModel.bEnableRF1
        Get
            ' The getter reads ShowRF1; the setter writes ShowRF1Set.
            Return ShowRF1
        End Get
        Set(ByVal Value As Boolean)
            ShowRF1Set = Value
        End Set
    End Property

    Public Property bEnableRF2() As Boolean Implements IMainModel.bEnableRF2
        Get
            ' The getter reads ShowRF2; the setter writes ShowRF2Set.
            Return ShowRF2
        End Get
        Set(ByVal Value As Boolean)
            ShowRF2Set = Value
        End Set
    End Property

    Public Property bEnableRF3() As Boolean Implements IMainModel.bEnableRF3
        Get
            ' The getter reads ShowRF3; the setter writes ShowRF3Set.
            Return ShowRF3
        End Get
        Set(ByVal Value As Boolean)
            ShowRF3Set = Value
        End Set
    End Property

    Public Property bEnableRF4() As Boolean Implements IMainModel.bEnableRF4
        Get
            ' The getter reads ShowRF4; the setter writes ShowRF4Set.
            Return ShowRF4
        End Get
        Set(ByVal Value As Boolean)
            ShowRF4Set = Value
        End Set
    End Property

#End Region '*** Detected Data Display Enable Buttons ***

#Region "Read Only Property Definitions"
    Public ReadOnly Property bOVStatus() As Boolean Implements IMainModel.bOVStatus
        Get
            ' Read-only, so OVStatus is assigned only by class code.
            Return OVStatus
        End Get

    End Property

#End Region  '*** Read Only Property Definitions ***

#End Region  '*** Channel Parmeters ***

#Region  "*** Horizontal Parameters ***"

    'These properties were used to program instrument and thus defined in oscope units
    Public Property dSampleFrequency() As Double Implements IMainModel.dSampleFrequency
        Get
            ' The getter reads sampleFrequency; the setter writes sampleFrequencySet. Setting the
            ' frequency does not update dSampleInterval here, so the two are kept consistent only
            ' if other code does so.
            Return sampleFrequency
        End Get
        Set(ByVal Value As Double)
            sampleFrequencySet = Value
        End Set
    End Property

    Public Property dSampleInterval() As Double Implements IMainModel.dSampleInterval
        Get
            ' The getter reads sampleInterval; the setter writes sampleIntervalSet.
            Return sampleInterval
        End Get
        Set(ByVal Value As Double)
            sampleIntervalSet = Value
        End Set
    End Property

    Public Property dTimeDelay() As Double Implements IMainModel.dTimeDelay
        Get
            ' The getter reads TimeDelay; the setter writes TimeDelaySet.
            Return TimeDelay
        End Get
        Set(ByVal Value As Double)
            TimeDelaySet = Value
        End Set
    End Property

    Public Property dTriggerHoldoff() As Double Implements IMainModel.dTriggerHoldoff
        Get
            ' The getter reads TriggerHoldoff; the setter writes TriggerHoldoffSet.
            Return TriggerHoldoff
        End Get
        Set(ByVal Value As Double)
            TriggerHoldoffSet = Value
        End Set
    End Property

    Public Property iTriggerHoldoffTerm() As Integer Implements IMainModel.iTriggerHoldoffTerm
        Get
            ' Unlike dTriggerHoldoff, this reads and writes the same field, so a write is visible
            ' immediately.
            Return i_TriggerHoldoffTerm
        End Get
        Set(ByVal Value As Integer)
            i_TriggerHoldoffTerm = Value
        End Set
    End Property

#End Region  '*** Horizontal Parameters ***


#Region  "*** Additional Boolean Properties**"

    Public Property dTriggerLevel() As Double Implements IMainModel.dTriggerLevel
        Get
            ' The getter reads TriggerLevel; the setter writes TriggerLevelSet.
            Return TriggerLevel
        End Get
        Set(ByVal Value As Double)
            TriggerLevelSet = Value
        End Set
    End Property


#End Region

#Region "Property Definitions of ENUMS"

    Public Property eDataInputSource() As DataInputSource Implements IMainModel.eDataInputSource
        Get
            Return DataInput
        End Get
        Set(ByVal Value As DataInputSource)
            ' The CType converts to the type the parameter already has, so the value passes
            ' through unchanged. Enum variables accept undefined underlying values, and nothing
            ' here rejects them.
            DataInput = CType(Value, DataInputSource)
        End Set
    End Property

    Public Property eMeasurementType() As Measurements Implements IMainModel.eMeasurementType
        Get
            Return Measurement
        End Get
        Set(ByVal Value As Measurements)
            ' Same pass-through conversion; an undefined Measurements value is stored as is.
            Measurement = CType(Value, Measurements)
        End Set
    End Property

    Public Property eOperatingMode() As OperatingModes Implements IMainModel.eOperatingMode
        Get
            Return OperatingMode
        End Get
        Set(ByVal Value As OperatingModes)
            ' Same pass-through conversion for OperatingModes.
            OperatingMode = CType(Value, OperatingModes)
        End Set
    End Property

#End Region

#Region " Acquire Property Definitions"

    Public Property iDT1AssignRFChannel() As Integer Implements IMainModel.iDT1AssignRFChannel
        Get
            ' RF channel number stored without a range check.
            Return DT1Map
        End Get
        Set(ByVal Value As Integer)
            DT1Map = Value
        End Set
    End Property
    Public Property iDT2AssignRFChannel() As Integer Implements IMainModel.iDT2AssignRFChannel
        Get
            ' Channel map for detector 2, independent of DT1Map, so both detectors may be mapped
            ' to the same RF channel.
            Return DT2Map
        End Get
        Set(ByVal Value As Integer)
            DT2Map = Value
        End Set
    End Property
    Public Property iSegmentCount() As Integer Implements IMainModel.iSegmentCount
        Get
            ' Reads and writes i_nbrSegments directly, so a write is visible immediately; zero or
            ' negative counts are not rejected.
            Return i_nbrSegments
        End Get
        Set(ByVal Value As Integer)
            i_nbrSegments = Value
        End Set
    End Property

    Public Property iSamplePoints() As Integer Implements IMainModel.iSamplePoints
        Get
            ' The getter reads samplePoints; the setter writes samplePointsSet.
            Return samplePoints
        End Get
        Set(ByVal Value As Integer)
            samplePointsSet = Value
        End Set
    End Property

#End Region


#Region "Trigger Property Definitions"

    Public Property sTriggerSlope() As String Implements IMainModel.sTriggerSlope
        Get
            ' The getter reads TriggerSlope; the setter writes TriggerSlopeSet.
            Return TriggerSlope
        End Get
        Set(ByVal Value As String)
            TriggerSlopeSet = Value
        End Set
    End Property

    Public Property sTriggerSource() As String Implements IMainModel.sTriggerSource
        Get
            ' The getter reads TriggerSource; the setter writes TriggerSourceSet.
            Return TriggerSource
        End Get
        Set(ByVal Value As String)
            TriggerSourceSet = Value
        End Set
    End Property

#End Region

#Region "Status Message Strings"

    Public ReadOnly Property SoftwareVersion() As String Implements IMainModel.SoftwareVersion
        Get
            ' Read-only text, assigned only inside the class.
            Return s_Version
        End Get
    End Property

    Public ReadOnly Property ErrorStatusMessage() As String Implements IMainModel.ErrorStatusMessage
        Get
            Return s_ErrorStatus
        End Get
    End Property

    Public ReadOnly Property StatusMessage() As String Implements IMainModel.StatusMessage
        Get
            Return s_Status
        End Get
    End Property

    Public ReadOnly Property sSampleFrequencyDisplay() As String Implements IMainModel.sSampleFrequencyDisplay
        Get
            ' Read-only display text, held separately from the numeric dSampleFrequency; this
            ' getter does not keep the two in step.
            Return s_SampleFrequencyValue
        End Get
    End Property

    Public ReadOnly Property sSampleIntervalDisplay() As String Implements IMainModel.sSampleIntervalDisplay
        Get
            ' Display text for the interval, separate from dSampleInterval.
            Return s_SampleIntervalValue
        End Get
    End Property

    Public ReadOnly Property sSamplePointsDisplay() As String Implements IMainModel.sSamplePointsDisplay
        Get
            ' Display text, separate from iSamplePoints.
            Return s_SamplePointsValue
        End Get
    End Property

    Public ReadOnly Property sSampleTimeWindowDisplay() As String Implements IMainModel.sSampleTimeWindowDisplay
        Get
            ' Display text, separate from dTimeWindowSetting.
            Return s_TimeWindowValue
        End Get
    End Property

    Public ReadOnly Property sDataInputSourceDisplay() As String Implements IMainModel.sDataInputSourceDisplay
        Get
            ' Display text for the input source, separate from the eDataInputSource enum.
            Return s_DataInputSource
        End Get
    End Property

    Public Property iTimeDelayTerminator() As Integer Implements IMainModel.iTimeDelayTerminator
        Get
            ' Same field is read and written, so the value is visible immediately, unlike the
            ' split instrument settings.
            Return i_TimeDelayTerm
        End Get
        Set(ByVal Value As Integer)
            i_TimeDelayTerm = Value
        End Set
    End Property

#End Region

#End Region

#Region " Methods called by Controller"

    'This method obtains content from the Global Structures and localizes the data 
    'in this namespace. 
    Public Sub UpdateState()

        ' The three calls run one after another on the caller's thread, so when UpdateState
        ' returns, channel, horizontal and trigger parameters have all been processed in that
        ' order.
        Call GetChannelParams()

        Call GetHorizontalParams()

        Call GetTriggerParams()

    End Sub

#End Region

End Class
