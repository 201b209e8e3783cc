<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManScaling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManScaling))
        Me.ManTimeSet = New System.Windows.Forms.Button
        Me.XMinBox = New System.Windows.Forms.TextBox
        Me.XMinTerm = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.XMaxBox = New System.Windows.Forms.TextBox
        Me.XMaxTerm = New System.Windows.Forms.ComboBox
        Me.XMinDisplay = New System.Windows.Forms.TextBox
        Me.XMaxDisplay = New System.Windows.Forms.TextBox
        Me.YMaxDisplay = New System.Windows.Forms.TextBox
        Me.YMinDisplay = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.YMaxBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.YMinBox = New System.Windows.Forms.TextBox
        Me.SpecXMin = New System.Windows.Forms.ComboBox
        Me.SpecXMax = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ManTimeSet
        '
        Me.ManTimeSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManTimeSet.Location = New System.Drawing.Point(117, 161)
        Me.ManTimeSet.Name = "ManTimeSet"
        Me.ManTimeSet.Size = New System.Drawing.Size(112, 28)
        Me.ManTimeSet.TabIndex = 144
        Me.ManTimeSet.Text = "Apply"
        Me.ManTimeSet.UseVisualStyleBackColor = True
        '
        'XMinBox
        '
        Me.XMinBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMinBox.Location = New System.Drawing.Point(117, 88)
        Me.XMinBox.Name = "XMinBox"
        Me.XMinBox.Size = New System.Drawing.Size(58, 22)
        Me.XMinBox.TabIndex = 142
        Me.XMinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'XMinTerm
        '
        Me.XMinTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMinTerm.FormattingEnabled = True
        Me.XMinTerm.Items.AddRange(New Object() {"s", "ms", "us", "ns"})
        Me.XMinTerm.Location = New System.Drawing.Point(181, 88)
        Me.XMinTerm.Name = "XMinTerm"
        Me.XMinTerm.Size = New System.Drawing.Size(48, 23)
        Me.XMinTerm.TabIndex = 143
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 17)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = "X Axis Min:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 17)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "X Axis Max:"
        '
        'XMaxBox
        '
        Me.XMaxBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMaxBox.Location = New System.Drawing.Point(117, 115)
        Me.XMaxBox.Name = "XMaxBox"
        Me.XMaxBox.Size = New System.Drawing.Size(58, 22)
        Me.XMaxBox.TabIndex = 146
        Me.XMaxBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'XMaxTerm
        '
        Me.XMaxTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMaxTerm.FormattingEnabled = True
        Me.XMaxTerm.Items.AddRange(New Object() {"s", "ms", "us", "ns"})
        Me.XMaxTerm.Location = New System.Drawing.Point(181, 115)
        Me.XMaxTerm.Name = "XMaxTerm"
        Me.XMaxTerm.Size = New System.Drawing.Size(48, 23)
        Me.XMaxTerm.TabIndex = 147
        '
        'XMinDisplay
        '
        Me.XMinDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XMinDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMinDisplay.Location = New System.Drawing.Point(235, 88)
        Me.XMinDisplay.Name = "XMinDisplay"
        Me.XMinDisplay.ReadOnly = True
        Me.XMinDisplay.Size = New System.Drawing.Size(90, 22)
        Me.XMinDisplay.TabIndex = 149
        Me.XMinDisplay.Text = " "
        Me.XMinDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'XMaxDisplay
        '
        Me.XMaxDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.XMaxDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMaxDisplay.Location = New System.Drawing.Point(235, 115)
        Me.XMaxDisplay.Name = "XMaxDisplay"
        Me.XMaxDisplay.ReadOnly = True
        Me.XMaxDisplay.Size = New System.Drawing.Size(90, 22)
        Me.XMaxDisplay.TabIndex = 150
        Me.XMaxDisplay.Text = " "
        Me.XMaxDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'YMaxDisplay
        '
        Me.YMaxDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.YMaxDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YMaxDisplay.Location = New System.Drawing.Point(235, 39)
        Me.YMaxDisplay.Name = "YMaxDisplay"
        Me.YMaxDisplay.ReadOnly = True
        Me.YMaxDisplay.Size = New System.Drawing.Size(90, 22)
        Me.YMaxDisplay.TabIndex = 152
        Me.YMaxDisplay.Text = " "
        Me.YMaxDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'YMinDisplay
        '
        Me.YMinDisplay.BackColor = System.Drawing.Color.WhiteSmoke
        Me.YMinDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YMinDisplay.Location = New System.Drawing.Point(235, 12)
        Me.YMinDisplay.Name = "YMinDisplay"
        Me.YMinDisplay.ReadOnly = True
        Me.YMinDisplay.Size = New System.Drawing.Size(90, 22)
        Me.YMinDisplay.TabIndex = 151
        Me.YMinDisplay.Text = " "
        Me.YMinDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 17)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "Y Axis Max:"
        '
        'YMaxBox
        '
        Me.YMaxBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YMaxBox.Location = New System.Drawing.Point(117, 38)
        Me.YMaxBox.Name = "YMaxBox"
        Me.YMaxBox.Size = New System.Drawing.Size(58, 22)
        Me.YMaxBox.TabIndex = 156
        Me.YMaxBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 17)
        Me.Label4.TabIndex = 155
        Me.Label4.Text = "Y Axis Min:"
        '
        'YMinBox
        '
        Me.YMinBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YMinBox.Location = New System.Drawing.Point(117, 12)
        Me.YMinBox.Name = "YMinBox"
        Me.YMinBox.Size = New System.Drawing.Size(58, 22)
        Me.YMinBox.TabIndex = 153
        Me.YMinBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SpecXMin
        '
        Me.SpecXMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpecXMin.FormattingEnabled = True
        Me.SpecXMin.Items.AddRange(New Object() {"Hz", "KHz", "MHz"})
        Me.SpecXMin.Location = New System.Drawing.Point(181, 88)
        Me.SpecXMin.Name = "SpecXMin"
        Me.SpecXMin.Size = New System.Drawing.Size(48, 21)
        Me.SpecXMin.TabIndex = 159
        '
        'SpecXMax
        '
        Me.SpecXMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpecXMax.FormattingEnabled = True
        Me.SpecXMax.Items.AddRange(New Object() {"Hz", "KHz", "MHz"})
        Me.SpecXMax.Location = New System.Drawing.Point(181, 115)
        Me.SpecXMax.Name = "SpecXMax"
        Me.SpecXMax.Size = New System.Drawing.Size(48, 21)
        Me.SpecXMax.TabIndex = 160
        '
        'ManScaling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(337, 205)
        Me.ControlBox = False
        Me.Controls.Add(Me.SpecXMax)
        Me.Controls.Add(Me.SpecXMin)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.YMaxBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.YMinBox)
        Me.Controls.Add(Me.YMaxDisplay)
        Me.Controls.Add(Me.YMinDisplay)
        Me.Controls.Add(Me.XMaxDisplay)
        Me.Controls.Add(Me.XMinDisplay)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.XMaxBox)
        Me.Controls.Add(Me.XMaxTerm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ManTimeSet)
        Me.Controls.Add(Me.XMinBox)
        Me.Controls.Add(Me.XMinTerm)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ManScaling"
        Me.Text = "Set Display Scaling"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ManTimeSet As System.Windows.Forms.Button
    Friend WithEvents XMinBox As System.Windows.Forms.TextBox
    Friend WithEvents XMinTerm As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XMaxBox As System.Windows.Forms.TextBox
    Friend WithEvents XMaxTerm As System.Windows.Forms.ComboBox
    Friend WithEvents XMinDisplay As System.Windows.Forms.TextBox
    Friend WithEvents XMaxDisplay As System.Windows.Forms.TextBox
    Friend WithEvents YMaxDisplay As System.Windows.Forms.TextBox
    Friend WithEvents YMinDisplay As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents YMaxBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents YMinBox As System.Windows.Forms.TextBox
    Friend WithEvents SpecXMin As System.Windows.Forms.ComboBox
    Friend WithEvents SpecXMax As System.Windows.Forms.ComboBox
End Class
