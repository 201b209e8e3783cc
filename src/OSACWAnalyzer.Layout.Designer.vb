Partial Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OSACWAnalyzer))
        Me.ResCntLbl = New System.Windows.Forms.Label
        Me.ResLbl = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.StatSelectBtn = New System.Windows.Forms.RadioButton
        Me.ModSelectBtn = New System.Windows.Forms.RadioButton
        Me.FreqSelectBtn = New System.Windows.Forms.RadioButton
        Me.TimingSelectBtn = New System.Windows.Forms.RadioButton
        Me.FirstPulseControl = New System.Windows.Forms.NumericUpDown
        Me.ResBox0 = New System.Windows.Forms.RichTextBox
        Me.ParameterBox = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.CWThresholdSet = New System.Windows.Forms.NumericUpDown
        Me.CWGraphsShowBox = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ModThreshAdj = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.MarginAdjust = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.SmoothAdjust = New System.Windows.Forms.NumericUpDown
        Me.MeasSelectBox5 = New System.Windows.Forms.ComboBox
        Me.MeasSelectBox4 = New System.Windows.Forms.ComboBox
        Me.MeasSelectBox3 = New System.Windows.Forms.ComboBox
        Me.MeasSelectBox2 = New System.Windows.Forms.ComboBox
        Me.MeasSelectBox1 = New System.Windows.Forms.ComboBox
        Me.Res5Box = New System.Windows.Forms.RichTextBox
        Me.Res4Box = New System.Windows.Forms.RichTextBox
        Me.Res3Box = New System.Windows.Forms.RichTextBox
        Me.Res2Box = New System.Windows.Forms.RichTextBox
        Me.Res1Box = New System.Windows.Forms.RichTextBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.EngUnits = New System.Windows.Forms.RadioButton
        Me.NumUnits = New System.Windows.Forms.RadioButton
        Me.PulseCountLbl = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ScreenCapBtn = New System.Windows.Forms.Button
        Me.OverallBar = New System.Windows.Forms.ProgressBar
        Me.PASProcess = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusDisplay = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TableDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.PulseDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PRIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PeakAmplitudeRFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeakAmplitudeDetectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AvergeFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EndFrequencyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyDeviationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AmplitudeDroopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyExcursionMHzuSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RiseTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FallTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyModulationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MultiplePulseParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PWVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PRIVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RiseTimeVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FallTimeVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PRFVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyAverageVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyDeviationVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyExcursionVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AmplitudePeakVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AmplitudeDroopVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyDevMarginVsTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PWHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PRIHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RiseTimeHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FallTimeHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PRFHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyAvgHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyStartHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyStopHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyDeviationHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrequencyExcursionHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AmplitudePeakHistogramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllPlotWindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfirmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchResultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowParameterAdjustmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfirmYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.oBWProcess = New System.ComponentModel.BackgroundWorker
        Me.SaveFileDialogbmp = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChannelLbl = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RF4Btn = New System.Windows.Forms.RadioButton
        Me.RF2Btn = New System.Windows.Forms.RadioButton
        Me.RF3Btn = New System.Windows.Forms.RadioButton
        Me.RF1Btn = New System.Windows.Forms.RadioButton
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ClosePlotsBtn = New System.Windows.Forms.Button
        Me.UserSelectBtn = New System.Windows.Forms.RadioButton
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.FirstPulseControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ParameterBox.SuspendLayout()
        CType(Me.CWThresholdSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModThreshAdj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarginAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmoothAdjust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResCntLbl
        '
        Me.ResCntLbl.AutoSize = True
        Me.ResCntLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResCntLbl.Location = New System.Drawing.Point(346, 71)
        Me.ResCntLbl.Name = "ResCntLbl"
        Me.ResCntLbl.Size = New System.Drawing.Size(17, 17)
        Me.ResCntLbl.TabIndex = 338
        Me.ResCntLbl.Text = "1"
        Me.ResCntLbl.Visible = False
        '
        'ResLbl
        '
        Me.ResLbl.AutoSize = True
        Me.ResLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResLbl.Location = New System.Drawing.Point(191, 71)
        Me.ResLbl.Name = "ResLbl"
        Me.ResLbl.Size = New System.Drawing.Size(106, 17)
        Me.ResLbl.TabIndex = 337
        Me.ResLbl.Text = "Result Count:"
        Me.ResLbl.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(486, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 68)
        Me.GroupBox1.TabIndex = 336
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Measurement Parameters"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UserSelectBtn)
        Me.GroupBox2.Controls.Add(Me.StatSelectBtn)
        Me.GroupBox2.Controls.Add(Me.ModSelectBtn)
        Me.GroupBox2.Controls.Add(Me.FreqSelectBtn)
        Me.GroupBox2.Controls.Add(Me.TimingSelectBtn)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(492, 47)
        Me.GroupBox2.TabIndex = 291
        Me.GroupBox2.TabStop = False
        '
        'StatSelectBtn
        '
        Me.StatSelectBtn.AutoSize = True
        Me.StatSelectBtn.Location = New System.Drawing.Point(325, 19)
        Me.StatSelectBtn.Name = "StatSelectBtn"
        Me.StatSelectBtn.Size = New System.Drawing.Size(83, 19)
        Me.StatSelectBtn.TabIndex = 293
        Me.StatSelectBtn.Text = "Statistics"
        Me.StatSelectBtn.UseVisualStyleBackColor = True
        '
        'ModSelectBtn
        '
        Me.ModSelectBtn.AutoSize = True
        Me.ModSelectBtn.Location = New System.Drawing.Point(206, 19)
        Me.ModSelectBtn.Name = "ModSelectBtn"
        Me.ModSelectBtn.Size = New System.Drawing.Size(97, 19)
        Me.ModSelectBtn.TabIndex = 292
        Me.ModSelectBtn.Text = "Modulation"
        Me.ModSelectBtn.UseVisualStyleBackColor = True
        '
        'FreqSelectBtn
        '
        Me.FreqSelectBtn.AutoSize = True
        Me.FreqSelectBtn.Location = New System.Drawing.Point(92, 19)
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
        'FirstPulseControl
        '
        Me.FirstPulseControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstPulseControl.Increment = New Decimal(New Integer() {30, 0, 0, 0})
        Me.FirstPulseControl.Location = New System.Drawing.Point(26, 144)
        Me.FirstPulseControl.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FirstPulseControl.Name = "FirstPulseControl"
        Me.FirstPulseControl.Size = New System.Drawing.Size(126, 29)
        Me.FirstPulseControl.TabIndex = 335
        Me.FirstPulseControl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FirstPulseControl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ResBox0
        '
        Me.ResBox0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ResBox0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ResBox0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResBox0.Location = New System.Drawing.Point(158, 144)
        Me.ResBox0.Name = "ResBox0"
        Me.ResBox0.ReadOnly = True
        Me.ResBox0.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.ResBox0.Size = New System.Drawing.Size(68, 530)
        Me.ResBox0.TabIndex = 334
        Me.ResBox0.Text = ""
        '
        'ParameterBox
        '
        Me.ParameterBox.Controls.Add(Me.Label12)
        Me.ParameterBox.Controls.Add(Me.Label13)
        Me.ParameterBox.Controls.Add(Me.CWThresholdSet)
        Me.ParameterBox.Controls.Add(Me.CWGraphsShowBox)
        Me.ParameterBox.Controls.Add(Me.Label10)
        Me.ParameterBox.Controls.Add(Me.Label9)
        Me.ParameterBox.Controls.Add(Me.Label7)
        Me.ParameterBox.Controls.Add(Me.Label5)
        Me.ParameterBox.Controls.Add(Me.Label4)
        Me.ParameterBox.Controls.Add(Me.Label8)
        Me.ParameterBox.Controls.Add(Me.ModThreshAdj)
        Me.ParameterBox.Controls.Add(Me.Label6)
        Me.ParameterBox.Controls.Add(Me.MarginAdjust)
        Me.ParameterBox.Controls.Add(Me.Label3)
        Me.ParameterBox.Controls.Add(Me.SmoothAdjust)
        Me.ParameterBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParameterBox.Location = New System.Drawing.Point(6, 188)
        Me.ParameterBox.Name = "ParameterBox"
        Me.ParameterBox.Size = New System.Drawing.Size(146, 401)
        Me.ParameterBox.TabIndex = 324
        Me.ParameterBox.TabStop = False
        Me.ParameterBox.Text = "CW Calculation Parameters"
        Me.ParameterBox.Visible = False
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(13, 258)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 17)
        Me.Label12.TabIndex = 316
        Me.Label12.Text = "Threshold"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 17)
        Me.Label13.TabIndex = 315
        Me.Label13.Text = "CW"
        '
        'CWThresholdSet
        '
        Me.CWThresholdSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CWThresholdSet.Increment = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.CWThresholdSet.Location = New System.Drawing.Point(16, 280)
        Me.CWThresholdSet.Maximum = New Decimal(New Integer() {1783793664, 116, 0, 0})
        Me.CWThresholdSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CWThresholdSet.Name = "CWThresholdSet"
        Me.CWThresholdSet.Size = New System.Drawing.Size(103, 23)
        Me.CWThresholdSet.TabIndex = 314
        Me.CWThresholdSet.Value = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'CWGraphsShowBox
        '
        Me.CWGraphsShowBox.AutoSize = True
        Me.CWGraphsShowBox.Checked = True
        Me.CWGraphsShowBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CWGraphsShowBox.Location = New System.Drawing.Point(16, 36)
        Me.CWGraphsShowBox.Name = "CWGraphsShowBox"
        Me.CWGraphsShowBox.Size = New System.Drawing.Size(123, 21)
        Me.CWGraphsShowBox.TabIndex = 313
        Me.CWGraphsShowBox.Text = "Show Graphs"
        Me.CWGraphsShowBox.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(73, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 17)
        Me.Label10.TabIndex = 312
        Me.Label10.Text = "%"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(99, 364)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 17)
        Me.Label9.TabIndex = 311
        Me.Label9.Text = "MHz"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 335)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 17)
        Me.Label7.TabIndex = 310
        Me.Label7.Text = "Threshold"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 309
        Me.Label5.Text = "Margin"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 308
        Me.Label4.Text = "Smoothing"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 318)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 17)
        Me.Label8.TabIndex = 307
        Me.Label8.Text = "Modulation"
        '
        'ModThreshAdj
        '
        Me.ModThreshAdj.DecimalPlaces = 2
        Me.ModThreshAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModThreshAdj.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.ModThreshAdj.Location = New System.Drawing.Point(16, 362)
        Me.ModThreshAdj.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.ModThreshAdj.Name = "ModThreshAdj"
        Me.ModThreshAdj.Size = New System.Drawing.Size(72, 23)
        Me.ModThreshAdj.TabIndex = 303
        Me.ModThreshAdj.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 156)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 17)
        Me.Label6.TabIndex = 302
        Me.Label6.Text = "Start/Stop"
        '
        'MarginAdjust
        '
        Me.MarginAdjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarginAdjust.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.MarginAdjust.Location = New System.Drawing.Point(16, 195)
        Me.MarginAdjust.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.MarginAdjust.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MarginAdjust.Name = "MarginAdjust"
        Me.MarginAdjust.Size = New System.Drawing.Size(54, 23)
        Me.MarginAdjust.TabIndex = 301
        Me.MarginAdjust.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 17)
        Me.Label3.TabIndex = 296
        Me.Label3.Text = "Supplemental"
        '
        'SmoothAdjust
        '
        Me.SmoothAdjust.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SmoothAdjust.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.SmoothAdjust.Location = New System.Drawing.Point(16, 104)
        Me.SmoothAdjust.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.SmoothAdjust.Name = "SmoothAdjust"
        Me.SmoothAdjust.Size = New System.Drawing.Size(72, 23)
        Me.SmoothAdjust.TabIndex = 294
        Me.SmoothAdjust.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'MeasSelectBox5
        '
        Me.MeasSelectBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox5.FormattingEnabled = True
        Me.MeasSelectBox5.ItemHeight = 13
        Me.MeasSelectBox5.Items.AddRange(New Object() {"CW Segment Number", "Start Time", "End Time", "Seg. Duration", "Frequency Start", "Freq. Start Margin", "Frequency End", "Freq. End Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin", "Frequency Modulation"})
        Me.MeasSelectBox5.Location = New System.Drawing.Point(857, 118)
        Me.MeasSelectBox5.MaxDropDownItems = 15
        Me.MeasSelectBox5.Name = "MeasSelectBox5"
        Me.MeasSelectBox5.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox5.TabIndex = 333
        '
        'MeasSelectBox4
        '
        Me.MeasSelectBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox4.FormattingEnabled = True
        Me.MeasSelectBox4.Items.AddRange(New Object() {"CW Segment Number", "Start Time", "End Time", "Seg. Duration", "Frequency Start", "Freq. Start Margin", "Frequency End", "Freq. End Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin", "Frequency Modulation"})
        Me.MeasSelectBox4.Location = New System.Drawing.Point(702, 118)
        Me.MeasSelectBox4.MaxDropDownItems = 15
        Me.MeasSelectBox4.Name = "MeasSelectBox4"
        Me.MeasSelectBox4.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox4.TabIndex = 332
        '
        'MeasSelectBox3
        '
        Me.MeasSelectBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox3.FormattingEnabled = True
        Me.MeasSelectBox3.ItemHeight = 13
        Me.MeasSelectBox3.Items.AddRange(New Object() {"CW Segment Number", "Start Time", "End Time", "Seg. Duration", "Frequency Start", "Freq. Start Margin", "Frequency End", "Freq. End Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin", "Frequency Modulation"})
        Me.MeasSelectBox3.Location = New System.Drawing.Point(545, 118)
        Me.MeasSelectBox3.MaxDropDownItems = 15
        Me.MeasSelectBox3.Name = "MeasSelectBox3"
        Me.MeasSelectBox3.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox3.TabIndex = 331
        '
        'MeasSelectBox2
        '
        Me.MeasSelectBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox2.FormattingEnabled = True
        Me.MeasSelectBox2.Items.AddRange(New Object() {"CW Segment Number", "Start Time", "End Time", "Seg. Duration", "Frequency Start", "Freq. Start Margin", "Frequency End", "Freq. End Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin", "Frequency Modulation"})
        Me.MeasSelectBox2.Location = New System.Drawing.Point(389, 118)
        Me.MeasSelectBox2.MaxDropDownItems = 20
        Me.MeasSelectBox2.Name = "MeasSelectBox2"
        Me.MeasSelectBox2.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox2.TabIndex = 330
        '
        'MeasSelectBox1
        '
        Me.MeasSelectBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MeasSelectBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeasSelectBox1.FormattingEnabled = True
        Me.MeasSelectBox1.Items.AddRange(New Object() {"CW Segment Number", "Start Time", "End Time", "Seg. Duration", "Frequency Start", "Freq. Start Margin", "Frequency End", "Freq. End Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin", "Frequency Modulation"})
        Me.MeasSelectBox1.Location = New System.Drawing.Point(232, 118)
        Me.MeasSelectBox1.MaxDropDownItems = 20
        Me.MeasSelectBox1.Name = "MeasSelectBox1"
        Me.MeasSelectBox1.Size = New System.Drawing.Size(153, 21)
        Me.MeasSelectBox1.TabIndex = 329
        '
        'Res5Box
        '
        Me.Res5Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res5Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res5Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res5Box.Location = New System.Drawing.Point(857, 144)
        Me.Res5Box.Name = "Res5Box"
        Me.Res5Box.ReadOnly = True
        Me.Res5Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res5Box.Size = New System.Drawing.Size(153, 530)
        Me.Res5Box.TabIndex = 328
        Me.Res5Box.Text = ""
        '
        'Res4Box
        '
        Me.Res4Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res4Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res4Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res4Box.Location = New System.Drawing.Point(702, 144)
        Me.Res4Box.Name = "Res4Box"
        Me.Res4Box.ReadOnly = True
        Me.Res4Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res4Box.Size = New System.Drawing.Size(153, 530)
        Me.Res4Box.TabIndex = 327
        Me.Res4Box.Text = ""
        '
        'Res3Box
        '
        Me.Res3Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res3Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res3Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res3Box.Location = New System.Drawing.Point(545, 144)
        Me.Res3Box.Name = "Res3Box"
        Me.Res3Box.ReadOnly = True
        Me.Res3Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res3Box.Size = New System.Drawing.Size(153, 530)
        Me.Res3Box.TabIndex = 326
        Me.Res3Box.Text = ""
        '
        'Res2Box
        '
        Me.Res2Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res2Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res2Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res2Box.Location = New System.Drawing.Point(389, 144)
        Me.Res2Box.Name = "Res2Box"
        Me.Res2Box.ReadOnly = True
        Me.Res2Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res2Box.Size = New System.Drawing.Size(153, 530)
        Me.Res2Box.TabIndex = 325
        Me.Res2Box.Text = ""
        '
        'Res1Box
        '
        Me.Res1Box.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Res1Box.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Res1Box.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Res1Box.Location = New System.Drawing.Point(232, 144)
        Me.Res1Box.Name = "Res1Box"
        Me.Res1Box.ReadOnly = True
        Me.Res1Box.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.Res1Box.Size = New System.Drawing.Size(153, 530)
        Me.Res1Box.TabIndex = 310
        Me.Res1Box.Text = ""
        '
        'GroupBox15
        '
        Me.GroupBox15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox15.Controls.Add(Me.EngUnits)
        Me.GroupBox15.Controls.Add(Me.NumUnits)
        Me.GroupBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(6, 587)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(146, 68)
        Me.GroupBox15.TabIndex = 323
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
        'PulseCountLbl
        '
        Me.PulseCountLbl.AutoSize = True
        Me.PulseCountLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseCountLbl.Location = New System.Drawing.Point(346, 50)
        Me.PulseCountLbl.Name = "PulseCountLbl"
        Me.PulseCountLbl.Size = New System.Drawing.Size(17, 17)
        Me.PulseCountLbl.TabIndex = 322
        Me.PulseCountLbl.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(191, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 17)
        Me.Label2.TabIndex = 321
        Me.Label2.Text = "CW Segment Count:"
        '
        'ScreenCapBtn
        '
        Me.ScreenCapBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScreenCapBtn.Image = CType(resources.GetObject("ScreenCapBtn.Image"), System.Drawing.Image)
        Me.ScreenCapBtn.Location = New System.Drawing.Point(6, 668)
        Me.ScreenCapBtn.Name = "ScreenCapBtn"
        Me.ScreenCapBtn.Size = New System.Drawing.Size(66, 30)
        Me.ScreenCapBtn.TabIndex = 320
        Me.ScreenCapBtn.UseVisualStyleBackColor = True
        '
        'OverallBar
        '
        Me.OverallBar.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OverallBar.Location = New System.Drawing.Point(158, 680)
        Me.OverallBar.Name = "OverallBar"
        Me.OverallBar.Size = New System.Drawing.Size(852, 18)
        Me.OverallBar.Step = 1
        Me.OverallBar.TabIndex = 319
        '
        'PASProcess
        '
        Me.PASProcess.BackColor = System.Drawing.Color.LightBlue
        Me.PASProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASProcess.Location = New System.Drawing.Point(12, 29)
        Me.PASProcess.Name = "PASProcess"
        Me.PASProcess.Size = New System.Drawing.Size(169, 36)
        Me.PASProcess.TabIndex = 313
        Me.PASProcess.Text = "Process CW Signal"
        Me.PASProcess.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 704)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStrip1.TabIndex = 339
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusDisplay
        '
        Me.StatusDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusDisplay.AutoSize = True
        Me.StatusDisplay.Location = New System.Drawing.Point(5, 709)
        Me.StatusDisplay.Name = "StatusDisplay"
        Me.StatusDisplay.Size = New System.Drawing.Size(37, 13)
        Me.StatusDisplay.TabIndex = 340
        Me.StatusDisplay.Text = "Status"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem2, Me.SearchResultsToolStripMenuItem, Me.ParametersToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 341
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecallToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem3, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'RecallToolStripMenuItem
        '
        Me.RecallToolStripMenuItem.Enabled = False
        Me.RecallToolStripMenuItem.Name = "RecallToolStripMenuItem"
        Me.RecallToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.RecallToolStripMenuItem.Text = "&Recall Folder for Processing"
        Me.RecallToolStripMenuItem.Visible = False
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TableDataToolStripMenuItem, Me.ScreenToolStripMenuItem, Me.ToolStripSeparator2, Me.PulseDataToolStripMenuItem, Me.MultiplePulseParametersToolStripMenuItem})
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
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
        Me.PulseDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PRIToolStripMenuItem, Me.PWToolStripMenuItem, Me.ToolStripMenuItem1, Me.PeakAmplitudeRFToolStripMenuItem, Me.PeakAmplitudeDetectedToolStripMenuItem, Me.AvergeFrequencyToolStripMenuItem, Me.StartFrequencyToolStripMenuItem, Me.EndFrequencyToolStripMenuItem, Me.FrequencyDeviationToolStripMenuItem, Me.AmplitudeDroopToolStripMenuItem, Me.FrequencyExcursionMHzuSToolStripMenuItem, Me.RiseTimeToolStripMenuItem, Me.FallTimeToolStripMenuItem, Me.FrequencyModulationToolStripMenuItem})
        Me.PulseDataToolStripMenuItem.Name = "PulseDataToolStripMenuItem"
        Me.PulseDataToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.PulseDataToolStripMenuItem.Text = "Individual &Pulse Parameters"
        '
        'PRIToolStripMenuItem
        '
        Me.PRIToolStripMenuItem.Name = "PRIToolStripMenuItem"
        Me.PRIToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PRIToolStripMenuItem.Text = "Start Time"
        '
        'PWToolStripMenuItem
        '
        Me.PWToolStripMenuItem.Name = "PWToolStripMenuItem"
        Me.PWToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PWToolStripMenuItem.Text = "End Time"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(219, 22)
        Me.ToolStripMenuItem1.Text = "Segment Duration"
        '
        'PeakAmplitudeRFToolStripMenuItem
        '
        Me.PeakAmplitudeRFToolStripMenuItem.Name = "PeakAmplitudeRFToolStripMenuItem"
        Me.PeakAmplitudeRFToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PeakAmplitudeRFToolStripMenuItem.Text = "Start Frequency"
        '
        'PeakAmplitudeDetectedToolStripMenuItem
        '
        Me.PeakAmplitudeDetectedToolStripMenuItem.Name = "PeakAmplitudeDetectedToolStripMenuItem"
        Me.PeakAmplitudeDetectedToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PeakAmplitudeDetectedToolStripMenuItem.Text = "Start Frequency Margin"
        '
        'AvergeFrequencyToolStripMenuItem
        '
        Me.AvergeFrequencyToolStripMenuItem.Name = "AvergeFrequencyToolStripMenuItem"
        Me.AvergeFrequencyToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.AvergeFrequencyToolStripMenuItem.Text = "End Frequency"
        '
        'StartFrequencyToolStripMenuItem
        '
        Me.StartFrequencyToolStripMenuItem.Name = "StartFrequencyToolStripMenuItem"
        Me.StartFrequencyToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.StartFrequencyToolStripMenuItem.Text = "End Frequency Margin"
        '
        'EndFrequencyToolStripMenuItem
        '
        Me.EndFrequencyToolStripMenuItem.Name = "EndFrequencyToolStripMenuItem"
        Me.EndFrequencyToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.EndFrequencyToolStripMenuItem.Text = "Center Frequency"
        '
        'FrequencyDeviationToolStripMenuItem
        '
        Me.FrequencyDeviationToolStripMenuItem.Name = "FrequencyDeviationToolStripMenuItem"
        Me.FrequencyDeviationToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FrequencyDeviationToolStripMenuItem.Text = "Mean Frequency"
        '
        'AmplitudeDroopToolStripMenuItem
        '
        Me.AmplitudeDroopToolStripMenuItem.Name = "AmplitudeDroopToolStripMenuItem"
        Me.AmplitudeDroopToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.AmplitudeDroopToolStripMenuItem.Text = "Min Frequency"
        '
        'FrequencyExcursionMHzuSToolStripMenuItem
        '
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Name = "FrequencyExcursionMHzuSToolStripMenuItem"
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FrequencyExcursionMHzuSToolStripMenuItem.Text = "Max Frequency"
        '
        'RiseTimeToolStripMenuItem
        '
        Me.RiseTimeToolStripMenuItem.Name = "RiseTimeToolStripMenuItem"
        Me.RiseTimeToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RiseTimeToolStripMenuItem.Text = "Frequency Deviation"
        '
        'FallTimeToolStripMenuItem
        '
        Me.FallTimeToolStripMenuItem.Name = "FallTimeToolStripMenuItem"
        Me.FallTimeToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FallTimeToolStripMenuItem.Text = "Frequency Deviation Margin"
        '
        'FrequencyModulationToolStripMenuItem
        '
        Me.FrequencyModulationToolStripMenuItem.Name = "FrequencyModulationToolStripMenuItem"
        Me.FrequencyModulationToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FrequencyModulationToolStripMenuItem.Text = "Frequency Modulation"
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
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(214, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TraceToolStripMenuItem, Me.HistogramToolStripMenuItem, Me.ClearAllPlotWindowsToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(75, 20)
        Me.ToolStripMenuItem2.Text = "&Plot Results"
        '
        'TraceToolStripMenuItem
        '
        Me.TraceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PWVsTimeToolStripMenuItem, Me.PRIVsTimeToolStripMenuItem, Me.RiseTimeVsTimeToolStripMenuItem, Me.FallTimeVsTimeToolStripMenuItem, Me.PRFVsTimeToolStripMenuItem, Me.FrequencyAverageVsTimeToolStripMenuItem, Me.FrequencyDeviationVsTimeToolStripMenuItem, Me.FrequencyExcursionVsTimeToolStripMenuItem, Me.AmplitudePeakVsTimeToolStripMenuItem, Me.AmplitudeDroopVsTimeToolStripMenuItem, Me.FrequencyDevMarginVsTimeToolStripMenuItem})
        Me.TraceToolStripMenuItem.Name = "TraceToolStripMenuItem"
        Me.TraceToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.TraceToolStripMenuItem.Text = "&Trace"
        '
        'PWVsTimeToolStripMenuItem
        '
        Me.PWVsTimeToolStripMenuItem.Name = "PWVsTimeToolStripMenuItem"
        Me.PWVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PWVsTimeToolStripMenuItem.Text = "Segment Duration vs Time"
        '
        'PRIVsTimeToolStripMenuItem
        '
        Me.PRIVsTimeToolStripMenuItem.Name = "PRIVsTimeToolStripMenuItem"
        Me.PRIVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PRIVsTimeToolStripMenuItem.Text = "Frequency Start vs Time"
        '
        'RiseTimeVsTimeToolStripMenuItem
        '
        Me.RiseTimeVsTimeToolStripMenuItem.Name = "RiseTimeVsTimeToolStripMenuItem"
        Me.RiseTimeVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.RiseTimeVsTimeToolStripMenuItem.Text = "Freq. Start Margin vs Time"
        '
        'FallTimeVsTimeToolStripMenuItem
        '
        Me.FallTimeVsTimeToolStripMenuItem.Name = "FallTimeVsTimeToolStripMenuItem"
        Me.FallTimeVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FallTimeVsTimeToolStripMenuItem.Text = "Frequency Stop vs Time"
        '
        'PRFVsTimeToolStripMenuItem
        '
        Me.PRFVsTimeToolStripMenuItem.Name = "PRFVsTimeToolStripMenuItem"
        Me.PRFVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PRFVsTimeToolStripMenuItem.Text = "Freq. Stop Margin  vs Time"
        '
        'FrequencyAverageVsTimeToolStripMenuItem
        '
        Me.FrequencyAverageVsTimeToolStripMenuItem.Name = "FrequencyAverageVsTimeToolStripMenuItem"
        Me.FrequencyAverageVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyAverageVsTimeToolStripMenuItem.Text = "Frequency Center vs Time"
        '
        'FrequencyDeviationVsTimeToolStripMenuItem
        '
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Name = "FrequencyDeviationVsTimeToolStripMenuItem"
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyDeviationVsTimeToolStripMenuItem.Text = "Frequency Mean vs Time"
        '
        'FrequencyExcursionVsTimeToolStripMenuItem
        '
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Name = "FrequencyExcursionVsTimeToolStripMenuItem"
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyExcursionVsTimeToolStripMenuItem.Text = "Frequency Min vs Time"
        '
        'AmplitudePeakVsTimeToolStripMenuItem
        '
        Me.AmplitudePeakVsTimeToolStripMenuItem.Name = "AmplitudePeakVsTimeToolStripMenuItem"
        Me.AmplitudePeakVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AmplitudePeakVsTimeToolStripMenuItem.Text = "Frequency Max vs Time"
        '
        'AmplitudeDroopVsTimeToolStripMenuItem
        '
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Name = "AmplitudeDroopVsTimeToolStripMenuItem"
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AmplitudeDroopVsTimeToolStripMenuItem.Text = "Frequency Dev. vs Time"
        '
        'FrequencyDevMarginVsTimeToolStripMenuItem
        '
        Me.FrequencyDevMarginVsTimeToolStripMenuItem.Name = "FrequencyDevMarginVsTimeToolStripMenuItem"
        Me.FrequencyDevMarginVsTimeToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.FrequencyDevMarginVsTimeToolStripMenuItem.Text = "Frequency Dev. Margin vs Time"
        '
        'HistogramToolStripMenuItem
        '
        Me.HistogramToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PWHistogramToolStripMenuItem, Me.PRIHistogramToolStripMenuItem, Me.RiseTimeHistogramToolStripMenuItem, Me.FallTimeHistogramToolStripMenuItem, Me.PRFHistogramToolStripMenuItem, Me.FrequencyAvgHistogramToolStripMenuItem, Me.FrequencyStartHistogramToolStripMenuItem, Me.FrequencyStopHistogramToolStripMenuItem, Me.FrequencyDeviationHistogramToolStripMenuItem, Me.FrequencyExcursionHistogramToolStripMenuItem, Me.AmplitudePeakHistogramToolStripMenuItem})
        Me.HistogramToolStripMenuItem.Name = "HistogramToolStripMenuItem"
        Me.HistogramToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.HistogramToolStripMenuItem.Text = "&Histogram"
        '
        'PWHistogramToolStripMenuItem
        '
        Me.PWHistogramToolStripMenuItem.Name = "PWHistogramToolStripMenuItem"
        Me.PWHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PWHistogramToolStripMenuItem.Text = "Duration Histogram"
        '
        'PRIHistogramToolStripMenuItem
        '
        Me.PRIHistogramToolStripMenuItem.Name = "PRIHistogramToolStripMenuItem"
        Me.PRIHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PRIHistogramToolStripMenuItem.Text = "Freq. Start  Histogram"
        '
        'RiseTimeHistogramToolStripMenuItem
        '
        Me.RiseTimeHistogramToolStripMenuItem.Name = "RiseTimeHistogramToolStripMenuItem"
        Me.RiseTimeHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.RiseTimeHistogramToolStripMenuItem.Text = "Freq. Start Margin  Histogram"
        '
        'FallTimeHistogramToolStripMenuItem
        '
        Me.FallTimeHistogramToolStripMenuItem.Name = "FallTimeHistogramToolStripMenuItem"
        Me.FallTimeHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FallTimeHistogramToolStripMenuItem.Text = "Freq Stop Histogram"
        '
        'PRFHistogramToolStripMenuItem
        '
        Me.PRFHistogramToolStripMenuItem.Name = "PRFHistogramToolStripMenuItem"
        Me.PRFHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PRFHistogramToolStripMenuItem.Text = "Freq Stop Margin Histogram"
        '
        'FrequencyAvgHistogramToolStripMenuItem
        '
        Me.FrequencyAvgHistogramToolStripMenuItem.Name = "FrequencyAvgHistogramToolStripMenuItem"
        Me.FrequencyAvgHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FrequencyAvgHistogramToolStripMenuItem.Text = "Freq. Center  Histogram"
        '
        'FrequencyStartHistogramToolStripMenuItem
        '
        Me.FrequencyStartHistogramToolStripMenuItem.Name = "FrequencyStartHistogramToolStripMenuItem"
        Me.FrequencyStartHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FrequencyStartHistogramToolStripMenuItem.Text = "Freq. Mean Histogram"
        '
        'FrequencyStopHistogramToolStripMenuItem
        '
        Me.FrequencyStopHistogramToolStripMenuItem.Name = "FrequencyStopHistogramToolStripMenuItem"
        Me.FrequencyStopHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FrequencyStopHistogramToolStripMenuItem.Text = "Freq. Min Histogram"
        '
        'FrequencyDeviationHistogramToolStripMenuItem
        '
        Me.FrequencyDeviationHistogramToolStripMenuItem.Name = "FrequencyDeviationHistogramToolStripMenuItem"
        Me.FrequencyDeviationHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FrequencyDeviationHistogramToolStripMenuItem.Text = "Freq. Max Histogram"
        '
        'FrequencyExcursionHistogramToolStripMenuItem
        '
        Me.FrequencyExcursionHistogramToolStripMenuItem.Name = "FrequencyExcursionHistogramToolStripMenuItem"
        Me.FrequencyExcursionHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FrequencyExcursionHistogramToolStripMenuItem.Text = "Freq. Deviation Histogram"
        '
        'AmplitudePeakHistogramToolStripMenuItem
        '
        Me.AmplitudePeakHistogramToolStripMenuItem.Name = "AmplitudePeakHistogramToolStripMenuItem"
        Me.AmplitudePeakHistogramToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AmplitudePeakHistogramToolStripMenuItem.Text = "Freq. Dev. Margin Histogram"
        '
        'ClearAllPlotWindowsToolStripMenuItem
        '
        Me.ClearAllPlotWindowsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfirmToolStripMenuItem})
        Me.ClearAllPlotWindowsToolStripMenuItem.Name = "ClearAllPlotWindowsToolStripMenuItem"
        Me.ClearAllPlotWindowsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ClearAllPlotWindowsToolStripMenuItem.Text = "&Clear All Plot Windows"
        '
        'ConfirmToolStripMenuItem
        '
        Me.ConfirmToolStripMenuItem.Name = "ConfirmToolStripMenuItem"
        Me.ConfirmToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ConfirmToolStripMenuItem.Text = "&Confirm"
        '
        'SearchResultsToolStripMenuItem
        '
        Me.SearchResultsToolStripMenuItem.Name = "SearchResultsToolStripMenuItem"
        Me.SearchResultsToolStripMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.SearchResultsToolStripMenuItem.Text = "&Search Results"
        '
        'ParametersToolStripMenuItem
        '
        Me.ParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowParameterAdjustmentsToolStripMenuItem})
        Me.ParametersToolStripMenuItem.Enabled = False
        Me.ParametersToolStripMenuItem.Name = "ParametersToolStripMenuItem"
        Me.ParametersToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.ParametersToolStripMenuItem.Text = "P&arameters"
        Me.ParametersToolStripMenuItem.Visible = False
        '
        'ShowParameterAdjustmentsToolStripMenuItem
        '
        Me.ShowParameterAdjustmentsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfirmYToolStripMenuItem})
        Me.ShowParameterAdjustmentsToolStripMenuItem.Name = "ShowParameterAdjustmentsToolStripMenuItem"
        Me.ShowParameterAdjustmentsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShowParameterAdjustmentsToolStripMenuItem.Text = "&Show Parameter Adjustments"
        '
        'ConfirmYToolStripMenuItem
        '
        Me.ConfirmYToolStripMenuItem.Name = "ConfirmYToolStripMenuItem"
        Me.ConfirmYToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ConfirmYToolStripMenuItem.Text = "Confirm (Y)"
        '
        'oBWProcess
        '
        Me.oBWProcess.WorkerReportsProgress = True
        Me.oBWProcess.WorkerSupportsCancellation = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(191, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 342
        Me.Label1.Text = "RF Channel:"
        '
        'ChannelLbl
        '
        Me.ChannelLbl.AutoSize = True
        Me.ChannelLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChannelLbl.Location = New System.Drawing.Point(346, 29)
        Me.ChannelLbl.Name = "ChannelLbl"
        Me.ChannelLbl.Size = New System.Drawing.Size(17, 17)
        Me.ChannelLbl.TabIndex = 343
        Me.ChannelLbl.Text = "1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RF4Btn)
        Me.GroupBox3.Controls.Add(Me.RF2Btn)
        Me.GroupBox3.Controls.Add(Me.RF3Btn)
        Me.GroupBox3.Controls.Add(Me.RF1Btn)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 71)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(169, 67)
        Me.GroupBox3.TabIndex = 294
        Me.GroupBox3.TabStop = False
        '
        'RF4Btn
        '
        Me.RF4Btn.AutoSize = True
        Me.RF4Btn.Location = New System.Drawing.Point(96, 42)
        Me.RF4Btn.Name = "RF4Btn"
        Me.RF4Btn.Size = New System.Drawing.Size(55, 21)
        Me.RF4Btn.TabIndex = 293
        Me.RF4Btn.Text = "RF4"
        Me.RF4Btn.UseVisualStyleBackColor = True
        '
        'RF2Btn
        '
        Me.RF2Btn.AutoSize = True
        Me.RF2Btn.Location = New System.Drawing.Point(20, 42)
        Me.RF2Btn.Name = "RF2Btn"
        Me.RF2Btn.Size = New System.Drawing.Size(55, 21)
        Me.RF2Btn.TabIndex = 292
        Me.RF2Btn.Text = "RF2"
        Me.RF2Btn.UseVisualStyleBackColor = True
        '
        'RF3Btn
        '
        Me.RF3Btn.AutoSize = True
        Me.RF3Btn.Location = New System.Drawing.Point(96, 19)
        Me.RF3Btn.Name = "RF3Btn"
        Me.RF3Btn.Size = New System.Drawing.Size(55, 21)
        Me.RF3Btn.TabIndex = 291
        Me.RF3Btn.Text = "RF3"
        Me.RF3Btn.UseVisualStyleBackColor = True
        '
        'RF1Btn
        '
        Me.RF1Btn.AutoSize = True
        Me.RF1Btn.Checked = True
        Me.RF1Btn.Location = New System.Drawing.Point(20, 19)
        Me.RF1Btn.Name = "RF1Btn"
        Me.RF1Btn.Size = New System.Drawing.Size(55, 21)
        Me.RF1Btn.TabIndex = 290
        Me.RF1Btn.TabStop = True
        Me.RF1Btn.Text = "RF1"
        Me.RF1Btn.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'ClosePlotsBtn
        '
        Me.ClosePlotsBtn.BackColor = System.Drawing.Color.LightBlue
        Me.ClosePlotsBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClosePlotsBtn.Location = New System.Drawing.Point(72, 668)
        Me.ClosePlotsBtn.Name = "ClosePlotsBtn"
        Me.ClosePlotsBtn.Size = New System.Drawing.Size(78, 30)
        Me.ClosePlotsBtn.TabIndex = 317
        Me.ClosePlotsBtn.Text = "Close Plots"
        Me.ClosePlotsBtn.UseVisualStyleBackColor = False
        '
        'UserSelectBtn
        '
        Me.UserSelectBtn.AutoSize = True
        Me.UserSelectBtn.Location = New System.Drawing.Point(420, 19)
        Me.UserSelectBtn.Name = "UserSelectBtn"
        Me.UserSelectBtn.Size = New System.Drawing.Size(55, 19)
        Me.UserSelectBtn.TabIndex = 294
        Me.UserSelectBtn.Text = "User"
        Me.UserSelectBtn.UseVisualStyleBackColor = True
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(217, 22)
        Me.ToolStripMenuItem3.Text = "&Assign User Settings"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(214, 6)
        '
        'OSACWAnalyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1016, 726)
        Me.Controls.Add(Me.ClosePlotsBtn)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ChannelLbl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusDisplay)
        Me.Controls.Add(Me.StatusStrip1)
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
        Me.Controls.Add(Me.PASProcess)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1024, 760)
        Me.Name = "OSACWAnalyzer"
        Me.Text = "OSA CW Analyzer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.FirstPulseControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ParameterBox.ResumeLayout(False)
        Me.ParameterBox.PerformLayout()
        CType(Me.CWThresholdSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModThreshAdj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarginAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmoothAdjust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
