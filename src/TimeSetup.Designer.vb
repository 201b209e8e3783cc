<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeSetup))
        Me.SRateBox = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SRateLabel = New System.Windows.Forms.TextBox
        Me.SetTimeParms = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.SetPtsBox = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'SRateBox
        '
        Me.SRateBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SRateBox.FormattingEnabled = True
        Me.SRateBox.Items.AddRange(New Object() {"80 GSa/s", "40 GSa/s", "20 GSa/s", "10 GSa/s", "5 GSa/s", "4 GSa/s", "2 GSa/s", "1 GSa/s", "500 MSa/s", "250 MSa/s", "200 MSa/s", "125 MSa/s", "100 MSa/s", "50 MSa/s", "40 MSa/s", "25 MSa/s", "20 MSa/s", "10 MSa/s"})
        Me.SRateBox.Location = New System.Drawing.Point(36, 19)
        Me.SRateBox.MaxDropDownItems = 34
        Me.SRateBox.Name = "SRateBox"
        Me.SRateBox.Size = New System.Drawing.Size(126, 24)
        Me.SRateBox.TabIndex = 71
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SRateLabel)
        Me.GroupBox1.Controls.Add(Me.SRateBox)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(335, 64)
        Me.GroupBox1.TabIndex = 72
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sample Rate Adjustment"
        '
        'SRateLabel
        '
        Me.SRateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SRateLabel.Location = New System.Drawing.Point(177, 19)
        Me.SRateLabel.Name = "SRateLabel"
        Me.SRateLabel.ReadOnly = True
        Me.SRateLabel.Size = New System.Drawing.Size(125, 23)
        Me.SRateLabel.TabIndex = 75
        '
        'SetTimeParms
        '
        Me.SetTimeParms.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetTimeParms.Location = New System.Drawing.Point(115, 155)
        Me.SetTimeParms.Name = "SetTimeParms"
        Me.SetTimeParms.Size = New System.Drawing.Size(117, 47)
        Me.SetTimeParms.TabIndex = 74
        Me.SetTimeParms.Text = "Apply"
        Me.SetTimeParms.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label84)
        Me.GroupBox7.Controls.Add(Me.SetPtsBox)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 82)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(335, 67)
        Me.GroupBox7.TabIndex = 174
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Number of Points"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(68, 31)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(82, 17)
        Me.Label84.TabIndex = 24
        Me.Label84.Text = "Set Points"
        '
        'SetPtsBox
        '
        Me.SetPtsBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SetPtsBox.Location = New System.Drawing.Point(179, 28)
        Me.SetPtsBox.Name = "SetPtsBox"
        Me.SetPtsBox.Size = New System.Drawing.Size(125, 23)
        Me.SetPtsBox.TabIndex = 23
        Me.SetPtsBox.Text = "5000"
        '
        'TimeSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(354, 218)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.SetTimeParms)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(360, 250)
        Me.MinimumSize = New System.Drawing.Size(360, 250)
        Me.Name = "TimeSetup"
        Me.Text = "Sample Clock and Point Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SRateBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SetTimeParms As System.Windows.Forms.Button
    Friend WithEvents SRateLabel As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents SetPtsBox As System.Windows.Forms.TextBox
End Class
