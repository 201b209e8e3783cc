<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PulseCompare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PulseCompare))
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.PlotBtn = New System.Windows.Forms.Button
        Me.GroupBoxPlot1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.EdgePointCtl = New System.Windows.Forms.NumericUpDown
        Me.PulseNumber = New System.Windows.Forms.NumericUpDown
        Me.DisplaySelectPlot = New System.Windows.Forms.ComboBox
        Me.PhaseBox1 = New System.Windows.Forms.GroupBox
        Me.FreqOverrideBtn = New System.Windows.Forms.CheckBox
        Me.FreqSetCtl = New System.Windows.Forms.NumericUpDown
        Me.FreqSetManLbl = New System.Windows.Forms.Label
        Me.Plot1CheckBox = New System.Windows.Forms.CheckBox
        Me.Plot2CheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBoxPlot2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.EdgePointCtl2 = New System.Windows.Forms.NumericUpDown
        Me.PulseNumber2 = New System.Windows.Forms.NumericUpDown
        Me.DisplaySelectPlot2 = New System.Windows.Forms.ComboBox
        Me.PhaseBox2 = New System.Windows.Forms.GroupBox
        Me.FreqOverrideBtn2 = New System.Windows.Forms.CheckBox
        Me.FreqSetCtl2 = New System.Windows.Forms.NumericUpDown
        Me.FreqSetManLbl2 = New System.Windows.Forms.Label
        Me.Plot3CheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBoxPlot3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.EdgePointCtl3 = New System.Windows.Forms.NumericUpDown
        Me.PulseNumber3 = New System.Windows.Forms.NumericUpDown
        Me.DisplaySelectPlot3 = New System.Windows.Forms.ComboBox
        Me.PhaseBox3 = New System.Windows.Forms.GroupBox
        Me.FreqOverrideBtn3 = New System.Windows.Forms.CheckBox
        Me.FreqSetCtl3 = New System.Windows.Forms.NumericUpDown
        Me.FreqSetManLbl3 = New System.Windows.Forms.Label
        Me.GroupBoxPlot1.SuspendLayout()
        CType(Me.EdgePointCtl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PulseNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PhaseBox1.SuspendLayout()
        CType(Me.FreqSetCtl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPlot2.SuspendLayout()
        CType(Me.EdgePointCtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PulseNumber2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PhaseBox2.SuspendLayout()
        CType(Me.FreqSetCtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPlot3.SuspendLayout()
        CType(Me.EdgePointCtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PulseNumber3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PhaseBox3.SuspendLayout()
        CType(Me.FreqSetCtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseBtn
        '
        Me.CloseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseBtn.Location = New System.Drawing.Point(666, 265)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(78, 30)
        Me.CloseBtn.TabIndex = 306
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'PlotBtn
        '
        Me.PlotBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PlotBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlotBtn.Location = New System.Drawing.Point(242, 253)
        Me.PlotBtn.Name = "PlotBtn"
        Me.PlotBtn.Size = New System.Drawing.Size(300, 42)
        Me.PlotBtn.TabIndex = 305
        Me.PlotBtn.Text = "Generate Plot(s)"
        Me.PlotBtn.UseVisualStyleBackColor = True
        '
        'GroupBoxPlot1
        '
        Me.GroupBoxPlot1.Controls.Add(Me.Label1)
        Me.GroupBoxPlot1.Controls.Add(Me.EdgePointCtl)
        Me.GroupBoxPlot1.Controls.Add(Me.PulseNumber)
        Me.GroupBoxPlot1.Controls.Add(Me.DisplaySelectPlot)
        Me.GroupBoxPlot1.Enabled = False
        Me.GroupBoxPlot1.Location = New System.Drawing.Point(45, 26)
        Me.GroupBoxPlot1.Name = "GroupBoxPlot1"
        Me.GroupBoxPlot1.Size = New System.Drawing.Size(229, 132)
        Me.GroupBoxPlot1.TabIndex = 304
        Me.GroupBoxPlot1.TabStop = False
        Me.GroupBoxPlot1.Text = "Pulse and Measurement Selection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 298
        Me.Label1.Text = "Trace Window"
        '
        'EdgePointCtl
        '
        Me.EdgePointCtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EdgePointCtl.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.EdgePointCtl.Location = New System.Drawing.Point(137, 102)
        Me.EdgePointCtl.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.EdgePointCtl.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.EdgePointCtl.Name = "EdgePointCtl"
        Me.EdgePointCtl.Size = New System.Drawing.Size(71, 23)
        Me.EdgePointCtl.TabIndex = 297
        '
        'PulseNumber
        '
        Me.PulseNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseNumber.Location = New System.Drawing.Point(137, 24)
        Me.PulseNumber.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.PulseNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PulseNumber.Name = "PulseNumber"
        Me.PulseNumber.Size = New System.Drawing.Size(71, 26)
        Me.PulseNumber.TabIndex = 295
        Me.PulseNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DisplaySelectPlot
        '
        Me.DisplaySelectPlot.BackColor = System.Drawing.Color.Black
        Me.DisplaySelectPlot.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplaySelectPlot.ForeColor = System.Drawing.Color.White
        Me.DisplaySelectPlot.FormattingEnabled = True
        Me.DisplaySelectPlot.Items.AddRange(New Object() {"Volts vs Time", "Power vs Time", "Frequency vs Time", "Phase vs Time"})
        Me.DisplaySelectPlot.Location = New System.Drawing.Point(17, 60)
        Me.DisplaySelectPlot.Name = "DisplaySelectPlot"
        Me.DisplaySelectPlot.Size = New System.Drawing.Size(191, 24)
        Me.DisplaySelectPlot.TabIndex = 296
        '
        'PhaseBox1
        '
        Me.PhaseBox1.Controls.Add(Me.FreqOverrideBtn)
        Me.PhaseBox1.Controls.Add(Me.FreqSetCtl)
        Me.PhaseBox1.Controls.Add(Me.FreqSetManLbl)
        Me.PhaseBox1.Enabled = False
        Me.PhaseBox1.Location = New System.Drawing.Point(45, 164)
        Me.PhaseBox1.Name = "PhaseBox1"
        Me.PhaseBox1.Size = New System.Drawing.Size(229, 72)
        Me.PhaseBox1.TabIndex = 303
        Me.PhaseBox1.TabStop = False
        Me.PhaseBox1.Text = "Phase Plot Frequency Adjust"
        '
        'FreqOverrideBtn
        '
        Me.FreqOverrideBtn.AutoSize = True
        Me.FreqOverrideBtn.Location = New System.Drawing.Point(37, 19)
        Me.FreqOverrideBtn.Name = "FreqOverrideBtn"
        Me.FreqOverrideBtn.Size = New System.Drawing.Size(114, 17)
        Me.FreqOverrideBtn.TabIndex = 299
        Me.FreqOverrideBtn.Text = "Specify Frequency"
        Me.FreqOverrideBtn.UseVisualStyleBackColor = True
        '
        'FreqSetCtl
        '
        Me.FreqSetCtl.DecimalPlaces = 6
        Me.FreqSetCtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetCtl.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.FreqSetCtl.Location = New System.Drawing.Point(37, 43)
        Me.FreqSetCtl.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqSetCtl.Name = "FreqSetCtl"
        Me.FreqSetCtl.Size = New System.Drawing.Size(95, 23)
        Me.FreqSetCtl.TabIndex = 297
        Me.FreqSetCtl.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.FreqSetCtl.Visible = False
        '
        'FreqSetManLbl
        '
        Me.FreqSetManLbl.AutoSize = True
        Me.FreqSetManLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetManLbl.Location = New System.Drawing.Point(134, 45)
        Me.FreqSetManLbl.Name = "FreqSetManLbl"
        Me.FreqSetManLbl.Size = New System.Drawing.Size(39, 17)
        Me.FreqSetManLbl.TabIndex = 298
        Me.FreqSetManLbl.Text = "MHz"
        Me.FreqSetManLbl.Visible = False
        '
        'Plot1CheckBox
        '
        Me.Plot1CheckBox.AutoSize = True
        Me.Plot1CheckBox.Checked = True
        Me.Plot1CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Plot1CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot1CheckBox.Location = New System.Drawing.Point(118, -1)
        Me.Plot1CheckBox.Name = "Plot1CheckBox"
        Me.Plot1CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot1CheckBox.TabIndex = 307
        Me.Plot1CheckBox.Text = "Plot #1"
        Me.Plot1CheckBox.UseVisualStyleBackColor = True
        '
        'Plot2CheckBox
        '
        Me.Plot2CheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Plot2CheckBox.AutoSize = True
        Me.Plot2CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot2CheckBox.Location = New System.Drawing.Point(350, -1)
        Me.Plot2CheckBox.Name = "Plot2CheckBox"
        Me.Plot2CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot2CheckBox.TabIndex = 310
        Me.Plot2CheckBox.Text = "Plot #2"
        Me.Plot2CheckBox.UseVisualStyleBackColor = True
        '
        'GroupBoxPlot2
        '
        Me.GroupBoxPlot2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBoxPlot2.Controls.Add(Me.Label2)
        Me.GroupBoxPlot2.Controls.Add(Me.EdgePointCtl2)
        Me.GroupBoxPlot2.Controls.Add(Me.PulseNumber2)
        Me.GroupBoxPlot2.Controls.Add(Me.DisplaySelectPlot2)
        Me.GroupBoxPlot2.Enabled = False
        Me.GroupBoxPlot2.Location = New System.Drawing.Point(280, 26)
        Me.GroupBoxPlot2.Name = "GroupBoxPlot2"
        Me.GroupBoxPlot2.Size = New System.Drawing.Size(229, 132)
        Me.GroupBoxPlot2.TabIndex = 309
        Me.GroupBoxPlot2.TabStop = False
        Me.GroupBoxPlot2.Text = "Pulse and Measurement Selection"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 298
        Me.Label2.Text = "Trace Window"
        '
        'EdgePointCtl2
        '
        Me.EdgePointCtl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EdgePointCtl2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.EdgePointCtl2.Location = New System.Drawing.Point(138, 102)
        Me.EdgePointCtl2.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.EdgePointCtl2.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.EdgePointCtl2.Name = "EdgePointCtl2"
        Me.EdgePointCtl2.Size = New System.Drawing.Size(71, 23)
        Me.EdgePointCtl2.TabIndex = 297
        '
        'PulseNumber2
        '
        Me.PulseNumber2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseNumber2.Location = New System.Drawing.Point(138, 24)
        Me.PulseNumber2.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.PulseNumber2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PulseNumber2.Name = "PulseNumber2"
        Me.PulseNumber2.Size = New System.Drawing.Size(71, 26)
        Me.PulseNumber2.TabIndex = 295
        Me.PulseNumber2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DisplaySelectPlot2
        '
        Me.DisplaySelectPlot2.BackColor = System.Drawing.Color.Black
        Me.DisplaySelectPlot2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplaySelectPlot2.ForeColor = System.Drawing.Color.White
        Me.DisplaySelectPlot2.FormattingEnabled = True
        Me.DisplaySelectPlot2.Items.AddRange(New Object() {"Volts vs Time", "Power vs Time", "Frequency vs Time", "Phase vs Time"})
        Me.DisplaySelectPlot2.Location = New System.Drawing.Point(18, 60)
        Me.DisplaySelectPlot2.Name = "DisplaySelectPlot2"
        Me.DisplaySelectPlot2.Size = New System.Drawing.Size(191, 24)
        Me.DisplaySelectPlot2.TabIndex = 296
        '
        'PhaseBox2
        '
        Me.PhaseBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PhaseBox2.Controls.Add(Me.FreqOverrideBtn2)
        Me.PhaseBox2.Controls.Add(Me.FreqSetCtl2)
        Me.PhaseBox2.Controls.Add(Me.FreqSetManLbl2)
        Me.PhaseBox2.Enabled = False
        Me.PhaseBox2.Location = New System.Drawing.Point(280, 164)
        Me.PhaseBox2.Name = "PhaseBox2"
        Me.PhaseBox2.Size = New System.Drawing.Size(229, 72)
        Me.PhaseBox2.TabIndex = 308
        Me.PhaseBox2.TabStop = False
        Me.PhaseBox2.Text = "Phase Plot Frequency Adjust"
        '
        'FreqOverrideBtn2
        '
        Me.FreqOverrideBtn2.AutoSize = True
        Me.FreqOverrideBtn2.Location = New System.Drawing.Point(39, 19)
        Me.FreqOverrideBtn2.Name = "FreqOverrideBtn2"
        Me.FreqOverrideBtn2.Size = New System.Drawing.Size(114, 17)
        Me.FreqOverrideBtn2.TabIndex = 299
        Me.FreqOverrideBtn2.Text = "Specify Frequency"
        Me.FreqOverrideBtn2.UseVisualStyleBackColor = True
        '
        'FreqSetCtl2
        '
        Me.FreqSetCtl2.DecimalPlaces = 6
        Me.FreqSetCtl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetCtl2.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.FreqSetCtl2.Location = New System.Drawing.Point(39, 43)
        Me.FreqSetCtl2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqSetCtl2.Name = "FreqSetCtl2"
        Me.FreqSetCtl2.Size = New System.Drawing.Size(95, 23)
        Me.FreqSetCtl2.TabIndex = 297
        Me.FreqSetCtl2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.FreqSetCtl2.Visible = False
        '
        'FreqSetManLbl2
        '
        Me.FreqSetManLbl2.AutoSize = True
        Me.FreqSetManLbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetManLbl2.Location = New System.Drawing.Point(136, 45)
        Me.FreqSetManLbl2.Name = "FreqSetManLbl2"
        Me.FreqSetManLbl2.Size = New System.Drawing.Size(39, 17)
        Me.FreqSetManLbl2.TabIndex = 298
        Me.FreqSetManLbl2.Text = "MHz"
        Me.FreqSetManLbl2.Visible = False
        '
        'Plot3CheckBox
        '
        Me.Plot3CheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Plot3CheckBox.AutoSize = True
        Me.Plot3CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot3CheckBox.Location = New System.Drawing.Point(582, -1)
        Me.Plot3CheckBox.Name = "Plot3CheckBox"
        Me.Plot3CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot3CheckBox.TabIndex = 313
        Me.Plot3CheckBox.Text = "Plot #3"
        Me.Plot3CheckBox.UseVisualStyleBackColor = True
        '
        'GroupBoxPlot3
        '
        Me.GroupBoxPlot3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPlot3.Controls.Add(Me.Label4)
        Me.GroupBoxPlot3.Controls.Add(Me.EdgePointCtl3)
        Me.GroupBoxPlot3.Controls.Add(Me.PulseNumber3)
        Me.GroupBoxPlot3.Controls.Add(Me.DisplaySelectPlot3)
        Me.GroupBoxPlot3.Enabled = False
        Me.GroupBoxPlot3.Location = New System.Drawing.Point(515, 26)
        Me.GroupBoxPlot3.Name = "GroupBoxPlot3"
        Me.GroupBoxPlot3.Size = New System.Drawing.Size(229, 132)
        Me.GroupBoxPlot3.TabIndex = 312
        Me.GroupBoxPlot3.TabStop = False
        Me.GroupBoxPlot3.Text = "Pulse and Measurement Selection"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(35, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 298
        Me.Label4.Text = "Trace Window"
        '
        'EdgePointCtl3
        '
        Me.EdgePointCtl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EdgePointCtl3.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.EdgePointCtl3.Location = New System.Drawing.Point(143, 102)
        Me.EdgePointCtl3.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.EdgePointCtl3.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.EdgePointCtl3.Name = "EdgePointCtl3"
        Me.EdgePointCtl3.Size = New System.Drawing.Size(71, 23)
        Me.EdgePointCtl3.TabIndex = 297
        '
        'PulseNumber3
        '
        Me.PulseNumber3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseNumber3.Location = New System.Drawing.Point(143, 24)
        Me.PulseNumber3.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.PulseNumber3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PulseNumber3.Name = "PulseNumber3"
        Me.PulseNumber3.Size = New System.Drawing.Size(71, 26)
        Me.PulseNumber3.TabIndex = 295
        Me.PulseNumber3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DisplaySelectPlot3
        '
        Me.DisplaySelectPlot3.BackColor = System.Drawing.Color.Black
        Me.DisplaySelectPlot3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplaySelectPlot3.ForeColor = System.Drawing.Color.White
        Me.DisplaySelectPlot3.FormattingEnabled = True
        Me.DisplaySelectPlot3.Items.AddRange(New Object() {"Volts vs Time", "Power vs Time", "Frequency vs Time", "Phase vs Time"})
        Me.DisplaySelectPlot3.Location = New System.Drawing.Point(23, 60)
        Me.DisplaySelectPlot3.Name = "DisplaySelectPlot3"
        Me.DisplaySelectPlot3.Size = New System.Drawing.Size(191, 24)
        Me.DisplaySelectPlot3.TabIndex = 296
        '
        'PhaseBox3
        '
        Me.PhaseBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PhaseBox3.Controls.Add(Me.FreqOverrideBtn3)
        Me.PhaseBox3.Controls.Add(Me.FreqSetCtl3)
        Me.PhaseBox3.Controls.Add(Me.FreqSetManLbl3)
        Me.PhaseBox3.Enabled = False
        Me.PhaseBox3.Location = New System.Drawing.Point(515, 164)
        Me.PhaseBox3.Name = "PhaseBox3"
        Me.PhaseBox3.Size = New System.Drawing.Size(229, 72)
        Me.PhaseBox3.TabIndex = 311
        Me.PhaseBox3.TabStop = False
        Me.PhaseBox3.Text = "Phase Plot Frequency Adjust"
        '
        'FreqOverrideBtn3
        '
        Me.FreqOverrideBtn3.AutoSize = True
        Me.FreqOverrideBtn3.Location = New System.Drawing.Point(46, 19)
        Me.FreqOverrideBtn3.Name = "FreqOverrideBtn3"
        Me.FreqOverrideBtn3.Size = New System.Drawing.Size(114, 17)
        Me.FreqOverrideBtn3.TabIndex = 299
        Me.FreqOverrideBtn3.Text = "Specify Frequency"
        Me.FreqOverrideBtn3.UseVisualStyleBackColor = True
        '
        'FreqSetCtl3
        '
        Me.FreqSetCtl3.DecimalPlaces = 6
        Me.FreqSetCtl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetCtl3.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.FreqSetCtl3.Location = New System.Drawing.Point(46, 39)
        Me.FreqSetCtl3.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.FreqSetCtl3.Name = "FreqSetCtl3"
        Me.FreqSetCtl3.Size = New System.Drawing.Size(95, 23)
        Me.FreqSetCtl3.TabIndex = 297
        Me.FreqSetCtl3.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.FreqSetCtl3.Visible = False
        '
        'FreqSetManLbl3
        '
        Me.FreqSetManLbl3.AutoSize = True
        Me.FreqSetManLbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetManLbl3.Location = New System.Drawing.Point(143, 41)
        Me.FreqSetManLbl3.Name = "FreqSetManLbl3"
        Me.FreqSetManLbl3.Size = New System.Drawing.Size(39, 17)
        Me.FreqSetManLbl3.TabIndex = 298
        Me.FreqSetManLbl3.Text = "MHz"
        Me.FreqSetManLbl3.Visible = False
        '
        'PulseCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(756, 308)
        Me.Controls.Add(Me.Plot3CheckBox)
        Me.Controls.Add(Me.GroupBoxPlot3)
        Me.Controls.Add(Me.PhaseBox3)
        Me.Controls.Add(Me.Plot2CheckBox)
        Me.Controls.Add(Me.Plot1CheckBox)
        Me.Controls.Add(Me.GroupBoxPlot2)
        Me.Controls.Add(Me.PhaseBox2)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.PlotBtn)
        Me.Controls.Add(Me.GroupBoxPlot1)
        Me.Controls.Add(Me.PhaseBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PulseCompare"
        Me.Text = "Pulse Compare Selection Control"
        Me.GroupBoxPlot1.ResumeLayout(False)
        Me.GroupBoxPlot1.PerformLayout()
        CType(Me.EdgePointCtl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PulseNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PhaseBox1.ResumeLayout(False)
        Me.PhaseBox1.PerformLayout()
        CType(Me.FreqSetCtl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPlot2.ResumeLayout(False)
        Me.GroupBoxPlot2.PerformLayout()
        CType(Me.EdgePointCtl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PulseNumber2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PhaseBox2.ResumeLayout(False)
        Me.PhaseBox2.PerformLayout()
        CType(Me.FreqSetCtl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPlot3.ResumeLayout(False)
        Me.GroupBoxPlot3.PerformLayout()
        CType(Me.EdgePointCtl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PulseNumber3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PhaseBox3.ResumeLayout(False)
        Me.PhaseBox3.PerformLayout()
        CType(Me.FreqSetCtl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents PlotBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPlot1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EdgePointCtl As System.Windows.Forms.NumericUpDown
    Friend WithEvents PulseNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents DisplaySelectPlot As System.Windows.Forms.ComboBox
    Friend WithEvents PhaseBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FreqOverrideBtn As System.Windows.Forms.CheckBox
    Friend WithEvents FreqSetCtl As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqSetManLbl As System.Windows.Forms.Label
    Friend WithEvents Plot1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Plot2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxPlot2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents EdgePointCtl2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents PulseNumber2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents DisplaySelectPlot2 As System.Windows.Forms.ComboBox
    Friend WithEvents PhaseBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FreqOverrideBtn2 As System.Windows.Forms.CheckBox
    Friend WithEvents FreqSetCtl2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqSetManLbl2 As System.Windows.Forms.Label
    Friend WithEvents Plot3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxPlot3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents EdgePointCtl3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents PulseNumber3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents DisplaySelectPlot3 As System.Windows.Forms.ComboBox
    Friend WithEvents PhaseBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FreqOverrideBtn3 As System.Windows.Forms.CheckBox
    Friend WithEvents FreqSetCtl3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqSetManLbl3 As System.Windows.Forms.Label

End Class
