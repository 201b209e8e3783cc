' Declares the controls, components and working fields of the form class ORA: menus, buttons,
' labels, LED and slider widgets, two timers, three background workers, file and folder dialogs,
' and objects for plotting, streaming, analysis and printing. Declaring the controls WithEvents
' lets methods of this class handle their events through Handles clauses, so renaming a field also
' breaks every Handles clause that names it. A shared IMain field holds one object common to every
' ORA instance. A native BitBlt import, a bitmap field and a PrintDocument field are grouped for
' capturing the screen and sending the image to a printer.
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports System.Threading.Thread
Imports System.Threading.ThreadPriority
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Math
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ORA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, and WithEvents lets
    ''' handlers be attached declaratively through Handles clauses.
    ''' </summary>
    Friend WithEvents RF1AverageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2AverageToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HWInputSelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UtilitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetTC890ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrateTC890ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifySystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TC890ReferenceClockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtClkMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InternalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowSystemInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAgilentPulseAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpOnRFPulseAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ADCParameterCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Button fields raise Click events that this class can handle; their layout and caption are
    ''' set where the controls are initialised.
    ''' </summary>
    Friend WithEvents ScaleRndVoltsUpBtn As System.Windows.Forms.Button
    Friend WithEvents ScaleRndVoltsDnBtn As System.Windows.Forms.Button
    Friend WithEvents AutoScaleVoltTimeBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents XPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents MkrPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents VMkrDYB As System.Windows.Forms.Label
    Friend WithEvents VMkrDXB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents VMkrYDelta As System.Windows.Forms.Label
    Friend WithEvents VMkrXDelta As System.Windows.Forms.Label
    Friend WithEvents MkrPanelTop As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents VMkr2Yb As System.Windows.Forms.Label
    Friend WithEvents VMkr1Yb As System.Windows.Forms.Label
    Friend WithEvents VMkr2Xb As System.Windows.Forms.Label
    Friend WithEvents VMkr1Xb As System.Windows.Forms.Label
    Friend WithEvents VMkr2Y As System.Windows.Forms.Label
    Friend WithEvents VMkr1Y As System.Windows.Forms.Label
    Friend WithEvents VMkr2X As System.Windows.Forms.Label
    Friend WithEvents VMkr1X As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents YAxisUp As System.Windows.Forms.Button
    Friend WithEvents YAxisDown As System.Windows.Forms.Button
    Friend WithEvents YPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents FreezeScale As System.Windows.Forms.CheckBox
    Friend WithEvents FreqRefLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' These LED widgets come from an external control library, so their properties and events are
    ''' those of that library rather than of Windows Forms.
    ''' </summary>
    Friend WithEvents ShapeLed8 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed7 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed5 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed4 As NineRays.Win.Widgets.ShapeLed
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly, but a slow handler blocks the window while it runs.
    ''' </summary>
    Friend WithEvents CursorTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread, where controls must not be touched;
    ''' ProgressChanged and RunWorkerCompleted are raised on the thread that called RunWorkerAsync,
    ''' normally the UI thread.
    ''' </summary>
    Friend WithEvents oBWSegmentedAcq As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Each dialog is a separate instance, so filters and the last chosen folder are kept per
    ''' dialog rather than shared.
    ''' </summary>
    Friend WithEvents SaveFileDialogbmp As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialogState As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialogState As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialogResults As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DecAvgLED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents IncAvgLED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents IncAvgBtn As System.Windows.Forms.Button
    Friend WithEvents DecAvgBtn As System.Windows.Forms.Button
    Friend WithEvents FTavgSet As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialogSignal As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SingleRecordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultipleRecordsContinuousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SegmentedRecordsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialogRecording As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialogSignal As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' A second worker, separate from the acquisition worker, so the two can run independently of
    ''' each other.
    ''' </summary>
    Friend WithEvents oBWPlayer As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DifferentialFrequencyVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RawToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AveragedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DifferentialPhaseVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RawToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AveragedToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DT1AverageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DT2AverageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LongFT As System.Windows.Forms.RadioButton
    Friend WithEvents CWProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents IfSubSampleBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Slider widgets from the same external control library as the LEDs.
    ''' </summary>
    Friend WithEvents CursorXSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents CursorYSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CursorControlsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrSelect As System.Windows.Forms.ComboBox
    Friend WithEvents MarkerAdvancebtn As System.Windows.Forms.Button
    Friend WithEvents LaunchSegmentAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialogSegment As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CWAnalyzerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Third background worker; like the other two, its DoWork code must not update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents oBWCWAnalysis As System.ComponentModel.BackgroundWorker
    Friend WithEvents RF1ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ExtRefLbl As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearAllCapturedFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal and is clamped to the control's Minimum and Maximum, so
    ''' callers converting it to Double or Integer get a value inside that range.
    ''' </summary>
    Friend WithEvents TimeWindVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents CloseAllOpenPlotWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelChart As System.Windows.Forms.Panel
    Friend WithEvents MkrPanel As System.Windows.Forms.Panel
    Friend WithEvents LegendBtn As System.Windows.Forms.Button
    Friend WithEvents AutoScaleBtn As System.Windows.Forms.Button
    Friend WithEvents SetScaleBtn As System.Windows.Forms.Button
    Friend WithEvents CentMkrBtn As System.Windows.Forms.Button
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Second UI-thread timer, independent of CursorTimer; both raise Tick only while Enabled is
    ''' True.
    ''' </summary>
    Friend WithEvents PlotTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TimeUnitsAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LineBox As System.Windows.Forms.CheckBox
    Friend WithEvents PointBox As System.Windows.Forms.CheckBox
    Friend WithEvents ManSetBtn As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Public, so code outside the form can reach the streaming object through any ORA instance.
    ''' </summary>
    Public oStream As StreamingADC
    ''' <summary>
    ''' Private plot objects, used only from inside this class.
    ''' </summary>
    Private myoPlot As PostProcessPlot 'Chart Delegate
    Private myoPlotC As ComparePlot
    ''' <summary>
    ''' Shared makes one reference common to all ORA instances and reachable as ORA.IMain without an
    ''' instance, so a change through one form is seen by every form.
    ''' </summary>
    Public Shared IMain As IMainModel 'The Main System Object

    ''' <summary>
    ''' Subscribers attach with AddHandler and the class raises it with RaiseEvent; raising it with
    ''' no subscribers does nothing.
    ''' </summary>
    Public Event DataPlotted As DataPlottedEventHandler
    Private oSACW As OSACWAnalyzer 'CW Analysis Object

#Region "Print Functions"
    ''' <summary>
    ''' Native GDI BitBlt copies a block of pixels from the source device context to the destination
    ''' context at the given offsets and size, and returns False when the copy fails.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" Alias "BitBlt" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, _
    ByVal nYDest As Integer, ByVal nWidth As Integer,
    ByVal nHeight As Integer, ByVal hdcSrc As IntPtr,
    ByVal nXSrc As Integer, ByVal nYSrc As Integer,
    ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' Raster operation passed to BitBlt as dwRop, copying source pixels unchanged onto the
    ''' destination.
    ''' </summary>
    Const SRCCOPY As Int32 = &HCC0020 ' Dest = source
    ''' <summary>
    ''' Holds the most recent captured image between the capture step and the printing step, so it
    ''' must be filled before a print is started.
    ''' </summary>
    Private m_PrintBitmap As Bitmap 'Storage of BIT Map
    ''' <summary>
    ''' WithEvents lets this class handle the document's PrintPage event, where the page is drawn on
    ''' the printer's Graphics object.
    ''' </summary>
    Private WithEvents m_PrintDocument As PrintDocument 'Screen Capture to Printer object
#End Region
    ''' <summary>
    ''' WithEvents on these helper objects lets the form handle the events they raise through
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents myTimeSet As TimeSetup
    Private WithEvents myCalc As TCalculator
End Class
