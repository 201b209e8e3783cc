<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveMenu))
        Me.PRIBox = New System.Windows.Forms.CheckBox()
        Me.PWBox = New System.Windows.Forms.CheckBox()
        Me.PRFBox = New System.Windows.Forms.CheckBox()
        Me.FStoBox = New System.Windows.Forms.CheckBox()
        Me.FStaBox = New System.Windows.Forms.CheckBox()
        Me.FAvgBox = New System.Windows.Forms.CheckBox()
        Me.FDevBox = New System.Windows.Forms.CheckBox()
        Me.FExcBox = New System.Windows.Forms.CheckBox()
        Me.ADroopBox = New System.Windows.Forms.CheckBox()
        Me.APeakDetBox = New System.Windows.Forms.CheckBox()
        Me.APeakRFbox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SelectSaveBtn = New System.Windows.Forms.Button()
        Me.InitAmpBox = New System.Windows.Forms.CheckBox()
        Me.EndAmpBox = New System.Windows.Forms.CheckBox()
        Me.FallBox = New System.Windows.Forms.CheckBox()
        Me.RiseBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'PRIBox
        '
        Me.PRIBox.AutoSize = True
        Me.PRIBox.Location = New System.Drawing.Point(30, 42)
        Me.PRIBox.Name = "PRIBox"
        Me.PRIBox.Size = New System.Drawing.Size(44, 17)
        Me.PRIBox.TabIndex = 0
        Me.PRIBox.Text = "PRI"
        Me.PRIBox.UseVisualStyleBackColor = True
        '
        'PWBox
        '
        Me.PWBox.AutoSize = True
        Me.PWBox.Location = New System.Drawing.Point(30, 72)
        Me.PWBox.Name = "PWBox"
        Me.PWBox.Size = New System.Drawing.Size(44, 17)
        Me.PWBox.TabIndex = 1
        Me.PWBox.Text = "PW"
        Me.PWBox.UseVisualStyleBackColor = True
        '
        'PRFBox
        '
        Me.PRFBox.AutoSize = True
        Me.PRFBox.Location = New System.Drawing.Point(30, 102)
        Me.PRFBox.Name = "PRFBox"
        Me.PRFBox.Size = New System.Drawing.Size(47, 17)
        Me.PRFBox.TabIndex = 2
        Me.PRFBox.Text = "PRF"
        Me.PRFBox.UseVisualStyleBackColor = True
        '
        'FStoBox
        '
        Me.FStoBox.AutoSize = True
        Me.FStoBox.Location = New System.Drawing.Point(126, 102)
        Me.FStoBox.Name = "FStoBox"
        Me.FStoBox.Size = New System.Drawing.Size(98, 17)
        Me.FStoBox.TabIndex = 5
        Me.FStoBox.Text = "End Frequency"
        Me.FStoBox.UseVisualStyleBackColor = True
        '
        'FStaBox
        '
        Me.FStaBox.AutoSize = True
        Me.FStaBox.Location = New System.Drawing.Point(126, 72)
        Me.FStaBox.Name = "FStaBox"
        Me.FStaBox.Size = New System.Drawing.Size(101, 17)
        Me.FStaBox.TabIndex = 4
        Me.FStaBox.Text = "Start Frequency"
        Me.FStaBox.UseVisualStyleBackColor = True
        '
        'FAvgBox
        '
        Me.FAvgBox.AutoSize = True
        Me.FAvgBox.Location = New System.Drawing.Point(126, 42)
        Me.FAvgBox.Name = "FAvgBox"
        Me.FAvgBox.Size = New System.Drawing.Size(119, 17)
        Me.FAvgBox.TabIndex = 3
        Me.FAvgBox.Text = "Average Frequency"
        Me.FAvgBox.UseVisualStyleBackColor = True
        '
        'FDevBox
        '
        Me.FDevBox.AutoSize = True
        Me.FDevBox.Location = New System.Drawing.Point(126, 132)
        Me.FDevBox.Name = "FDevBox"
        Me.FDevBox.Size = New System.Drawing.Size(106, 17)
        Me.FDevBox.TabIndex = 6
        Me.FDevBox.Text = "Frequency Slope"
        Me.FDevBox.UseVisualStyleBackColor = True
        '
        'FExcBox
        '
        Me.FExcBox.AutoSize = True
        Me.FExcBox.Location = New System.Drawing.Point(126, 162)
        Me.FExcBox.Name = "FExcBox"
        Me.FExcBox.Size = New System.Drawing.Size(174, 17)
        Me.FExcBox.TabIndex = 7
        Me.FExcBox.Text = "Frequency Excursion (MHz/uS)"
        Me.FExcBox.UseVisualStyleBackColor = True
        '
        'ADroopBox
        '
        Me.ADroopBox.AutoSize = True
        Me.ADroopBox.Location = New System.Drawing.Point(312, 102)
        Me.ADroopBox.Name = "ADroopBox"
        Me.ADroopBox.Size = New System.Drawing.Size(104, 17)
        Me.ADroopBox.TabIndex = 10
        Me.ADroopBox.Text = "Amplitude Droop"
        Me.ADroopBox.UseVisualStyleBackColor = True
        '
        'APeakDetBox
        '
        Me.APeakDetBox.AutoSize = True
        Me.APeakDetBox.Location = New System.Drawing.Point(312, 72)
        Me.APeakDetBox.Name = "APeakDetBox"
        Me.APeakDetBox.Size = New System.Drawing.Size(125, 17)
        Me.APeakDetBox.TabIndex = 9
        Me.APeakDetBox.Text = "Peak Amplitude DET"
        Me.APeakDetBox.UseVisualStyleBackColor = True
        '
        'APeakRFbox
        '
        Me.APeakRFbox.AutoSize = True
        Me.APeakRFbox.Location = New System.Drawing.Point(312, 42)
        Me.APeakRFbox.Name = "APeakRFbox"
        Me.APeakRFbox.Size = New System.Drawing.Size(117, 17)
        Me.APeakRFbox.TabIndex = 8
        Me.APeakRFbox.Text = "Peak Amplitude RF"
        Me.APeakRFbox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Timing"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(156, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Frequency"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(330, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Amplitude"
        '
        'SelectSaveBtn
        '
        Me.SelectSaveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectSaveBtn.Location = New System.Drawing.Point(168, 198)
        Me.SelectSaveBtn.Name = "SelectSaveBtn"
        Me.SelectSaveBtn.Size = New System.Drawing.Size(120, 42)
        Me.SelectSaveBtn.TabIndex = 14
        Me.SelectSaveBtn.Text = "Select and Save"
        Me.SelectSaveBtn.UseVisualStyleBackColor = True
        '
        'InitAmpBox
        '
        Me.InitAmpBox.AutoSize = True
        Me.InitAmpBox.Location = New System.Drawing.Point(312, 132)
        Me.InitAmpBox.Name = "InitAmpBox"
        Me.InitAmpBox.Size = New System.Drawing.Size(99, 17)
        Me.InitAmpBox.TabIndex = 15
        Me.InitAmpBox.Text = "Initial Amplitude"
        Me.InitAmpBox.UseVisualStyleBackColor = True
        '
        'EndAmpBox
        '
        Me.EndAmpBox.AutoSize = True
        Me.EndAmpBox.Location = New System.Drawing.Point(312, 162)
        Me.EndAmpBox.Name = "EndAmpBox"
        Me.EndAmpBox.Size = New System.Drawing.Size(97, 17)
        Me.EndAmpBox.TabIndex = 16
        Me.EndAmpBox.Text = "Final Amplitude"
        Me.EndAmpBox.UseVisualStyleBackColor = True
        '
        'FallBox
        '
        Me.FallBox.AutoSize = True
        Me.FallBox.Location = New System.Drawing.Point(30, 162)
        Me.FallBox.Name = "FallBox"
        Me.FallBox.Size = New System.Drawing.Size(68, 17)
        Me.FallBox.TabIndex = 18
        Me.FallBox.Text = "Fall Time"
        Me.FallBox.UseVisualStyleBackColor = True
        '
        'RiseBox
        '
        Me.RiseBox.AutoSize = True
        Me.RiseBox.Location = New System.Drawing.Point(30, 132)
        Me.RiseBox.Name = "RiseBox"
        Me.RiseBox.Size = New System.Drawing.Size(73, 17)
        Me.RiseBox.TabIndex = 17
        Me.RiseBox.Text = "Rise Time"
        Me.RiseBox.UseVisualStyleBackColor = True
        '
        'SaveMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(455, 253)
        Me.Controls.Add(Me.FallBox)
        Me.Controls.Add(Me.RiseBox)
        Me.Controls.Add(Me.EndAmpBox)
        Me.Controls.Add(Me.InitAmpBox)
        Me.Controls.Add(Me.SelectSaveBtn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ADroopBox)
        Me.Controls.Add(Me.APeakDetBox)
        Me.Controls.Add(Me.APeakRFbox)
        Me.Controls.Add(Me.FExcBox)
        Me.Controls.Add(Me.FDevBox)
        Me.Controls.Add(Me.FStoBox)
        Me.Controls.Add(Me.FStaBox)
        Me.Controls.Add(Me.FAvgBox)
        Me.Controls.Add(Me.PRFBox)
        Me.Controls.Add(Me.PWBox)
        Me.Controls.Add(Me.PRIBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(463, 287)
        Me.MinimumSize = New System.Drawing.Size(463, 287)
        Me.Name = "SaveMenu"
        Me.Text = "Select Pulse Parameters to Save"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PRIBox As System.Windows.Forms.CheckBox
    Friend WithEvents PWBox As System.Windows.Forms.CheckBox
    Friend WithEvents PRFBox As System.Windows.Forms.CheckBox
    Friend WithEvents FStoBox As System.Windows.Forms.CheckBox
    Friend WithEvents FStaBox As System.Windows.Forms.CheckBox
    Friend WithEvents FAvgBox As System.Windows.Forms.CheckBox
    Friend WithEvents FDevBox As System.Windows.Forms.CheckBox
    Friend WithEvents FExcBox As System.Windows.Forms.CheckBox
    Friend WithEvents ADroopBox As System.Windows.Forms.CheckBox
    Friend WithEvents APeakDetBox As System.Windows.Forms.CheckBox
    Friend WithEvents APeakRFbox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SelectSaveBtn As System.Windows.Forms.Button
    Friend WithEvents InitAmpBox As System.Windows.Forms.CheckBox
    Friend WithEvents EndAmpBox As System.Windows.Forms.CheckBox
    Friend WithEvents FallBox As System.Windows.Forms.CheckBox
    Friend WithEvents RiseBox As System.Windows.Forms.CheckBox
End Class
