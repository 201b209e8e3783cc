<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchControls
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchControls))
        Me.Criteria1 = New System.Windows.Forms.CheckBox()
        Me.Parameter1 = New System.Windows.Forms.ComboBox()
        Me.SelectVal1 = New System.Windows.Forms.ComboBox()
        Me.Val1A = New System.Windows.Forms.TextBox()
        Me.Val1B = New System.Windows.Forms.TextBox()
        Me.Units1 = New System.Windows.Forms.GroupBox()
        Me.Unit1E = New System.Windows.Forms.RadioButton()
        Me.Unit1D = New System.Windows.Forms.RadioButton()
        Me.Unit1C = New System.Windows.Forms.RadioButton()
        Me.Unit1B = New System.Windows.Forms.RadioButton()
        Me.Unit1A = New System.Windows.Forms.RadioButton()
        Me.Units2 = New System.Windows.Forms.GroupBox()
        Me.Unit2E = New System.Windows.Forms.RadioButton()
        Me.Unit2D = New System.Windows.Forms.RadioButton()
        Me.Unit2C = New System.Windows.Forms.RadioButton()
        Me.Unit2B = New System.Windows.Forms.RadioButton()
        Me.Unit2A = New System.Windows.Forms.RadioButton()
        Me.Val2B = New System.Windows.Forms.TextBox()
        Me.Val2A = New System.Windows.Forms.TextBox()
        Me.SelectVal2 = New System.Windows.Forms.ComboBox()
        Me.Parameter2 = New System.Windows.Forms.ComboBox()
        Me.Criteria2 = New System.Windows.Forms.CheckBox()
        Me.Units3 = New System.Windows.Forms.GroupBox()
        Me.Unit3E = New System.Windows.Forms.RadioButton()
        Me.Unit3D = New System.Windows.Forms.RadioButton()
        Me.Unit3C = New System.Windows.Forms.RadioButton()
        Me.Unit3B = New System.Windows.Forms.RadioButton()
        Me.Unit3A = New System.Windows.Forms.RadioButton()
        Me.Val3B = New System.Windows.Forms.TextBox()
        Me.Val3A = New System.Windows.Forms.TextBox()
        Me.SelectVal3 = New System.Windows.Forms.ComboBox()
        Me.Parameter3 = New System.Windows.Forms.ComboBox()
        Me.Criteria3 = New System.Windows.Forms.CheckBox()
        Me.SearchBtn = New System.Windows.Forms.Button()
        Me.Units1.SuspendLayout()
        Me.Units2.SuspendLayout()
        Me.Units3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Criteria1
        '
        Me.Criteria1.AutoSize = True
        Me.Criteria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Criteria1.Location = New System.Drawing.Point(24, 31)
        Me.Criteria1.Name = "Criteria1"
        Me.Criteria1.Size = New System.Drawing.Size(94, 21)
        Me.Criteria1.TabIndex = 0
        Me.Criteria1.Text = "Criteria 1"
        Me.Criteria1.UseVisualStyleBackColor = True
        '
        'Parameter1
        '
        Me.Parameter1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter1.Enabled = False
        Me.Parameter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Parameter1.FormattingEnabled = True
        Me.Parameter1.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.Parameter1.Location = New System.Drawing.Point(139, 28)
        Me.Parameter1.MaxDropDownItems = 20
        Me.Parameter1.Name = "Parameter1"
        Me.Parameter1.Size = New System.Drawing.Size(178, 24)
        Me.Parameter1.TabIndex = 301
        '
        'SelectVal1
        '
        Me.SelectVal1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal1.Enabled = False
        Me.SelectVal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectVal1.FormattingEnabled = True
        Me.SelectVal1.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal1.Location = New System.Drawing.Point(323, 28)
        Me.SelectVal1.Name = "SelectVal1"
        Me.SelectVal1.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal1.TabIndex = 302
        '
        'Val1A
        '
        Me.Val1A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val1A.Enabled = False
        Me.Val1A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val1A.Location = New System.Drawing.Point(413, 28)
        Me.Val1A.Name = "Val1A"
        Me.Val1A.Size = New System.Drawing.Size(81, 23)
        Me.Val1A.TabIndex = 303
        '
        'Val1B
        '
        Me.Val1B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val1B.Enabled = False
        Me.Val1B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val1B.Location = New System.Drawing.Point(500, 28)
        Me.Val1B.Name = "Val1B"
        Me.Val1B.Size = New System.Drawing.Size(81, 23)
        Me.Val1B.TabIndex = 304
        '
        'Units1
        '
        Me.Units1.Controls.Add(Me.Unit1E)
        Me.Units1.Controls.Add(Me.Unit1D)
        Me.Units1.Controls.Add(Me.Unit1C)
        Me.Units1.Controls.Add(Me.Unit1B)
        Me.Units1.Controls.Add(Me.Unit1A)
        Me.Units1.Enabled = False
        Me.Units1.Location = New System.Drawing.Point(598, 12)
        Me.Units1.Name = "Units1"
        Me.Units1.Size = New System.Drawing.Size(254, 41)
        Me.Units1.TabIndex = 305
        Me.Units1.TabStop = False
        Me.Units1.Text = "Units"
        '
        'Unit1E
        '
        Me.Unit1E.AutoSize = True
        Me.Unit1E.Location = New System.Drawing.Point(202, 16)
        Me.Unit1E.Name = "Unit1E"
        Me.Unit1E.Size = New System.Drawing.Size(36, 17)
        Me.Unit1E.TabIndex = 4
        Me.Unit1E.Text = "x1"
        Me.Unit1E.UseVisualStyleBackColor = True
        '
        'Unit1D
        '
        Me.Unit1D.AutoSize = True
        Me.Unit1D.Location = New System.Drawing.Point(147, 16)
        Me.Unit1D.Name = "Unit1D"
        Me.Unit1D.Size = New System.Drawing.Size(52, 17)
        Me.Unit1D.TabIndex = 3
        Me.Unit1D.Text = "dB(m)"
        Me.Unit1D.UseVisualStyleBackColor = True
        '
        'Unit1C
        '
        Me.Unit1C.AutoSize = True
        Me.Unit1C.Location = New System.Drawing.Point(94, 17)
        Me.Unit1C.Name = "Unit1C"
        Me.Unit1C.Size = New System.Drawing.Size(47, 17)
        Me.Unit1C.TabIndex = 2
        Me.Unit1C.Text = "MHz"
        Me.Unit1C.UseVisualStyleBackColor = True
        '
        'Unit1B
        '
        Me.Unit1B.AutoSize = True
        Me.Unit1B.Location = New System.Drawing.Point(50, 17)
        Me.Unit1B.Name = "Unit1B"
        Me.Unit1B.Size = New System.Drawing.Size(38, 17)
        Me.Unit1B.TabIndex = 1
        Me.Unit1B.Text = "nS"
        Me.Unit1B.UseVisualStyleBackColor = True
        '
        'Unit1A
        '
        Me.Unit1A.AutoSize = True
        Me.Unit1A.Checked = True
        Me.Unit1A.Location = New System.Drawing.Point(6, 17)
        Me.Unit1A.Name = "Unit1A"
        Me.Unit1A.Size = New System.Drawing.Size(38, 17)
        Me.Unit1A.TabIndex = 0
        Me.Unit1A.TabStop = True
        Me.Unit1A.Text = "uS"
        Me.Unit1A.UseVisualStyleBackColor = True
        '
        'Units2
        '
        Me.Units2.Controls.Add(Me.Unit2E)
        Me.Units2.Controls.Add(Me.Unit2D)
        Me.Units2.Controls.Add(Me.Unit2C)
        Me.Units2.Controls.Add(Me.Unit2B)
        Me.Units2.Controls.Add(Me.Unit2A)
        Me.Units2.Enabled = False
        Me.Units2.Location = New System.Drawing.Point(598, 61)
        Me.Units2.Name = "Units2"
        Me.Units2.Size = New System.Drawing.Size(254, 41)
        Me.Units2.TabIndex = 311
        Me.Units2.TabStop = False
        Me.Units2.Text = "Units"
        '
        'Unit2E
        '
        Me.Unit2E.AutoSize = True
        Me.Unit2E.Location = New System.Drawing.Point(202, 16)
        Me.Unit2E.Name = "Unit2E"
        Me.Unit2E.Size = New System.Drawing.Size(36, 17)
        Me.Unit2E.TabIndex = 6
        Me.Unit2E.Text = "x1"
        Me.Unit2E.UseVisualStyleBackColor = True
        '
        'Unit2D
        '
        Me.Unit2D.AutoSize = True
        Me.Unit2D.Location = New System.Drawing.Point(147, 16)
        Me.Unit2D.Name = "Unit2D"
        Me.Unit2D.Size = New System.Drawing.Size(52, 17)
        Me.Unit2D.TabIndex = 5
        Me.Unit2D.Text = "dB(m)"
        Me.Unit2D.UseVisualStyleBackColor = True
        '
        'Unit2C
        '
        Me.Unit2C.AutoSize = True
        Me.Unit2C.Location = New System.Drawing.Point(94, 17)
        Me.Unit2C.Name = "Unit2C"
        Me.Unit2C.Size = New System.Drawing.Size(47, 17)
        Me.Unit2C.TabIndex = 2
        Me.Unit2C.Text = "MHz"
        Me.Unit2C.UseVisualStyleBackColor = True
        '
        'Unit2B
        '
        Me.Unit2B.AutoSize = True
        Me.Unit2B.Location = New System.Drawing.Point(50, 17)
        Me.Unit2B.Name = "Unit2B"
        Me.Unit2B.Size = New System.Drawing.Size(38, 17)
        Me.Unit2B.TabIndex = 1
        Me.Unit2B.Text = "nS"
        Me.Unit2B.UseVisualStyleBackColor = True
        '
        'Unit2A
        '
        Me.Unit2A.AutoSize = True
        Me.Unit2A.Checked = True
        Me.Unit2A.Location = New System.Drawing.Point(6, 17)
        Me.Unit2A.Name = "Unit2A"
        Me.Unit2A.Size = New System.Drawing.Size(38, 17)
        Me.Unit2A.TabIndex = 0
        Me.Unit2A.TabStop = True
        Me.Unit2A.Text = "uS"
        Me.Unit2A.UseVisualStyleBackColor = True
        '
        'Val2B
        '
        Me.Val2B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val2B.Enabled = False
        Me.Val2B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val2B.Location = New System.Drawing.Point(500, 77)
        Me.Val2B.Name = "Val2B"
        Me.Val2B.Size = New System.Drawing.Size(81, 23)
        Me.Val2B.TabIndex = 310
        '
        'Val2A
        '
        Me.Val2A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val2A.Enabled = False
        Me.Val2A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val2A.Location = New System.Drawing.Point(413, 77)
        Me.Val2A.Name = "Val2A"
        Me.Val2A.Size = New System.Drawing.Size(81, 23)
        Me.Val2A.TabIndex = 309
        '
        'SelectVal2
        '
        Me.SelectVal2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal2.Enabled = False
        Me.SelectVal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectVal2.FormattingEnabled = True
        Me.SelectVal2.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal2.Location = New System.Drawing.Point(323, 77)
        Me.SelectVal2.Name = "SelectVal2"
        Me.SelectVal2.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal2.TabIndex = 308
        '
        'Parameter2
        '
        Me.Parameter2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter2.Enabled = False
        Me.Parameter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Parameter2.FormattingEnabled = True
        Me.Parameter2.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.Parameter2.Location = New System.Drawing.Point(139, 77)
        Me.Parameter2.MaxDropDownItems = 20
        Me.Parameter2.Name = "Parameter2"
        Me.Parameter2.Size = New System.Drawing.Size(178, 24)
        Me.Parameter2.TabIndex = 307
        '
        'Criteria2
        '
        Me.Criteria2.AutoSize = True
        Me.Criteria2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Criteria2.Location = New System.Drawing.Point(24, 80)
        Me.Criteria2.Name = "Criteria2"
        Me.Criteria2.Size = New System.Drawing.Size(94, 21)
        Me.Criteria2.TabIndex = 306
        Me.Criteria2.Text = "Criteria 2"
        Me.Criteria2.UseVisualStyleBackColor = True
        '
        'Units3
        '
        Me.Units3.Controls.Add(Me.Unit3E)
        Me.Units3.Controls.Add(Me.Unit3D)
        Me.Units3.Controls.Add(Me.Unit3C)
        Me.Units3.Controls.Add(Me.Unit3B)
        Me.Units3.Controls.Add(Me.Unit3A)
        Me.Units3.Enabled = False
        Me.Units3.Location = New System.Drawing.Point(598, 112)
        Me.Units3.Name = "Units3"
        Me.Units3.Size = New System.Drawing.Size(254, 41)
        Me.Units3.TabIndex = 317
        Me.Units3.TabStop = False
        Me.Units3.Text = "Units"
        '
        'Unit3E
        '
        Me.Unit3E.AutoSize = True
        Me.Unit3E.Location = New System.Drawing.Point(202, 17)
        Me.Unit3E.Name = "Unit3E"
        Me.Unit3E.Size = New System.Drawing.Size(36, 17)
        Me.Unit3E.TabIndex = 6
        Me.Unit3E.Text = "x1"
        Me.Unit3E.UseVisualStyleBackColor = True
        '
        'Unit3D
        '
        Me.Unit3D.AutoSize = True
        Me.Unit3D.Location = New System.Drawing.Point(147, 17)
        Me.Unit3D.Name = "Unit3D"
        Me.Unit3D.Size = New System.Drawing.Size(52, 17)
        Me.Unit3D.TabIndex = 5
        Me.Unit3D.Text = "dB(m)"
        Me.Unit3D.UseVisualStyleBackColor = True
        '
        'Unit3C
        '
        Me.Unit3C.AutoSize = True
        Me.Unit3C.Location = New System.Drawing.Point(94, 17)
        Me.Unit3C.Name = "Unit3C"
        Me.Unit3C.Size = New System.Drawing.Size(47, 17)
        Me.Unit3C.TabIndex = 2
        Me.Unit3C.Text = "MHz"
        Me.Unit3C.UseVisualStyleBackColor = True
        '
        'Unit3B
        '
        Me.Unit3B.AutoSize = True
        Me.Unit3B.Location = New System.Drawing.Point(50, 17)
        Me.Unit3B.Name = "Unit3B"
        Me.Unit3B.Size = New System.Drawing.Size(38, 17)
        Me.Unit3B.TabIndex = 1
        Me.Unit3B.Text = "nS"
        Me.Unit3B.UseVisualStyleBackColor = True
        '
        'Unit3A
        '
        Me.Unit3A.AutoSize = True
        Me.Unit3A.Checked = True
        Me.Unit3A.Location = New System.Drawing.Point(6, 17)
        Me.Unit3A.Name = "Unit3A"
        Me.Unit3A.Size = New System.Drawing.Size(38, 17)
        Me.Unit3A.TabIndex = 0
        Me.Unit3A.TabStop = True
        Me.Unit3A.Text = "uS"
        Me.Unit3A.UseVisualStyleBackColor = True
        '
        'Val3B
        '
        Me.Val3B.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val3B.Enabled = False
        Me.Val3B.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val3B.Location = New System.Drawing.Point(500, 128)
        Me.Val3B.Name = "Val3B"
        Me.Val3B.Size = New System.Drawing.Size(81, 23)
        Me.Val3B.TabIndex = 316
        '
        'Val3A
        '
        Me.Val3A.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Val3A.Enabled = False
        Me.Val3A.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Val3A.Location = New System.Drawing.Point(413, 128)
        Me.Val3A.Name = "Val3A"
        Me.Val3A.Size = New System.Drawing.Size(81, 23)
        Me.Val3A.TabIndex = 315
        '
        'SelectVal3
        '
        Me.SelectVal3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.SelectVal3.Enabled = False
        Me.SelectVal3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectVal3.FormattingEnabled = True
        Me.SelectVal3.Items.AddRange(New Object() {">", "<", ">=", "<=", "between"})
        Me.SelectVal3.Location = New System.Drawing.Point(323, 128)
        Me.SelectVal3.Name = "SelectVal3"
        Me.SelectVal3.Size = New System.Drawing.Size(84, 24)
        Me.SelectVal3.TabIndex = 314
        '
        'Parameter3
        '
        Me.Parameter3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Parameter3.Enabled = False
        Me.Parameter3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Parameter3.FormattingEnabled = True
        Me.Parameter3.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.Parameter3.Location = New System.Drawing.Point(139, 128)
        Me.Parameter3.MaxDropDownItems = 20
        Me.Parameter3.Name = "Parameter3"
        Me.Parameter3.Size = New System.Drawing.Size(178, 24)
        Me.Parameter3.TabIndex = 313
        '
        'Criteria3
        '
        Me.Criteria3.AutoSize = True
        Me.Criteria3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Criteria3.Location = New System.Drawing.Point(24, 131)
        Me.Criteria3.Name = "Criteria3"
        Me.Criteria3.Size = New System.Drawing.Size(94, 21)
        Me.Criteria3.TabIndex = 312
        Me.Criteria3.Text = "Criteria 3"
        Me.Criteria3.UseVisualStyleBackColor = True
        '
        'SearchBtn
        '
        Me.SearchBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBtn.Location = New System.Drawing.Point(311, 172)
        Me.SearchBtn.Name = "SearchBtn"
        Me.SearchBtn.Size = New System.Drawing.Size(249, 36)
        Me.SearchBtn.TabIndex = 318
        Me.SearchBtn.Text = "Search Segments"
        Me.SearchBtn.UseVisualStyleBackColor = True
        '
        'SearchControls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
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
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(881, 254)
        Me.MinimumSize = New System.Drawing.Size(881, 254)
        Me.Name = "SearchControls"
        Me.Text = "Filter Segment Results"
        Me.Units1.ResumeLayout(False)
        Me.Units1.PerformLayout()
        Me.Units2.ResumeLayout(False)
        Me.Units2.PerformLayout()
        Me.Units3.ResumeLayout(False)
        Me.Units3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Criteria1 As System.Windows.Forms.CheckBox
    Friend WithEvents Parameter1 As System.Windows.Forms.ComboBox
    Friend WithEvents SelectVal1 As System.Windows.Forms.ComboBox
    Friend WithEvents Val1A As System.Windows.Forms.TextBox
    Friend WithEvents Val1B As System.Windows.Forms.TextBox
    Friend WithEvents Units1 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit1C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit1B As System.Windows.Forms.RadioButton
    Friend WithEvents Unit1A As System.Windows.Forms.RadioButton
    Friend WithEvents Units2 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit2C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2B As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2A As System.Windows.Forms.RadioButton
    Friend WithEvents Val2B As System.Windows.Forms.TextBox
    Friend WithEvents Val2A As System.Windows.Forms.TextBox
    Friend WithEvents SelectVal2 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Criteria2 As System.Windows.Forms.CheckBox
    Friend WithEvents Units3 As System.Windows.Forms.GroupBox
    Friend WithEvents Unit3C As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3B As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3A As System.Windows.Forms.RadioButton
    Friend WithEvents Val3B As System.Windows.Forms.TextBox
    Friend WithEvents Val3A As System.Windows.Forms.TextBox
    Friend WithEvents SelectVal3 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter3 As System.Windows.Forms.ComboBox
    Friend WithEvents Criteria3 As System.Windows.Forms.CheckBox
    Friend WithEvents SearchBtn As System.Windows.Forms.Button
    Friend WithEvents Unit1E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit1D As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit2D As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3E As System.Windows.Forms.RadioButton
    Friend WithEvents Unit3D As System.Windows.Forms.RadioButton
End Class
