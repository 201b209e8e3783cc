<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PulseSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PulseSelect))
        Me.ShapeLed8 = New NineRays.Win.Widgets.ShapeLed()
        Me.PrevPlsBtn = New System.Windows.Forms.Button()
        Me.ShapeLed7 = New NineRays.Win.Widgets.ShapeLed()
        Me.NextPlsBtn = New System.Windows.Forms.Button()
        Me.PulseNumber = New System.Windows.Forms.NumericUpDown()
        Me.DisplaySelectPlot = New System.Windows.Forms.ComboBox()
        Me.FreqSetCtl = New System.Windows.Forms.NumericUpDown()
        Me.FreqSetManLbl = New System.Windows.Forms.Label()
        Me.PhaseBox = New System.Windows.Forms.GroupBox()
        Me.FreqOverrideBtn = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.EdgePointCtl = New System.Windows.Forms.NumericUpDown()
        Me.PlotBtn = New System.Windows.Forms.Button()
        Me.CloseBtn = New System.Windows.Forms.Button()
        CType(Me.PulseNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqSetCtl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PhaseBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.EdgePointCtl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeLed8
        '
        Me.ShapeLed8.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed8.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed8.Location = New System.Drawing.Point(27, 27)
        Me.ShapeLed8.Name = "ShapeLed8"
        Me.ShapeLed8.Shape = NineRays.Win.Widgets.ShapeKinds.ArrowLeft
        Me.ShapeLed8.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed8.TabIndex = 292
        Me.ShapeLed8.Text = "ShapeLed8"
        '
        'PrevPlsBtn
        '
        Me.PrevPlsBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrevPlsBtn.Location = New System.Drawing.Point(18, 24)
        Me.PrevPlsBtn.Name = "PrevPlsBtn"
        Me.PrevPlsBtn.Size = New System.Drawing.Size(40, 24)
        Me.PrevPlsBtn.TabIndex = 291
        Me.PrevPlsBtn.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.PrevPlsBtn.UseVisualStyleBackColor = True
        '
        'ShapeLed7
        '
        Me.ShapeLed7.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed7.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed7.Location = New System.Drawing.Point(250, 28)
        Me.ShapeLed7.Name = "ShapeLed7"
        Me.ShapeLed7.Shape = NineRays.Win.Widgets.ShapeKinds.ArrowRight
        Me.ShapeLed7.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed7.TabIndex = 294
        Me.ShapeLed7.Text = "ShapeLed7"
        '
        'NextPlsBtn
        '
        Me.NextPlsBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextPlsBtn.Location = New System.Drawing.Point(240, 24)
        Me.NextPlsBtn.Name = "NextPlsBtn"
        Me.NextPlsBtn.Size = New System.Drawing.Size(41, 24)
        Me.NextPlsBtn.TabIndex = 293
        Me.NextPlsBtn.UseVisualStyleBackColor = True
        '
        'PulseNumber
        '
        Me.PulseNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PulseNumber.Location = New System.Drawing.Point(114, 24)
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
        Me.DisplaySelectPlot.Location = New System.Drawing.Point(54, 60)
        Me.DisplaySelectPlot.Name = "DisplaySelectPlot"
        Me.DisplaySelectPlot.Size = New System.Drawing.Size(191, 24)
        Me.DisplaySelectPlot.TabIndex = 296
        '
        'FreqSetCtl
        '
        Me.FreqSetCtl.DecimalPlaces = 6
        Me.FreqSetCtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqSetCtl.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.FreqSetCtl.Location = New System.Drawing.Point(157, 29)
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
        Me.FreqSetManLbl.Location = New System.Drawing.Point(254, 31)
        Me.FreqSetManLbl.Name = "FreqSetManLbl"
        Me.FreqSetManLbl.Size = New System.Drawing.Size(39, 17)
        Me.FreqSetManLbl.TabIndex = 298
        Me.FreqSetManLbl.Text = "MHz"
        Me.FreqSetManLbl.Visible = False
        '
        'PhaseBox
        '
        Me.PhaseBox.Controls.Add(Me.FreqOverrideBtn)
        Me.PhaseBox.Controls.Add(Me.FreqSetCtl)
        Me.PhaseBox.Controls.Add(Me.FreqSetManLbl)
        Me.PhaseBox.Location = New System.Drawing.Point(18, 156)
        Me.PhaseBox.Name = "PhaseBox"
        Me.PhaseBox.Size = New System.Drawing.Size(300, 72)
        Me.PhaseBox.TabIndex = 299
        Me.PhaseBox.TabStop = False
        Me.PhaseBox.Text = "Phase Plot Frequency Adjust"
        '
        'FreqOverrideBtn
        '
        Me.FreqOverrideBtn.AutoSize = True
        Me.FreqOverrideBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FreqOverrideBtn.Location = New System.Drawing.Point(13, 32)
        Me.FreqOverrideBtn.Name = "FreqOverrideBtn"
        Me.FreqOverrideBtn.Size = New System.Drawing.Size(131, 17)
        Me.FreqOverrideBtn.TabIndex = 299
        Me.FreqOverrideBtn.Text = "Specify Frequency"
        Me.FreqOverrideBtn.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.EdgePointCtl)
        Me.GroupBox2.Controls.Add(Me.ShapeLed7)
        Me.GroupBox2.Controls.Add(Me.ShapeLed8)
        Me.GroupBox2.Controls.Add(Me.PulseNumber)
        Me.GroupBox2.Controls.Add(Me.DisplaySelectPlot)
        Me.GroupBox2.Controls.Add(Me.NextPlsBtn)
        Me.GroupBox2.Controls.Add(Me.PrevPlsBtn)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 18)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 132)
        Me.GroupBox2.TabIndex = 300
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pulse and Measurement Selection"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(51, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 298
        Me.Label1.Text = "Trace Window:"
        '
        'EdgePointCtl
        '
        Me.EdgePointCtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EdgePointCtl.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.EdgePointCtl.Location = New System.Drawing.Point(181, 102)
        Me.EdgePointCtl.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.EdgePointCtl.Minimum = New Decimal(New Integer() {100000, 0, 0, (-2147483648)})
        Me.EdgePointCtl.Name = "EdgePointCtl"
        Me.EdgePointCtl.Size = New System.Drawing.Size(71, 23)
        Me.EdgePointCtl.TabIndex = 297
        Me.EdgePointCtl.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'PlotBtn
        '
        Me.PlotBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlotBtn.Location = New System.Drawing.Point(72, 234)
        Me.PlotBtn.Name = "PlotBtn"
        Me.PlotBtn.Size = New System.Drawing.Size(198, 42)
        Me.PlotBtn.TabIndex = 301
        Me.PlotBtn.Text = "Generate Plot"
        Me.PlotBtn.UseVisualStyleBackColor = True
        '
        'CloseBtn
        '
        Me.CloseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseBtn.Location = New System.Drawing.Point(246, 288)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(78, 30)
        Me.CloseBtn.TabIndex = 302
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'PulseSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(335, 328)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.PlotBtn)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PhaseBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(343, 362)
        Me.MinimumSize = New System.Drawing.Size(343, 362)
        Me.Name = "PulseSelect"
        Me.Text = "Pulse Plot Selection Control"
        CType(Me.PulseNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqSetCtl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PhaseBox.ResumeLayout(False)
        Me.PhaseBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.EdgePointCtl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShapeLed8 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents PrevPlsBtn As System.Windows.Forms.Button
    Friend WithEvents ShapeLed7 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents NextPlsBtn As System.Windows.Forms.Button
    Friend WithEvents PulseNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents DisplaySelectPlot As System.Windows.Forms.ComboBox
    Friend WithEvents FreqSetCtl As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqSetManLbl As System.Windows.Forms.Label
    Friend WithEvents PhaseBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PlotBtn As System.Windows.Forms.Button
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EdgePointCtl As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqOverrideBtn As System.Windows.Forms.CheckBox
End Class
