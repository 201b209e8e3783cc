<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CWControl
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CWControl))
    Me.SlicePointsSet = New System.Windows.Forms.NumericUpDown
    Me.Label49 = New System.Windows.Forms.Label
    Me.PointAverages = New System.Windows.Forms.NumericUpDown
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.SlicePctSet = New System.Windows.Forms.NumericUpDown
    Me.Label3 = New System.Windows.Forms.Label
    Me.SliceStepSet = New System.Windows.Forms.NumericUpDown
    Me.CWAcqResetbtn = New System.Windows.Forms.Button
    Me.IFSubSampleControlTab = New System.Windows.Forms.TabControl
    Me.IFSubSample = New System.Windows.Forms.TabPage
    Me.ZonePolarityBox = New System.Windows.Forms.TextBox
    Me.ZoneNumBox = New System.Windows.Forms.TextBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label13 = New System.Windows.Forms.Label
    Me.AliasSRBox = New System.Windows.Forms.TextBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.NyqMax = New System.Windows.Forms.TextBox
    Me.Label11 = New System.Windows.Forms.Label
    Me.NyqCenter = New System.Windows.Forms.TextBox
    Me.Label10 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.NyqMin = New System.Windows.Forms.TextBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.Label15 = New System.Windows.Forms.Label
    Me.StartStopBtn = New System.Windows.Forms.RadioButton
    Me.CentSpanBtn = New System.Windows.Forms.RadioButton
    Me.CalcNyquist = New System.Windows.Forms.Button
    Me.Label7 = New System.Windows.Forms.Label
    Me.NyqMaxSet = New System.Windows.Forms.NumericUpDown
    Me.Label6 = New System.Windows.Forms.Label
    Me.NyqMinSet = New System.Windows.Forms.NumericUpDown
    Me.Freq1Label = New System.Windows.Forms.Label
    Me.Freq2Label = New System.Windows.Forms.Label
    Me.DataReduction = New System.Windows.Forms.TabPage
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    CType(Me.SlicePointsSet, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PointAverages, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SlicePctSet, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SliceStepSet, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.IFSubSampleControlTab.SuspendLayout()
    Me.IFSubSample.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    CType(Me.NyqMaxSet, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NyqMinSet, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.DataReduction.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'SlicePointsSet
    '
    Me.SlicePointsSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SlicePointsSet.Increment = New Decimal(New Integer() {10000, 0, 0, 0})
    Me.SlicePointsSet.Location = New System.Drawing.Point(235, 19)
    Me.SlicePointsSet.Maximum = New Decimal(New Integer() {5000000, 0, 0, 0})
    Me.SlicePointsSet.Minimum = New Decimal(New Integer() {5000, 0, 0, 0})
    Me.SlicePointsSet.Name = "SlicePointsSet"
    Me.SlicePointsSet.Size = New System.Drawing.Size(86, 23)
    Me.SlicePointsSet.TabIndex = 301
    Me.SlicePointsSet.Value = New Decimal(New Integer() {500000, 0, 0, 0})
    '
    'Label49
    '
    Me.Label49.AutoSize = True
    Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label49.Location = New System.Drawing.Point(121, 293)
    Me.Label49.Name = "Label49"
    Me.Label49.Size = New System.Drawing.Size(90, 17)
    Me.Label49.TabIndex = 303
    Me.Label49.Text = "Point Avgs:"
    '
    'PointAverages
    '
    Me.PointAverages.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.PointAverages.Location = New System.Drawing.Point(303, 291)
    Me.PointAverages.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
    Me.PointAverages.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.PointAverages.Name = "PointAverages"
    Me.PointAverages.Size = New System.Drawing.Size(66, 23)
    Me.PointAverages.TabIndex = 302
    Me.PointAverages.Value = New Decimal(New Integer() {8, 0, 0, 0})
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(53, 21)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(160, 17)
    Me.Label1.TabIndex = 304
    Me.Label1.Text = "Acquisition Slice Pts:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(53, 65)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(150, 17)
    Me.Label2.TabIndex = 305
    Me.Label2.Text = "Acquisition Slice %:"
    '
    'SlicePctSet
    '
    Me.SlicePctSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SlicePctSet.Location = New System.Drawing.Point(235, 63)
    Me.SlicePctSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.SlicePctSet.Name = "SlicePctSet"
    Me.SlicePctSet.Size = New System.Drawing.Size(66, 23)
    Me.SlicePctSet.TabIndex = 306
    Me.SlicePctSet.Value = New Decimal(New Integer() {100, 0, 0, 0})
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(53, 108)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(170, 17)
    Me.Label3.TabIndex = 307
    Me.Label3.Text = "Acquisition Slice Step:"
    '
    'SliceStepSet
    '
    Me.SliceStepSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.SliceStepSet.Location = New System.Drawing.Point(235, 106)
    Me.SliceStepSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.SliceStepSet.Name = "SliceStepSet"
    Me.SliceStepSet.Size = New System.Drawing.Size(66, 23)
    Me.SliceStepSet.TabIndex = 308
    Me.SliceStepSet.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'CWAcqResetbtn
    '
    Me.CWAcqResetbtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CWAcqResetbtn.Location = New System.Drawing.Point(119, 145)
    Me.CWAcqResetbtn.Name = "CWAcqResetbtn"
    Me.CWAcqResetbtn.Size = New System.Drawing.Size(139, 33)
    Me.CWAcqResetbtn.TabIndex = 309
    Me.CWAcqResetbtn.Text = "Reset to Full"
    Me.CWAcqResetbtn.UseVisualStyleBackColor = True
    '
    'IFSubSampleControlTab
    '
    Me.IFSubSampleControlTab.Controls.Add(Me.IFSubSample)
    Me.IFSubSampleControlTab.Controls.Add(Me.DataReduction)
    Me.IFSubSampleControlTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.IFSubSampleControlTab.Location = New System.Drawing.Point(12, 12)
    Me.IFSubSampleControlTab.Name = "IFSubSampleControlTab"
    Me.IFSubSampleControlTab.SelectedIndex = 0
    Me.IFSubSampleControlTab.Size = New System.Drawing.Size(471, 357)
    Me.IFSubSampleControlTab.TabIndex = 310
    '
    'IFSubSample
    '
    Me.IFSubSample.Controls.Add(Me.ZonePolarityBox)
    Me.IFSubSample.Controls.Add(Me.ZoneNumBox)
    Me.IFSubSample.Controls.Add(Me.Label14)
    Me.IFSubSample.Controls.Add(Me.Label13)
    Me.IFSubSample.Controls.Add(Me.AliasSRBox)
    Me.IFSubSample.Controls.Add(Me.Label12)
    Me.IFSubSample.Controls.Add(Me.NyqMax)
    Me.IFSubSample.Controls.Add(Me.Label11)
    Me.IFSubSample.Controls.Add(Me.NyqCenter)
    Me.IFSubSample.Controls.Add(Me.Label10)
    Me.IFSubSample.Controls.Add(Me.Label9)
    Me.IFSubSample.Controls.Add(Me.Label8)
    Me.IFSubSample.Controls.Add(Me.NyqMin)
    Me.IFSubSample.Controls.Add(Me.GroupBox1)
    Me.IFSubSample.Controls.Add(Me.Label49)
    Me.IFSubSample.Controls.Add(Me.PointAverages)
    Me.IFSubSample.Location = New System.Drawing.Point(4, 25)
    Me.IFSubSample.Name = "IFSubSample"
    Me.IFSubSample.Padding = New System.Windows.Forms.Padding(3)
    Me.IFSubSample.Size = New System.Drawing.Size(463, 328)
    Me.IFSubSample.TabIndex = 0
    Me.IFSubSample.Text = "IF Sub-Sample Controls"
    Me.IFSubSample.UseVisualStyleBackColor = True
    '
    'ZonePolarityBox
    '
    Me.ZonePolarityBox.Location = New System.Drawing.Point(127, 202)
    Me.ZonePolarityBox.Name = "ZonePolarityBox"
    Me.ZonePolarityBox.ReadOnly = True
    Me.ZonePolarityBox.Size = New System.Drawing.Size(54, 23)
    Me.ZonePolarityBox.TabIndex = 321
    Me.ZonePolarityBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'ZoneNumBox
    '
    Me.ZoneNumBox.Location = New System.Drawing.Point(127, 173)
    Me.ZoneNumBox.Name = "ZoneNumBox"
    Me.ZoneNumBox.ReadOnly = True
    Me.ZoneNumBox.Size = New System.Drawing.Size(54, 23)
    Me.ZoneNumBox.TabIndex = 320
    Me.ZoneNumBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.Location = New System.Drawing.Point(201, 176)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(69, 17)
    Me.Label14.TabIndex = 319
    Me.Label14.Text = "New SR:"
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.Location = New System.Drawing.Point(386, 176)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(39, 17)
    Me.Label13.TabIndex = 318
    Me.Label13.Text = "MHz"
    '
    'AliasSRBox
    '
    Me.AliasSRBox.Location = New System.Drawing.Point(280, 173)
    Me.AliasSRBox.Name = "AliasSRBox"
    Me.AliasSRBox.ReadOnly = True
    Me.AliasSRBox.Size = New System.Drawing.Size(100, 23)
    Me.AliasSRBox.TabIndex = 317
    Me.AliasSRBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.Location = New System.Drawing.Point(313, 234)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(36, 17)
    Me.Label12.TabIndex = 316
    Me.Label12.Text = "Max"
    '
    'NyqMax
    '
    Me.NyqMax.Location = New System.Drawing.Point(281, 254)
    Me.NyqMax.Name = "NyqMax"
    Me.NyqMax.ReadOnly = True
    Me.NyqMax.Size = New System.Drawing.Size(100, 23)
    Me.NyqMax.TabIndex = 315
    Me.NyqMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.Location = New System.Drawing.Point(202, 234)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(56, 17)
    Me.Label11.TabIndex = 314
    Me.Label11.Text = "Center"
    '
    'NyqCenter
    '
    Me.NyqCenter.Location = New System.Drawing.Point(178, 254)
    Me.NyqCenter.Name = "NyqCenter"
    Me.NyqCenter.ReadOnly = True
    Me.NyqCenter.Size = New System.Drawing.Size(100, 23)
    Me.NyqCenter.TabIndex = 313
    Me.NyqCenter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.Location = New System.Drawing.Point(388, 257)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(39, 17)
    Me.Label10.TabIndex = 312
    Me.Label10.Text = "MHz"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.Location = New System.Drawing.Point(106, 234)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(33, 17)
    Me.Label9.TabIndex = 309
    Me.Label9.Text = "Min"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.Location = New System.Drawing.Point(6, 176)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(109, 17)
    Me.Label8.TabIndex = 308
    Me.Label8.Text = "Nyquist Zone:"
    '
    'NyqMin
    '
    Me.NyqMin.Location = New System.Drawing.Point(75, 254)
    Me.NyqMin.Name = "NyqMin"
    Me.NyqMin.ReadOnly = True
    Me.NyqMin.Size = New System.Drawing.Size(100, 23)
    Me.NyqMin.TabIndex = 307
    Me.NyqMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Label15)
    Me.GroupBox1.Controls.Add(Me.StartStopBtn)
    Me.GroupBox1.Controls.Add(Me.CentSpanBtn)
    Me.GroupBox1.Controls.Add(Me.CalcNyquist)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.NyqMaxSet)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Controls.Add(Me.NyqMinSet)
    Me.GroupBox1.Controls.Add(Me.Freq1Label)
    Me.GroupBox1.Controls.Add(Me.Freq2Label)
    Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(451, 158)
    Me.GroupBox1.TabIndex = 306
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Input Signal Freuqncy"
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.Location = New System.Drawing.Point(33, 24)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(84, 17)
    Me.Label15.TabIndex = 314
    Me.Label15.Text = "Frequency"
    '
    'StartStopBtn
    '
    Me.StartStopBtn.AutoSize = True
    Me.StartStopBtn.Location = New System.Drawing.Point(14, 71)
    Me.StartStopBtn.Name = "StartStopBtn"
    Me.StartStopBtn.Size = New System.Drawing.Size(99, 21)
    Me.StartStopBtn.TabIndex = 313
    Me.StartStopBtn.Text = "Start/Stop"
    Me.StartStopBtn.UseVisualStyleBackColor = True
    '
    'CentSpanBtn
    '
    Me.CentSpanBtn.AutoSize = True
    Me.CentSpanBtn.Checked = True
    Me.CentSpanBtn.Location = New System.Drawing.Point(14, 44)
    Me.CentSpanBtn.Name = "CentSpanBtn"
    Me.CentSpanBtn.Size = New System.Drawing.Size(116, 21)
    Me.CentSpanBtn.TabIndex = 312
    Me.CentSpanBtn.TabStop = True
    Me.CentSpanBtn.Text = "Center/Span"
    Me.CentSpanBtn.UseVisualStyleBackColor = True
    '
    'CalcNyquist
    '
    Me.CalcNyquist.Location = New System.Drawing.Point(121, 109)
    Me.CalcNyquist.Name = "CalcNyquist"
    Me.CalcNyquist.Size = New System.Drawing.Size(216, 43)
    Me.CalcNyquist.TabIndex = 311
    Me.CalcNyquist.Text = "Calculate and Setup IF SubSampling"
    Me.CalcNyquist.UseVisualStyleBackColor = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(342, 72)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(39, 17)
    Me.Label7.TabIndex = 310
    Me.Label7.Text = "MHz"
    '
    'NyqMaxSet
    '
    Me.NyqMaxSet.DecimalPlaces = 1
    Me.NyqMaxSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.NyqMaxSet.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.NyqMaxSet.Location = New System.Drawing.Point(239, 70)
    Me.NyqMaxSet.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
    Me.NyqMaxSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NyqMaxSet.Name = "NyqMaxSet"
    Me.NyqMaxSet.Size = New System.Drawing.Size(97, 23)
    Me.NyqMaxSet.TabIndex = 309
    Me.NyqMaxSet.Value = New Decimal(New Integer() {150, 0, 0, 0})
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(342, 31)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(39, 17)
    Me.Label6.TabIndex = 308
    Me.Label6.Text = "MHz"
    '
    'NyqMinSet
    '
    Me.NyqMinSet.DecimalPlaces = 1
    Me.NyqMinSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.NyqMinSet.Increment = New Decimal(New Integer() {50, 0, 0, 0})
    Me.NyqMinSet.Location = New System.Drawing.Point(239, 31)
    Me.NyqMinSet.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
    Me.NyqMinSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NyqMinSet.Name = "NyqMinSet"
    Me.NyqMinSet.Size = New System.Drawing.Size(97, 23)
    Me.NyqMinSet.TabIndex = 307
    Me.NyqMinSet.Value = New Decimal(New Integer() {100, 0, 0, 0})
    '
    'Freq1Label
    '
    Me.Freq1Label.AutoSize = True
    Me.Freq1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Freq1Label.Location = New System.Drawing.Point(169, 31)
    Me.Freq1Label.Name = "Freq1Label"
    Me.Freq1Label.Size = New System.Drawing.Size(61, 17)
    Me.Freq1Label.TabIndex = 304
    Me.Freq1Label.Text = "Center:"
    '
    'Freq2Label
    '
    Me.Freq2Label.AutoSize = True
    Me.Freq2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Freq2Label.Location = New System.Drawing.Point(169, 72)
    Me.Freq2Label.Name = "Freq2Label"
    Me.Freq2Label.Size = New System.Drawing.Size(50, 17)
    Me.Freq2Label.TabIndex = 305
    Me.Freq2Label.Text = "Span:"
    '
    'DataReduction
    '
    Me.DataReduction.Controls.Add(Me.GroupBox2)
    Me.DataReduction.Location = New System.Drawing.Point(4, 25)
    Me.DataReduction.Name = "DataReduction"
    Me.DataReduction.Padding = New System.Windows.Forms.Padding(3)
    Me.DataReduction.Size = New System.Drawing.Size(463, 328)
    Me.DataReduction.TabIndex = 1
    Me.DataReduction.Text = "Data Reduction"
    Me.DataReduction.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.CWAcqResetbtn)
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.SlicePctSet)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.SlicePointsSet)
    Me.GroupBox2.Controls.Add(Me.Label2)
    Me.GroupBox2.Controls.Add(Me.SliceStepSet)
    Me.GroupBox2.Location = New System.Drawing.Point(47, 47)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(351, 196)
    Me.GroupBox2.TabIndex = 310
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Data Reduction Options"
    Me.GroupBox2.Visible = False
    '
    'CWControl
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.WhiteSmoke
    Me.ClientSize = New System.Drawing.Size(495, 381)
    Me.Controls.Add(Me.IFSubSampleControlTab)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(338, 249)
    Me.Name = "CWControl"
    Me.Text = "CW IF Sub-Sampling Control Panel"
    CType(Me.SlicePointsSet, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PointAverages, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SlicePctSet, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.SliceStepSet, System.ComponentModel.ISupportInitialize).EndInit()
    Me.IFSubSampleControlTab.ResumeLayout(False)
    Me.IFSubSample.ResumeLayout(False)
    Me.IFSubSample.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.NyqMaxSet, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NyqMinSet, System.ComponentModel.ISupportInitialize).EndInit()
    Me.DataReduction.ResumeLayout(False)
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents SlicePointsSet As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label49 As System.Windows.Forms.Label
  Friend WithEvents PointAverages As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents SlicePctSet As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents SliceStepSet As System.Windows.Forms.NumericUpDown
  Friend WithEvents CWAcqResetbtn As System.Windows.Forms.Button
  Friend WithEvents IFSubSampleControlTab As System.Windows.Forms.TabControl
  Friend WithEvents IFSubSample As System.Windows.Forms.TabPage
  Friend WithEvents DataReduction As System.Windows.Forms.TabPage
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents NyqMaxSet As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents NyqMinSet As System.Windows.Forms.NumericUpDown
  Friend WithEvents Freq1Label As System.Windows.Forms.Label
  Friend WithEvents Freq2Label As System.Windows.Forms.Label
  Friend WithEvents NyqMin As System.Windows.Forms.TextBox
  Friend WithEvents CalcNyquist As System.Windows.Forms.Button
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents NyqMax As System.Windows.Forms.TextBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents NyqCenter As System.Windows.Forms.TextBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents ZonePolarityBox As System.Windows.Forms.TextBox
  Friend WithEvents ZoneNumBox As System.Windows.Forms.TextBox
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents AliasSRBox As System.Windows.Forms.TextBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents StartStopBtn As System.Windows.Forms.RadioButton
  Friend WithEvents CentSpanBtn As System.Windows.Forms.RadioButton
  Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
