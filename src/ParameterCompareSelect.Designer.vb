<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParameterCompareSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParameterCompareSelect))
        Me.Plot3CheckBox = New System.Windows.Forms.CheckBox()
        Me.Plot2CheckBox = New System.Windows.Forms.CheckBox()
        Me.Plot1CheckBox = New System.Windows.Forms.CheckBox()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.PlotBtn = New System.Windows.Forms.Button()
        Me.GroupBoxPlot1 = New System.Windows.Forms.GroupBox()
        Me.CH1ButtonA = New System.Windows.Forms.RadioButton()
        Me.CH2ButtonA = New System.Windows.Forms.RadioButton()
        Me.ParameterBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HistBinCtl1 = New System.Windows.Forms.NumericUpDown()
        Me.HistogramSelect = New System.Windows.Forms.CheckBox()
        Me.GroupBoxPlot2 = New System.Windows.Forms.GroupBox()
        Me.CH1ButtonB = New System.Windows.Forms.RadioButton()
        Me.CH2ButtonB = New System.Windows.Forms.RadioButton()
        Me.ParameterBox2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HistBinCtl2 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBoxPlot3 = New System.Windows.Forms.GroupBox()
        Me.CH1ButtonC = New System.Windows.Forms.RadioButton()
        Me.CH2ButtonC = New System.Windows.Forms.RadioButton()
        Me.ParameterBox3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.HistBinCtl3 = New System.Windows.Forms.NumericUpDown()
        Me.GroupBoxPlot1.SuspendLayout()
        CType(Me.HistBinCtl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPlot2.SuspendLayout()
        CType(Me.HistBinCtl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPlot3.SuspendLayout()
        CType(Me.HistBinCtl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Plot3CheckBox
        '
        Me.Plot3CheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Plot3CheckBox.AutoSize = True
        Me.Plot3CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot3CheckBox.Location = New System.Drawing.Point(502, 12)
        Me.Plot3CheckBox.Name = "Plot3CheckBox"
        Me.Plot3CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot3CheckBox.TabIndex = 324
        Me.Plot3CheckBox.Text = "Plot #3"
        Me.Plot3CheckBox.UseVisualStyleBackColor = True
        '
        'Plot2CheckBox
        '
        Me.Plot2CheckBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Plot2CheckBox.AutoSize = True
        Me.Plot2CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot2CheckBox.Location = New System.Drawing.Point(289, 12)
        Me.Plot2CheckBox.Name = "Plot2CheckBox"
        Me.Plot2CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot2CheckBox.TabIndex = 321
        Me.Plot2CheckBox.Text = "Plot #2"
        Me.Plot2CheckBox.UseVisualStyleBackColor = True
        '
        'Plot1CheckBox
        '
        Me.Plot1CheckBox.AutoSize = True
        Me.Plot1CheckBox.Checked = True
        Me.Plot1CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Plot1CheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Plot1CheckBox.Location = New System.Drawing.Point(76, 12)
        Me.Plot1CheckBox.Name = "Plot1CheckBox"
        Me.Plot1CheckBox.Size = New System.Drawing.Size(78, 21)
        Me.Plot1CheckBox.TabIndex = 318
        Me.Plot1CheckBox.Text = "Plot #1"
        Me.Plot1CheckBox.UseVisualStyleBackColor = True
        '
        'CloseBtn
        '
        Me.CloseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseBtn.Location = New System.Drawing.Point(572, 223)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(78, 30)
        Me.CloseBtn.TabIndex = 317
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'PlotBtn
        '
        Me.PlotBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PlotBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlotBtn.Location = New System.Drawing.Point(176, 211)
        Me.PlotBtn.Name = "PlotBtn"
        Me.PlotBtn.Size = New System.Drawing.Size(300, 42)
        Me.PlotBtn.TabIndex = 316
        Me.PlotBtn.Text = "Generate Plot(s)"
        Me.PlotBtn.UseVisualStyleBackColor = True
        '
        'GroupBoxPlot1
        '
        Me.GroupBoxPlot1.Controls.Add(Me.CH1ButtonA)
        Me.GroupBoxPlot1.Controls.Add(Me.CH2ButtonA)
        Me.GroupBoxPlot1.Controls.Add(Me.ParameterBox1)
        Me.GroupBoxPlot1.Controls.Add(Me.Label1)
        Me.GroupBoxPlot1.Controls.Add(Me.HistBinCtl1)
        Me.GroupBoxPlot1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxPlot1.Location = New System.Drawing.Point(19, 39)
        Me.GroupBoxPlot1.Name = "GroupBoxPlot1"
        Me.GroupBoxPlot1.Size = New System.Drawing.Size(192, 142)
        Me.GroupBoxPlot1.TabIndex = 315
        Me.GroupBoxPlot1.TabStop = False
        Me.GroupBoxPlot1.Text = "Parameter Selection"
        '
        'CH1ButtonA
        '
        Me.CH1ButtonA.AutoSize = True
        Me.CH1ButtonA.Checked = True
        Me.CH1ButtonA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH1ButtonA.Location = New System.Drawing.Point(15, 63)
        Me.CH1ButtonA.Name = "CH1ButtonA"
        Me.CH1ButtonA.Size = New System.Drawing.Size(80, 17)
        Me.CH1ButtonA.TabIndex = 302
        Me.CH1ButtonA.TabStop = True
        Me.CH1ButtonA.Text = "DT1 Data"
        Me.CH1ButtonA.UseVisualStyleBackColor = True
        '
        'CH2ButtonA
        '
        Me.CH2ButtonA.AutoSize = True
        Me.CH2ButtonA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH2ButtonA.Location = New System.Drawing.Point(105, 63)
        Me.CH2ButtonA.Name = "CH2ButtonA"
        Me.CH2ButtonA.Size = New System.Drawing.Size(80, 17)
        Me.CH2ButtonA.TabIndex = 303
        Me.CH2ButtonA.Text = "DT2 Data"
        Me.CH2ButtonA.UseVisualStyleBackColor = True
        '
        'ParameterBox1
        '
        Me.ParameterBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParameterBox1.FormattingEnabled = True
        Me.ParameterBox1.Items.AddRange(New Object() {"Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.ParameterBox1.Location = New System.Drawing.Point(15, 19)
        Me.ParameterBox1.MaxDropDownItems = 20
        Me.ParameterBox1.Name = "ParameterBox1"
        Me.ParameterBox1.Size = New System.Drawing.Size(153, 24)
        Me.ParameterBox1.TabIndex = 301
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(21, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 298
        Me.Label1.Text = "Histogram Bin Spacing"
        Me.Label1.Visible = False
        '
        'HistBinCtl1
        '
        Me.HistBinCtl1.DecimalPlaces = 6
        Me.HistBinCtl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HistBinCtl1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HistBinCtl1.Location = New System.Drawing.Point(20, 109)
        Me.HistBinCtl1.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.HistBinCtl1.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl1.Name = "HistBinCtl1"
        Me.HistBinCtl1.Size = New System.Drawing.Size(153, 26)
        Me.HistBinCtl1.TabIndex = 297
        Me.HistBinCtl1.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl1.Visible = False
        '
        'HistogramSelect
        '
        Me.HistogramSelect.AutoSize = True
        Me.HistogramSelect.Enabled = False
        Me.HistogramSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HistogramSelect.Location = New System.Drawing.Point(19, 187)
        Me.HistogramSelect.Name = "HistogramSelect"
        Me.HistogramSelect.Size = New System.Drawing.Size(179, 24)
        Me.HistogramSelect.TabIndex = 325
        Me.HistogramSelect.Text = "Plot as Histograms"
        Me.HistogramSelect.UseVisualStyleBackColor = True
        Me.HistogramSelect.Visible = False
        '
        'GroupBoxPlot2
        '
        Me.GroupBoxPlot2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBoxPlot2.Controls.Add(Me.CH1ButtonB)
        Me.GroupBoxPlot2.Controls.Add(Me.CH2ButtonB)
        Me.GroupBoxPlot2.Controls.Add(Me.ParameterBox2)
        Me.GroupBoxPlot2.Controls.Add(Me.Label2)
        Me.GroupBoxPlot2.Controls.Add(Me.HistBinCtl2)
        Me.GroupBoxPlot2.Enabled = False
        Me.GroupBoxPlot2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxPlot2.Location = New System.Drawing.Point(235, 39)
        Me.GroupBoxPlot2.Name = "GroupBoxPlot2"
        Me.GroupBoxPlot2.Size = New System.Drawing.Size(192, 142)
        Me.GroupBoxPlot2.TabIndex = 316
        Me.GroupBoxPlot2.TabStop = False
        Me.GroupBoxPlot2.Text = "Parameter Selection"
        '
        'CH1ButtonB
        '
        Me.CH1ButtonB.AutoSize = True
        Me.CH1ButtonB.Checked = True
        Me.CH1ButtonB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH1ButtonB.Location = New System.Drawing.Point(15, 63)
        Me.CH1ButtonB.Name = "CH1ButtonB"
        Me.CH1ButtonB.Size = New System.Drawing.Size(80, 17)
        Me.CH1ButtonB.TabIndex = 302
        Me.CH1ButtonB.TabStop = True
        Me.CH1ButtonB.Text = "DT1 Data"
        Me.CH1ButtonB.UseVisualStyleBackColor = True
        '
        'CH2ButtonB
        '
        Me.CH2ButtonB.AutoSize = True
        Me.CH2ButtonB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH2ButtonB.Location = New System.Drawing.Point(105, 63)
        Me.CH2ButtonB.Name = "CH2ButtonB"
        Me.CH2ButtonB.Size = New System.Drawing.Size(80, 17)
        Me.CH2ButtonB.TabIndex = 303
        Me.CH2ButtonB.Text = "DT2 Data"
        Me.CH2ButtonB.UseVisualStyleBackColor = True
        '
        'ParameterBox2
        '
        Me.ParameterBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParameterBox2.FormattingEnabled = True
        Me.ParameterBox2.Items.AddRange(New Object() {"Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.ParameterBox2.Location = New System.Drawing.Point(15, 19)
        Me.ParameterBox2.MaxDropDownItems = 20
        Me.ParameterBox2.Name = "ParameterBox2"
        Me.ParameterBox2.Size = New System.Drawing.Size(153, 24)
        Me.ParameterBox2.TabIndex = 301
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 13)
        Me.Label2.TabIndex = 298
        Me.Label2.Text = "Histogram Bin Spacing"
        Me.Label2.Visible = False
        '
        'HistBinCtl2
        '
        Me.HistBinCtl2.DecimalPlaces = 6
        Me.HistBinCtl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HistBinCtl2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HistBinCtl2.Location = New System.Drawing.Point(20, 109)
        Me.HistBinCtl2.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.HistBinCtl2.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl2.Name = "HistBinCtl2"
        Me.HistBinCtl2.Size = New System.Drawing.Size(153, 26)
        Me.HistBinCtl2.TabIndex = 297
        Me.HistBinCtl2.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl2.Visible = False
        '
        'GroupBoxPlot3
        '
        Me.GroupBoxPlot3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxPlot3.Controls.Add(Me.CH1ButtonC)
        Me.GroupBoxPlot3.Controls.Add(Me.CH2ButtonC)
        Me.GroupBoxPlot3.Controls.Add(Me.ParameterBox3)
        Me.GroupBoxPlot3.Controls.Add(Me.Label3)
        Me.GroupBoxPlot3.Controls.Add(Me.HistBinCtl3)
        Me.GroupBoxPlot3.Enabled = False
        Me.GroupBoxPlot3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxPlot3.Location = New System.Drawing.Point(449, 39)
        Me.GroupBoxPlot3.Name = "GroupBoxPlot3"
        Me.GroupBoxPlot3.Size = New System.Drawing.Size(192, 142)
        Me.GroupBoxPlot3.TabIndex = 317
        Me.GroupBoxPlot3.TabStop = False
        Me.GroupBoxPlot3.Text = "Parameter Selection"
        '
        'CH1ButtonC
        '
        Me.CH1ButtonC.AutoSize = True
        Me.CH1ButtonC.Checked = True
        Me.CH1ButtonC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH1ButtonC.Location = New System.Drawing.Point(15, 63)
        Me.CH1ButtonC.Name = "CH1ButtonC"
        Me.CH1ButtonC.Size = New System.Drawing.Size(80, 17)
        Me.CH1ButtonC.TabIndex = 302
        Me.CH1ButtonC.TabStop = True
        Me.CH1ButtonC.Text = "DT1 Data"
        Me.CH1ButtonC.UseVisualStyleBackColor = True
        '
        'CH2ButtonC
        '
        Me.CH2ButtonC.AutoSize = True
        Me.CH2ButtonC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH2ButtonC.Location = New System.Drawing.Point(105, 63)
        Me.CH2ButtonC.Name = "CH2ButtonC"
        Me.CH2ButtonC.Size = New System.Drawing.Size(80, 17)
        Me.CH2ButtonC.TabIndex = 303
        Me.CH2ButtonC.Text = "DT2 Data"
        Me.CH2ButtonC.UseVisualStyleBackColor = True
        '
        'ParameterBox3
        '
        Me.ParameterBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ParameterBox3.FormattingEnabled = True
        Me.ParameterBox3.Items.AddRange(New Object() {"Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.ParameterBox3.Location = New System.Drawing.Point(15, 19)
        Me.ParameterBox3.MaxDropDownItems = 20
        Me.ParameterBox3.Name = "ParameterBox3"
        Me.ParameterBox3.Size = New System.Drawing.Size(153, 24)
        Me.ParameterBox3.TabIndex = 301
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(21, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 13)
        Me.Label3.TabIndex = 298
        Me.Label3.Text = "Histogram Bin Spacing"
        Me.Label3.Visible = False
        '
        'HistBinCtl3
        '
        Me.HistBinCtl3.DecimalPlaces = 6
        Me.HistBinCtl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HistBinCtl3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HistBinCtl3.Location = New System.Drawing.Point(20, 109)
        Me.HistBinCtl3.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.HistBinCtl3.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl3.Name = "HistBinCtl3"
        Me.HistBinCtl3.Size = New System.Drawing.Size(153, 26)
        Me.HistBinCtl3.TabIndex = 297
        Me.HistBinCtl3.Value = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.HistBinCtl3.Visible = False
        '
        'ParameterCompareSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(662, 265)
        Me.Controls.Add(Me.GroupBoxPlot3)
        Me.Controls.Add(Me.GroupBoxPlot2)
        Me.Controls.Add(Me.HistogramSelect)
        Me.Controls.Add(Me.Plot3CheckBox)
        Me.Controls.Add(Me.Plot2CheckBox)
        Me.Controls.Add(Me.Plot1CheckBox)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.PlotBtn)
        Me.Controls.Add(Me.GroupBoxPlot1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ParameterCompareSelect"
        Me.Text = "Select Parameters to Compare"
        Me.GroupBoxPlot1.ResumeLayout(False)
        Me.GroupBoxPlot1.PerformLayout()
        CType(Me.HistBinCtl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPlot2.ResumeLayout(False)
        Me.GroupBoxPlot2.PerformLayout()
        CType(Me.HistBinCtl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPlot3.ResumeLayout(False)
        Me.GroupBoxPlot3.PerformLayout()
        CType(Me.HistBinCtl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Plot3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Plot2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Plot1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents PlotBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPlot1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HistBinCtl1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ParameterBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CH1ButtonA As System.Windows.Forms.RadioButton
    Friend WithEvents CH2ButtonA As System.Windows.Forms.RadioButton
    Friend WithEvents HistogramSelect As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxPlot2 As System.Windows.Forms.GroupBox
    Friend WithEvents CH1ButtonB As System.Windows.Forms.RadioButton
    Friend WithEvents CH2ButtonB As System.Windows.Forms.RadioButton
    Friend WithEvents ParameterBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HistBinCtl2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBoxPlot3 As System.Windows.Forms.GroupBox
    Friend WithEvents CH1ButtonC As System.Windows.Forms.RadioButton
    Friend WithEvents CH2ButtonC As System.Windows.Forms.RadioButton
    Friend WithEvents ParameterBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HistBinCtl3 As System.Windows.Forms.NumericUpDown
End Class
