' Holds the process-wide state shared by the rest of the program. This covers folder paths built
' from the executable's own directory, instrument I/O objects, acquisition and trigger settings
' (most with a twin ending in "Set"), per-channel sample buffers, numeric vectors for derived
' results, and the chart, series, colors and formats used for display. A VB Module makes every
' member Shared and reachable without qualification, so each value here exists once per process
' and any code can read or overwrite it. Fields are initialized in the order they are declared,
' the first time any member of the module is touched, so a field built from an earlier one depends
' on its position in the file.
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.SeriesXY


Module Globals
    Public Const sVersion As String = "02.01.0058"
    ''' <summary>
    ''' The numeric pair iRevMainMin/iRevSubMin and the string sRevMin describe the same minimum
    ''' revision (2 and 5 written as "02.05"). Editing one without the others leaves them
    ''' disagreeing.
    ''' </summary>
    Public iRevMainMin As Integer = 2
    Public iRevSubMin As Integer = 5
    Public sRevMin As String = "02.05"
    Public bOPTValid As Boolean = False
    Public bModeLan As Boolean = False

    'chart file paths
    Public sPathMain As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & "\"
    ''' <summary>
    ''' sPathMain is the folder of the running assembly plus a trailing backslash, so every path
    ''' below is built by plain concatenation, e.g. "&lt;exe folder&gt;\Config\". sPathUser starts
    ''' as that same folder.
    ''' </summary>
    Public sPathUser As String = sPathMain
    Public sPathConfig As String = sPathMain + "Config\"
    Public sPathPreset As String = sPathMain + "Preset\"
    ''' <summary>
    ''' This and the other paths built from sPathUser are computed once, at module initialization.
    ''' Reassigning sPathUser later does not move States, Recordings, Captures, Results or Temp;
    ''' each must be reassigned separately.
    ''' </summary>
    Public sPathStates As String = sPathUser + "States\"
    Public sPathRecordings As String = sPathUser + "Recordings\"
    Public sPathCaptures As String = sPathUser + "Streaming Captures\"
    Public sPathLicense As String = sPathMain + "Licenses\"
    Public sPathHelp As String = sPathMain + "Help\"
    Public sPathFormattedResults As String = sPathUser + "Results\"
    ''' <summary>
    ''' sPathTemp and sPathCaptures resolve to the same "Streaming Captures\" folder, so files
    ''' written through either land side by side.
    ''' </summary>
    Public sPathTemp As String = sPathUser + "Streaming Captures\"
    ''' <summary>
    ''' Unlike the other paths, this one is absolute and does not follow the executable's location.
    ''' </summary>
    Public sPathRemote As String = "C:\Program Files\Agilent\TranslatorFramework\"
    ''' <summary>
    ''' Copies the value sPathCaptures has at initialization. It is a separate string field, so
    ''' later changes to either field do not affect the other.
    ''' </summary>
    Public sPathUserCapturesStart As String = sPathCaptures
    ''' <summary>
    ''' Also used as the default for sInitialSamplePoints further down, so changing this constant
    ''' changes that starting value too.
    ''' </summary>
    Public Const iLINEMAXLOGFILE As Integer = 100000
    Public Const iLINEMAXDISPLAY As Integer = 200
    Public Const DScale As Double = 0.1
    Public Const iLOGTHREADSLEEP_MS As Integer = 100
    Public Const iSOCKETTHREADSLEEP_MS As Integer = 100
    Public Const ExitTime As Double = 1.0
    ''' <summary>
    ''' Default VISA resource name in the TCPIP ... INSTR form. It is an ordinary variable, not a
    ''' constant, so it can be replaced at run time before a connection is opened.
    ''' </summary>
    Public sScopeVisa As String = "TCPIP0::192.168.1.243::inst0::INSTR"
    Public Const iSOCKETTIMEOUTMS As Integer = 7000

    ''' <summary>
    ''' Twenty numbered data slots. Each is Nothing until code assigns it, so readers must check
    ''' before use.
    ''' </summary>
    Public oPlotData1 As PlotData
    Public oPlotData2 As PlotData
    Public oPlotData3 As PlotData
    Public oPlotData4 As PlotData
    Public oPlotData5 As PlotData
    Public oPlotData6 As PlotData
    Public oPlotData7 As PlotData
    Public oPlotData8 As PlotData
    Public oPlotData9 As PlotData
    Public oPlotData10 As PlotData
    Public oPlotData11 As PlotData
    Public oPlotData12 As PlotData
    Public oPlotData13 As PlotData
    Public oPlotData14 As PlotData
    Public oPlotData15 As PlotData
    Public oPlotData16 As PlotData
    Public oPlotData17 As PlotData
    Public oPlotData18 As PlotData
    Public oPlotData19 As PlotData
    Public oPlotData20 As PlotData

    ''' <summary>
    ''' Twenty numbered plot slots pair by number with oPlotData1..20 above. They are Nothing until
    ''' created.
    ''' </summary>
    Public oPlot1 As PostProcessPlot
    Public oPlot2 As PostProcessPlot
    Public oPlot3 As PostProcessPlot
    Public oPlot4 As PostProcessPlot
    Public oPlot5 As PostProcessPlot
    Public oPlot6 As PostProcessPlot
    Public oPlot7 As PostProcessPlot
    Public oPlot8 As PostProcessPlot
    Public oPlot9 As PostProcessPlot
    Public oPlot10 As PostProcessPlot
    Public oPlot11 As PostProcessPlot
    Public oPlot12 As PostProcessPlot
    Public oPlot13 As PostProcessPlot
    Public oPlot14 As PostProcessPlot
    Public oPlot15 As PostProcessPlot
    Public oPlot16 As PostProcessPlot
    Public oPlot17 As PostProcessPlot
    Public oPlot18 As PostProcessPlot
    Public oPlot19 As PostProcessPlot
    Public oPlot20 As PostProcessPlot

    ''' <summary>
    ''' The count of 20 matches the twenty numbered slots declared above. oPlotCurrent starts at 1,
    ''' the first slot, so numbering is 1-based, not 0-based.
    ''' </summary>
    Public oPlotCount As Integer = 20
    Public oPlotCurrent As Integer = 1
    Public bPlotNew As Boolean = False
    ''' <summary>
    ''' A parallel set of twenty compare-data slots. Like the plain sets, each starts as Nothing.
    ''' </summary>
    Public oPlotDataC1 As PlotDataCompare
    Public oPlotDataC2 As PlotDataCompare
    Public oPlotDataC3 As PlotDataCompare
    Public oPlotDataC4 As PlotDataCompare
    Public oPlotDataC5 As PlotDataCompare
    Public oPlotDataC6 As PlotDataCompare
    Public oPlotDataC7 As PlotDataCompare
    Public oPlotDataC8 As PlotDataCompare
    Public oPlotDataC9 As PlotDataCompare
    Public oPlotDataC10 As PlotDataCompare
    Public oPlotDataC11 As PlotDataCompare
    Public oPlotDataC12 As PlotDataCompare
    Public oPlotDataC13 As PlotDataCompare
    Public oPlotDataC14 As PlotDataCompare
    Public oPlotDataC15 As PlotDataCompare
    Public oPlotDataC16 As PlotDataCompare
    Public oPlotDataC17 As PlotDataCompare
    Public oPlotDataC18 As PlotDataCompare
    Public oPlotDataC19 As PlotDataCompare
    Public oPlotDataC20 As PlotDataCompare

    Public oPlot1C As ComparePlot
    Public oPlot2C As ComparePlot
    Public oPlot3C As ComparePlot
    Public oPlot4C As ComparePlot
    Public oPlot5C As ComparePlot
    Public oPlot6C As ComparePlot
    Public oPlot7C As ComparePlot
    Public oPlot8C As ComparePlot
    Public oPlot9C As ComparePlot
    Public oPlot10C As ComparePlot
    Public oPlot11C As ComparePlot
    Public oPlot12C As ComparePlot
    Public oPlot13C As ComparePlot
    Public oPlot14C As ComparePlot
    Public oPlot15C As ComparePlot
    Public oPlot16C As ComparePlot
    Public oPlot17C As ComparePlot
    Public oPlot18C As ComparePlot
    Public oPlot19C As ComparePlot
    Public oPlot20C As ComparePlot

    ''' <summary>
    ''' As with oPlotCount, the count of 20 matches the numbered compare slots and the current index
    ''' starts at slot 1.
    ''' </summary>
    Public oPlotCountCompare As Integer = 20
    Public oPlotCurrentCompare As Integer = 1
    Public bPlotNewCompare As Boolean = False

    ''' <summary>
    ''' Both VISA COM objects are created during module initialization. If the COM classes cannot be
    ''' created, the module's type initializer fails, and every later access to any Globals member
    ''' throws TypeInitializationException, not only access to rm or oSC.
    ''' </summary>
    Public rm As VisaComLib.ResourceManager = New VisaComLib.ResourceManagerClass
    Public oSC As VisaComLib.FormattedIO488 = New VisaComLib.FormattedIO488Class

    ''' <summary>
    ''' Every Boolean flag in this block starts False except RefreshFlag. nbrSegments starts at 1.
    ''' </summary>
    Public dataValid As Boolean = False
    Public FirstRun As Boolean = False
    Public FirstRunY As Boolean = False
    Public NewDataVolt As Boolean = False
    Public ChangeRequested As Boolean = False
    Public TrigLoop As Boolean = False
    Public ProcessFlag As Boolean = False
    Public AbortCollect As Boolean = False
    Public bReadData As Boolean = False
    Public bMainAcq As Boolean = False
    Public bStreamPanelEnabled As Boolean = False
    Public SingleAcqComplete As Boolean = False
    Public nbrSegments As Integer = 1
    Public AcqBegun As Boolean = False
    Public bContinuousSweep As Boolean = False
    Public RefreshFlag As Boolean = True
    Public bCursorActive As Boolean = False
    Public CaptureComplete As Boolean = False
    Public iExternalReference As Integer = 0
    ''' <summary>
    ''' The segmented limit is a separate variable with the same 500,000 default, so the two can be
    ''' tuned independently.
    ''' </summary>
    Public iNumberOfDisplayPointsLimit As Integer = 500000
    Public iNumberOfDisplayPointsLimitSegmented As Integer = 500000

    ''' <summary>
    ''' Enum-typed fields without an initializer start at the enum's underlying value 0, whichever
    ''' member that is.
    ''' </summary>
    Public OperatingMode As OperatingModes
    Public Measurement As Measurements
    Public Status As StatusValues
    Public Changes As ChangeValues
    Public AcqStatus As AcqStatusValues
    Public DataInput As DataInputSource
    Public Results As FormattedResults
    Public RecordModeInUse As RecordingMode
    Public bContThreadRunning As Boolean = False
    ''' <summary>
    ''' Holds Date's default value until acquisition code assigns it.
    ''' </summary>
    Public AcqAbsoluteTime As Date
    Public bRunPreset As Boolean = False
    Public bInitialDisplay As Boolean = True
    Public bRefreshDisplayScale As Boolean = False
    Public bDisplayInitFinished As Boolean = False
    Public bMultAcq As Boolean = False
    Public bControlInitialized As Boolean = False
    Public bHoldVerticalSet As Boolean = False
    Public bOVFire As Boolean = False
    Public bStopAveraging As Boolean = False

    Public bScopeInitialized As Boolean = False
    ''' <summary>
    ''' Identity strings start empty (""), not Nothing, so they can be compared or measured before
    ''' the instrument answers.
    ''' </summary>
    Public sIDNValue As String = ""
    Public SerialNumber As String = ""
    Public OptionID As String = ""
    Public HardwarePresent As Boolean = False
    Public bScopeActive As Boolean = False
    Public HWRecordSourceStatus As String = ""
    Public SRateIndex As Integer = 1

    Public bUseDigitize As Boolean = True
    Public bRecordPlaybackMode As Boolean = False
    ''' <summary>
    ''' Takes the constant iLINEMAXLOGFILE (100,000) at initialization.
    ''' </summary>
    Public sInitialSamplePoints As Integer = iLINEMAXLOGFILE
    Public samplePoints As Integer = 10000
    Public sampleFrequency As Double = 40000000000.0
    ''' <summary>
    ''' Several "Set" twins do not start equal to their partners. sampleFrequency is 4e10 while
    ''' sampleFrequencySet is 1e10, and samplePointsSet starts at 0 against samplePoints 10,000.
    ''' </summary>
    Public sampleFrequencySet As Double = 10000000000.0
    ''' <summary>
    ''' Worked out once from the line above: 1 / 4e10 = 2.5e-11. This must stay below
    ''' sampleFrequency, because a field declared later would still be 0.0 here and the division
    ''' would give Infinity. It does not update if sampleFrequency changes later.
    ''' </summary>
    Public sampleInterval As Double = 1 / sampleFrequency
    Public samplePointsSet As Integer = 0
    Public sampleIntervalSet As Double = 0.000000001
    ''' <summary>
    ''' With the defaults, 2.5e-11 × 10,000 = 2.5e-7. Like sampleInterval, it is computed once and
    ''' does not follow later changes to samplePoints or sampleInterval. TimeWindowSet starts at a
    ''' different value, 1e-5.
    ''' </summary>
    Public TimeWindow As Double = sampleInterval * samplePoints
    Public TimeWindowSet As Double = 0.00001
    Public TimeDelay As Double = 0.0
    Public TimeDelaySet As Double = 0.0
    Public TimeMult As Double = 1000000
    Public External10MHz As Boolean = False

    ''' <summary>
    ''' Per-channel values come in pairs, plain and "Set". For full scale (4.0) and offset (0.0)
    ''' both members of each pair start equal.
    ''' </summary>
    Public fullScale1 As Double = 4.0
    Public fullScale2 As Double = 4.0
    Public fullScale3 As Double = 4.0
    Public fullScale4 As Double = 4.0
    Public fullScale1Set As Double = 4.0
    Public fullScale2Set As Double = 4.0
    Public fullScale3Set As Double = 4.0
    Public fullScale4Set As Double = 4.0
    Public offset1 As Double = 0.0
    Public offset2 As Double = 0.0
    Public offset3 As Double = 0.0
    Public offset4 As Double = 0.0
    Public offset1Set As Double = 0.0
    Public offset2Set As Double = 0.0
    Public offset3Set As Double = 0.0
    Public offset4Set As Double = 0.0
    ''' <summary>
    ''' Visibility flags for four numbered channels and two DT traces, each with a "Set" twin, all
    ''' starting False.
    ''' </summary>
    Public ShowRF1 As Boolean = False
    Public ShowRF2 As Boolean = False
    Public ShowRF3 As Boolean = False
    Public ShowRF4 As Boolean = False
    Public ShowDT1 As Boolean = False
    Public ShowDT2 As Boolean = False
    Public ShowRF1Set As Boolean = False
    Public ShowRF2Set As Boolean = False
    Public ShowRF3Set As Boolean = False
    Public ShowRF4Set As Boolean = False
    Public ShowDT1Set As Boolean = False
    Public ShowDT2Set As Boolean = False
    ''' <summary>
    ''' DT1Map and DT2Map start mapped to 1 and 2.
    ''' </summary>
    Public DT1Map As Integer = 1
    Public DT2Map As Integer = 2
    Public ActiveChannel As Integer = 1
    Public OVStatus As Boolean = False
    ''' <summary>
    ''' An upper bound of 12 gives 13 elements, indexed 0 through 12, all 0.0.
    ''' </summary>
    Public FSValues(12) As Double

    ''' <summary>
    ''' The software and hardware trigger flags start opposite (True/False), in both the plain and
    ''' the "Set" pair.
    ''' </summary>
    Public SwTrigger As Boolean = True
    Public HwTrigger As Boolean = False
    Public SwTriggerSet As Boolean = True
    Public HwTriggerSet As Boolean = False
    ''' <summary>
    ''' Trigger strings start empty, not Nothing. Numeric trigger values start at 0.0.
    ''' </summary>
    Public TriggerSource As String = ""
    Public TriggerSlope As String = ""
    Public TriggerLevel As Double = 0.0
    Public TriggerType As String = ""
    Public TriggerHoldoff As Double = 0.0
    Public TriggerSourceSet As String = ""
    Public TriggerSlopeSet As String = ""
    Public TriggerLevelSet As Double = 0.0
    Public TriggerTypeSet As String = ""
    Public TriggerHoldoffSet As Double = 0.0

    'arrays for data processing
    Public CH1Data(0) As Double
    ''' <summary>
    ''' These buffers, CH1Data on the line above included, are declared with upper bound 0, so each
    ''' starts as a one-element array holding 0.0, never Nothing. Length reads 1 before any real
    ''' data is stored, so a length check alone cannot tell "no data yet" from one sample.
    ''' </summary>
    Public CH1DataX(0) As Double
    Public CH1DataPM(0) As Double
    Public CH1DatadBm(0) As Double
    Public PkData(0) As Double
    Public PkDataX(0) As Double
    Public CH2Data(0) As Double
    Public CH2DataX(0) As Double
    Public CH2DataPM(0) As Double
    Public CH2DatadBm(0) As Double
    Public PkData2(0) As Double
    Public PkDataX2(0) As Double
    Public CH3Data(0) As Double
    Public CH3DataX(0) As Double
    Public CH3DataPM(0) As Double
    Public CH3DatadBm(0) As Double
    Public PkData3(0) As Double
    Public PkDataX3(0) As Double
    Public CH4Data(0) As Double
    Public CH4DataX(0) As Double
    Public CH4DataPM(0) As Double
    Public CH4DatadBm(0) As Double
    Public PkData4(0) As Double
    Public PkDataX4(0) As Double
    Public CHDataX(0) As Double

    ''' <summary>
    ''' Same one-element starting shape as the channel buffers above.
    ''' </summary>
    Public DTDataX(0) As Double
    Public DT1Data(0) As Double
    Public DT1DataX(0) As Double
    Public DT2Data(0) As Double
    Public DT2DataX(0) As Double
    Public DT3Data(0) As Double
    Public DT3DataX(0) As Double
    Public DT4Data(0) As Double
    Public DT4DataX(0) As Double
    Public DT1DataDB(0) As Double
    Public DT2DataDB(0) As Double
    Public NewDataX(0) As Double
    Public NewDTDataX(0) As Double

    'arrays for cursor controls data processing
    Public CursorControlPoints As Integer = 1000000
    ''' <summary>
    ''' CursorControlPoints is an ordinary Integer, defaulting to 1,000,000. The three flags after
    ''' it start False.
    ''' </summary>
    Public bEnableCursorUpdate As Boolean = False
    Public bCursorControlsEnabled As Boolean = False
    Public bRefreshAutoscale As Boolean = False

    ''' <summary>
    ''' Like the other buffers, these start as one-element arrays.
    ''' </summary>
    Public RecData(0) As Double
    Public RecDataX(0) As Double

    ''' <summary>
    ''' overlap is an Integer starting at 1. OverLapSetValue is a separate Double starting at 0.9.
    ''' </summary>
    Public overlap As Integer = 1
    Public SubRecPts As Integer = 0
    Public RecExitFlag As Boolean = False
    Public OverLapSetValue As Double = 0.9

    'arrays for frequency domain data
    Public wfmVolt1 As CenterSpace.NMath.Core.DoubleVector
    ''' <summary>
    ''' None of these vectors, wfmVolt1 on the line above included, has an initializer, so all start
    ''' as Nothing. Code must create a vector before calling members on it.
    ''' </summary>
    Public wfmVolt2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmVolt3 As CenterSpace.NMath.Core.DoubleVector
    Public wfmVolt4 As CenterSpace.NMath.Core.DoubleVector
    Public wfmVoltXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmDetXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmDet1 As CenterSpace.NMath.Core.DoubleVector
    Public wfmDet2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPwr1 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPwr2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPwr3 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPwr4 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPwrXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmSpec1 As CenterSpace.NMath.Core.DoubleVector
    Public wfmSpec2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmSpec3 As CenterSpace.NMath.Core.DoubleVector
    Public wfmSpec4 As CenterSpace.NMath.Core.DoubleVector
    Public wfmSpecXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmFT1 As CenterSpace.NMath.Core.DoubleVector
    Public wfmFT2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTAvg As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTAvg As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTAvg2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTAvg2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTAvgFinal As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTAvgFinal As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTAvgFinal2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTAvgFinal2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPT1 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPT2 As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTXAxis As CenterSpace.NMath.Core.DoubleVector

    Public wfmFTDiff As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTDiffXAxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTDiff As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTDiffXaxis As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTDiffAvg As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTDiffAvg As CenterSpace.NMath.Core.DoubleVector
    Public wfmFTDiffAvgFinal As CenterSpace.NMath.Core.DoubleVector
    Public wfmPTDiffAvgFinal As CenterSpace.NMath.Core.DoubleVector

    Public wfmPWR1AvgFinal As CenterSpace.NMath.Core.DoubleVector
    Public wfmPWR2AvgFinal As CenterSpace.NMath.Core.DoubleVector

    Public TimeWindowVal As Double = 0.0
    Public VoltYMaxValue As Double = 10000000000.0
    Public VoltYMinValue As Double = 0.0

    Public bFreqDataValid As Boolean = False
    Public FTAverages As Integer = 1
    ''' <summary>
    ''' These ArrayLists are created at initialization, so they start empty rather than Nothing and
    ''' can be added to right away.
    ''' </summary>
    Public FTAverageData As New ArrayList
    Public PTAverageData As New ArrayList
    Public FTAverageData2 As New ArrayList
    Public PTAverageData2 As New ArrayList
    ''' <summary>
    ''' Valid-frequency bounds default to 0 and 4e9.
    ''' </summary>
    Public dGlobalMaxValidFrequency As Double = 4000000000.0
    Public dGlobalMinValidFrequency As Double = 0.0

    Public bAverageOn As Boolean = False

    Public FreqDataValid As Boolean = False
    ''' <summary>
    ''' An upper bound of 1 gives two String slots, index 0 and 1, both Nothing until set.
    ''' </summary>
    Public FreqList(1) As String
    Public PulseFreqArray(0) As Double
    Public PhaseReset As Double = 3.0

    Public FTDet1Name As String = "RF1"
    Public FTDet2Name As String = "RF2"

    Public XMaxValue As Double = 2.5
    Public XMinValue As Double = 0.0
    Public FTYMaxValue As Double = 500000.0
    Public FTYMinValue As Double = 0.0
    Public PTYMaxValue As Double = 1000000.0
    Public PTYMinValue As Double = 0.0
    Public PwrYMinValue As Double = -30.0
    Public PwrYMaxVAlue As Double = 30.0
    Public ZerodBCalValue As Double = 0.195

    ''' <summary>
    ''' Also created empty at initialization, like the averaging lists above.
    ''' </summary>
    Public PWR1AverageData As New ArrayList
    Public PWR2AverageData As New ArrayList
    Public StreamTimeSetValue As Double = 2.5
    Public StreamTimeSetTermIndex As Integer = 2

    ''' <summary>
    ''' newpath starts as an empty string.
    ''' </summary>
    Public newpath As String = ""

    ''' <summary>
    ''' The stream limit here and the CW limit below, iMAXSAMPLESCONTCW, share the 1,000,000 default
    ''' but are independent variables.
    ''' </summary>
    Public iMAXSAMPLESCONTSTREAM As Integer = 1000000

    ''' <summary>
    ''' Unlike most string fields here, these two have no initializer and start as Nothing.
    ''' Concatenation with &amp; treats Nothing as "", but calling a member such as Length on them
    ''' throws until they are assigned.
    ''' </summary>
    Public ScreenFileName As String
    Public RecordingFileName As String

    Public bHoldExecute As Boolean = False
    Public bHoldModeChange As Boolean = False
    Public bHoldMeasChange As Boolean = False

    Public bForceSimulated As Boolean = False
    Public HWLicensed As Boolean = False
    ''' <summary>
    ''' The licence fields start as empty strings. HWLicensed and bForceSimulated start False.
    ''' </summary>
    Public LicDay As String = ""
    Public LicMonth As String = ""
    Public LicYear As String = ""
    Public LicMode As String = ""
    Public LicSerNo As String = ""

    Public bDetectorFilePresent As Boolean = False
    Public RecordingPathAndFile As String = ""
    Public bDataPlotReady As Boolean = False
    Public bAutoRunning As Boolean = False

    Public bOutForPlot As Boolean = False
    Public sRFRecording As String = ""
    Public sDETRecording As String = ""

    ''' <summary>
    ''' Nothing until a player is assigned.
    ''' </summary>
    Public myPlayer As RecordMultiListPlayer

    Public ShowDiff As Boolean = False
    Public myControls As New Controls  'Declaration of myControls used to point to the Fstart , Fstop  Text boxes on Options screen
    ''' <summary>
    ''' Four frequency lists and four time lists are created empty at initialization.
    ''' </summary>
    Public FreqList1 As New ArrayList
    Public FreqList2 As New ArrayList
    Public FreqList3 As New ArrayList
    Public FreqList4 As New ArrayList
    Public TimeList1 As New ArrayList
    Public TimeList2 As New ArrayList
    Public TimeList3 As New ArrayList
    Public TimeList4 As New ArrayList

    Public iMAXSAMPLESCONTCW As Integer = 1000000
    Public iSliceStep As Integer = 1
    ''' <summary>
    ''' dPtSubSetFactor starts at 1.0 and iSliceStep at 1.
    ''' </summary>
    Public dPtSubSetFactor As Double = 1.0
    ''' <summary>
    ''' Nothing until a CW control instance is assigned.
    ''' </summary>
    Public myCWControl As CWControl
    ''' <summary>
    ''' Has no initializer, so it starts False by the Boolean default. iNyquistZoneP, on the next
    ''' line, starts at 1.
    ''' </summary>
    Public bNyquistZoneIsPositive As Boolean

    Public iNyquistZoneP As Integer = 1

    Public bConfigDefaultCW As Boolean = False
    ''' <summary>
    ''' CW tuning values start at their defaults here. dCWLowerBound and dCWUpperBound span 0.0 to
    ''' 100.0.
    ''' </summary>
    Public iCWThresholdValue As Integer = 20000
    Public iCWSupplementalSmoothing As Integer = 1
    Public bShowCWGraphs As Boolean = True
    Public iCWStartStopMargin As Integer = 1
    Public dCWModulationThreshold As Double = 0.5
    Public iCWReadParameter As Integer = 0
    Public iCWFilterParameter As Integer = 1
    Public iCWOpCode As Integer = 0
    Public dCWLowerBound As Double = 0.0
    Public dCWUpperBound As Double = 100.0
    Public iCWChannel As Integer = 1
    ''' <summary>
    ''' Same one-element starting shape as the data buffers.
    ''' </summary>
    Public dCWReturnedData(0) As Double


    Public bRemoteSegmentAnalysis As Boolean = False
    ''' <summary>
    ''' Pulse analysis settings. The amplitude reference pair starts at 0.05 and 0.95.
    ''' </summary>
    Public dPulseRefAmpStart As Double = 0.05
    Public dPulseRefAmpStop As Double = 0.95
    Public dPulseRefFreqStart As Double = 0.05
    Public dPulseRefFreqStop As Double = 0.05
    Public iPulseFreqSmoothing As Integer = 64
    Public iPulseEdgeRingSetting As Integer = 20
    Public dPulseMinSensitivity As Double = 0.05
    Public iPulseRiseFallSetting As Integer = 0
    Public sPulseCurrentAnalysisPath As String = ""
    Public iPulseReadParameter As Integer = 0
    Public iPulseFilterParameter As Integer = 1
    Public iPulseOpCode As Integer = 0
    ''' <summary>
    ''' dPulseLowerBound and dPulseUpperBound span 0.0 to 100.0 by default, the same as the CW
    ''' bounds.
    ''' </summary>
    Public dPulseLowerBound As Double = 0.0
    Public dPulseUpperBound As Double = 100.0
    Public iPulseChannel As Integer = 1
    ''' <summary>
    ''' Same one-element starting shape as the data buffers.
    ''' </summary>
    Public dPulseReturnedData(0) As Double

    ''' <summary>
    ''' Like the other enum fields, this starts at the enum's value 0.
    ''' </summary>
    Public eGlobalStatus As StatusValues
    Public bPresetting As Boolean = False
    Public bUseScopeEdges As Boolean = False
    ''' <summary>
    ''' Edge buffers start as one-element arrays, like the channel data.
    ''' </summary>
    Public CH1DataEdges(0) As Double
    Public CH2DataEdges(0) As Double
    Public CH3DataEdges(0) As Double
    Public CH4DataEdges(0) As Double
    Public strUnit As String = ""

    ''' <summary>
    ''' The chart, every series, the scroll bars, the constant lines and the cursors below start as
    ''' Nothing. They hold nothing usable until chart setup code creates them.
    ''' </summary>
    Public chart As LightningChartUltimate
    Public ls1 As SeriesXY.PointLineSeries
    Public ls2 As SeriesXY.PointLineSeries
    Public ls3 As SeriesXY.PointLineSeries
    Public ls4 As SeriesXY.PointLineSeries
    Public lsdt1 As SeriesXY.PointLineSeries
    Public lsdt2 As SeriesXY.PointLineSeries
    Public lsavg1 As SeriesXY.PointLineSeries
    Public lsavg2 As SeriesXY.PointLineSeries
    Public lsdiff As SeriesXY.PointLineSeries
    Public majorGridCount As Integer = 10
    Public sds1 As SeriesXY.SampleDataSeries
    Public sds2 As SeriesXY.SampleDataSeries
    Public sds3 As SeriesXY.SampleDataSeries
    Public sds4 As SeriesXY.SampleDataSeries
    Public xScroll As ScrollBar
    Public yScroll As ScrollBar

    Public cl1 As SeriesXY.ConstantLine
    Public cl2 As SeriesXY.ConstantLine
    Public cl3 As SeriesXY.ConstantLine
    Public cl4 As SeriesXY.ConstantLine

    Public lsc1 As Views.ViewXY.LineSeriesCursor
    Public lsc2 As Views.ViewXY.LineSeriesCursor
    Public lsc3 As Views.ViewXY.LineSeriesCursor
    Public lsc4 As Views.ViewXY.LineSeriesCursor

    ''' <summary>
    ''' Integer margin defaults for the chart layout.
    ''' </summary>
    Public mleft As Integer = 90
    Public mtop As Integer = 30
    Public mright As Integer = 85
    Public mbottom As Integer = 112
    Public mfullbottom As Integer = 60
    Public bUseSds As Boolean = False

    ''' <summary>
    ''' Color.FromArgb(alpha, baseColor) keeps the named color's RGB and sets alpha to 180 out of
    ''' 255, about 71% opaque. This applies to the grid, background and gradient. The data and text
    ''' colors stay fully opaque.
    ''' </summary>
    Public colorMajorGrid As Color = Color.FromArgb(180, Color.Green)
    Public colorBackground As Color = Color.FromArgb(180, Color.Black)
    Public colorText As Color = Color.White
    Public colorAxes As Color = Color.Silver
    Public colorGradient As Color = Color.FromArgb(180, Color.DimGray)
    Public colorData1 As Color = Color.Yellow
    Public colorData2 As Color = Color.LimeGreen
    Public colorData3 As Color = Color.LightSkyBlue
    Public colorData4 As Color = Color.Violet
    Public colorDataDT1 As Color = Color.Orange
    Public colorDataDT2 As Color = Color.PaleGreen
    Public colorDiff As Color = Color.LightGray
    Public colorAvg1 As Color = Color.Aqua
    Public colorAvg2 As Color = Color.Fuchsia

    Public sBaseUnits As String = "s"
    Public sBaseUnitsY As String = "V"
    Public sBaseUnitsYMkr As String = "V"
    ''' <summary>
    ''' This .NET custom format always shows three decimals and drops a leading zero: 0.5 becomes
    ''' ".500" and 12.3456 becomes "12.346".
    ''' </summary>
    Public sNumFormat As String = "#.000"
    Public sTimeUnits As String = "us"

    Public bFormInitialized As Boolean = False
    ''' <summary>
    ''' bPerDivisionControl starts True, while bFormInitialized starts False.
    ''' </summary>
    Public bPerDivisionControl As Boolean = True
    ''' <summary>
    ''' Nothing until a result is assigned. dResultMatch starts at 0.0.
    ''' </summary>
    Public oResultPulse As Pulse
    Public dResultMatch As Double
End Module
