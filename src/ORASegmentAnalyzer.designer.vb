Partial Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ORASegmentAnalyzer))
        Me.FolderBrowserDialogProcess = New System.Windows.Forms.FolderBrowserDialog()
        Me.FilePathBox = New System.Windows.Forms.Label()
        Me.StatusDisplay = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PASProcess = New System.Windows.Forms.Button()
        Me.FileReadBox = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.oBWManConvert = New System.ComponentModel.BackgroundWorker()
        Me.FileProcBox = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.MaxTabularLength = New System.Windows.Forms.ComboBox()
        Me.OverallBar = New System.Windows.Forms.ProgressBar()
        Me.ScreenCapBtn = New System.Windows.Forms.Button()
        Me.SaveFileDialogbmp = New System.Windows.Forms.SaveFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PulseCountLbl = New System.Windows.Forms.Label()
        Me.CH1Button = New System.Windows.Forms.RadioButton()
        Me.CH2Button = New System.Windows.Forms.RadioButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.EngUnits = New System.Windows.Forms.RadioButton()
        Me.NumUnits = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PulseDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeakAmplitudeRFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeakAmplitudeDetectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AvergeFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EndFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyDeviationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmplitudeDroopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyExcursionMHzuSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RiseTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FallTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiplePulseParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PWVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRIVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RiseTimeVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FallTimeVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRFVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyAverageVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyDeviationVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyExcursionVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmplitudePeakVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmplitudeDroopVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.IndividualPulsesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearAllPlotWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchResultsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowParameterAdjustmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointAvgAdjust = New System.Windows.Forms.NumericUpDown()
        Me.ParameterBox = New System.Windows.Forms.GroupBox()
        Me.RiseFallTimeSet = New System.Windows.Forms.ComboBox()
        Me.CalEnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.AmpEndRefSet = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.AmpStartRefSet = New System.Windows.Forms.NumericUpDown()
        Me.FreqEndRefSet = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FreqStartRefSet = New System.Windows.Forms.NumericUpDown()
        Me.ApplyBtn = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PulseSens = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.EdgeRingSet = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Res1Box = New System.Windows.Forms.RichTextBox()
        Me.Res2Box = New System.Windows.Forms.RichTextBox()
        Me.Res3Box = New System.Windows.Forms.RichTextBox()
        Me.Res4Box = New System.Windows.Forms.RichTextBox()
        Me.Res5Box = New System.Windows.Forms.RichTextBox()
        Me.MeasSelectBox1 = New System.Windows.Forms.ComboBox()
        Me.MeasSelectBox2 = New System.Windows.Forms.ComboBox()
        Me.MeasSelectBox3 = New System.Windows.Forms.ComboBox()
        Me.MeasSelectBox4 = New System.Windows.Forms.ComboBox()
        Me.MeasSelectBox5 = New System.Windows.Forms.ComboBox()
        Me.ResBox0 = New System.Windows.Forms.RichTextBox()
        Me.FirstPulseControl = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UserSelctBtn = New System.Windows.Forms.RadioButton()
        Me.AmplitudeSelectBtn = New System.Windows.Forms.RadioButton()
        Me.FreqSelectBtn = New System.Windows.Forms.RadioButton()
        Me.TimingSelectBtn = New System.Windows.Forms.RadioButton()
        Me.ResCntLbl = New System.Windows.Forms.Label()
        Me.ResLbl = New System.Windows.Forms.Label()
        Me.PulsePlotBtn = New System.Windows.Forms.Button()
        Me.ClosePlotBtn = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PWHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRIHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RiseTimeHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FallTimeHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PRFHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyAvgHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyStartHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyStopHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyDeviationHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyExcursionHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmplitudePeakHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmplitudeDroopHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox15.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PointAvgAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ParameterBox.SuspendLayout()
        CType(Me.AmpEndRefSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmpStartRefSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqEndRefSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqStartRefSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PulseSens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EdgeRingSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstPulseControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FilePathBox
        '
        Me.FilePathBox.AutoSize = True
        Me.FilePathBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilePathBox.Location = New System.Drawing.Point(192, 30)
        Me.FilePathBox.Name = "FilePathBox"
        Me.FilePathBox.Size = New System.Drawing.Size(231, 12)
        Me.FilePathBox.TabIndex = 254
        Me.FilePathBox.Text = "C:Program Files\Agilent\Streaming Captures"
        '
        'oBWManConvert
        '
        Me.oBWManConvert.WorkerReportsProgress = True
        '
        'StatusDisplay
        '
        Me.StatusDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusDisplay.AutoSize = True
        Me.StatusDisplay.Location = New System.Drawing.Point(6, 710)
        Me.StatusDisplay.Name = "StatusDisplay"
        Me.StatusDisplay.Size = New System.Drawing.Size(37, 13)
        Me.StatusDisplay.TabIndex = 255
        Me.StatusDisplay.Text = "Status"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 704)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStrip1.TabIndex = 256
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'PASProcess
        '
        Me.PASProcess.BackColor = System.Drawing.Color.LightBlue
        Me.PASProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASProcess.Location = New System.Drawing.Point(12, 30)
        Me.PASProcess.Name = "PASProcess"
        Me.PASProcess.Size = New System.Drawing.Size(169, 36)
        Me.PASProcess.TabIndex = 273
        Me.PASProcess.Text = "Process RF Segment Files"
        Me.PASProcess.UseVisualStyleBackColor = False
        '
        'FileReadBox
        '
        Me.FileReadBox.AutoSize = True
        Me.FileReadBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileReadBox.Location = New System.Drawing.Point(6, 96)
        Me.FileReadBox.Name = "FileReadBox"
        Me.FileReadBox.Size = New System.Drawing.Size(47, 15)
        Me.FileReadBox.TabIndex = 274
        Me.FileReadBox.Text = "1/1/09"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(24, 78)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 13)
        Me.Label12.TabIndex = 277
        Me.Label12.Text = "File Processing Start/Stop"
        '
        'FileProcBox
        '
        Me.FileProcBox.AutoSize = True
        Me.FileProcBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileProcBox.Location = New System.Drawing.Point(6, 125)
        Me.FileProcBox.Name = "FileProcBox"
        Me.FileProcBox.Size = New System.Drawing.Size(47, 15)
        Me.FileProcBox.TabIndex = 280
        Me.FileProcBox.Text = "1/1/09"
        '
        'Label117
        '
        Me.Label117.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(877, 66)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(127, 13)
        Me.Label117.TabIndex = 283
        Me.Label117.Text = "Displayed Results Length"
        Me.Label117.Visible = False
        '
        'MaxTabularLength
        '
        Me.MaxTabularLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MaxTabularLength.FormattingEnabled = True
        Me.MaxTabularLength.Items.AddRange(New Object() {"30", "50", "100", "250", "500", "1000", "2000", "5000", "10000", "ALL"})
        Me.MaxTabularLength.Location = New System.Drawing.Point(883, 82)
        Me.MaxTabularLength.Name = "MaxTabularLength"
        Me.MaxTabularLength.Size = New System.Drawing.Size(121, 21)
        Me.MaxTabularLength.TabIndex = 282
        Me.MaxTabularLength.Visible = False
        '
        'OverallBar
        '
        Me.OverallBar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OverallBar.Location = New System.Drawing.Point(158, 681)
        Me.OverallBar.Name = "OverallBar"
        Me.OverallBar.Size = New System.Drawing.Size(852, 18)
        Me.OverallBar.Step = 1
        Me.OverallBar.TabIndex = 285
        '
        'ScreenCapBtn
        '
        Me.ScreenCapBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScreenCapBtn.Image = CType(resources.GetObject("ScreenCapBtn.Image"), System.Drawing.Image)
        Me.ScreenCapBtn.Location = New System.Drawing.Point(6, 669)
        Me.ScreenCapBtn.Name = "ScreenCapBtn"
        Me.ScreenCapBtn.Size = New System.Drawing.Size(66, 30)
        Me.ScreenCapBtn.TabIndex = 286
        Me.ScreenCapBtn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(191, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 15)
        Me.Label2.TabIndex = 287
        Me.Label2.Text = "Pulse Count:"
        '
        'PulseCountLbl
        '
        Me.PulseCountLbl.AutoSize = True
        Me.PulseCountLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseCountLbl.Location = New System.Drawing.Point(285, 51)
        Me.PulseCountLbl.Name = "PulseCountLbl"
        Me.PulseCountLbl.Size = New System.Drawing.Size(15, 15)
        Me.PulseCountLbl.TabIndex = 288
        Me.PulseCountLbl.Text = "1"
        '
        'CH1Button
        '
        Me.CH1Button.AutoSize = True
        Me.CH1Button.Checked = True
        Me.CH1Button.Location = New System.Drawing.Point(6, 22)
        Me.CH1Button.Name = "CH1Button"
        Me.CH1Button.Size = New System.Drawing.Size(85, 19)
        Me.CH1Button.TabIndex = 289
        Me.CH1Button.TabStop = True
        Me.CH1Button.Text = "DT1 Data"
        Me.CH1Button.UseVisualStyleBackColor = True
        '
        'CH2Button
        '
        Me.CH2Button.AutoSize = True
        Me.CH2Button.Location = New System.Drawing.Point(6, 46)
        Me.CH2Button.Name = "CH2Button"
        Me.CH2Button.Size = New System.Drawing.Size(85, 19)
        Me.CH2Button.TabIndex = 290
        Me.CH2Button.Text = "DT2 Data"
        Me.CH2Button.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.EngUnits)
        Me.GroupBox15.Controls.Add(Me.NumUnits)
        Me.GroupBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(6, 588)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(146, 68)
        Me.GroupBox15.TabIndex = 291
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Export Units"
        '
        'EngUnits
        '
        Me.EngUnits.AutoSize = True
        Me.EngUnits.Location = New System.Drawing.Point(6, 14)
        Me.EngUnits.Name = "EngUnits"
        Me.EngUnits.Size = New System.Drawing.Size(113, 21)
        Me.EngUnits.TabIndex = 5
        Me.EngUnits.Text = "Engineering"
        Me.EngUnits.UseVisualStyleBackColor = True
        '
        'NumUnits
        '
        Me.NumUnits.AutoSize = True
        Me.NumUnits.Checked = True
        Me.NumUnits.Location = New System.Drawing.Point(6, 35)
        Me.NumUnits.Name = "NumUnits"
        Me.NumUnits.Size = New System.Drawing.Size(85, 21)
        Me.NumUnits.TabIndex = 6
        Me.NumUnits.TabStop = True
        Me.NumUnits.Text = "Numeric"
        Me.NumUnits.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem2, Me.SearchResultsToolStripMenuItem, Me.ParametersToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 292
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecallToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem5, Me.ToolStripMenuItem3, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'RecallToolStripMenuItem
        '
        Me.RecallToolStripMenuItem.Enabled = False
        Me.RecallToolStripMenuItem.Name = "RecallToolStripMenuItem"
        Me.RecallToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.RecallToolStripMenuItem.Text = "&Recall Folder for Processing"
        Me.RecallToolStripMenuItem.Visible = False
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TableDataToolStripMenuItem, Me.ScreenToolStripMenuItem, Me.ToolStripSeparator2, Me.PulseDataToolStripMenuItem, Me.MultiplePulseParametersToolStripMenuItem})
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'TableDataToolStripMenuItem
        '
        Me.TableDataToolStripMenuItem.Name = "TableDataToolStripMenuItem"
        Me.TableDataToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.TableDataToolStripMenuItem.Text = "&Table Data"
        '
        'ScreenToolStripMenuItem
        '
        Me.ScreenToolStripMenuItem.Name = "ScreenToolStripMenuItem"
        Me.ScreenToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ScreenToolStripMenuItem.Text = "&Screen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(214, 6)
        '
        'PulseDataToolStripMenuItem
        '
        Me.PulseDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PRIToolStripMenuItem, Me.PWToolStripMenuItem, Me.ToolStripMenuItem1, Me.PeakAmplitudeRFToolStripMenuItem, Me.PeakAmplitudeDetectedToolStripMenuItem, Me.AvergeFrequencyToolStripMenuItem, Me.StartFrequencyToolStripMenuItem, Me.EndFrequencyToolStripMenuItem, Me.FrequencyDeviationToolStripMenuItem, Me.AmplitudeDroopToolStripMenuItem, Me.FrequencyExcursionMHzuSToolStripMenuItem, Me.RiseTimeToolStripMenuItem, Me.FallTimeToolStripMenuItem})
        Me.PulseDataToolStripMenuItem.Name = "PulseDataToolStripMenuItem"
        Me.PulseDataToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.PulseDataToolStripMenuItem.Text = "Individual &Pulse Parameters"
        '
        'PRIToolStripMenuItem
        '
        Me.PRIToolStripMenuItem.Name = "PRIToolStripMenuItem"
        Me.PRIToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.PRIToolStripMenuItem.Text = "P&RI"
        '
        'PWToolStripMenuItem
        '
        Me.PWToolStripMenuItem.Name = "PWToolStripMenuItem"
        Me.PWToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.PWToolStripMenuItem.Text = "P&W"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItem1.Text = "PR&F"
        '
        'PeakAmplitudeRFToolStripMenuItem
        '
        Me.PeakAmplitudeRFToolStripMenuItem.Name = "PeakAmplitudeRFToolStripMenuItem"
        Me.PeakAmplitudeRFToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.PeakAmplitudeRFToolStripMenuItem.Text = "&Peak Amplitude RF"
        '
        'PeakAmplitudeDetectedToolStripMenuItem
        '
        Me.PeakAmplitudeDetectedToolStripMenuItem.Name = "PeakAmplitudeDetectedToolStripMenuItem"
        Me.PeakAmplitudeDetectedToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.PeakAmplitudeDetectedToolStripMenuItem.Text = "Peak Amplitude &Detected"
        '
        'AvergeFrequencyToolStripMenuItem
        '
        Me.AvergeFrequencyToolStripMenuItem.Name = "AvergeFrequencyToolStripMenuItem"
        Me.AvergeFrequencyToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AvergeFrequencyToolStripMenuItem.Text = "Averge Frequenc&y"
        '
        'StartFrequencyToolStripMenuItem
        '
        Me.StartFrequencyToolStripMenuItem.Name = "StartFrequencyToolStripMenuItem"
        Me.StartFrequencyToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.StartFrequencyToolStripMenuItem.Text = "&Start Frequency"
        '
        'EndFrequencyToolStripMenuItem
        '
        Me.EndFrequencyToolStripMenuItem.Name = "EndFrequencyToolStripMenuItem"
        Me.EndFrequencyToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.EndFrequencyToolStripMenuItem.Text = "&End Frequency"
        '
        'FrequencyDeviationToolStripMenuItem
        '
        Me.FrequencyDeviationToolStripMenuItem.Name = "FrequencyDeviationToolStripMenuItem"
        Me.FrequencyDeviationToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.FrequencyDeviationToolStripMenuItem.Text = "Frequency De&viation"
        '
        'AmplitudeDroopToolStripMenuItem
        '
        Me.AmplitudeDroopToolStripMenuItem.Name = "AmplitudeDroopToolStripMenuItem"
        Me.AmplitudeDroopToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AmplitudeDroopToolStripMenuItem.Text = "&Amplitude Droop"
        '
        'FrequencyExcursionMHzuSToolStripMenuItem
        '
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Name = "FrequencyExcursionMHzuSToolStripMenuItem"
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Text = "Frequency E&xcursion (MHz/uS)"
        '
        'RiseTimeToolStripMenuItem
        '
        Me.RiseTimeToolStripMenuItem.Name = "RiseTimeToolStripMenuItem"
        Me.RiseTimeToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.RiseTimeToolStripMenuItem.Text = "Rise Time"
        '
        'FallTimeToolStripMenuItem
        '
        Me.FallTimeToolStripMenuItem.Name = "FallTimeToolStripMenuItem"
        Me.FallTimeToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.FallTimeToolStripMenuItem.Text = "Fall Time"
        '
        'MultiplePulseParametersToolStripMenuItem
        '
        Me.MultiplePulseParametersToolStripMenuItem.Name = "MultiplePulseParametersToolStripMenuItem"
        Me.MultiplePulseParametersToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.MultiplePulseParametersToolStripMenuItem.Text = "&Multiple Pulse Parameters"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(224, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem5.Text = "Select New Capture &Directory"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem3.Text = "&Assign User Settings"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(224, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TraceToolStripMenuItem, Me.HistogramToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripSeparator4, Me.IndividualPulsesToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripSeparator5, Me.ClearAllPlotWindowsToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(75, 20)
        Me.ToolStripMenuItem2.Text = "&Plot Results"
        '
        'TraceToolStripMenuItem
        '
        Me.TraceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PWVsTimeToolStripMenuItem, Me.PRIVsTimeToolStripMenuItem, Me.RiseTimeVsTimeToolStripMenuItem, Me.FallTimeVsTimeToolStripMenuItem, Me.PRFVsTimeToolStripMenuItem, Me.FrequencyAverageVsTimeToolStripMenuItem, Me.FrequencyDeviationVsTimeToolStripMenuItem, Me.FrequencyExcursionVsTimeToolStripMenuItem, Me.AmplitudePeakVsTimeToolStripMenuItem, Me.AmplitudeDroopVsTimeToolStripMenuItem})
        Me.TraceToolStripMenuItem.Name = "TraceToolStripMenuItem"
        Me.TraceToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.TraceToolStripMenuItem.Text = "&Trace"
        '
        'PWVsTimeToolStripMenuItem
        '
        Me.PWVsTimeToolStripMenuItem.Name = "PWVsTimeToolStripMenuItem"
        Me.PWVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PWVsTimeToolStripMenuItem.Text = "PW vs Time"
        '
        'PRIVsTimeToolStripMenuItem
        '
        Me.PRIVsTimeToolStripMenuItem.Name = "PRIVsTimeToolStripMenuItem"
        Me.PRIVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PRIVsTimeToolStripMenuItem.Text = "PRI vs Time"
        '
        'RiseTimeVsTimeToolStripMenuItem
        '
        Me.RiseTimeVsTimeToolStripMenuItem.Name = "RiseTimeVsTimeToolStripMenuItem"
        Me.RiseTimeVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.RiseTimeVsTimeToolStripMenuItem.Text = "Rise Time vs Time"
        '
        'FallTimeVsTimeToolStripMenuItem
        '
        Me.FallTimeVsTimeToolStripMenuItem.Name = "FallTimeVsTimeToolStripMenuItem"
        Me.FallTimeVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FallTimeVsTimeToolStripMenuItem.Text = "Fall Time vs Time"
        '
        'PRFVsTimeToolStripMenuItem
        '
        Me.PRFVsTimeToolStripMenuItem.Name = "PRFVsTimeToolStripMenuItem"
        Me.PRFVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.PRFVsTimeToolStripMenuItem.Text = "PRF vs Time"
        '
        'FrequencyAverageVsTimeToolStripMenuItem
        '
        Me.FrequencyAverageVsTimeToolStripMenuItem.Name = "FrequencyAverageVsTimeToolStripMenuItem"
        Me.FrequencyAverageVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FrequencyAverageVsTimeToolStripMenuItem.Text = "Frequency Average vs Time"
        '
        'FrequencyDeviationVsTimeToolStripMenuItem
        '
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Name = "FrequencyDeviationVsTimeToolStripMenuItem"
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Text = "Frequency Deviation vs Time"
        '
        'FrequencyExcursionVsTimeToolStripMenuItem
        '
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Name = "FrequencyExcursionVsTimeToolStripMenuItem"
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Text = "Frequency Excursion vs Time"
        '
        'AmplitudePeakVsTimeToolStripMenuItem
        '
        Me.AmplitudePeakVsTimeToolStripMenuItem.Name = "AmplitudePeakVsTimeToolStripMenuItem"
        Me.AmplitudePeakVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AmplitudePeakVsTimeToolStripMenuItem.Text = "Amplitude Peak vs Time"
        '
        'AmplitudeDroopVsTimeToolStripMenuItem
        '
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Name = "AmplitudeDroopVsTimeToolStripMenuItem"
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Text = "Amplitude Droop vs Time"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(225, 22)
        Me.ToolStripMenuItem7.Text = "Multiple Traces or Histo&grams"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(222, 6)
        '
        'IndividualPulsesToolStripMenuItem
        '
        Me.IndividualPulsesToolStripMenuItem.Name = "IndividualPulsesToolStripMenuItem"
        Me.IndividualPulsesToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.IndividualPulsesToolStripMenuItem.Text = "&Individual Pulses"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(225, 22)
        Me.ToolStripMenuItem4.Text = "&Multiple Pulses"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(222, 6)
        '
        'ClearAllPlotWindowsToolStripMenuItem
        '
        Me.ClearAllPlotWindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfirmToolStripMenuItem})
        Me.ClearAllPlotWindowsToolStripMenuItem.Name = "ClearAllPlotWindowsToolStripMenuItem"
        Me.ClearAllPlotWindowsToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ClearAllPlotWindowsToolStripMenuItem.Text = "&Clear All Plot Windows"
        '
        'ConfirmToolStripMenuItem
        '
        Me.ConfirmToolStripMenuItem.Name = "ConfirmToolStripMenuItem"
        Me.ConfirmToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ConfirmToolStripMenuItem.Text = "Confirm"
        '
        'SearchResultsToolStripMenuItem
        '
        Me.SearchResultsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterResultsToolStripMenuItem, Me.SearchResultsToolStripMenuItem1})
        Me.SearchResultsToolStripMenuItem.Name = "SearchResultsToolStripMenuItem"
        Me.SearchResultsToolStripMenuItem.Size = New System.Drawing.Size(100, 20)
        Me.SearchResultsToolStripMenuItem.Text = "&Search and Filter"
        '
        'FilterResultsToolStripMenuItem
        '
        Me.FilterResultsToolStripMenuItem.Name = "FilterResultsToolStripMenuItem"
        Me.FilterResultsToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.FilterResultsToolStripMenuItem.Text = "&Filter Results"
        '
        'SearchResultsToolStripMenuItem1
        '
        Me.SearchResultsToolStripMenuItem1.Name = "SearchResultsToolStripMenuItem1"
        Me.SearchResultsToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.SearchResultsToolStripMenuItem1.Text = "S&earch Results"
        '
        'ParametersToolStripMenuItem
        '
        Me.ParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowParameterAdjustmentsToolStripMenuItem})
        Me.ParametersToolStripMenuItem.Name = "ParametersToolStripMenuItem"
        Me.ParametersToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.ParametersToolStripMenuItem.Text = "P&arameters"
        '
        'ShowParameterAdjustmentsToolStripMenuItem
        '
        Me.ShowParameterAdjustmentsToolStripMenuItem.Name = "ShowParameterAdjustmentsToolStripMenuItem"
        Me.ShowParameterAdjustmentsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShowParameterAdjustmentsToolStripMenuItem.Text = "&Show Parameter Adjustments"
        '
        'PointAvgAdjust
        '
        Me.PointAvgAdjust.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.PointAvgAdjust.Location = New System.Drawing.Point(24, 42)
        Me.PointAvgAdjust.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.PointAvgAdjust.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.PointAvgAdjust.Name = "PointAvgAdjust"
        Me.PointAvgAdjust.Size = New System.Drawing.Size(72, 20)
        Me.PointAvgAdjust.TabIndex = 294
        Me.PointAvgAdjust.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'ParameterBox
        '
        Me.ParameterBox.Controls.Add(Me.RiseFallTimeSet)
        Me.ParameterBox.Controls.Add(Me.CalEnableCheckBox)
        Me.ParameterBox.Controls.Add(Me.Label10)
        Me.ParameterBox.Controls.Add(Me.Label11)
        Me.ParameterBox.Controls.Add(Me.Label9)
        Me.ParameterBox.Controls.Add(Me.Label8)
        Me.ParameterBox.Controls.Add(Me.AmpEndRefSet)
        Me.ParameterBox.Controls.Add(Me.Label7)
        Me.ParameterBox.Controls.Add(Me.AmpStartRefSet)
        Me.ParameterBox.Controls.Add(Me.FreqEndRefSet)
        Me.ParameterBox.Controls.Add(Me.Label6)
        Me.ParameterBox.Controls.Add(Me.FreqStartRefSet)
        Me.ParameterBox.Controls.Add(Me.ApplyBtn)
        Me.ParameterBox.Controls.Add(Me.Label5)
        Me.ParameterBox.Controls.Add(Me.PulseSens)
        Me.ParameterBox.Controls.Add(Me.Label4)
        Me.ParameterBox.Controls.Add(Me.EdgeRingSet)
        Me.ParameterBox.Controls.Add(Me.Label3)
        Me.ParameterBox.Controls.Add(Me.PointAvgAdjust)
        Me.ParameterBox.Location = New System.Drawing.Point(6, 177)
        Me.ParameterBox.Name = "ParameterBox"
        Me.ParameterBox.Size = New System.Drawing.Size(164, 401)
        Me.ParameterBox.TabIndex = 295
        Me.ParameterBox.TabStop = False
        Me.ParameterBox.Text = "Parameters"
        Me.ParameterBox.Visible = False
        '
        'RiseFallTimeSet
        '
        Me.RiseFallTimeSet.FormattingEnabled = True
        Me.RiseFallTimeSet.Items.AddRange(New Object() {"RT FT 10%/90%", "RT FT 20%/80%"})
        Me.RiseFallTimeSet.Location = New System.Drawing.Point(11, 335)
        Me.RiseFallTimeSet.Name = "RiseFallTimeSet"
        Me.RiseFallTimeSet.Size = New System.Drawing.Size(121, 21)
        Me.RiseFallTimeSet.TabIndex = 312
        '
        'CalEnableCheckBox
        '
        Me.CalEnableCheckBox.AutoSize = True
        Me.CalEnableCheckBox.Checked = True
        Me.CalEnableCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CalEnableCheckBox.Location = New System.Drawing.Point(24, 312)
        Me.CalEnableCheckBox.Name = "CalEnableCheckBox"
        Me.CalEnableCheckBox.Size = New System.Drawing.Size(128, 17)
        Me.CalEnableCheckBox.TabIndex = 311
        Me.CalEnableCheckBox.Text = "Enable Cal Correction"
        Me.CalEnableCheckBox.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(80, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 310
        Me.Label10.Text = "Stop"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 264)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 309
        Me.Label11.Text = "Start"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(80, 198)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 308
        Me.Label9.Text = "Stop"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 198)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 307
        Me.Label8.Text = "Start"
        '
        'AmpEndRefSet
        '
        Me.AmpEndRefSet.DecimalPlaces = 2
        Me.AmpEndRefSet.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.AmpEndRefSet.Location = New System.Drawing.Point(84, 282)
        Me.AmpEndRefSet.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.AmpEndRefSet.Name = "AmpEndRefSet"
        Me.AmpEndRefSet.Size = New System.Drawing.Size(42, 20)
        Me.AmpEndRefSet.TabIndex = 306
        Me.AmpEndRefSet.Value = New Decimal(New Integer() {95, 0, 0, 131072})
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 246)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 13)
        Me.Label7.TabIndex = 305
        Me.Label7.Text = "Amplitude Reference Points"
        '
        'AmpStartRefSet
        '
        Me.AmpStartRefSet.DecimalPlaces = 2
        Me.AmpStartRefSet.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.AmpStartRefSet.Location = New System.Drawing.Point(24, 282)
        Me.AmpStartRefSet.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.AmpStartRefSet.Name = "AmpStartRefSet"
        Me.AmpStartRefSet.Size = New System.Drawing.Size(42, 20)
        Me.AmpStartRefSet.TabIndex = 304
        Me.AmpStartRefSet.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'FreqEndRefSet
        '
        Me.FreqEndRefSet.DecimalPlaces = 2
        Me.FreqEndRefSet.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.FreqEndRefSet.Location = New System.Drawing.Point(84, 216)
        Me.FreqEndRefSet.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.FreqEndRefSet.Name = "FreqEndRefSet"
        Me.FreqEndRefSet.Size = New System.Drawing.Size(42, 20)
        Me.FreqEndRefSet.TabIndex = 303
        Me.FreqEndRefSet.Value = New Decimal(New Integer() {98, 0, 0, 131072})
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 13)
        Me.Label6.TabIndex = 302
        Me.Label6.Text = "Frequency Reference Points"
        '
        'FreqStartRefSet
        '
        Me.FreqStartRefSet.DecimalPlaces = 2
        Me.FreqStartRefSet.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.FreqStartRefSet.Location = New System.Drawing.Point(24, 216)
        Me.FreqStartRefSet.Maximum = New Decimal(New Integer() {100, 0, 0, 131072})
        Me.FreqStartRefSet.Name = "FreqStartRefSet"
        Me.FreqStartRefSet.Size = New System.Drawing.Size(42, 20)
        Me.FreqStartRefSet.TabIndex = 301
        Me.FreqStartRefSet.Value = New Decimal(New Integer() {2, 0, 0, 131072})
        '
        'ApplyBtn
        '
        Me.ApplyBtn.BackColor = System.Drawing.Color.LightBlue
        Me.ApplyBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyBtn.Location = New System.Drawing.Point(24, 371)
        Me.ApplyBtn.Name = "ApplyBtn"
        Me.ApplyBtn.Size = New System.Drawing.Size(114, 24)
        Me.ApplyBtn.TabIndex = 296
        Me.ApplyBtn.Text = "Apply Values"
        Me.ApplyBtn.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 13)
        Me.Label5.TabIndex = 300
        Me.Label5.Text = "Minimum Pulse Sensitivity"
        '
        'PulseSens
        '
        Me.PulseSens.DecimalPlaces = 2
        Me.PulseSens.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.PulseSens.Location = New System.Drawing.Point(24, 144)
        Me.PulseSens.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.PulseSens.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.PulseSens.Name = "PulseSens"
        Me.PulseSens.Size = New System.Drawing.Size(72, 20)
        Me.PulseSens.TabIndex = 299
        Me.PulseSens.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(122, 13)
        Me.Label4.TabIndex = 298
        Me.Label4.Text = "Pulse Edge Ring Setting"
        '
        'EdgeRingSet
        '
        Me.EdgeRingSet.Location = New System.Drawing.Point(24, 90)
        Me.EdgeRingSet.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.EdgeRingSet.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.EdgeRingSet.Name = "EdgeRingSet"
        Me.EdgeRingSet.Size = New System.Drawing.Size(72, 20)
        Me.EdgeRingSet.TabIndex = 297
        Me.EdgeRingSet.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 296
        Me.Label3.Text = "Freq Smoothing"
        '
        'Res1Box
        '
        Me.Res1Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res1Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res1Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res1Box.Location = New System.Drawing.Point(232, 145)
        Me.Res1Box.Name = "Res1Box"
        Me.Res1Box.ReadOnly = True
        Me.Res1Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res1Box.Size = New System.Drawing.Size(153, 530)
        Me.Res1Box.TabIndex = 2
        Me.Res1Box.Text = ""
        '
        'Res2Box
        '
        Me.Res2Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res2Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res2Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res2Box.Location = New System.Drawing.Point(389, 145)
        Me.Res2Box.Name = "Res2Box"
        Me.Res2Box.ReadOnly = True
        Me.Res2Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res2Box.Size = New System.Drawing.Size(153, 530)
        Me.Res2Box.TabIndex = 296
        Me.Res2Box.Text = ""
        '
        'Res3Box
        '
        Me.Res3Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res3Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res3Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res3Box.Location = New System.Drawing.Point(545, 145)
        Me.Res3Box.Name = "Res3Box"
        Me.Res3Box.ReadOnly = True
        Me.Res3Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res3Box.Size = New System.Drawing.Size(153, 530)
        Me.Res3Box.TabIndex = 297
        Me.Res3Box.Text = ""
        '
        'Res4Box
        '
        Me.Res4Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res4Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res4Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res4Box.Location = New System.Drawing.Point(702, 145)
        Me.Res4Box.Name = "Res4Box"
        Me.Res4Box.ReadOnly = True
        Me.Res4Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res4Box.Size = New System.Drawing.Size(153, 530)
        Me.Res4Box.TabIndex = 298
        Me.Res4Box.Text = ""
        '
        'Res5Box
        '
        Me.Res5Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res5Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res5Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res5Box.Location = New System.Drawing.Point(857, 145)
        Me.Res5Box.Name = "Res5Box"
        Me.Res5Box.ReadOnly = True
        Me.Res5Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res5Box.Size = New System.Drawing.Size(153, 530)
        Me.Res5Box.TabIndex = 299
        Me.Res5Box.Text = ""
        '
        'MeasSelectBox1
        '
        Me.MeasSelectBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox1.FormattingEnabled = True
        Me.MeasSelectBox1.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.MeasSelectBox1.Location = New System.Drawing.Point(232, 119)
        Me.MeasSelectBox1.MaxDropDownItems = 20
        Me.MeasSelectBox1.Name = "MeasSelectBox1"
        Me.MeasSelectBox1.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox1.TabIndex = 300
        '
        'MeasSelectBox2
        '
        Me.MeasSelectBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox2.FormattingEnabled = True
        Me.MeasSelectBox2.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.MeasSelectBox2.Location = New System.Drawing.Point(389, 119)
        Me.MeasSelectBox2.MaxDropDownItems = 20
        Me.MeasSelectBox2.Name = "MeasSelectBox2"
        Me.MeasSelectBox2.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox2.TabIndex = 301
        '
        'MeasSelectBox3
        '
        Me.MeasSelectBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox3.FormattingEnabled = True
        Me.MeasSelectBox3.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.MeasSelectBox3.Location = New System.Drawing.Point(545, 119)
        Me.MeasSelectBox3.MaxDropDownItems = 20
        Me.MeasSelectBox3.Name = "MeasSelectBox3"
        Me.MeasSelectBox3.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox3.TabIndex = 302
        '
        'MeasSelectBox4
        '
        Me.MeasSelectBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox4.FormattingEnabled = True
        Me.MeasSelectBox4.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Freqeuncy Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.MeasSelectBox4.Location = New System.Drawing.Point(702, 119)
        Me.MeasSelectBox4.MaxDropDownItems = 20
        Me.MeasSelectBox4.Name = "MeasSelectBox4"
        Me.MeasSelectBox4.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox4.TabIndex = 303
        '
        'MeasSelectBox5
        '
        Me.MeasSelectBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox5.FormattingEnabled = True
        Me.MeasSelectBox5.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.MeasSelectBox5.Location = New System.Drawing.Point(857, 119)
        Me.MeasSelectBox5.MaxDropDownItems = 20
        Me.MeasSelectBox5.Name = "MeasSelectBox5"
        Me.MeasSelectBox5.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox5.TabIndex = 304
        '
        'ResBox0
        '
        Me.ResBox0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ResBox0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ResBox0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResBox0.Location = New System.Drawing.Point(158, 145)
        Me.ResBox0.Name = "ResBox0"
        Me.ResBox0.ReadOnly = True
        Me.ResBox0.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.ResBox0.Size = New System.Drawing.Size(68, 530)
        Me.ResBox0.TabIndex = 305
        Me.ResBox0.Text = ""
        '
        'FirstPulseControl
        '
        Me.FirstPulseControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstPulseControl.Increment = New Decimal(New Integer() {30, 0, 0, 0})
        Me.FirstPulseControl.Location = New System.Drawing.Point(32, 145)
        Me.FirstPulseControl.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FirstPulseControl.Name = "FirstPulseControl"
        Me.FirstPulseControl.Size = New System.Drawing.Size(126, 26)
        Me.FirstPulseControl.TabIndex = 306
        Me.FirstPulseControl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FirstPulseControl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.CH1Button)
        Me.GroupBox1.Controls.Add(Me.CH2Button)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(389, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 68)
        Me.GroupBox1.TabIndex = 307
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Measurement Parameters"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UserSelctBtn)
        Me.GroupBox2.Controls.Add(Me.AmplitudeSelectBtn)
        Me.GroupBox2.Controls.Add(Me.FreqSelectBtn)
        Me.GroupBox2.Controls.Add(Me.TimingSelectBtn)
        Me.GroupBox2.Location = New System.Drawing.Point(102, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(332, 47)
        Me.GroupBox2.TabIndex = 291
        Me.GroupBox2.TabStop = False
        '
        'UserSelctBtn
        '
        Me.UserSelctBtn.AutoSize = True
        Me.UserSelctBtn.Location = New System.Drawing.Point(266, 19)
        Me.UserSelctBtn.Name = "UserSelctBtn"
        Me.UserSelctBtn.Size = New System.Drawing.Size(55, 19)
        Me.UserSelctBtn.TabIndex = 293
        Me.UserSelctBtn.Text = "User"
        Me.UserSelctBtn.UseVisualStyleBackColor = True
        '
        'AmplitudeSelectBtn
        '
        Me.AmplitudeSelectBtn.AutoSize = True
        Me.AmplitudeSelectBtn.Location = New System.Drawing.Point(174, 19)
        Me.AmplitudeSelectBtn.Name = "AmplitudeSelectBtn"
        Me.AmplitudeSelectBtn.Size = New System.Drawing.Size(89, 19)
        Me.AmplitudeSelectBtn.TabIndex = 292
        Me.AmplitudeSelectBtn.Text = "Amplitude"
        Me.AmplitudeSelectBtn.UseVisualStyleBackColor = True
        '
        'FreqSelectBtn
        '
        Me.FreqSelectBtn.AutoSize = True
        Me.FreqSelectBtn.Location = New System.Drawing.Point(78, 19)
        Me.FreqSelectBtn.Name = "FreqSelectBtn"
        Me.FreqSelectBtn.Size = New System.Drawing.Size(91, 19)
        Me.FreqSelectBtn.TabIndex = 291
        Me.FreqSelectBtn.Text = "Frequency"
        Me.FreqSelectBtn.UseVisualStyleBackColor = True
        '
        'TimingSelectBtn
        '
        Me.TimingSelectBtn.AutoSize = True
        Me.TimingSelectBtn.Checked = True
        Me.TimingSelectBtn.Location = New System.Drawing.Point(6, 19)
        Me.TimingSelectBtn.Name = "TimingSelectBtn"
        Me.TimingSelectBtn.Size = New System.Drawing.Size(69, 19)
        Me.TimingSelectBtn.TabIndex = 290
        Me.TimingSelectBtn.TabStop = True
        Me.TimingSelectBtn.Text = "Timing"
        Me.TimingSelectBtn.UseVisualStyleBackColor = True
        '
        'ResCntLbl
        '
        Me.ResCntLbl.AutoSize = True
        Me.ResCntLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResCntLbl.Location = New System.Drawing.Point(285, 72)
        Me.ResCntLbl.Name = "ResCntLbl"
        Me.ResCntLbl.Size = New System.Drawing.Size(15, 15)
        Me.ResCntLbl.TabIndex = 309
        Me.ResCntLbl.Text = "1"
        Me.ResCntLbl.Visible = False
        '
        'ResLbl
        '
        Me.ResLbl.AutoSize = True
        Me.ResLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResLbl.Location = New System.Drawing.Point(191, 72)
        Me.ResLbl.Name = "ResLbl"
        Me.ResLbl.Size = New System.Drawing.Size(93, 15)
        Me.ResLbl.TabIndex = 308
        Me.ResLbl.Text = "Result Count:"
        Me.ResLbl.Visible = False
        '
        'PulsePlotBtn
        '
        Me.PulsePlotBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PulsePlotBtn.BackColor = System.Drawing.Color.LightBlue
        Me.PulsePlotBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulsePlotBtn.Location = New System.Drawing.Point(937, 70)
        Me.PulsePlotBtn.Name = "PulsePlotBtn"
        Me.PulsePlotBtn.Size = New System.Drawing.Size(72, 31)
        Me.PulsePlotBtn.TabIndex = 310
        Me.PulsePlotBtn.Text = "Single"
        Me.PulsePlotBtn.UseVisualStyleBackColor = False
        '
        'ClosePlotBtn
        '
        Me.ClosePlotBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClosePlotBtn.BackColor = System.Drawing.Color.LightBlue
        Me.ClosePlotBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClosePlotBtn.Location = New System.Drawing.Point(72, 669)
        Me.ClosePlotBtn.Name = "ClosePlotBtn"
        Me.ClosePlotBtn.Size = New System.Drawing.Size(78, 30)
        Me.ClosePlotBtn.TabIndex = 311
        Me.ClosePlotBtn.Text = "Close Plots"
        Me.ClosePlotBtn.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.LightBlue
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(853, 70)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(78, 31)
        Me.Button1.TabIndex = 312
        Me.Button1.Text = "Multiple"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(889, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 15)
        Me.Label1.TabIndex = 313
        Me.Label1.Text = "Plot Pulse(s)"
        '
        'PWHistogramToolStripMenuItem
        '
        Me.PWHistogramToolStripMenuItem.Name = "PWHistogramToolStripMenuItem"
        Me.PWHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PWHistogramToolStripMenuItem.Text = "PW Histogram"
        '
        'PRIHistogramToolStripMenuItem
        '
        Me.PRIHistogramToolStripMenuItem.Name = "PRIHistogramToolStripMenuItem"
        Me.PRIHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PRIHistogramToolStripMenuItem.Text = "PRI Histogram"
        '
        'RiseTimeHistogramToolStripMenuItem
        '
        Me.RiseTimeHistogramToolStripMenuItem.Name = "RiseTimeHistogramToolStripMenuItem"
        Me.RiseTimeHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.RiseTimeHistogramToolStripMenuItem.Text = "Rise Time Histogram"
        '
        'FallTimeHistogramToolStripMenuItem
        '
        Me.FallTimeHistogramToolStripMenuItem.Name = "FallTimeHistogramToolStripMenuItem"
        Me.FallTimeHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FallTimeHistogramToolStripMenuItem.Text = "Fall Time Histogram"
        '
        'PRFHistogramToolStripMenuItem
        '
        Me.PRFHistogramToolStripMenuItem.Name = "PRFHistogramToolStripMenuItem"
        Me.PRFHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PRFHistogramToolStripMenuItem.Text = "PRF Histogram"
        '
        'FrequencyAvgHistogramToolStripMenuItem
        '
        Me.FrequencyAvgHistogramToolStripMenuItem.Name = "FrequencyAvgHistogramToolStripMenuItem"
        Me.FrequencyAvgHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyAvgHistogramToolStripMenuItem.Text = "Frequency Avg Histogram"
        '
        'FrequencyStartHistogramToolStripMenuItem
        '
        Me.FrequencyStartHistogramToolStripMenuItem.Name = "FrequencyStartHistogramToolStripMenuItem"
        Me.FrequencyStartHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyStartHistogramToolStripMenuItem.Text = "Frequency Start Histogram"
        '
        'FrequencyStopHistogramToolStripMenuItem
        '
        Me.FrequencyStopHistogramToolStripMenuItem.Name = "FrequencyStopHistogramToolStripMenuItem"
        Me.FrequencyStopHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyStopHistogramToolStripMenuItem.Text = "Frequency Stop Histogram"
        '
        'FrequencyDeviationHistogramToolStripMenuItem
        '
        Me.FrequencyDeviationHistogramToolStripMenuItem.Name = "FrequencyDeviationHistogramToolStripMenuItem"
        Me.FrequencyDeviationHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyDeviationHistogramToolStripMenuItem.Text = "Frequency Deviation Histogram"
        '
        'FrequencyExcursionHistogramToolStripMenuItem
        '
        Me.FrequencyExcursionHistogramToolStripMenuItem.Name = "FrequencyExcursionHistogramToolStripMenuItem"
        Me.FrequencyExcursionHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyExcursionHistogramToolStripMenuItem.Text = "Frequency Excursion Histogram"
        '
        'AmplitudePeakHistogramToolStripMenuItem
        '
        Me.AmplitudePeakHistogramToolStripMenuItem.Name = "AmplitudePeakHistogramToolStripMenuItem"
        Me.AmplitudePeakHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AmplitudePeakHistogramToolStripMenuItem.Text = "Amplitude Peak Histogram"
        '
        'AmplitudeDroopHistogramToolStripMenuItem
        '
        Me.AmplitudeDroopHistogramToolStripMenuItem.Name = "AmplitudeDroopHistogramToolStripMenuItem"
        Me.AmplitudeDroopHistogramToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AmplitudeDroopHistogramToolStripMenuItem.Text = "Amplitude Droop Histogram"
        '
        'HistogramToolStripMenuItem
        '
        Me.HistogramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PWHistogramToolStripMenuItem, Me.PRIHistogramToolStripMenuItem, Me.RiseTimeHistogramToolStripMenuItem, Me.FallTimeHistogramToolStripMenuItem, Me.PRFHistogramToolStripMenuItem, Me.FrequencyAvgHistogramToolStripMenuItem, Me.FrequencyStartHistogramToolStripMenuItem, Me.FrequencyStopHistogramToolStripMenuItem, Me.FrequencyDeviationHistogramToolStripMenuItem, Me.FrequencyExcursionHistogramToolStripMenuItem, Me.AmplitudePeakHistogramToolStripMenuItem, Me.AmplitudeDroopHistogramToolStripMenuItem})
        Me.HistogramToolStripMenuItem.Name = "HistogramToolStripMenuItem"
        Me.HistogramToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.HistogramToolStripMenuItem.Text = "&Histogram"
        '
        'ORASegmentAnalyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1016, 726)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ClosePlotBtn)
        Me.Controls.Add(Me.PulsePlotBtn)
        Me.Controls.Add(Me.ResCntLbl)
        Me.Controls.Add(Me.ResLbl)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FirstPulseControl)
        Me.Controls.Add(Me.ResBox0)
        Me.Controls.Add(Me.ParameterBox)
        Me.Controls.Add(Me.MeasSelectBox5)
        Me.Controls.Add(Me.MeasSelectBox4)
        Me.Controls.Add(Me.MeasSelectBox3)
        Me.Controls.Add(Me.MeasSelectBox2)
        Me.Controls.Add(Me.MeasSelectBox1)
        Me.Controls.Add(Me.Res5Box)
        Me.Controls.Add(Me.Res4Box)
        Me.Controls.Add(Me.Res3Box)
        Me.Controls.Add(Me.Res2Box)
        Me.Controls.Add(Me.Res1Box)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.PulseCountLbl)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ScreenCapBtn)
        Me.Controls.Add(Me.OverallBar)
        Me.Controls.Add(Me.Label117)
        Me.Controls.Add(Me.MaxTabularLength)
        Me.Controls.Add(Me.FileProcBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.FileReadBox)
        Me.Controls.Add(Me.PASProcess)
        Me.Controls.Add(Me.StatusDisplay)
        Me.Controls.Add(Me.FilePathBox)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(1024, 760)
        Me.Name = "ORASegmentAnalyzer"
        Me.Text = "OSA Pulse Segment Analyzer"
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PointAvgAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ParameterBox.ResumeLayout(False)
        Me.ParameterBox.PerformLayout()
        CType(Me.AmpEndRefSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmpStartRefSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqEndRefSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqStartRefSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PulseSens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EdgeRingSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstPulseControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
