' Holds the state of a Windows Forms window for segment captures. The window covers four data
' channels, with helper objects for searching, plotting and comparing results and a menu of
' per-parameter histograms. For each channel it keeps capture file naming parts, sample buffers
' and presence flags, plus threshold settings, fractional measurement references and calibration
' tables. The fields are set when the form is constructed and are shared by every member of the
' partial class. A GDI BitBlt import, its raster code and a bitmap field are declared beside the
' designer code.
Imports System.Math
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ClosePlotBtn As System.Windows.Forms.Button
    Friend WithEvents UserSelctBtn As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilterResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchResultsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PWHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRIHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RiseTimeHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FallTimeHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRFHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyAvgHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyStartHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyStopHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyDeviationHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyExcursionHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudePeakHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudeDroopHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    '*********************Member Variables*********************************
    Dim oSearch As New SearchControls
    Dim oSearchPulse As New SearchSegments
    Dim iMinBins As Integer = 2
    Dim myoPlot As New PostProcessPlot
    Dim myoPlotData As New PlotData
    Dim myoPlotDataC As New PlotDataCompare
    Dim oPulsePlot As New PulseSelect
    Dim oPulseCompare As New PulseCompare
    Dim oParamSelect As New ParameterCompareSelect
    ''' <summary>
    ''' Plain string concatenation adds no separator, so sPathConfig must already end with one; for
    ''' example "cfg\" gives "cfg\UserSegmentMap.csv". The value is fixed from sPathConfig when the
    ''' form instance is created, so a later change to sPathConfig does not affect this form.
    ''' </summary>
    Dim UserStateMapFile1 As String = sPathConfig + "UserSegmentMap.csv"


    Public bReady As Boolean = False
    Public bExit As Boolean = False
    ''' <summary>
    ''' Like the map file path, this copies sPathCaptures only once, when the form is constructed.
    ''' </summary>
    Dim DirectoryFirst As String = sPathCaptures
    Public path As String = ""
    Dim TimeMark As Date
    Private bDetectorPresent As Boolean = False



    'Binary Read variables
    Dim fs As System.IO.FileStream
    Dim rdr As System.IO.BinaryReader
    Dim StartTimeStamp As Double = 0.0#
    Dim StartTimeStampDet As Double = 0.0#
    ''' <summary>
    ''' New Double(0) {} has an upper bound of 0, so each of these buffers starts with one element
    ''' set to 0.0, not as an empty array. Code that checks for missing data must use the matching
    ''' Present flag rather than Length = 0.
    ''' </summary>
    Dim RFAData() As Double = New Double(0) {}
    Dim RFBData() As Double = New Double(0) {}
    Dim DTAData() As Double = New Double(0) {}
    Dim DTBData() As Double = New Double(0) {}
    Dim RFAPresent As Boolean = False
    Dim RFBPresent As Boolean = False
    Dim DTAPresent As Boolean = False
    Dim DTBPresent As Boolean = False
    ''' <summary>
    ''' The channel tags below and the fName, subFileCnt and TotalSamples fields are numbered 1 to 4
    ''' in the same order: RFA, RFB, DTA, DTB.
    ''' </summary>
    Dim fNameBasic As String = "ORA_Seg_Capture_"
    Dim fChanName1 As String = "RFA_"
    Dim fChanName2 As String = "RFB_"
    Dim fChanName3 As String = "DTA_"
    Dim fChanName4 As String = "DTB_"
    Dim fName1 As String = ""
    Dim fName2 As String = ""
    Dim fName3 As String = ""
    Dim fName4 As String = ""
    Dim subFileCnt1 As Integer = 0
    Dim subFileCnt2 As Integer = 0
    Dim subFileCnt3 As Integer = 0
    Dim subFileCnt4 As Integer = 0
    Dim TotalSamples1 As Integer = 0
    Dim TotalSamples2 As Integer = 0
    Dim TotalSamples3 As Integer = 0
    Dim TotalSamples4 As Integer = 0

    ''' <summary>
    ''' ThresholdOverRide sits next to bUseThresholdOverRide, which starts False, so the override
    ''' value begins switched off.
    ''' </summary>
    Dim bUseThresholdOverRide As Boolean = False
    Dim ThresholdOverRide As Double = 0
    Dim ThresholdRingAdjust As Integer = 20


    'Array variables
    Dim PlsCount As Double = 0.0#
    Dim SegStartTime() As Double = New Double(0) {}
    Dim SegStopTime() As Double = New Double(0) {}
    Dim SegStartTimeDet() As Double = New Double(0) {}
    Dim SegStopTimeDet() As Double = New Double(0) {}
    Dim bUseSubPulseList As Boolean = False
    Dim PulseList As ArrayList = New ArrayList
    Dim SubPulseList As ArrayList = New ArrayList
    ''' <summary>
    ''' These pairs are fractions between 0 and 1, with the start value below the stop value.
    ''' RiseTimeStartReference and RiseTimeStopReference follow the usual 10% to 90% rise time rule:
    ''' for a 2.0 amplitude step, the rise spans 0.2 to 1.8.
    ''' </summary>
    Dim PulseStartAmp As Double = 0.05
    Dim PulseEndAmp As Double = 0.95
    Dim PulseStartFreq As Double = 0.02
    Dim PulseEndFreq As Double = 0.98
    Dim RiseTimeStartReference As Double = 0.1
    Dim RiseTimeStopReference As Double = 0.9
    Dim PointAverages As Integer = 64
    Dim MinimumSensitivity As Double = 0.05
    Dim OverallBarMax As Integer
    Dim OverallBarSet As Integer
    Dim ParsedString() As String
    'Ambient Calibration tables
    Dim CalFreqAryRF1(10) As Double
    Dim CalPwrAryRF1(10) As Double
    Dim CalFreqAryRF2(10) As Double
    Dim CalPwrAryRF2(10) As Double
    Dim CalFreqAryRF3(10) As Double
    Dim CalPwrAryRF3(10) As Double
    Dim CalFreqAryRF4(10) As Double
    Dim CalPwrAryRF4(10) As Double
    Dim CalValid As Boolean = False
    'Detector Calibration Table
    Dim CalValidDet As Boolean = False
    ''' <summary>
    ''' The detector tables also hold 11 entries each, paired as voltage and power for two RF
    ''' channels. CalValidDet starts False.
    ''' </summary>
    Dim CalDETRF1Volt(10) As Double
    Dim CalDETRF1Pwr(10) As Double
    Dim CalDETRF2Volt(10) As Double
    Dim CalDETRF2Pwr(10) As Double
    ''' <summary>
    ''' Each coefficient array has upper bound 2, so it holds three values.
    ''' </summary>
    Dim fitCoeffsRF1(2) As Double
    Dim fitCoeffsRF2(2) As Double
    Dim CsvCtr As Integer = 0

    Dim bDataValid As Boolean = False
    ''' <summary>
    ''' bFreqOverRideForPhase starts False, so dFreqOverRideValue begins switched off.
    ''' dAverageFrequencyValue has no initializer and so starts at 0.
    ''' </summary>
    Dim bFreqOverRideForPhase As Boolean = False
    Dim dFreqOverRideValue As Double = 100.0#
    Dim dAverageFrequencyValue As Double

    ''' <summary>
    ''' InitializeComponent has to run first, because WithEvents control fields stay Nothing until
    ''' they are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declare Auto binds to the gdi32 export with the platform's character set. The Boolean result
    ''' is False when the pixel copy fails.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Int32) As Boolean
    ''' <summary>
    ''' SRCCOPY is the GDI raster operation that copies source pixels to the destination unchanged.
    ''' </summary>
    Private Const SRCCOPY As Int32 = &HCC0020
    Private m_PrintBitmap As Bitmap
#End Region

End Class
