<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchControlsCW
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchControlsCW))
        Me.SearchBtn = New System.Windows.Forms.Button()
        Me.Units3 = New System.Windows.Forms.GroupBox()
        Me.Unit3E = New System.Windows.Forms.RadioButton()
        Me.Unit3C = New System.Windows.Forms.RadioButton()
        Me.Unit3A = New System.Windows.Forms.RadioButton()
        Me.Val3B = New System.Windows.Forms.TextBox()
        Me.Val3A = New System.Windows.Forms.TextBox()
        Me.SelectVal3 = New System.Windows.Forms.ComboBox()
        Me.Parameter3 = New System.Windows.Forms.ComboBox()
        Me.Criteria3 = New System.Windows.Forms.CheckBox()
        Me.Units2 = New System.Windows.Forms.GroupBox()
        Me.Unit2E = New System.Windows.Forms.RadioButton()
        Me.Unit2C = New System.Windows.Forms.RadioButton()
        Me.Unit2A = New System.Windows.Forms.RadioButton()
        Me.Val2B = New System.Windows.Forms.TextBox()
        Me.Val2A = New System.Windows.Forms.TextBox()
        Me.SelectVal2 = New System.Windows.Forms.ComboBox()
        Me.Parameter2 = New System.Windows.Forms.ComboBox()
        Me.Criteria2 = New System.Windows.Forms.CheckBox()
        Me.Units1 = New System.Windows.Forms.GroupBox()
        Me.Unit1E = New System.Windows.Forms.RadioButton()
        Me.Unit1C = New System.Windows.Forms.RadioButton()
        Me.Unit1A = New System.Windows.Forms.RadioButton()
        Me.Val1B = New System.Windows.Forms.TextBox()
        Me.Val1A = New System.Windows.Forms.TextBox()
        Me.SelectVal1 = New System.Windows.Forms.ComboBox()
        Me.Parameter1 = New System.Windows.Forms.ComboBox()
        Me.Criteria1 = New System.Windows.Forms.CheckBox()
        Me.Units3.SuspendLayout
        Me.Units2.SuspendLayout
        Me.Units1.SuspendLayout
        Me.SuspendLayout
        '
        'SearchBtn
        '
        Me.SearchBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SearchBtn.Location = New System.Drawing.Point(309, 172)
        Me.SearchBtn.Name = "SearchBtn"
        Me.SearchBtn.Size = New System.Drawing.Size(249, 36)
        Me.SearchBtn.TabIndex = 337
        Me.SearchBtn.Text = "Search CW Segments"
        Me.SearchBtn.UseVisualStyleBackColor = true
        '
        'Units3
        '
        Me.Units3.Controls.Add(Me.Unit3E)
        Me.Units3.Controls.Add(Me.Unit3C)
        Me.Units3.Controls.Add(Me.Unit3A)
        Me.Units3.Enabled = false
        Me.Units3.Location = New System.Drawing.Point(596, 112)
        Me.Units3.Name = "Units3"
        Me.Units3.Size = New System.Drawing.Size(254, 41)
        Me.Units3.TabIndex = 336
        Me.Units3.TabStop = false
        Me.Units3.Text = "Units"
        '
        'Unit3E
        '
        Me.Unit3E.AutoSize = true
        Me.Unit3E.Location = New System.Drawing.Point(202, 17)
        Me.Unit3E.Name = "Unit3E"
        Me.Unit3E.Size = New System.Drawing.Size(36, 17)
        Me.Unit3E.TabIndex = 6
        Me.Unit3E.Text = "x1"
        Me.Unit3E.UseVisualStyleBackColor = true
        '
        'Unit3C
        '
        Me.Unit3C.AutoSize = true
        Me.Unit3C.Location = New System.Drawing.Point(94, 17)
        Me.Unit3C.Name = "Unit3C"
        Me.Unit3C.Size = New System.Drawing.Size(47, 17)
        Me.Unit3C.TabIndex = 2
        Me.Unit3C.Text = "MHz"
        Me.Unit3C.UseVisualStyleBackColor = true
        '
        'Unit3A
        '
        Me.Unit3A.AutoSize = true
        Me.Unit3A.Checked = true
        Me.Unit3A.Location = New System.Drawing.Point(6, 17)
        Me.Unit3A.Name = "Unit3A"
        Me.Unit3A.Size = New System.Drawing.Size(38, 17)
        Me.Unit3A.TabIndex = 0
        Me.Unit3A.TabStop = true
        Me.Unit3A.Text = "uS"
        Me.Unit3A.UseVisualStyleBackColor = true
        '
        'Val3B
        '
        Me.Val3B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val3B.Enabled = false
        Me.Val3B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val3B.Location = New System.Drawing.Point(498, 128)
        Me.Val3B.Name = "Val3B"
        Me.Val3B.Size = New System.Drawing.Size(81, 23)
        Me.Val3B.TabIndex = 335
        '
        'Val3A
        '
        Me.Val3A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val3A.Enabled = false
        Me.Val3A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val3A.Location = New System.Drawing.Point(411, 128)
        Me.Val3A.Name = "Val3A"
        Me.Val3A.Size = New System.Drawing.Size(81, 23)
        Me.Val3A.TabIndex = 334
        '
        'SelectVal3
        '
        Me.SelectVal3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal3.Enabled = false
        Me.SelectVal3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SelectVal3.FormattingEnabled = true
        Me.SelectVal3.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal3.Location = New System.Drawing.Point(321, 128)
        Me.SelectVal3.Name = "SelectVal3"
        Me.SelectVal3.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal3.TabIndex = 333
        '
        'Parameter3
        '
        Me.Parameter3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter3.Enabled = false
        Me.Parameter3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Parameter3.FormattingEnabled = true
        Me.Parameter3.Items.AddRange(New Object() {"CW Segment Number", "Start Time ", "Stop Time", "CW Segment Duration", "Frequency Start", "Freq. Start Margin", "Frequency Stop", "Freq. Stop Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin"})
        Me.Parameter3.Location = New System.Drawing.Point(137, 128)
        Me.Parameter3.MaxDropDownItems = 20
        Me.Parameter3.Name = "Parameter3"
        Me.Parameter3.Size = New System.Drawing.Size(178, 24)
        Me.Parameter3.TabIndex = 332
        '
        'Criteria3
        '
        Me.Criteria3.AutoSize = true
        Me.Criteria3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Criteria3.Location = New System.Drawing.Point(22, 131)
        Me.Criteria3.Name = "Criteria3"
        Me.Criteria3.Size = New System.Drawing.Size(94, 21)
        Me.Criteria3.TabIndex = 331
        Me.Criteria3.Text = "Criteria 3"
        Me.Criteria3.UseVisualStyleBackColor = true
        '
        'Units2
        '
        Me.Units2.Controls.Add(Me.Unit2E)
        Me.Units2.Controls.Add(Me.Unit2C)
        Me.Units2.Controls.Add(Me.Unit2A)
        Me.Units2.Enabled = false
        Me.Units2.Location = New System.Drawing.Point(596, 61)
        Me.Units2.Name = "Units2"
        Me.Units2.Size = New System.Drawing.Size(254, 41)
        Me.Units2.TabIndex = 330
        Me.Units2.TabStop = false
        Me.Units2.Text = "Units"
        '
        'Unit2E
        '
        Me.Unit2E.AutoSize = true
        Me.Unit2E.Location = New System.Drawing.Point(202, 16)
        Me.Unit2E.Name = "Unit2E"
        Me.Unit2E.Size = New System.Drawing.Size(36, 17)
        Me.Unit2E.TabIndex = 6
        Me.Unit2E.Text = "x1"
        Me.Unit2E.UseVisualStyleBackColor = true
        '
        'Unit2C
        '
        Me.Unit2C.AutoSize = true
        Me.Unit2C.Location = New System.Drawing.Point(94, 17)
        Me.Unit2C.Name = "Unit2C"
        Me.Unit2C.Size = New System.Drawing.Size(47, 17)
        Me.Unit2C.TabIndex = 2
        Me.Unit2C.Text = "MHz"
        Me.Unit2C.UseVisualStyleBackColor = true
        '
        'Unit2A
        '
        Me.Unit2A.AutoSize = true
        Me.Unit2A.Checked = true
        Me.Unit2A.Location = New System.Drawing.Point(6, 17)
        Me.Unit2A.Name = "Unit2A"
        Me.Unit2A.Size = New System.Drawing.Size(38, 17)
        Me.Unit2A.TabIndex = 0
        Me.Unit2A.TabStop = true
        Me.Unit2A.Text = "uS"
        Me.Unit2A.UseVisualStyleBackColor = true
        '
        'Val2B
        '
        Me.Val2B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val2B.Enabled = false
        Me.Val2B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val2B.Location = New System.Drawing.Point(498, 77)
        Me.Val2B.Name = "Val2B"
        Me.Val2B.Size = New System.Drawing.Size(81, 23)
        Me.Val2B.TabIndex = 329
        '
        'Val2A
        '
        Me.Val2A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val2A.Enabled = false
        Me.Val2A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val2A.Location = New System.Drawing.Point(411, 77)
        Me.Val2A.Name = "Val2A"
        Me.Val2A.Size = New System.Drawing.Size(81, 23)
        Me.Val2A.TabIndex = 328
        '
        'SelectVal2
        '
        Me.SelectVal2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal2.Enabled = false
        Me.SelectVal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SelectVal2.FormattingEnabled = true
        Me.SelectVal2.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal2.Location = New System.Drawing.Point(321, 77)
        Me.SelectVal2.Name = "SelectVal2"
        Me.SelectVal2.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal2.TabIndex = 327
        '
        'Parameter2
        '
        Me.Parameter2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter2.Enabled = false
        Me.Parameter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Parameter2.FormattingEnabled = true
        Me.Parameter2.Items.AddRange(New Object() {"CW Segment Number", "Start Time ", "Stop Time", "CW Segment Duration", "Frequency Start", "Freq. Start Margin", "Frequency Stop", "Freq. Stop Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin"})
        Me.Parameter2.Location = New System.Drawing.Point(137, 77)
        Me.Parameter2.MaxDropDownItems = 20
        Me.Parameter2.Name = "Parameter2"
        Me.Parameter2.Size = New System.Drawing.Size(178, 24)
        Me.Parameter2.TabIndex = 326
        '
        'Criteria2
        '
        Me.Criteria2.AutoSize = true
        Me.Criteria2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Criteria2.Location = New System.Drawing.Point(22, 80)
        Me.Criteria2.Name = "Criteria2"
        Me.Criteria2.Size = New System.Drawing.Size(94, 21)
        Me.Criteria2.TabIndex = 325
        Me.Criteria2.Text = "Criteria 2"
        Me.Criteria2.UseVisualStyleBackColor = true
        '
        'Units1
        '
        Me.Units1.Controls.Add(Me.Unit1E)
        Me.Units1.Controls.Add(Me.Unit1C)
        Me.Units1.Controls.Add(Me.Unit1A)
        Me.Units1.Enabled = false
        Me.Units1.Location = New System.Drawing.Point(596, 12)
        Me.Units1.Name = "Units1"
        Me.Units1.Size = New System.Drawing.Size(254, 41)
        Me.Units1.TabIndex = 324
        Me.Units1.TabStop = false
        Me.Units1.Text = "Units"
        '
        'Unit1E
        '
        Me.Unit1E.AutoSize = true
        Me.Unit1E.Location = New System.Drawing.Point(202, 16)
        Me.Unit1E.Name = "Unit1E"
        Me.Unit1E.Size = New System.Drawing.Size(36, 17)
        Me.Unit1E.TabIndex = 4
        Me.Unit1E.Text = "x1"
        Me.Unit1E.UseVisualStyleBackColor = true
        '
        'Unit1C
        '
        Me.Unit1C.AutoSize = true
        Me.Unit1C.Location = New System.Drawing.Point(94, 17)
        Me.Unit1C.Name = "Unit1C"
        Me.Unit1C.Size = New System.Drawing.Size(47, 17)
        Me.Unit1C.TabIndex = 2
        Me.Unit1C.Text = "MHz"
        Me.Unit1C.UseVisualStyleBackColor = true
        '
        'Unit1A
        '
        Me.Unit1A.AutoSize = true
        Me.Unit1A.Checked = true
        Me.Unit1A.Location = New System.Drawing.Point(6, 17)
        Me.Unit1A.Name = "Unit1A"
        Me.Unit1A.Size = New System.Drawing.Size(38, 17)
        Me.Unit1A.TabIndex = 0
        Me.Unit1A.TabStop = true
        Me.Unit1A.Text = "uS"
        Me.Unit1A.UseVisualStyleBackColor = true
        '
        'Val1B
        '
        Me.Val1B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val1B.Enabled = false
        Me.Val1B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val1B.Location = New System.Drawing.Point(498, 28)
        Me.Val1B.Name = "Val1B"
        Me.Val1B.Size = New System.Drawing.Size(81, 23)
        Me.Val1B.TabIndex = 323
        '
        'Val1A
        '
        Me.Val1A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val1A.Enabled = false
        Me.Val1A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Val1A.Location = New System.Drawing.Point(411, 28)
        Me.Val1A.Name = "Val1A"
        Me.Val1A.Size = New System.Drawing.Size(81, 23)
        Me.Val1A.TabIndex = 322
        '
        'SelectVal1
        '
        Me.SelectVal1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal1.Enabled = false
        Me.SelectVal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.SelectVal1.FormattingEnabled = true
        Me.SelectVal1.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal1.Location = New System.Drawing.Point(321, 28)
        Me.SelectVal1.Name = "SelectVal1"
        Me.SelectVal1.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal1.TabIndex = 321
        '
        'Parameter1
        '
        Me.Parameter1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter1.Enabled = false
        Me.Parameter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Parameter1.FormattingEnabled = true
        Me.Parameter1.Items.AddRange(New Object() {"CW Segment Number", "Start Time ", "Stop Time", "CW Segment Duration", "Frequency Start", "Freq. Start Margin", "Frequency Stop", "Freq. Stop Margin", "Frequency Center", "Frequency Mean", "Frequency Min", "Frequency Max", "Frequency Deviation", "Freq. Deviation Margin"})
        Me.Parameter1.Location = New System.Drawing.Point(137, 28)
        Me.Parameter1.MaxDropDownItems = 20
        Me.Parameter1.Name = "Parameter1"
        Me.Parameter1.Size = New System.Drawing.Size(178, 24)
        Me.Parameter1.TabIndex = 320
        '
        'Criteria1
        '
        Me.Criteria1.AutoSize = true
        Me.Criteria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Criteria1.Location = New System.Drawing.Point(22, 31)
        Me.Criteria1.Name = "Criteria1"
        Me.Criteria1.Size = New System.Drawing.Size(94, 21)
        Me.Criteria1.TabIndex = 319
        Me.Criteria1.Text = "Criteria 1"
        Me.Criteria1.UseVisualStyleBackColor = true
        '
        'SearchControlsCW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(873, 220)
        Me.Controls.Add(Me.SearchBtn)
        Me.Controls.Add(Me.Units3)
        Me.Controls.Add(Me.Val3B)
        Me.Controls.Add(Me.Val3A)
        Me.Controls.Add(Me.SelectVal3)
        Me.Controls.Add(Me.Parameter3)
        Me.Controls.Add(Me.Criteria3)
        Me.Controls.Add(Me.Units2)
        Me.Controls.Add(Me.Val2B)
        Me.Controls.Add(Me.Val2A)
        Me.Controls.Add(Me.SelectVal2)
        Me.Controls.Add(Me.Parameter2)
        Me.Controls.Add(Me.Criteria2)
        Me.Controls.Add(Me.Units1)
        Me.Controls.Add(Me.Val1B)
        Me.Controls.Add(Me.Val1A)
        Me.Controls.Add(Me.SelectVal1)
        Me.Controls.Add(Me.Parameter1)
        Me.Controls.Add(Me.Criteria1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(881, 254)
        Me.MinimumSize = New System.Drawing.Size(881, 254)
        Me.Name = "SearchControlsCW"
        Me.Text = "Filter CW Results"
        Me.Units3.ResumeLayout(false)
        Me.Units3.PerformLayout
        Me.Units2.ResumeLayout(false)
        Me.Units2.PerformLayout
        Me.Units1.ResumeLayout(false)
        Me.Units1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents SearchBtn As System.Windows.Forms.Button
    Friend WithEvents Units3 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit3E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3A As System.Windows.Forms.RadioButton
    Friend WithEvents Val3B As System.Windows.Forms.TextBox
    Friend WithEvents Val3A As System.Windows.Forms.TextBox
    Friend WithEvents SelectVal3 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter3 As System.Windows.Forms.ComboBox
    Friend WithEvents Criteria3 As System.Windows.Forms.CheckBox
    Friend WithEvents Units2 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit2E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2A As System.Windows.Forms.RadioButton
    Friend WithEvents Val2B As System.Windows.Forms.TextBox
    Friend WithEvents Val2A As System.Windows.Forms.TextBox
    Friend WithEvents SelectVal2 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Criteria2 As System.Windows.Forms.CheckBox
    Friend WithEvents Units1 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit1E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit1C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit1A As System.Windows.Forms.RadioButton
    Friend WithEvents Val1B As System.Windows.Forms.TextBox
    Friend WithEvents Val1A As System.Windows.Forms.TextBox
    Friend WithEvents SelectVal1 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter1 As System.Windows.Forms.ComboBox
    Friend WithEvents Criteria1 As System.Windows.Forms.CheckBox
End Class
