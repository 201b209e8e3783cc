Partial Class ORA
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ORA))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecordingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SingleRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultipleRecordsContinuousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SegmentedRecordsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresetTC890ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StateToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSignalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsBinaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsSDFToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsSDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SignalRF2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsBinaryToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsSDFToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsCSVToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SignalRF3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsBinaryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsSDFToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SignalRF4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsBinaryToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsSDFToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsCSVToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.FrequencyDataToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.FormattedResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VoltsVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DT1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DT2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PowerVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DT1AverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DT2AverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1AveragToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2AverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhaseVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1AverageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2AverageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DifferentialFrequencyVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AveragedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DifferentialPhaseVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RawToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AveragedToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.HWInputSelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetTC890ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrateTC890ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifySystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TC890ReferenceClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtClkMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.InternalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowSystemInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CursorControlsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchSegmentAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CWAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF1ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF2ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RF4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearAllCapturedFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllOpenPlotWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TimeUnitsAdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutAgilentPulseAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpOnRFPulseAnalyzerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ADCParameterCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelChart = New System.Windows.Forms.Panel()
        Me.CursorXSet = New NineRays.Win.Widgets.AdvancedSlider()
        Me.CursorYSet = New NineRays.Win.Widgets.AdvancedSlider()
        Me.MkrSelect = New System.Windows.Forms.ComboBox()
        Me.MarkerAdvancebtn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DisplaySelect = New System.Windows.Forms.ComboBox()
        Me.MainGroup = New System.Windows.Forms.GroupBox()
        Me.PresetBtn = New System.Windows.Forms.Button()
        Me.StartBtn = New System.Windows.Forms.Button()
        Me.TrigLed = New NineRays.Win.Widgets.ShapeLed()
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.OVLabel = New System.Windows.Forms.Label()
        Me.SettingsBtn = New System.Windows.Forms.Button()
        Me.AcqGroup = New System.Windows.Forms.GroupBox()
        Me.ContDisplay = New System.Windows.Forms.RadioButton()
        Me.SingDisplay = New System.Windows.Forms.RadioButton()
        Me.DeepCapture = New System.Windows.Forms.RadioButton()
        Me.StreamBtn = New System.Windows.Forms.RadioButton()
        Me.LongFT = New System.Windows.Forms.RadioButton()
        Me.IfSubSampleBox = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.SegmentBox = New System.Windows.Forms.TextBox()
        Me.CWProgress = New System.Windows.Forms.ProgressBar()
        Me.TimeGroup = New System.Windows.Forms.GroupBox()
        Me.XAxisPanel = New System.Windows.Forms.Panel()
        Me.TimeWindVal = New System.Windows.Forms.NumericUpDown()
        Me.TimeSetTerm = New System.Windows.Forms.ComboBox()
        Me.ManSetBtn = New System.Windows.Forms.Button()
        Me.DnTBtn = New System.Windows.Forms.Button()
        Me.TimeWindow2 = New System.Windows.Forms.Label()
        Me.UpTBtn = New System.Windows.Forms.Button()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.SampFreqBox = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.sPoints = New System.Windows.Forms.LinkLabel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.XPerDivA = New System.Windows.Forms.LinkLabel()
        Me.ShapeLed8 = New NineRays.Win.Widgets.ShapeLed()
        Me.ScaleRndVoltsDnBtn = New System.Windows.Forms.Button()
        Me.ShapeLed7 = New NineRays.Win.Widgets.ShapeLed()
        Me.ScaleRndVoltsUpBtn = New System.Windows.Forms.Button()
        Me.FreqTimeBox = New System.Windows.Forms.GroupBox()
        Me.CH1FreqPhaseBtn = New System.Windows.Forms.CheckBox()
        Me.FTDET1ChanBox = New System.Windows.Forms.TextBox()
        Me.CH2FreqPhaseBtn = New System.Windows.Forms.CheckBox()
        Me.FTDet2ChanBox = New System.Windows.Forms.TextBox()
        Me.PAvFreqLbl = New System.Windows.Forms.Label()
        Me.PAvFreqResult = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.PointAverages = New System.Windows.Forms.NumericUpDown()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.PulseSetForFreq = New System.Windows.Forms.NumericUpDown()
        Me.FTAveragesBox = New System.Windows.Forms.ComboBox()
        Me.AvgLabel = New System.Windows.Forms.Label()
        Me.DecAvgLED = New NineRays.Win.Widgets.ShapeLed()
        Me.DecAvgBtn = New System.Windows.Forms.Button()
        Me.FTavgSet = New System.Windows.Forms.Label()
        Me.IncAvgLED = New NineRays.Win.Widgets.ShapeLed()
        Me.IncAvgBtn = New System.Windows.Forms.Button()
        Me.FTavgDisplay = New System.Windows.Forms.Label()
        Me.RemoveFreqBox = New System.Windows.Forms.CheckBox()
        Me.FreqSetManLbl = New System.Windows.Forms.Label()
        Me.FBiasControl = New System.Windows.Forms.NumericUpDown()
        Me.FreqRefLabel = New System.Windows.Forms.Label()
        Me.MkrPanel = New System.Windows.Forms.Panel()
        Me.MkrPanelTop = New System.Windows.Forms.Panel()
        Me.ShapeLed1 = New NineRays.Win.Widgets.ShapeLed()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.VMkr1X = New System.Windows.Forms.Label()
        Me.VMkr1Y = New System.Windows.Forms.Label()
        Me.ShapeLed6 = New NineRays.Win.Widgets.ShapeLed()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VMkr2X = New System.Windows.Forms.Label()
        Me.VMkr2Y = New System.Windows.Forms.Label()
        Me.ShapeLed2 = New NineRays.Win.Widgets.ShapeLed()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.VMkr1Xb = New System.Windows.Forms.Label()
        Me.VMkr1Yb = New System.Windows.Forms.Label()
        Me.ShapeLed3 = New NineRays.Win.Widgets.ShapeLed()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.VMkr2Xb = New System.Windows.Forms.Label()
        Me.VMkr2Yb = New System.Windows.Forms.Label()
        Me.MkrPanelBottom = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.VMkrXDelta = New System.Windows.Forms.Label()
        Me.VMkrYDelta = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.VMkrDXB = New System.Windows.Forms.Label()
        Me.VMkrDYB = New System.Windows.Forms.Label()
        Me.YAxisGroup = New System.Windows.Forms.GroupBox()
        Me.YPerDivA = New System.Windows.Forms.LinkLabel()
        Me.ShapeLed5 = New NineRays.Win.Widgets.ShapeLed()
        Me.YAxisDown = New System.Windows.Forms.Button()
        Me.ShapeLed4 = New NineRays.Win.Widgets.ShapeLed()
        Me.YAxisUp = New System.Windows.Forms.Button()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.UnitsBox = New System.Windows.Forms.ComboBox()
        Me.LineBox = New System.Windows.Forms.CheckBox()
        Me.PointBox = New System.Windows.Forms.CheckBox()
        Me.AutoScaleVoltTimeBox = New System.Windows.Forms.CheckBox()
        Me.FreezeScale = New System.Windows.Forms.CheckBox()
        Me.AutoScaleBtn = New System.Windows.Forms.Button()
        Me.SetScaleBtn = New System.Windows.Forms.Button()
        Me.CentMkrBtn = New System.Windows.Forms.Button()
        Me.LegendBtn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusInd = New NineRays.Win.Widgets.ShapeLed()
        Me.StatusDisplay = New System.Windows.Forms.Label()
        Me.SourceLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ExtRefLbl = New System.Windows.Forms.Label()
        Me.CursorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PlotTimer = New System.Windows.Forms.Timer(Me.components)
        Me.oBWSingAcq = New System.ComponentModel.BackgroundWorker()
        Me.oBWADCRun = New System.ComponentModel.BackgroundWorker()
        Me.oBWContSweep = New System.ComponentModel.BackgroundWorker()
        Me.oBWSegmentedAcq = New System.ComponentModel.BackgroundWorker()
        Me.oBWPlayer = New System.ComponentModel.BackgroundWorker()
        Me.oBWCWAnalysis = New System.ComponentModel.BackgroundWorker()
        Me.SaveFileDialogbmp = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialogState = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialogState = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialogResults = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialogSignal = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialogRecording = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialogSignal = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialogSegment = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.MainGroup.SuspendLayout()
        Me.AcqGroup.SuspendLayout()
        Me.TimeGroup.SuspendLayout()
        Me.FreqTimeBox.SuspendLayout()
        Me.MkrPanel.SuspendLayout()
        Me.MkrPanelTop.SuspendLayout()
        Me.MkrPanelBottom.SuspendLayout()
        Me.YAxisGroup.SuspendLayout()
        CType(Me.TimeWindVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PointAverages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PulseSetForFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FBiasControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ControlToolStripMenuItem, Me.UtilitiesToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1280, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecallToolStripMenuItem, Me.PresetToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveToolStripMenuItem, Me.ToolStripSeparator8, Me.FrequencyDataToClipboardToolStripMenuItem, Me.ToolStripSeparator9, Me.FormattedResultsToolStripMenuItem, Me.ToolStripSeparator2, Me.PrintScreenToolStripMenuItem, Me.ToolStripSeparator7, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'RecallToolStripMenuItem
        '
        Me.RecallToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StateToolStripMenuItem, Me.RecordingToolStripMenuItem})
        Me.RecallToolStripMenuItem.Name = "RecallToolStripMenuItem"
        Me.RecallToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.RecallToolStripMenuItem.Text = "&Recall"
        '
        'StateToolStripMenuItem
        '
        Me.StateToolStripMenuItem.Name = "StateToolStripMenuItem"
        Me.StateToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.StateToolStripMenuItem.Text = "&State"
        '
        'RecordingToolStripMenuItem
        '
        Me.RecordingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SingleRecordToolStripMenuItem, Me.MultipleRecordsContinuousToolStripMenuItem, Me.SegmentedRecordsToolStripMenuItem})
        Me.RecordingToolStripMenuItem.Name = "RecordingToolStripMenuItem"
        Me.RecordingToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.RecordingToolStripMenuItem.Text = "&Recording"
        '
        'SingleRecordToolStripMenuItem
        '
        Me.SingleRecordToolStripMenuItem.Name = "SingleRecordToolStripMenuItem"
        Me.SingleRecordToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SingleRecordToolStripMenuItem.Text = "Single Record"
        '
        'MultipleRecordsContinuousToolStripMenuItem
        '
        Me.MultipleRecordsContinuousToolStripMenuItem.Name = "MultipleRecordsContinuousToolStripMenuItem"
        Me.MultipleRecordsContinuousToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.MultipleRecordsContinuousToolStripMenuItem.Text = "Multiple Records (Continuous)"
        '
        'SegmentedRecordsToolStripMenuItem
        '
        Me.SegmentedRecordsToolStripMenuItem.Name = "SegmentedRecordsToolStripMenuItem"
        Me.SegmentedRecordsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SegmentedRecordsToolStripMenuItem.Text = "Segmented Records"
        '
        'PresetToolStripMenuItem
        '
        Me.PresetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PresetTC890ToolStripMenuItem})
        Me.PresetToolStripMenuItem.Name = "PresetToolStripMenuItem"
        Me.PresetToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.PresetToolStripMenuItem.Text = "&Preset"
        '
        'PresetTC890ToolStripMenuItem
        '
        Me.PresetTC890ToolStripMenuItem.Name = "PresetTC890ToolStripMenuItem"
        Me.PresetTC890ToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.PresetTC890ToolStripMenuItem.Text = "Preset TC890"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(223, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StateToolStripMenuItem1, Me.SaveSignalToolStripMenuItem, Me.SignalRF2ToolStripMenuItem, Me.SignalRF3ToolStripMenuItem, Me.SignalRF4ToolStripMenuItem})
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'StateToolStripMenuItem1
        '
        Me.StateToolStripMenuItem1.Name = "StateToolStripMenuItem1"
        Me.StateToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.StateToolStripMenuItem1.Text = "&State"
        '
        'SaveSignalToolStripMenuItem
        '
        Me.SaveSignalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsBinaryToolStripMenuItem, Me.AsSDFToolStripMenuItem1, Me.AsSDFToolStripMenuItem})
        Me.SaveSignalToolStripMenuItem.Name = "SaveSignalToolStripMenuItem"
        Me.SaveSignalToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SaveSignalToolStripMenuItem.Text = "Signal RF1"
        '
        'AsBinaryToolStripMenuItem
        '
        Me.AsBinaryToolStripMenuItem.Name = "AsBinaryToolStripMenuItem"
        Me.AsBinaryToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AsBinaryToolStripMenuItem.Text = "As Binary"
        '
        'AsSDFToolStripMenuItem1
        '
        Me.AsSDFToolStripMenuItem1.Name = "AsSDFToolStripMenuItem1"
        Me.AsSDFToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.AsSDFToolStripMenuItem1.Text = "As SDF"
        '
        'AsSDFToolStripMenuItem
        '
        Me.AsSDFToolStripMenuItem.Name = "AsSDFToolStripMenuItem"
        Me.AsSDFToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AsSDFToolStripMenuItem.Text = "As CSV"
        '
        'SignalRF2ToolStripMenuItem
        '
        Me.SignalRF2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsBinaryToolStripMenuItem2, Me.AsSDFToolStripMenuItem2, Me.AsCSVToolStripMenuItem1})
        Me.SignalRF2ToolStripMenuItem.Name = "SignalRF2ToolStripMenuItem"
        Me.SignalRF2ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SignalRF2ToolStripMenuItem.Text = "Signal RF2"
        '
        'AsBinaryToolStripMenuItem2
        '
        Me.AsBinaryToolStripMenuItem2.Name = "AsBinaryToolStripMenuItem2"
        Me.AsBinaryToolStripMenuItem2.Size = New System.Drawing.Size(124, 22)
        Me.AsBinaryToolStripMenuItem2.Text = "As Binary"
        '
        'AsSDFToolStripMenuItem2
        '
        Me.AsSDFToolStripMenuItem2.Name = "AsSDFToolStripMenuItem2"
        Me.AsSDFToolStripMenuItem2.Size = New System.Drawing.Size(124, 22)
        Me.AsSDFToolStripMenuItem2.Text = "As SDF"
        '
        'AsCSVToolStripMenuItem1
        '
        Me.AsCSVToolStripMenuItem1.Name = "AsCSVToolStripMenuItem1"
        Me.AsCSVToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.AsCSVToolStripMenuItem1.Text = "As CSV"
        '
        'SignalRF3ToolStripMenuItem
        '
        Me.SignalRF3ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsBinaryToolStripMenuItem1, Me.AsSDFToolStripMenuItem3, Me.AsCSVToolStripMenuItem})
        Me.SignalRF3ToolStripMenuItem.Name = "SignalRF3ToolStripMenuItem"
        Me.SignalRF3ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SignalRF3ToolStripMenuItem.Text = "Signal RF3"
        '
        'AsBinaryToolStripMenuItem1
        '
        Me.AsBinaryToolStripMenuItem1.Name = "AsBinaryToolStripMenuItem1"
        Me.AsBinaryToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.AsBinaryToolStripMenuItem1.Text = "As Binary"
        '
        'AsSDFToolStripMenuItem3
        '
        Me.AsSDFToolStripMenuItem3.Name = "AsSDFToolStripMenuItem3"
        Me.AsSDFToolStripMenuItem3.Size = New System.Drawing.Size(124, 22)
        Me.AsSDFToolStripMenuItem3.Text = "As SDF"
        '
        'AsCSVToolStripMenuItem
        '
        Me.AsCSVToolStripMenuItem.Name = "AsCSVToolStripMenuItem"
        Me.AsCSVToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AsCSVToolStripMenuItem.Text = "As CSV"
        '
        'SignalRF4ToolStripMenuItem
        '
        Me.SignalRF4ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsBinaryToolStripMenuItem3, Me.AsSDFToolStripMenuItem4, Me.AsCSVToolStripMenuItem2})
        Me.SignalRF4ToolStripMenuItem.Name = "SignalRF4ToolStripMenuItem"
        Me.SignalRF4ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SignalRF4ToolStripMenuItem.Text = "Signal RF4"
        '
        'AsBinaryToolStripMenuItem3
        '
        Me.AsBinaryToolStripMenuItem3.Name = "AsBinaryToolStripMenuItem3"
        Me.AsBinaryToolStripMenuItem3.Size = New System.Drawing.Size(124, 22)
        Me.AsBinaryToolStripMenuItem3.Text = "As Binary"
        '
        'AsSDFToolStripMenuItem4
        '
        Me.AsSDFToolStripMenuItem4.Name = "AsSDFToolStripMenuItem4"
        Me.AsSDFToolStripMenuItem4.Size = New System.Drawing.Size(124, 22)
        Me.AsSDFToolStripMenuItem4.Text = "As SDF"
        '
        'AsCSVToolStripMenuItem2
        '
        Me.AsCSVToolStripMenuItem2.Name = "AsCSVToolStripMenuItem2"
        Me.AsCSVToolStripMenuItem2.Size = New System.Drawing.Size(124, 22)
        Me.AsCSVToolStripMenuItem2.Text = "As CSV"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(223, 6)
        '
        'FrequencyDataToClipboardToolStripMenuItem
        '
        Me.FrequencyDataToClipboardToolStripMenuItem.Name = "FrequencyDataToClipboardToolStripMenuItem"
        Me.FrequencyDataToClipboardToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FrequencyDataToClipboardToolStripMenuItem.Text = "Frequency Data to Clipboard"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(223, 6)
        '
        'FormattedResultsToolStripMenuItem
        '
        Me.FormattedResultsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VoltsVsTimeToolStripMenuItem, Me.PowerVsTimeToolStripMenuItem, Me.FrequencyVsTimeToolStripMenuItem, Me.PhaseVsTimeToolStripMenuItem, Me.DifferentialFrequencyVsTimeToolStripMenuItem, Me.DifferentialPhaseVsTimeToolStripMenuItem})
        Me.FormattedResultsToolStripMenuItem.Name = "FormattedResultsToolStripMenuItem"
        Me.FormattedResultsToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FormattedResultsToolStripMenuItem.Text = "Formatted Results"
        '
        'VoltsVsTimeToolStripMenuItem
        '
        Me.VoltsVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RF1ToolStripMenuItem, Me.RF2ToolStripMenuItem, Me.DT1ToolStripMenuItem, Me.DT2ToolStripMenuItem})
        Me.VoltsVsTimeToolStripMenuItem.Name = "VoltsVsTimeToolStripMenuItem"
        Me.VoltsVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.VoltsVsTimeToolStripMenuItem.Text = "Volts vs Time"
        '
        'RF1ToolStripMenuItem
        '
        Me.RF1ToolStripMenuItem.Name = "RF1ToolStripMenuItem"
        Me.RF1ToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RF1ToolStripMenuItem.Text = "RF1"
        '
        'RF2ToolStripMenuItem
        '
        Me.RF2ToolStripMenuItem.Name = "RF2ToolStripMenuItem"
        Me.RF2ToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RF2ToolStripMenuItem.Text = "RF2"
        '
        'DT1ToolStripMenuItem
        '
        Me.DT1ToolStripMenuItem.Name = "DT1ToolStripMenuItem"
        Me.DT1ToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DT1ToolStripMenuItem.Text = "RF3"
        '
        'DT2ToolStripMenuItem
        '
        Me.DT2ToolStripMenuItem.Name = "DT2ToolStripMenuItem"
        Me.DT2ToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DT2ToolStripMenuItem.Text = "RF4"
        '
        'PowerVsTimeToolStripMenuItem
        '
        Me.PowerVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RF1ToolStripMenuItem1, Me.RF2ToolStripMenuItem1, Me.DT1AverageToolStripMenuItem, Me.DT2AverageToolStripMenuItem})
        Me.PowerVsTimeToolStripMenuItem.Name = "PowerVsTimeToolStripMenuItem"
        Me.PowerVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.PowerVsTimeToolStripMenuItem.Text = "Power vs Time"
        '
        'RF1ToolStripMenuItem1
        '
        Me.RF1ToolStripMenuItem1.Name = "RF1ToolStripMenuItem1"
        Me.RF1ToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.RF1ToolStripMenuItem1.Text = "DT1"
        '
        'RF2ToolStripMenuItem1
        '
        Me.RF2ToolStripMenuItem1.Name = "RF2ToolStripMenuItem1"
        Me.RF2ToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.RF2ToolStripMenuItem1.Text = "DT2"
        '
        'DT1AverageToolStripMenuItem
        '
        Me.DT1AverageToolStripMenuItem.Name = "DT1AverageToolStripMenuItem"
        Me.DT1AverageToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DT1AverageToolStripMenuItem.Text = "DT1 Averaged"
        '
        'DT2AverageToolStripMenuItem
        '
        Me.DT2AverageToolStripMenuItem.Name = "DT2AverageToolStripMenuItem"
        Me.DT2AverageToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DT2AverageToolStripMenuItem.Text = "DT2 Averaged"
        '
        'FrequencyVsTimeToolStripMenuItem
        '
        Me.FrequencyVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RF1ToolStripMenuItem2, Me.RF2ToolStripMenuItem2, Me.RF1AveragToolStripMenuItem, Me.RF2AverageToolStripMenuItem})
        Me.FrequencyVsTimeToolStripMenuItem.Name = "FrequencyVsTimeToolStripMenuItem"
        Me.FrequencyVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.FrequencyVsTimeToolStripMenuItem.Text = "Frequency vs Time"
        '
        'RF1ToolStripMenuItem2
        '
        Me.RF1ToolStripMenuItem2.Name = "RF1ToolStripMenuItem2"
        Me.RF1ToolStripMenuItem2.Size = New System.Drawing.Size(150, 22)
        Me.RF1ToolStripMenuItem2.Text = "DT1"
        '
        'RF2ToolStripMenuItem2
        '
        Me.RF2ToolStripMenuItem2.Name = "RF2ToolStripMenuItem2"
        Me.RF2ToolStripMenuItem2.Size = New System.Drawing.Size(150, 22)
        Me.RF2ToolStripMenuItem2.Text = "DT2"
        '
        'RF1AveragToolStripMenuItem
        '
        Me.RF1AveragToolStripMenuItem.Name = "RF1AveragToolStripMenuItem"
        Me.RF1AveragToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RF1AveragToolStripMenuItem.Text = "DT1 Averaged"
        '
        'RF2AverageToolStripMenuItem
        '
        Me.RF2AverageToolStripMenuItem.Name = "RF2AverageToolStripMenuItem"
        Me.RF2AverageToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RF2AverageToolStripMenuItem.Text = "DT2 Averaged"
        '
        'PhaseVsTimeToolStripMenuItem
        '
        Me.PhaseVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RF1ToolStripMenuItem3, Me.RF2ToolStripMenuItem3, Me.RF1AverageToolStripMenuItem, Me.RF2AverageToolStripMenuItem1})
        Me.PhaseVsTimeToolStripMenuItem.Name = "PhaseVsTimeToolStripMenuItem"
        Me.PhaseVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.PhaseVsTimeToolStripMenuItem.Text = "Phase vs Time"
        '
        'RF1ToolStripMenuItem3
        '
        Me.RF1ToolStripMenuItem3.Name = "RF1ToolStripMenuItem3"
        Me.RF1ToolStripMenuItem3.Size = New System.Drawing.Size(150, 22)
        Me.RF1ToolStripMenuItem3.Text = "DT1"
        '
        'RF2ToolStripMenuItem3
        '
        Me.RF2ToolStripMenuItem3.Name = "RF2ToolStripMenuItem3"
        Me.RF2ToolStripMenuItem3.Size = New System.Drawing.Size(150, 22)
        Me.RF2ToolStripMenuItem3.Text = "DT2"
        '
        'RF1AverageToolStripMenuItem
        '
        Me.RF1AverageToolStripMenuItem.Name = "RF1AverageToolStripMenuItem"
        Me.RF1AverageToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RF1AverageToolStripMenuItem.Text = "DT1 Averaged"
        '
        'RF2AverageToolStripMenuItem1
        '
        Me.RF2AverageToolStripMenuItem1.Name = "RF2AverageToolStripMenuItem1"
        Me.RF2AverageToolStripMenuItem1.Size = New System.Drawing.Size(150, 22)
        Me.RF2AverageToolStripMenuItem1.Text = "DT2 Averaged"
        '
        'DifferentialFrequencyVsTimeToolStripMenuItem
        '
        Me.DifferentialFrequencyVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RawToolStripMenuItem, Me.AveragedToolStripMenuItem})
        Me.DifferentialFrequencyVsTimeToolStripMenuItem.Name = "DifferentialFrequencyVsTimeToolStripMenuItem"
        Me.DifferentialFrequencyVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DifferentialFrequencyVsTimeToolStripMenuItem.Text = "Differential Frequency vs Time"
        '
        'RawToolStripMenuItem
        '
        Me.RawToolStripMenuItem.Name = "RawToolStripMenuItem"
        Me.RawToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.RawToolStripMenuItem.Text = "Raw"
        '
        'AveragedToolStripMenuItem
        '
        Me.AveragedToolStripMenuItem.Name = "AveragedToolStripMenuItem"
        Me.AveragedToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AveragedToolStripMenuItem.Text = "Averaged"
        '
        'DifferentialPhaseVsTimeToolStripMenuItem
        '
        Me.DifferentialPhaseVsTimeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RawToolStripMenuItem1, Me.AveragedToolStripMenuItem1})
        Me.DifferentialPhaseVsTimeToolStripMenuItem.Name = "DifferentialPhaseVsTimeToolStripMenuItem"
        Me.DifferentialPhaseVsTimeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DifferentialPhaseVsTimeToolStripMenuItem.Text = "Differential Phase vs Time"
        '
        'RawToolStripMenuItem1
        '
        Me.RawToolStripMenuItem1.Name = "RawToolStripMenuItem1"
        Me.RawToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.RawToolStripMenuItem1.Text = "Raw"
        '
        'AveragedToolStripMenuItem1
        '
        Me.AveragedToolStripMenuItem1.Name = "AveragedToolStripMenuItem1"
        Me.AveragedToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.AveragedToolStripMenuItem1.Text = "Averaged"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(223, 6)
        '
        'PrintScreenToolStripMenuItem
        '
        Me.PrintScreenToolStripMenuItem.Name = "PrintScreenToolStripMenuItem"
        Me.PrintScreenToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.PrintScreenToolStripMenuItem.Text = "Print Screen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(223, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfirmYToolStripMenuItem})
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ConfirmYToolStripMenuItem
        '
        Me.ConfirmYToolStripMenuItem.Name = "ConfirmYToolStripMenuItem"
        Me.ConfirmYToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ConfirmYToolStripMenuItem.Text = "Confirm (Y)"
        '
        'ControlToolStripMenuItem
        '
        Me.ControlToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartToolStripMenuItem, Me.StopToolStripMenuItem, Me.ToolStripSeparator4, Me.HWInputSelectToolStripMenuItem, Me.LocalToolStripMenuItem})
        Me.ControlToolStripMenuItem.Name = "ControlToolStripMenuItem"
        Me.ControlToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ControlToolStripMenuItem.Text = "&Control"
        '
        'StartToolStripMenuItem
        '
        Me.StartToolStripMenuItem.Name = "StartToolStripMenuItem"
        Me.StartToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.StartToolStripMenuItem.Text = "Start"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(163, 6)
        '
        'HWInputSelectToolStripMenuItem
        '
        Me.HWInputSelectToolStripMenuItem.Name = "HWInputSelectToolStripMenuItem"
        Me.HWInputSelectToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.HWInputSelectToolStripMenuItem.Text = "HW Input Select"
        '
        'LocalToolStripMenuItem
        '
        Me.LocalToolStripMenuItem.Name = "LocalToolStripMenuItem"
        Me.LocalToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.LocalToolStripMenuItem.Text = "Local"
        '
        'UtilitiesToolStripMenuItem
        '
        Me.UtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetTC890ToolStripMenuItem, Me.CalibrateTC890ToolStripMenuItem, Me.ModifySystemToolStripMenuItem, Me.TC890ReferenceClockToolStripMenuItem, Me.ShowSystemInformationToolStripMenuItem, Me.ToolStripSeparator10, Me.CursorControlsToolStripMenuItem, Me.LaunchSegmentAnalyzerToolStripMenuItem, Me.CWAnalyzerToolStripMenuItem, Me.ToolStripSeparator3, Me.ClearAllCapturedFilesToolStripMenuItem, Me.CloseAllOpenPlotWindowsToolStripMenuItem, Me.ShowToolStripMenuItem, Me.ToolStripSeparator11, Me.TimeUnitsAdjustToolStripMenuItem, Me.ToolStripSeparator12, Me.ToolStripMenuItem2, Me.ToolStripSeparator13})
        Me.UtilitiesToolStripMenuItem.Name = "UtilitiesToolStripMenuItem"
        Me.UtilitiesToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.UtilitiesToolStripMenuItem.Text = "&Utilities"
        '
        'ResetTC890ToolStripMenuItem
        '
        Me.ResetTC890ToolStripMenuItem.Name = "ResetTC890ToolStripMenuItem"
        Me.ResetTC890ToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ResetTC890ToolStripMenuItem.Text = "Reset TC890"
        '
        'CalibrateTC890ToolStripMenuItem
        '
        Me.CalibrateTC890ToolStripMenuItem.Name = "CalibrateTC890ToolStripMenuItem"
        Me.CalibrateTC890ToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CalibrateTC890ToolStripMenuItem.Text = "Calibrate TC890"
        '
        'ModifySystemToolStripMenuItem
        '
        Me.ModifySystemToolStripMenuItem.Name = "ModifySystemToolStripMenuItem"
        Me.ModifySystemToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ModifySystemToolStripMenuItem.Text = "Modify System"
        '
        'TC890ReferenceClockToolStripMenuItem
        '
        Me.TC890ReferenceClockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtClkMenu, Me.InternalToolStripMenuItem})
        Me.TC890ReferenceClockToolStripMenuItem.Name = "TC890ReferenceClockToolStripMenuItem"
        Me.TC890ReferenceClockToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TC890ReferenceClockToolStripMenuItem.Text = "TC890 Reference Clock"
        '
        'ExtClkMenu
        '
        Me.ExtClkMenu.Name = "ExtClkMenu"
        Me.ExtClkMenu.Size = New System.Drawing.Size(124, 22)
        Me.ExtClkMenu.Text = "External"
        '
        'InternalToolStripMenuItem
        '
        Me.InternalToolStripMenuItem.Name = "InternalToolStripMenuItem"
        Me.InternalToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.InternalToolStripMenuItem.Text = "Internal"
        '
        'ShowSystemInformationToolStripMenuItem
        '
        Me.ShowSystemInformationToolStripMenuItem.Name = "ShowSystemInformationToolStripMenuItem"
        Me.ShowSystemInformationToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ShowSystemInformationToolStripMenuItem.Text = "Show System Information"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(231, 6)
        '
        'CursorControlsToolStripMenuItem
        '
        Me.CursorControlsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.DisableToolStripMenuItem})
        Me.CursorControlsToolStripMenuItem.Name = "CursorControlsToolStripMenuItem"
        Me.CursorControlsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CursorControlsToolStripMenuItem.Text = "Cursor Controls"
        '
        'EnableToolStripMenuItem
        '
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.EnableToolStripMenuItem.Text = "Enable"
        '
        'DisableToolStripMenuItem
        '
        Me.DisableToolStripMenuItem.Name = "DisableToolStripMenuItem"
        Me.DisableToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.DisableToolStripMenuItem.Text = "Disable"
        '
        'LaunchSegmentAnalyzerToolStripMenuItem
        '
        Me.LaunchSegmentAnalyzerToolStripMenuItem.Name = "LaunchSegmentAnalyzerToolStripMenuItem"
        Me.LaunchSegmentAnalyzerToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.LaunchSegmentAnalyzerToolStripMenuItem.Text = "Launch Segment Analyzer"
        '
        'CWAnalyzerToolStripMenuItem
        '
        Me.CWAnalyzerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem1, Me.DisableToolStripMenuItem1, Me.RF1ToolStripMenuItem4, Me.RF2ToolStripMenuItem4, Me.RF3ToolStripMenuItem, Me.RF4ToolStripMenuItem})
        Me.CWAnalyzerToolStripMenuItem.Name = "CWAnalyzerToolStripMenuItem"
        Me.CWAnalyzerToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CWAnalyzerToolStripMenuItem.Text = "CW Analyzer"
        '
        'EnableToolStripMenuItem1
        '
        Me.EnableToolStripMenuItem1.Name = "EnableToolStripMenuItem1"
        Me.EnableToolStripMenuItem1.Size = New System.Drawing.Size(114, 22)
        Me.EnableToolStripMenuItem1.Text = "Enable"
        '
        'DisableToolStripMenuItem1
        '
        Me.DisableToolStripMenuItem1.Name = "DisableToolStripMenuItem1"
        Me.DisableToolStripMenuItem1.Size = New System.Drawing.Size(114, 22)
        Me.DisableToolStripMenuItem1.Text = "Disable"
        '
        'RF1ToolStripMenuItem4
        '
        Me.RF1ToolStripMenuItem4.Name = "RF1ToolStripMenuItem4"
        Me.RF1ToolStripMenuItem4.Size = New System.Drawing.Size(114, 22)
        Me.RF1ToolStripMenuItem4.Text = "RF1"
        '
        'RF2ToolStripMenuItem4
        '
        Me.RF2ToolStripMenuItem4.Name = "RF2ToolStripMenuItem4"
        Me.RF2ToolStripMenuItem4.Size = New System.Drawing.Size(114, 22)
        Me.RF2ToolStripMenuItem4.Text = "RF2"
        '
        'RF3ToolStripMenuItem
        '
        Me.RF3ToolStripMenuItem.Name = "RF3ToolStripMenuItem"
        Me.RF3ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.RF3ToolStripMenuItem.Text = "RF3"
        '
        'RF4ToolStripMenuItem
        '
        Me.RF4ToolStripMenuItem.Name = "RF4ToolStripMenuItem"
        Me.RF4ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.RF4ToolStripMenuItem.Text = "RF4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(231, 6)
        '
        'ClearAllCapturedFilesToolStripMenuItem
        '
        Me.ClearAllCapturedFilesToolStripMenuItem.Name = "ClearAllCapturedFilesToolStripMenuItem"
        Me.ClearAllCapturedFilesToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ClearAllCapturedFilesToolStripMenuItem.Text = "Clear All Captured Files"
        '
        'CloseAllOpenPlotWindowsToolStripMenuItem
        '
        Me.CloseAllOpenPlotWindowsToolStripMenuItem.Name = "CloseAllOpenPlotWindowsToolStripMenuItem"
        Me.CloseAllOpenPlotWindowsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CloseAllOpenPlotWindowsToolStripMenuItem.Text = "Close All Open Plot Windows"
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.ShowToolStripMenuItem.Text = "Show Keyboard"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(231, 6)
        '
        'TimeUnitsAdjustToolStripMenuItem
        '
        Me.TimeUnitsAdjustToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsToolStripMenuItem, Me.MsToolStripMenuItem, Me.SToolStripMenuItem})
        Me.TimeUnitsAdjustToolStripMenuItem.Name = "TimeUnitsAdjustToolStripMenuItem"
        Me.TimeUnitsAdjustToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TimeUnitsAdjustToolStripMenuItem.Text = "Time Units Adjust"
        '
        'UsToolStripMenuItem
        '
        Me.UsToolStripMenuItem.Name = "UsToolStripMenuItem"
        Me.UsToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.UsToolStripMenuItem.Text = "us"
        '
        'MsToolStripMenuItem
        '
        Me.MsToolStripMenuItem.Name = "MsToolStripMenuItem"
        Me.MsToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.MsToolStripMenuItem.Text = "ms"
        '
        'SToolStripMenuItem
        '
        Me.SToolStripMenuItem.Name = "SToolStripMenuItem"
        Me.SToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.SToolStripMenuItem.Text = "s"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(234, 22)
        Me.ToolStripMenuItem2.Text = "Close Plot Windows"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(231, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutAgilentPulseAnalyzerToolStripMenuItem, Me.ToolStripSeparator6, Me.HelpOnRFPulseAnalyzerToolStripMenuItem, Me.ToolStripSeparator5, Me.ADCParameterCalculatorToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutAgilentPulseAnalyzerToolStripMenuItem
        '
        Me.AboutAgilentPulseAnalyzerToolStripMenuItem.Name = "AboutAgilentPulseAnalyzerToolStripMenuItem"
        Me.AboutAgilentPulseAnalyzerToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.AboutAgilentPulseAnalyzerToolStripMenuItem.Text = "&About"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(211, 6)
        '
        'HelpOnRFPulseAnalyzerToolStripMenuItem
        '
        Me.HelpOnRFPulseAnalyzerToolStripMenuItem.Name = "HelpOnRFPulseAnalyzerToolStripMenuItem"
        Me.HelpOnRFPulseAnalyzerToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.HelpOnRFPulseAnalyzerToolStripMenuItem.Text = "Help on RF Pulse Analyzer"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(211, 6)
        '
        'ADCParameterCalculatorToolStripMenuItem
        '
        Me.ADCParameterCalculatorToolStripMenuItem.Name = "ADCParameterCalculatorToolStripMenuItem"
        Me.ADCParameterCalculatorToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ADCParameterCalculatorToolStripMenuItem.Text = "ADC Parameter Calculator"
        '
        'PanelChart
        '
        Me.PanelChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelChart.Enabled = False
        Me.PanelChart.Location = New System.Drawing.Point(6, 30)
        Me.PanelChart.Name = "PanelChart"
        Me.PanelChart.Size = New System.Drawing.Size(956, 744)
        Me.PanelChart.TabIndex = 2
        '
        'CursorXSet
        '
        Me.CursorXSet.ActiveBarColor = System.Drawing.Color.Gainsboro
        Me.CursorXSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CursorXSet.BackColor = System.Drawing.Color.Transparent
        Me.CursorXSet.BarIndent = 15
        Me.CursorXSet.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.CursorXSet.InactiveLedColor = System.Drawing.Color.Yellow
        Me.CursorXSet.IndicatorWidth = 2
        Me.CursorXSet.Labels = New String(-1) {}
        Me.CursorXSet.LabelsPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        Me.CursorXSet.Location = New System.Drawing.Point(6, 774)
        Me.CursorXSet.Maximum = 1000000
        Me.CursorXSet.Name = "CursorXSet"
        Me.CursorXSet.Size = New System.Drawing.Size(770, 28)
        Me.CursorXSet.SliderSize = New System.Drawing.Size(30, 30)
        Me.CursorXSet.TabIndex = 3
        Me.CursorXSet.Text = "AdvancedSlider1"
        Me.CursorXSet.TicksLenght = 1
        Me.CursorXSet.TicksPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        '
        'CursorYSet
        '
        Me.CursorYSet.ActiveBarColor = System.Drawing.Color.Gainsboro
        Me.CursorYSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CursorYSet.BackColor = System.Drawing.Color.Transparent
        Me.CursorYSet.BarIndent = 15
        Me.CursorYSet.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.CursorYSet.InactiveLedColor = System.Drawing.Color.Yellow
        Me.CursorYSet.IndicatorWidth = 2
        Me.CursorYSet.Labels = New String(-1) {}
        Me.CursorYSet.LabelsPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        Me.CursorYSet.Location = New System.Drawing.Point(962, 30)
        Me.CursorYSet.Maximum = 1000000
        Me.CursorYSet.Name = "CursorYSet"
        Me.CursorYSet.Orientation = NineRays.Win.Widgets.Orientation.Vertical
        Me.CursorYSet.Size = New System.Drawing.Size(30, 744)
        Me.CursorYSet.SliderSize = New System.Drawing.Size(30, 30)
        Me.CursorYSet.TabIndex = 4
        Me.CursorYSet.Text = "AdvancedSlider1"
        Me.CursorYSet.TicksLenght = 1
        Me.CursorYSet.TicksPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        '
        'MkrSelect
        '
        Me.MkrSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MkrSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MkrSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MkrSelect.FormattingEnabled = True
        Me.MkrSelect.Items.AddRange(New Object() {"Mkr1", "Mkr2", "Mkr3", "Mkr4"})
        Me.MkrSelect.Location = New System.Drawing.Point(780, 776)
        Me.MkrSelect.Name = "MkrSelect"
        Me.MkrSelect.Size = New System.Drawing.Size(84, 21)
        Me.MkrSelect.TabIndex = 5
        '
        'MarkerAdvancebtn
        '
        Me.MarkerAdvancebtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarkerAdvancebtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerAdvancebtn.Location = New System.Drawing.Point(870, 774)
        Me.MarkerAdvancebtn.Name = "MarkerAdvancebtn"
        Me.MarkerAdvancebtn.Size = New System.Drawing.Size(90, 28)
        Me.MarkerAdvancebtn.TabIndex = 6
        Me.MarkerAdvancebtn.Text = "Next Marker"
        Me.MarkerAdvancebtn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1004, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Measurement:"
        '
        'DisplaySelect
        '
        Me.DisplaySelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DisplaySelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DisplaySelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplaySelect.FormattingEnabled = True
        Me.DisplaySelect.Items.AddRange(New Object() {"Volts vs Time", "Power vs Time", "Frequency vs Time", "Phase vs Time", "Differential Frequency vs Time", "Differential Phase vs Time"})
        Me.DisplaySelect.Location = New System.Drawing.Point(1004, 46)
        Me.DisplaySelect.Name = "DisplaySelect"
        Me.DisplaySelect.Size = New System.Drawing.Size(270, 24)
        Me.DisplaySelect.TabIndex = 8
        '
        'MainGroup
        '
        Me.MainGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainGroup.Controls.Add(Me.PresetBtn)
        Me.MainGroup.Controls.Add(Me.StartBtn)
        Me.MainGroup.Controls.Add(Me.TrigLed)
        Me.MainGroup.Controls.Add(Me.StopBtn)
        Me.MainGroup.Controls.Add(Me.Label8)
        Me.MainGroup.Controls.Add(Me.OVLabel)
        Me.MainGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainGroup.Location = New System.Drawing.Point(1004, 76)
        Me.MainGroup.Name = "MainGroup"
        Me.MainGroup.Size = New System.Drawing.Size(270, 100)
        Me.MainGroup.TabIndex = 15
        Me.MainGroup.TabStop = False
        Me.MainGroup.Text = "Main Control"
        '
        'PresetBtn
        '
        Me.PresetBtn.Location = New System.Drawing.Point(140, 20)
        Me.PresetBtn.Name = "PresetBtn"
        Me.PresetBtn.Size = New System.Drawing.Size(120, 32)
        Me.PresetBtn.TabIndex = 9
        Me.PresetBtn.Text = "Preset"
        Me.PresetBtn.UseVisualStyleBackColor = True
        '
        'StartBtn
        '
        Me.StartBtn.Location = New System.Drawing.Point(10, 20)
        Me.StartBtn.Name = "StartBtn"
        Me.StartBtn.Size = New System.Drawing.Size(120, 32)
        Me.StartBtn.TabIndex = 10
        Me.StartBtn.Text = "Start"
        Me.StartBtn.UseVisualStyleBackColor = True
        '
        'TrigLed
        '
        Me.TrigLed.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.TrigLed.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.TrigLed.InactiveLedColor = System.Drawing.Color.Gray
        Me.TrigLed.Location = New System.Drawing.Point(145, 68)
        Me.TrigLed.Name = "TrigLed"
        Me.TrigLed.Size = New System.Drawing.Size(14, 14)
        Me.TrigLed.TabIndex = 11
        Me.TrigLed.Text = "TrigLed"
        '
        'StopBtn
        '
        Me.StopBtn.Location = New System.Drawing.Point(10, 58)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(120, 32)
        Me.StopBtn.TabIndex = 12
        Me.StopBtn.Text = "Stop"
        Me.StopBtn.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(163, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Trig"
        '
        'OVLabel
        '
        Me.OVLabel.AutoSize = True
        Me.OVLabel.ForeColor = System.Drawing.Color.Red
        Me.OVLabel.Location = New System.Drawing.Point(210, 68)
        Me.OVLabel.Name = "OVLabel"
        Me.OVLabel.Size = New System.Drawing.Size(24, 13)
        Me.OVLabel.TabIndex = 14
        Me.OVLabel.Text = "OV"
        Me.OVLabel.Visible = False
        '
        'SettingsBtn
        '
        Me.SettingsBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingsBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingsBtn.Location = New System.Drawing.Point(1004, 182)
        Me.SettingsBtn.Name = "SettingsBtn"
        Me.SettingsBtn.Size = New System.Drawing.Size(270, 28)
        Me.SettingsBtn.TabIndex = 16
        Me.SettingsBtn.Text = "Settings"
        Me.SettingsBtn.UseVisualStyleBackColor = True
        '
        'AcqGroup
        '
        Me.AcqGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AcqGroup.Controls.Add(Me.ContDisplay)
        Me.AcqGroup.Controls.Add(Me.SingDisplay)
        Me.AcqGroup.Controls.Add(Me.DeepCapture)
        Me.AcqGroup.Controls.Add(Me.StreamBtn)
        Me.AcqGroup.Controls.Add(Me.LongFT)
        Me.AcqGroup.Controls.Add(Me.IfSubSampleBox)
        Me.AcqGroup.Controls.Add(Me.Label24)
        Me.AcqGroup.Controls.Add(Me.SegmentBox)
        Me.AcqGroup.Controls.Add(Me.CWProgress)
        Me.AcqGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcqGroup.Location = New System.Drawing.Point(1004, 214)
        Me.AcqGroup.Name = "AcqGroup"
        Me.AcqGroup.Size = New System.Drawing.Size(270, 150)
        Me.AcqGroup.TabIndex = 26
        Me.AcqGroup.TabStop = False
        Me.AcqGroup.Text = "Acquisition Mode"
        '
        'ContDisplay
        '
        Me.ContDisplay.AutoSize = True
        Me.ContDisplay.Location = New System.Drawing.Point(10, 20)
        Me.ContDisplay.Name = "ContDisplay"
        Me.ContDisplay.Size = New System.Drawing.Size(85, 17)
        Me.ContDisplay.TabIndex = 17
        Me.ContDisplay.Text = "Continuous"
        Me.ContDisplay.UseVisualStyleBackColor = True
        '
        'SingDisplay
        '
        Me.SingDisplay.AutoSize = True
        Me.SingDisplay.Location = New System.Drawing.Point(140, 20)
        Me.SingDisplay.Name = "SingDisplay"
        Me.SingDisplay.Size = New System.Drawing.Size(62, 17)
        Me.SingDisplay.TabIndex = 18
        Me.SingDisplay.Text = "Single"
        Me.SingDisplay.UseVisualStyleBackColor = True
        '
        'DeepCapture
        '
        Me.DeepCapture.AutoSize = True
        Me.DeepCapture.Location = New System.Drawing.Point(10, 43)
        Me.DeepCapture.Name = "DeepCapture"
        Me.DeepCapture.Size = New System.Drawing.Size(99, 17)
        Me.DeepCapture.TabIndex = 19
        Me.DeepCapture.Text = "Deep Capture"
        Me.DeepCapture.UseVisualStyleBackColor = True
        '
        'StreamBtn
        '
        Me.StreamBtn.AutoSize = True
        Me.StreamBtn.Location = New System.Drawing.Point(140, 43)
        Me.StreamBtn.Name = "StreamBtn"
        Me.StreamBtn.Size = New System.Drawing.Size(66, 17)
        Me.StreamBtn.TabIndex = 20
        Me.StreamBtn.Text = "Stream"
        Me.StreamBtn.UseVisualStyleBackColor = True
        '
        'LongFT
        '
        Me.LongFT.AutoSize = True
        Me.LongFT.Location = New System.Drawing.Point(10, 66)
        Me.LongFT.Name = "LongFT"
        Me.LongFT.Size = New System.Drawing.Size(71, 17)
        Me.LongFT.TabIndex = 21
        Me.LongFT.Text = "Long CW"
        Me.LongFT.UseVisualStyleBackColor = True
        '
        'IfSubSampleBox
        '
        Me.IfSubSampleBox.AutoSize = True
        Me.IfSubSampleBox.Location = New System.Drawing.Point(140, 66)
        Me.IfSubSampleBox.Name = "IfSubSampleBox"
        Me.IfSubSampleBox.Size = New System.Drawing.Size(116, 17)
        Me.IfSubSampleBox.TabIndex = 22
        Me.IfSubSampleBox.Text = "IF Sub-Sampling"
        Me.IfSubSampleBox.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 95)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(66, 13)
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "Segments:"
        '
        'SegmentBox
        '
        Me.SegmentBox.Location = New System.Drawing.Point(90, 92)
        Me.SegmentBox.Name = "SegmentBox"
        Me.SegmentBox.ReadOnly = True
        Me.SegmentBox.Size = New System.Drawing.Size(60, 20)
        Me.SegmentBox.TabIndex = 24
        '
        'CWProgress
        '
        Me.CWProgress.Location = New System.Drawing.Point(10, 122)
        Me.CWProgress.Maximum = 100
        Me.CWProgress.Minimum = 0
        Me.CWProgress.Name = "CWProgress"
        Me.CWProgress.Size = New System.Drawing.Size(250, 16)
        Me.CWProgress.Step = 1
        Me.CWProgress.TabIndex = 25
        Me.CWProgress.Visible = False
        '
        'XAxisPanel
        '
        Me.XAxisPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XAxisPanel.Controls.Add(Me.Label22)
        Me.XAxisPanel.Controls.Add(Me.XPerDivA)
        Me.XAxisPanel.Controls.Add(Me.ShapeLed8)
        Me.XAxisPanel.Controls.Add(Me.ScaleRndVoltsDnBtn)
        Me.XAxisPanel.Controls.Add(Me.ShapeLed7)
        Me.XAxisPanel.Controls.Add(Me.ScaleRndVoltsUpBtn)
        Me.XAxisPanel.Location = New System.Drawing.Point(1150, 448)
        Me.XAxisPanel.Name = "XAxisPanel"
        Me.XAxisPanel.Size = New System.Drawing.Size(95, 63)
        Me.XAxisPanel.TabIndex = 37
        '
        'TimeGroup
        '
        Me.TimeGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimeGroup.Controls.Add(Me.TimeWindVal)
        Me.TimeGroup.Controls.Add(Me.TimeSetTerm)
        Me.TimeGroup.Controls.Add(Me.ManSetBtn)
        Me.TimeGroup.Controls.Add(Me.DnTBtn)
        Me.TimeGroup.Controls.Add(Me.TimeWindow2)
        Me.TimeGroup.Controls.Add(Me.UpTBtn)
        Me.TimeGroup.Controls.Add(Me.Label85)
        Me.TimeGroup.Controls.Add(Me.SampFreqBox)
        Me.TimeGroup.Controls.Add(Me.Label6)
        Me.TimeGroup.Controls.Add(Me.sPoints)
        Me.TimeGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeGroup.Location = New System.Drawing.Point(1004, 368)
        Me.TimeGroup.Name = "TimeGroup"
        Me.TimeGroup.Size = New System.Drawing.Size(270, 150)
        Me.TimeGroup.TabIndex = 43
        Me.TimeGroup.TabStop = False
        Me.TimeGroup.Text = "Time Window"
        '
        'TimeWindVal
        '
        Me.TimeWindVal.DecimalPlaces = 3
        Me.TimeWindVal.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.TimeWindVal.Location = New System.Drawing.Point(10, 20)
        Me.TimeWindVal.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.TimeWindVal.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.TimeWindVal.Name = "TimeWindVal"
        Me.TimeWindVal.Size = New System.Drawing.Size(100, 20)
        Me.TimeWindVal.TabIndex = 27
        Me.TimeWindVal.Value = New Decimal(New Integer() {25, 0, 0, 65536})
        '
        'TimeSetTerm
        '
        Me.TimeSetTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TimeSetTerm.FormattingEnabled = True
        Me.TimeSetTerm.Items.AddRange(New Object() {"s", "ms", "us", "ns"})
        Me.TimeSetTerm.Location = New System.Drawing.Point(116, 20)
        Me.TimeSetTerm.Name = "TimeSetTerm"
        Me.TimeSetTerm.Size = New System.Drawing.Size(50, 21)
        Me.TimeSetTerm.TabIndex = 28
        '
        'ManSetBtn
        '
        Me.ManSetBtn.Location = New System.Drawing.Point(172, 18)
        Me.ManSetBtn.Name = "ManSetBtn"
        Me.ManSetBtn.Size = New System.Drawing.Size(88, 25)
        Me.ManSetBtn.TabIndex = 29
        Me.ManSetBtn.Text = "Set"
        Me.ManSetBtn.UseVisualStyleBackColor = True
        '
        'DnTBtn
        '
        Me.DnTBtn.Location = New System.Drawing.Point(10, 50)
        Me.DnTBtn.Name = "DnTBtn"
        Me.DnTBtn.Size = New System.Drawing.Size(60, 25)
        Me.DnTBtn.TabIndex = 30
        Me.DnTBtn.Text = "<<<"
        Me.DnTBtn.UseVisualStyleBackColor = True
        '
        'TimeWindow2
        '
        Me.TimeWindow2.AutoSize = True
        Me.TimeWindow2.Location = New System.Drawing.Point(80, 55)
        Me.TimeWindow2.Name = "TimeWindow2"
        Me.TimeWindow2.Size = New System.Drawing.Size(0, 13)
        Me.TimeWindow2.TabIndex = 31
        '
        'UpTBtn
        '
        Me.UpTBtn.Location = New System.Drawing.Point(200, 50)
        Me.UpTBtn.Name = "UpTBtn"
        Me.UpTBtn.Size = New System.Drawing.Size(60, 25)
        Me.UpTBtn.TabIndex = 32
        Me.UpTBtn.Text = ">>>"
        Me.UpTBtn.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(10, 86)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(52, 13)
        Me.Label85.TabIndex = 33
        Me.Label85.Text = "SaRate:"
        '
        'SampFreqBox
        '
        Me.SampFreqBox.AutoSize = True
        Me.SampFreqBox.Location = New System.Drawing.Point(66, 86)
        Me.SampFreqBox.Name = "SampFreqBox"
        Me.SampFreqBox.Size = New System.Drawing.Size(0, 13)
        Me.SampFreqBox.TabIndex = 34
        Me.SampFreqBox.TabStop = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "#Points:"
        '
        'sPoints
        '
        Me.sPoints.AutoSize = True
        Me.sPoints.Location = New System.Drawing.Point(66, 112)
        Me.sPoints.Name = "sPoints"
        Me.sPoints.Size = New System.Drawing.Size(0, 13)
        Me.sPoints.TabIndex = 36
        Me.sPoints.TabStop = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 13)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "X Axis / Div"
        '
        'XPerDivA
        '
        Me.XPerDivA.AutoSize = True
        Me.XPerDivA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPerDivA.Location = New System.Drawing.Point(4, 16)
        Me.XPerDivA.Name = "XPerDivA"
        Me.XPerDivA.Size = New System.Drawing.Size(0, 17)
        Me.XPerDivA.TabIndex = 38
        Me.XPerDivA.TabStop = True
        '
        'ShapeLed8
        '
        Me.ShapeLed8.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed8.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed8.Location = New System.Drawing.Point(13, 42)
        Me.ShapeLed8.Name = "ShapeLed8"
        Me.ShapeLed8.Shape = NineRays.Win.Widgets.ShapeKinds.RightArrowHead
        Me.ShapeLed8.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed8.TabIndex = 39
        Me.ShapeLed8.Text = "ShapeLed8"
        '
        'ScaleRndVoltsDnBtn
        '
        Me.ScaleRndVoltsDnBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleRndVoltsDnBtn.Location = New System.Drawing.Point(4, 39)
        Me.ScaleRndVoltsDnBtn.Name = "ScaleRndVoltsDnBtn"
        Me.ScaleRndVoltsDnBtn.Size = New System.Drawing.Size(40, 24)
        Me.ScaleRndVoltsDnBtn.TabIndex = 40
        Me.ScaleRndVoltsDnBtn.UseVisualStyleBackColor = True
        '
        'ShapeLed7
        '
        Me.ShapeLed7.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed7.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed7.Location = New System.Drawing.Point(60, 43)
        Me.ShapeLed7.Name = "ShapeLed7"
        Me.ShapeLed7.Shape = NineRays.Win.Widgets.ShapeKinds.LeftArrowHead
        Me.ShapeLed7.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed7.TabIndex = 41
        Me.ShapeLed7.Text = "ShapeLed7"
        '
        'ScaleRndVoltsUpBtn
        '
        Me.ScaleRndVoltsUpBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleRndVoltsUpBtn.Location = New System.Drawing.Point(50, 39)
        Me.ScaleRndVoltsUpBtn.Name = "ScaleRndVoltsUpBtn"
        Me.ScaleRndVoltsUpBtn.Size = New System.Drawing.Size(41, 24)
        Me.ScaleRndVoltsUpBtn.TabIndex = 42
        Me.ScaleRndVoltsUpBtn.UseVisualStyleBackColor = True
        '
        'FreqTimeBox
        '
        Me.FreqTimeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FreqTimeBox.Controls.Add(Me.CH1FreqPhaseBtn)
        Me.FreqTimeBox.Controls.Add(Me.FTDET1ChanBox)
        Me.FreqTimeBox.Controls.Add(Me.CH2FreqPhaseBtn)
        Me.FreqTimeBox.Controls.Add(Me.FTDet2ChanBox)
        Me.FreqTimeBox.Controls.Add(Me.PAvFreqLbl)
        Me.FreqTimeBox.Controls.Add(Me.PAvFreqResult)
        Me.FreqTimeBox.Controls.Add(Me.Label49)
        Me.FreqTimeBox.Controls.Add(Me.PointAverages)
        Me.FreqTimeBox.Controls.Add(Me.Label54)
        Me.FreqTimeBox.Controls.Add(Me.PulseSetForFreq)
        Me.FreqTimeBox.Controls.Add(Me.FTAveragesBox)
        Me.FreqTimeBox.Controls.Add(Me.AvgLabel)
        Me.FreqTimeBox.Controls.Add(Me.DecAvgLED)
        Me.FreqTimeBox.Controls.Add(Me.DecAvgBtn)
        Me.FreqTimeBox.Controls.Add(Me.FTavgSet)
        Me.FreqTimeBox.Controls.Add(Me.IncAvgLED)
        Me.FreqTimeBox.Controls.Add(Me.IncAvgBtn)
        Me.FreqTimeBox.Controls.Add(Me.FTavgDisplay)
        Me.FreqTimeBox.Controls.Add(Me.RemoveFreqBox)
        Me.FreqTimeBox.Controls.Add(Me.FreqSetManLbl)
        Me.FreqTimeBox.Controls.Add(Me.FBiasControl)
        Me.FreqTimeBox.Controls.Add(Me.FreqRefLabel)
        Me.FreqTimeBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqTimeBox.Location = New System.Drawing.Point(1004, 522)
        Me.FreqTimeBox.Name = "FreqTimeBox"
        Me.FreqTimeBox.Size = New System.Drawing.Size(270, 238)
        Me.FreqTimeBox.TabIndex = 66
        Me.FreqTimeBox.TabStop = False
        Me.FreqTimeBox.Visible = False
        '
        'CH1FreqPhaseBtn
        '
        Me.CH1FreqPhaseBtn.AutoSize = True
        Me.CH1FreqPhaseBtn.Location = New System.Drawing.Point(10, 22)
        Me.CH1FreqPhaseBtn.Name = "CH1FreqPhaseBtn"
        Me.CH1FreqPhaseBtn.Size = New System.Drawing.Size(47, 17)
        Me.CH1FreqPhaseBtn.TabIndex = 44
        Me.CH1FreqPhaseBtn.Text = "DT1"
        Me.CH1FreqPhaseBtn.UseVisualStyleBackColor = True
        '
        'FTDET1ChanBox
        '
        Me.FTDET1ChanBox.Location = New System.Drawing.Point(62, 19)
        Me.FTDET1ChanBox.Name = "FTDET1ChanBox"
        Me.FTDET1ChanBox.ReadOnly = True
        Me.FTDET1ChanBox.Size = New System.Drawing.Size(45, 20)
        Me.FTDET1ChanBox.TabIndex = 45
        '
        'CH2FreqPhaseBtn
        '
        Me.CH2FreqPhaseBtn.AutoSize = True
        Me.CH2FreqPhaseBtn.Location = New System.Drawing.Point(135, 22)
        Me.CH2FreqPhaseBtn.Name = "CH2FreqPhaseBtn"
        Me.CH2FreqPhaseBtn.Size = New System.Drawing.Size(47, 17)
        Me.CH2FreqPhaseBtn.TabIndex = 46
        Me.CH2FreqPhaseBtn.Text = "DT2"
        Me.CH2FreqPhaseBtn.UseVisualStyleBackColor = True
        '
        'FTDet2ChanBox
        '
        Me.FTDet2ChanBox.Location = New System.Drawing.Point(187, 19)
        Me.FTDet2ChanBox.Name = "FTDet2ChanBox"
        Me.FTDet2ChanBox.ReadOnly = True
        Me.FTDet2ChanBox.Size = New System.Drawing.Size(45, 20)
        Me.FTDet2ChanBox.TabIndex = 47
        '
        'PAvFreqLbl
        '
        Me.PAvFreqLbl.AutoSize = True
        Me.PAvFreqLbl.Location = New System.Drawing.Point(10, 50)
        Me.PAvFreqLbl.Name = "PAvFreqLbl"
        Me.PAvFreqLbl.Size = New System.Drawing.Size(30, 13)
        Me.PAvFreqLbl.TabIndex = 48
        Me.PAvFreqLbl.Text = "Avg:"
        '
        'PAvFreqResult
        '
        Me.PAvFreqResult.AutoSize = True
        Me.PAvFreqResult.Location = New System.Drawing.Point(100, 50)
        Me.PAvFreqResult.Name = "PAvFreqResult"
        Me.PAvFreqResult.Size = New System.Drawing.Size(0, 13)
        Me.PAvFreqResult.TabIndex = 49
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(10, 76)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(72, 13)
        Me.Label49.TabIndex = 50
        Me.Label49.Text = "Point Avgs:"
        '
        'PointAverages
        '
        Me.PointAverages.Location = New System.Drawing.Point(100, 73)
        Me.PointAverages.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.PointAverages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PointAverages.Name = "PointAverages"
        Me.PointAverages.Size = New System.Drawing.Size(80, 20)
        Me.PointAverages.TabIndex = 51
        Me.PointAverages.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(10, 102)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(52, 13)
        Me.Label54.TabIndex = 52
        Me.Label54.Text = "Pulse #:"
        '
        'PulseSetForFreq
        '
        Me.PulseSetForFreq.Location = New System.Drawing.Point(100, 99)
        Me.PulseSetForFreq.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.PulseSetForFreq.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PulseSetForFreq.Name = "PulseSetForFreq"
        Me.PulseSetForFreq.Size = New System.Drawing.Size(80, 20)
        Me.PulseSetForFreq.TabIndex = 53
        Me.PulseSetForFreq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FTAveragesBox
        '
        Me.FTAveragesBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FTAveragesBox.FormattingEnabled = True
        Me.FTAveragesBox.Items.AddRange(New Object() {"OFF", "4", "8", "16", "32", "64", "128", "256", "512", "1024", "2048"})
        Me.FTAveragesBox.Location = New System.Drawing.Point(190, 99)
        Me.FTAveragesBox.Name = "FTAveragesBox"
        Me.FTAveragesBox.Size = New System.Drawing.Size(70, 21)
        Me.FTAveragesBox.TabIndex = 54
        Me.FTAveragesBox.Visible = False
        '
        'AvgLabel
        '
        Me.AvgLabel.AutoSize = True
        Me.AvgLabel.Location = New System.Drawing.Point(10, 130)
        Me.AvgLabel.Name = "AvgLabel"
        Me.AvgLabel.Size = New System.Drawing.Size(63, 13)
        Me.AvgLabel.TabIndex = 55
        Me.AvgLabel.Text = "Averages:"
        '
        'DecAvgLED
        '
        Me.DecAvgLED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.DecAvgLED.InactiveLedColor = System.Drawing.Color.Black
        Me.DecAvgLED.Location = New System.Drawing.Point(106, 129)
        Me.DecAvgLED.Name = "DecAvgLED"
        Me.DecAvgLED.Shape = NineRays.Win.Widgets.ShapeKinds.DownArrowHead
        Me.DecAvgLED.Size = New System.Drawing.Size(17, 15)
        Me.DecAvgLED.TabIndex = 56
        Me.DecAvgLED.Text = "DecAvgLED"
        '
        'DecAvgBtn
        '
        Me.DecAvgBtn.Location = New System.Drawing.Point(100, 125)
        Me.DecAvgBtn.Name = "DecAvgBtn"
        Me.DecAvgBtn.Size = New System.Drawing.Size(30, 24)
        Me.DecAvgBtn.TabIndex = 57
        Me.DecAvgBtn.UseVisualStyleBackColor = True
        '
        'FTavgSet
        '
        Me.FTavgSet.AutoSize = True
        Me.FTavgSet.Location = New System.Drawing.Point(136, 130)
        Me.FTavgSet.Name = "FTavgSet"
        Me.FTavgSet.Size = New System.Drawing.Size(30, 13)
        Me.FTavgSet.TabIndex = 58
        Me.FTavgSet.Text = "OFF"
        '
        'IncAvgLED
        '
        Me.IncAvgLED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.IncAvgLED.InactiveLedColor = System.Drawing.Color.Black
        Me.IncAvgLED.Location = New System.Drawing.Point(186, 129)
        Me.IncAvgLED.Name = "IncAvgLED"
        Me.IncAvgLED.Shape = NineRays.Win.Widgets.ShapeKinds.UpArrowHead
        Me.IncAvgLED.Size = New System.Drawing.Size(17, 15)
        Me.IncAvgLED.TabIndex = 59
        Me.IncAvgLED.Text = "IncAvgLED"
        '
        'IncAvgBtn
        '
        Me.IncAvgBtn.Location = New System.Drawing.Point(180, 125)
        Me.IncAvgBtn.Name = "IncAvgBtn"
        Me.IncAvgBtn.Size = New System.Drawing.Size(30, 24)
        Me.IncAvgBtn.TabIndex = 60
        Me.IncAvgBtn.UseVisualStyleBackColor = True
        '
        'FTavgDisplay
        '
        Me.FTavgDisplay.AutoSize = True
        Me.FTavgDisplay.Location = New System.Drawing.Point(220, 130)
        Me.FTavgDisplay.Name = "FTavgDisplay"
        Me.FTavgDisplay.Size = New System.Drawing.Size(0, 13)
        Me.FTavgDisplay.TabIndex = 61
        '
        'RemoveFreqBox
        '
        Me.RemoveFreqBox.AutoSize = True
        Me.RemoveFreqBox.Location = New System.Drawing.Point(10, 158)
        Me.RemoveFreqBox.Name = "RemoveFreqBox"
        Me.RemoveFreqBox.Size = New System.Drawing.Size(101, 17)
        Me.RemoveFreqBox.TabIndex = 62
        Me.RemoveFreqBox.Text = "Remove Freq"
        Me.RemoveFreqBox.UseVisualStyleBackColor = True
        '
        'FreqSetManLbl
        '
        Me.FreqSetManLbl.AutoSize = True
        Me.FreqSetManLbl.Location = New System.Drawing.Point(10, 186)
        Me.FreqSetManLbl.Name = "FreqSetManLbl"
        Me.FreqSetManLbl.Size = New System.Drawing.Size(74, 13)
        Me.FreqSetManLbl.TabIndex = 63
        Me.FreqSetManLbl.Text = "Freq (MHz):"
        '
        'FBiasControl
        '
        Me.FBiasControl.DecimalPlaces = 3
        Me.FBiasControl.Location = New System.Drawing.Point(100, 183)
        Me.FBiasControl.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.FBiasControl.Name = "FBiasControl"
        Me.FBiasControl.Size = New System.Drawing.Size(110, 20)
        Me.FBiasControl.TabIndex = 64
        '
        'FreqRefLabel
        '
        Me.FreqRefLabel.AutoSize = True
        Me.FreqRefLabel.Location = New System.Drawing.Point(10, 212)
        Me.FreqRefLabel.Name = "FreqRefLabel"
        Me.FreqRefLabel.Size = New System.Drawing.Size(0, 13)
        Me.FreqRefLabel.TabIndex = 65
        '
        'MkrPanel
        '
        Me.MkrPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MkrPanel.Controls.Add(Me.MkrPanelTop)
        Me.MkrPanel.Controls.Add(Me.MkrPanelBottom)
        Me.MkrPanel.Location = New System.Drawing.Point(1004, 762)
        Me.MkrPanel.Name = "MkrPanel"
        Me.MkrPanel.Size = New System.Drawing.Size(270, 134)
        Me.MkrPanel.TabIndex = 91
        '
        'MkrPanelTop
        '
        Me.MkrPanelTop.BackColor = System.Drawing.Color.DimGray
        Me.MkrPanelTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed1)
        Me.MkrPanelTop.Controls.Add(Me.Label5)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1X)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1Y)
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed6)
        Me.MkrPanelTop.Controls.Add(Me.Label3)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2X)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2Y)
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed2)
        Me.MkrPanelTop.Controls.Add(Me.Label9)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1Xb)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1Yb)
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed3)
        Me.MkrPanelTop.Controls.Add(Me.Label11)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2Xb)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2Yb)
        Me.MkrPanelTop.Location = New System.Drawing.Point(3, 3)
        Me.MkrPanelTop.Name = "MkrPanelTop"
        Me.MkrPanelTop.Size = New System.Drawing.Size(264, 84)
        Me.MkrPanelTop.TabIndex = 83
        '
        'ShapeLed1
        '
        Me.ShapeLed1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed1.InactiveLedColor = System.Drawing.Color.Yellow
        Me.ShapeLed1.Location = New System.Drawing.Point(4, 7)
        Me.ShapeLed1.Name = "ShapeLed1"
        Me.ShapeLed1.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed1.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed1.TabIndex = 67
        Me.ShapeLed1.Text = "ShapeLed1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(15, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Mkr1:"
        '
        'VMkr1X
        '
        Me.VMkr1X.AutoSize = True
        Me.VMkr1X.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1X.ForeColor = System.Drawing.Color.White
        Me.VMkr1X.Location = New System.Drawing.Point(60, 5)
        Me.VMkr1X.Name = "VMkr1X"
        Me.VMkr1X.Size = New System.Drawing.Size(0, 13)
        Me.VMkr1X.TabIndex = 69
        '
        'VMkr1Y
        '
        Me.VMkr1Y.AutoSize = True
        Me.VMkr1Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1Y.ForeColor = System.Drawing.Color.White
        Me.VMkr1Y.Location = New System.Drawing.Point(155, 5)
        Me.VMkr1Y.Name = "VMkr1Y"
        Me.VMkr1Y.Size = New System.Drawing.Size(0, 13)
        Me.VMkr1Y.TabIndex = 70
        '
        'ShapeLed6
        '
        Me.ShapeLed6.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed6.InactiveLedColor = System.Drawing.Color.LimeGreen
        Me.ShapeLed6.Location = New System.Drawing.Point(4, 26)
        Me.ShapeLed6.Name = "ShapeLed6"
        Me.ShapeLed6.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed6.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed6.TabIndex = 71
        Me.ShapeLed6.Text = "ShapeLed6"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(15, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Mkr2:"
        '
        'VMkr2X
        '
        Me.VMkr2X.AutoSize = True
        Me.VMkr2X.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2X.ForeColor = System.Drawing.Color.White
        Me.VMkr2X.Location = New System.Drawing.Point(60, 24)
        Me.VMkr2X.Name = "VMkr2X"
        Me.VMkr2X.Size = New System.Drawing.Size(0, 13)
        Me.VMkr2X.TabIndex = 73
        '
        'VMkr2Y
        '
        Me.VMkr2Y.AutoSize = True
        Me.VMkr2Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2Y.ForeColor = System.Drawing.Color.White
        Me.VMkr2Y.Location = New System.Drawing.Point(155, 24)
        Me.VMkr2Y.Name = "VMkr2Y"
        Me.VMkr2Y.Size = New System.Drawing.Size(0, 13)
        Me.VMkr2Y.TabIndex = 74
        '
        'ShapeLed2
        '
        Me.ShapeLed2.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed2.InactiveLedColor = System.Drawing.Color.LightSkyBlue
        Me.ShapeLed2.Location = New System.Drawing.Point(4, 45)
        Me.ShapeLed2.Name = "ShapeLed2"
        Me.ShapeLed2.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed2.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed2.TabIndex = 75
        Me.ShapeLed2.Text = "ShapeLed2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(15, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "Mkr3:"
        '
        'VMkr1Xb
        '
        Me.VMkr1Xb.AutoSize = True
        Me.VMkr1Xb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1Xb.ForeColor = System.Drawing.Color.White
        Me.VMkr1Xb.Location = New System.Drawing.Point(60, 43)
        Me.VMkr1Xb.Name = "VMkr1Xb"
        Me.VMkr1Xb.Size = New System.Drawing.Size(0, 13)
        Me.VMkr1Xb.TabIndex = 77
        '
        'VMkr1Yb
        '
        Me.VMkr1Yb.AutoSize = True
        Me.VMkr1Yb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1Yb.ForeColor = System.Drawing.Color.White
        Me.VMkr1Yb.Location = New System.Drawing.Point(155, 43)
        Me.VMkr1Yb.Name = "VMkr1Yb"
        Me.VMkr1Yb.Size = New System.Drawing.Size(0, 13)
        Me.VMkr1Yb.TabIndex = 78
        '
        'ShapeLed3
        '
        Me.ShapeLed3.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed3.InactiveLedColor = System.Drawing.Color.Violet
        Me.ShapeLed3.Location = New System.Drawing.Point(4, 64)
        Me.ShapeLed3.Name = "ShapeLed3"
        Me.ShapeLed3.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed3.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed3.TabIndex = 79
        Me.ShapeLed3.Text = "ShapeLed3"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(15, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 80
        Me.Label11.Text = "Mkr4:"
        '
        'VMkr2Xb
        '
        Me.VMkr2Xb.AutoSize = True
        Me.VMkr2Xb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2Xb.ForeColor = System.Drawing.Color.White
        Me.VMkr2Xb.Location = New System.Drawing.Point(60, 62)
        Me.VMkr2Xb.Name = "VMkr2Xb"
        Me.VMkr2Xb.Size = New System.Drawing.Size(0, 13)
        Me.VMkr2Xb.TabIndex = 81
        '
        'VMkr2Yb
        '
        Me.VMkr2Yb.AutoSize = True
        Me.VMkr2Yb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2Yb.ForeColor = System.Drawing.Color.White
        Me.VMkr2Yb.Location = New System.Drawing.Point(155, 62)
        Me.VMkr2Yb.Name = "VMkr2Yb"
        Me.VMkr2Yb.Size = New System.Drawing.Size(0, 13)
        Me.VMkr2Yb.TabIndex = 82
        '
        'MkrPanelBottom
        '
        Me.MkrPanelBottom.BackColor = System.Drawing.Color.DimGray
        Me.MkrPanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MkrPanelBottom.Controls.Add(Me.Label4)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrXDelta)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrYDelta)
        Me.MkrPanelBottom.Controls.Add(Me.Label15)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrDXB)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrDYB)
        Me.MkrPanelBottom.Location = New System.Drawing.Point(3, 91)
        Me.MkrPanelBottom.Name = "MkrPanelBottom"
        Me.MkrPanelBottom.Size = New System.Drawing.Size(264, 40)
        Me.MkrPanelBottom.TabIndex = 90
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(4, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Delta 1-2:"
        '
        'VMkrXDelta
        '
        Me.VMkrXDelta.AutoSize = True
        Me.VMkrXDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrXDelta.ForeColor = System.Drawing.Color.White
        Me.VMkrXDelta.Location = New System.Drawing.Point(70, 3)
        Me.VMkrXDelta.Name = "VMkrXDelta"
        Me.VMkrXDelta.Size = New System.Drawing.Size(0, 13)
        Me.VMkrXDelta.TabIndex = 85
        '
        'VMkrYDelta
        '
        Me.VMkrYDelta.AutoSize = True
        Me.VMkrYDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrYDelta.ForeColor = System.Drawing.Color.White
        Me.VMkrYDelta.Location = New System.Drawing.Point(165, 3)
        Me.VMkrYDelta.Name = "VMkrYDelta"
        Me.VMkrYDelta.Size = New System.Drawing.Size(0, 13)
        Me.VMkrYDelta.TabIndex = 86
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(4, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 87
        Me.Label15.Text = "Delta 3-4:"
        '
        'VMkrDXB
        '
        Me.VMkrDXB.AutoSize = True
        Me.VMkrDXB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrDXB.ForeColor = System.Drawing.Color.White
        Me.VMkrDXB.Location = New System.Drawing.Point(70, 20)
        Me.VMkrDXB.Name = "VMkrDXB"
        Me.VMkrDXB.Size = New System.Drawing.Size(0, 13)
        Me.VMkrDXB.TabIndex = 88
        '
        'VMkrDYB
        '
        Me.VMkrDYB.AutoSize = True
        Me.VMkrDYB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrDYB.ForeColor = System.Drawing.Color.White
        Me.VMkrDYB.Location = New System.Drawing.Point(165, 20)
        Me.VMkrDYB.Name = "VMkrDYB"
        Me.VMkrDYB.Size = New System.Drawing.Size(0, 13)
        Me.VMkrDYB.TabIndex = 89
        '
        'YAxisGroup
        '
        Me.YAxisGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.YAxisGroup.Controls.Add(Me.YPerDivA)
        Me.YAxisGroup.Controls.Add(Me.ShapeLed5)
        Me.YAxisGroup.Controls.Add(Me.YAxisDown)
        Me.YAxisGroup.Controls.Add(Me.ShapeLed4)
        Me.YAxisGroup.Controls.Add(Me.YAxisUp)
        Me.YAxisGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisGroup.Location = New System.Drawing.Point(6, 806)
        Me.YAxisGroup.Name = "YAxisGroup"
        Me.YAxisGroup.Size = New System.Drawing.Size(152, 90)
        Me.YAxisGroup.TabIndex = 97
        Me.YAxisGroup.TabStop = False
        Me.YAxisGroup.Text = "Y Axis / Div"
        '
        'YPerDivA
        '
        Me.YPerDivA.AutoSize = True
        Me.YPerDivA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPerDivA.Location = New System.Drawing.Point(12, 18)
        Me.YPerDivA.Name = "YPerDivA"
        Me.YPerDivA.Size = New System.Drawing.Size(0, 17)
        Me.YPerDivA.TabIndex = 92
        Me.YPerDivA.TabStop = True
        '
        'ShapeLed5
        '
        Me.ShapeLed5.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed5.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed5.Location = New System.Drawing.Point(39, 48)
        Me.ShapeLed5.Name = "ShapeLed5"
        Me.ShapeLed5.Shape = NineRays.Win.Widgets.ShapeKinds.UpArrowHead
        Me.ShapeLed5.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed5.TabIndex = 93
        Me.ShapeLed5.Text = "ShapeLed5"
        '
        'YAxisDown
        '
        Me.YAxisDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisDown.Location = New System.Drawing.Point(20, 45)
        Me.YAxisDown.Name = "YAxisDown"
        Me.YAxisDown.Size = New System.Drawing.Size(56, 24)
        Me.YAxisDown.TabIndex = 94
        Me.YAxisDown.UseVisualStyleBackColor = True
        '
        'ShapeLed4
        '
        Me.ShapeLed4.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed4.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed4.Location = New System.Drawing.Point(94, 48)
        Me.ShapeLed4.Name = "ShapeLed4"
        Me.ShapeLed4.Shape = NineRays.Win.Widgets.ShapeKinds.DownArrowHead
        Me.ShapeLed4.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed4.TabIndex = 95
        Me.ShapeLed4.Text = "ShapeLed4"
        '
        'YAxisUp
        '
        Me.YAxisUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisUp.Location = New System.Drawing.Point(76, 45)
        Me.YAxisUp.Name = "YAxisUp"
        Me.YAxisUp.Size = New System.Drawing.Size(56, 24)
        Me.YAxisUp.TabIndex = 96
        Me.YAxisUp.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(170, 808)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(71, 13)
        Me.Label76.TabIndex = 98
        Me.Label76.Text = "Time Units:"
        '
        'UnitsBox
        '
        Me.UnitsBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnitsBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UnitsBox.FormattingEnabled = True
        Me.UnitsBox.Items.AddRange(New Object() {"us", "ms", "s"})
        Me.UnitsBox.Location = New System.Drawing.Point(170, 826)
        Me.UnitsBox.Name = "UnitsBox"
        Me.UnitsBox.Size = New System.Drawing.Size(70, 21)
        Me.UnitsBox.TabIndex = 99
        '
        'LineBox
        '
        Me.LineBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LineBox.AutoSize = True
        Me.LineBox.Checked = True
        Me.LineBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LineBox.Location = New System.Drawing.Point(256, 808)
        Me.LineBox.Name = "LineBox"
        Me.LineBox.Size = New System.Drawing.Size(81, 17)
        Me.LineBox.TabIndex = 100
        Me.LineBox.Text = "Show Lines"
        Me.LineBox.UseVisualStyleBackColor = True
        '
        'PointBox
        '
        Me.PointBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PointBox.AutoSize = True
        Me.PointBox.Location = New System.Drawing.Point(256, 830)
        Me.PointBox.Name = "PointBox"
        Me.PointBox.Size = New System.Drawing.Size(85, 17)
        Me.PointBox.TabIndex = 101
        Me.PointBox.Text = "Show Points"
        Me.PointBox.UseVisualStyleBackColor = True
        '
        'AutoScaleVoltTimeBox
        '
        Me.AutoScaleVoltTimeBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleVoltTimeBox.AutoSize = True
        Me.AutoScaleVoltTimeBox.Location = New System.Drawing.Point(256, 852)
        Me.AutoScaleVoltTimeBox.Name = "AutoScaleVoltTimeBox"
        Me.AutoScaleVoltTimeBox.Size = New System.Drawing.Size(98, 17)
        Me.AutoScaleVoltTimeBox.TabIndex = 102
        Me.AutoScaleVoltTimeBox.Text = "Auto Scale V/T"
        Me.AutoScaleVoltTimeBox.UseVisualStyleBackColor = True
        '
        'FreezeScale
        '
        Me.FreezeScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FreezeScale.AutoSize = True
        Me.FreezeScale.Location = New System.Drawing.Point(256, 874)
        Me.FreezeScale.Name = "FreezeScale"
        Me.FreezeScale.Size = New System.Drawing.Size(86, 17)
        Me.FreezeScale.TabIndex = 103
        Me.FreezeScale.Text = "Freeze Scale"
        Me.FreezeScale.UseVisualStyleBackColor = True
        '
        'AutoScaleBtn
        '
        Me.AutoScaleBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBtn.Location = New System.Drawing.Point(376, 810)
        Me.AutoScaleBtn.Name = "AutoScaleBtn"
        Me.AutoScaleBtn.Size = New System.Drawing.Size(100, 38)
        Me.AutoScaleBtn.TabIndex = 104
        Me.AutoScaleBtn.Text = "Auto Scale"
        Me.AutoScaleBtn.UseVisualStyleBackColor = True
        '
        'SetScaleBtn
        '
        Me.SetScaleBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetScaleBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetScaleBtn.Location = New System.Drawing.Point(376, 854)
        Me.SetScaleBtn.Name = "SetScaleBtn"
        Me.SetScaleBtn.Size = New System.Drawing.Size(100, 38)
        Me.SetScaleBtn.TabIndex = 105
        Me.SetScaleBtn.Text = "Set Scale"
        Me.SetScaleBtn.UseVisualStyleBackColor = True
        '
        'CentMkrBtn
        '
        Me.CentMkrBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CentMkrBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CentMkrBtn.Location = New System.Drawing.Point(486, 810)
        Me.CentMkrBtn.Name = "CentMkrBtn"
        Me.CentMkrBtn.Size = New System.Drawing.Size(100, 38)
        Me.CentMkrBtn.TabIndex = 106
        Me.CentMkrBtn.UseVisualStyleBackColor = True
        '
        'LegendBtn
        '
        Me.LegendBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LegendBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LegendBtn.Location = New System.Drawing.Point(486, 854)
        Me.LegendBtn.Name = "LegendBtn"
        Me.LegendBtn.Size = New System.Drawing.Size(100, 38)
        Me.LegendBtn.TabIndex = 107
        Me.LegendBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(600, 810)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Status:"
        '
        'StatusInd
        '
        Me.StatusInd.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.StatusInd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusInd.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StatusInd.InactiveLedColor = System.Drawing.Color.Gray
        Me.StatusInd.Location = New System.Drawing.Point(648, 812)
        Me.StatusInd.Name = "StatusInd"
        Me.StatusInd.Size = New System.Drawing.Size(10, 10)
        Me.StatusInd.TabIndex = 109
        Me.StatusInd.Text = "StatusInd"
        '
        'StatusDisplay
        '
        Me.StatusDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusDisplay.Location = New System.Drawing.Point(664, 810)
        Me.StatusDisplay.Name = "StatusDisplay"
        Me.StatusDisplay.Size = New System.Drawing.Size(330, 36)
        Me.StatusDisplay.TabIndex = 110
        '
        'SourceLabel
        '
        Me.SourceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SourceLabel.AutoSize = True
        Me.SourceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SourceLabel.Location = New System.Drawing.Point(600, 852)
        Me.SourceLabel.Name = "SourceLabel"
        Me.SourceLabel.Size = New System.Drawing.Size(0, 13)
        Me.SourceLabel.TabIndex = 111
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(600, 874)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 112
        Me.Label7.Text = "Ref:"
        '
        'ExtRefLbl
        '
        Me.ExtRefLbl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExtRefLbl.AutoSize = True
        Me.ExtRefLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtRefLbl.Location = New System.Drawing.Point(636, 874)
        Me.ExtRefLbl.Name = "ExtRefLbl"
        Me.ExtRefLbl.Size = New System.Drawing.Size(0, 13)
        Me.ExtRefLbl.TabIndex = 113
        '
        'CursorTimer
        '
        Me.CursorTimer.Interval = 250
        '
        'PlotTimer
        '
        Me.PlotTimer.Interval = 250
        '
        'oBWSingAcq
        '
        Me.oBWSingAcq.WorkerSupportsCancellation = True
        '
        'ORA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1280, 900)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PanelChart)
        Me.Controls.Add(Me.CursorYSet)
        Me.Controls.Add(Me.CursorXSet)
        Me.Controls.Add(Me.MkrSelect)
        Me.Controls.Add(Me.MarkerAdvancebtn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DisplaySelect)
        Me.Controls.Add(Me.MainGroup)
        Me.Controls.Add(Me.SettingsBtn)
        Me.Controls.Add(Me.AcqGroup)
        Me.Controls.Add(Me.XAxisPanel)
        Me.Controls.Add(Me.TimeGroup)
        Me.Controls.Add(Me.FreqTimeBox)
        Me.Controls.Add(Me.MkrPanel)
        Me.Controls.Add(Me.YAxisGroup)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.UnitsBox)
        Me.Controls.Add(Me.LineBox)
        Me.Controls.Add(Me.PointBox)
        Me.Controls.Add(Me.AutoScaleVoltTimeBox)
        Me.Controls.Add(Me.FreezeScale)
        Me.Controls.Add(Me.AutoScaleBtn)
        Me.Controls.Add(Me.SetScaleBtn)
        Me.Controls.Add(Me.CentMkrBtn)
        Me.Controls.Add(Me.LegendBtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusInd)
        Me.Controls.Add(Me.StatusDisplay)
        Me.Controls.Add(Me.SourceLabel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ExtRefLbl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ORA"
        Me.Text = "RADAR Pulse Analyzer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.MainGroup.ResumeLayout(False)
        Me.MainGroup.PerformLayout()
        Me.AcqGroup.ResumeLayout(False)
        Me.AcqGroup.PerformLayout()
        Me.TimeGroup.ResumeLayout(False)
        Me.TimeGroup.PerformLayout()
        Me.FreqTimeBox.ResumeLayout(False)
        Me.FreqTimeBox.PerformLayout()
        Me.MkrPanel.ResumeLayout(False)
        Me.MkrPanelTop.ResumeLayout(False)
        Me.MkrPanelTop.PerformLayout()
        Me.MkrPanelBottom.ResumeLayout(False)
        Me.MkrPanelBottom.PerformLayout()
        Me.YAxisGroup.ResumeLayout(False)
        Me.YAxisGroup.PerformLayout()
        CType(Me.TimeWindVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PointAverages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PulseSetForFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FBiasControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents XAxisPanel As System.Windows.Forms.Panel
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresetTC890ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StateToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSignalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsBinaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsSDFToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsSDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SignalRF2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsBinaryToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsSDFToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsCSVToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SignalRF3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsBinaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsSDFToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SignalRF4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsBinaryToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsSDFToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AsCSVToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FrequencyDataToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormattedResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VoltsVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DT1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DT2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PowerVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF1ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF1ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF1AveragToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2AverageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhaseVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF1ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RF2ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
End Class
