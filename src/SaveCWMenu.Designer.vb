<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveCWMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveCWMenu))
        Me.DurationBox = New System.Windows.Forms.CheckBox
        Me.FreqDevBox = New System.Windows.Forms.CheckBox
        Me.FreqMaxBox = New System.Windows.Forms.CheckBox
        Me.SelectSaveBtn = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.FreqMinBox = New System.Windows.Forms.CheckBox
        Me.FreqMeanBox = New System.Windows.Forms.CheckBox
        Me.FreqCentBox = New System.Windows.Forms.CheckBox
        Me.FreqStopMargBox = New System.Windows.Forms.CheckBox
        Me.FreqStartMargBox = New System.Windows.Forms.CheckBox
        Me.FreqStopBox = New System.Windows.Forms.CheckBox
        Me.FreqStartBox = New System.Windows.Forms.CheckBox
        Me.StopBox = New System.Windows.Forms.CheckBox
        Me.StartBox = New System.Windows.Forms.CheckBox
        Me.CWSegBox = New System.Windows.Forms.CheckBox
        Me.FreqDevMargBox = New System.Windows.Forms.CheckBox
        Me.FreqModBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'DurationBox
        '
        Me.DurationBox.AutoSize = True
        Me.DurationBox.Location = New System.Drawing.Point(24, 129)
        Me.DurationBox.Name = "DurationBox"
        Me.DurationBox.Size = New System.Drawing.Size(91, 17)
        Me.DurationBox.TabIndex = 36
        Me.DurationBox.Text = "Seg. Duration"
        Me.DurationBox.UseVisualStyleBackColor = True
        '
        'FreqDevBox
        '
        Me.FreqDevBox.AutoSize = True
        Me.FreqDevBox.Location = New System.Drawing.Point(306, 159)
        Me.FreqDevBox.Name = "FreqDevBox"
        Me.FreqDevBox.Size = New System.Drawing.Size(124, 17)
        Me.FreqDevBox.TabIndex = 35
        Me.FreqDevBox.Text = "Frequency Deviation"
        Me.FreqDevBox.UseVisualStyleBackColor = True
        '
        'FreqMaxBox
        '
        Me.FreqMaxBox.AutoSize = True
        Me.FreqMaxBox.Location = New System.Drawing.Point(306, 129)
        Me.FreqMaxBox.Name = "FreqMaxBox"
        Me.FreqMaxBox.Size = New System.Drawing.Size(99, 17)
        Me.FreqMaxBox.TabIndex = 34
        Me.FreqMaxBox.Text = "Max Frequency"
        Me.FreqMaxBox.UseVisualStyleBackColor = True
        '
        'SelectSaveBtn
        '
        Me.SelectSaveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectSaveBtn.Location = New System.Drawing.Point(145, 195)
        Me.SelectSaveBtn.Name = "SelectSaveBtn"
        Me.SelectSaveBtn.Size = New System.Drawing.Size(129, 42)
        Me.SelectSaveBtn.TabIndex = 33
        Me.SelectSaveBtn.Text = "Select and Save"
        Me.SelectSaveBtn.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(303, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(127, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Modulation/Statistics"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(169, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Frequency"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Timing"
        '
        'FreqMinBox
        '
        Me.FreqMinBox.AutoSize = True
        Me.FreqMinBox.Location = New System.Drawing.Point(306, 99)
        Me.FreqMinBox.Name = "FreqMinBox"
        Me.FreqMinBox.Size = New System.Drawing.Size(96, 17)
        Me.FreqMinBox.TabIndex = 29
        Me.FreqMinBox.Text = "Min Frequency"
        Me.FreqMinBox.UseVisualStyleBackColor = True
        '
        'FreqMeanBox
        '
        Me.FreqMeanBox.AutoSize = True
        Me.FreqMeanBox.Location = New System.Drawing.Point(306, 69)
        Me.FreqMeanBox.Name = "FreqMeanBox"
        Me.FreqMeanBox.Size = New System.Drawing.Size(106, 17)
        Me.FreqMeanBox.TabIndex = 28
        Me.FreqMeanBox.Text = "Mean Frequency"
        Me.FreqMeanBox.UseVisualStyleBackColor = True
        '
        'FreqCentBox
        '
        Me.FreqCentBox.AutoSize = True
        Me.FreqCentBox.Location = New System.Drawing.Point(306, 39)
        Me.FreqCentBox.Name = "FreqCentBox"
        Me.FreqCentBox.Size = New System.Drawing.Size(110, 17)
        Me.FreqCentBox.TabIndex = 27
        Me.FreqCentBox.Text = "Center Frequency"
        Me.FreqCentBox.UseVisualStyleBackColor = True
        '
        'FreqStopMargBox
        '
        Me.FreqStopMargBox.AutoSize = True
        Me.FreqStopMargBox.Location = New System.Drawing.Point(145, 129)
        Me.FreqStopMargBox.Name = "FreqStopMargBox"
        Me.FreqStopMargBox.Size = New System.Drawing.Size(110, 17)
        Me.FreqStopMargBox.TabIndex = 26
        Me.FreqStopMargBox.Text = "Stop Freq. Margin"
        Me.FreqStopMargBox.UseVisualStyleBackColor = True
        '
        'FreqStartMargBox
        '
        Me.FreqStartMargBox.AutoSize = True
        Me.FreqStartMargBox.Location = New System.Drawing.Point(145, 99)
        Me.FreqStartMargBox.Name = "FreqStartMargBox"
        Me.FreqStartMargBox.Size = New System.Drawing.Size(110, 17)
        Me.FreqStartMargBox.TabIndex = 24
        Me.FreqStartMargBox.Text = "Start Freq. Margin"
        Me.FreqStartMargBox.UseVisualStyleBackColor = True
        '
        'FreqStopBox
        '
        Me.FreqStopBox.AutoSize = True
        Me.FreqStopBox.Location = New System.Drawing.Point(145, 69)
        Me.FreqStopBox.Name = "FreqStopBox"
        Me.FreqStopBox.Size = New System.Drawing.Size(101, 17)
        Me.FreqStopBox.TabIndex = 23
        Me.FreqStopBox.Text = "Stop Frequency"
        Me.FreqStopBox.UseVisualStyleBackColor = True
        '
        'FreqStartBox
        '
        Me.FreqStartBox.AutoSize = True
        Me.FreqStartBox.Location = New System.Drawing.Point(145, 39)
        Me.FreqStartBox.Name = "FreqStartBox"
        Me.FreqStartBox.Size = New System.Drawing.Size(101, 17)
        Me.FreqStartBox.TabIndex = 22
        Me.FreqStartBox.Text = "Start Frequency"
        Me.FreqStartBox.UseVisualStyleBackColor = True
        '
        'StopBox
        '
        Me.StopBox.AutoSize = True
        Me.StopBox.Location = New System.Drawing.Point(24, 99)
        Me.StopBox.Name = "StopBox"
        Me.StopBox.Size = New System.Drawing.Size(74, 17)
        Me.StopBox.TabIndex = 21
        Me.StopBox.Text = "Stop Time"
        Me.StopBox.UseVisualStyleBackColor = True
        '
        'StartBox
        '
        Me.StartBox.AutoSize = True
        Me.StartBox.Location = New System.Drawing.Point(24, 69)
        Me.StartBox.Name = "StartBox"
        Me.StartBox.Size = New System.Drawing.Size(74, 17)
        Me.StartBox.TabIndex = 20
        Me.StartBox.Text = "Start Time"
        Me.StartBox.UseVisualStyleBackColor = True
        '
        'CWSegBox
        '
        Me.CWSegBox.AutoSize = True
        Me.CWSegBox.Location = New System.Drawing.Point(24, 39)
        Me.CWSegBox.Name = "CWSegBox"
        Me.CWSegBox.Size = New System.Drawing.Size(89, 17)
        Me.CWSegBox.TabIndex = 19
        Me.CWSegBox.Text = "CW Segment"
        Me.CWSegBox.UseVisualStyleBackColor = True
        '
        'FreqDevMargBox
        '
        Me.FreqDevMargBox.AutoSize = True
        Me.FreqDevMargBox.Location = New System.Drawing.Point(306, 189)
        Me.FreqDevMargBox.Name = "FreqDevMargBox"
        Me.FreqDevMargBox.Size = New System.Drawing.Size(133, 17)
        Me.FreqDevMargBox.TabIndex = 37
        Me.FreqDevMargBox.Text = "Freq. Deviation Margin"
        Me.FreqDevMargBox.UseVisualStyleBackColor = True
        '
        'FreqModBox
        '
        Me.FreqModBox.AutoSize = True
        Me.FreqModBox.Location = New System.Drawing.Point(306, 220)
        Me.FreqModBox.Name = "FreqModBox"
        Me.FreqModBox.Size = New System.Drawing.Size(131, 17)
        Me.FreqModBox.TabIndex = 38
        Me.FreqModBox.Text = "Frequency Modulation"
        Me.FreqModBox.UseVisualStyleBackColor = True
        '
        'SaveCWMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(455, 253)
        Me.Controls.Add(Me.FreqModBox)
        Me.Controls.Add(Me.FreqDevMargBox)
        Me.Controls.Add(Me.DurationBox)
        Me.Controls.Add(Me.FreqDevBox)
        Me.Controls.Add(Me.FreqMaxBox)
        Me.Controls.Add(Me.SelectSaveBtn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FreqMinBox)
        Me.Controls.Add(Me.FreqMeanBox)
        Me.Controls.Add(Me.FreqCentBox)
        Me.Controls.Add(Me.FreqStopMargBox)
        Me.Controls.Add(Me.FreqStartMargBox)
        Me.Controls.Add(Me.FreqStopBox)
        Me.Controls.Add(Me.FreqStartBox)
        Me.Controls.Add(Me.StopBox)
        Me.Controls.Add(Me.StartBox)
        Me.Controls.Add(Me.CWSegBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(463, 287)
        Me.MinimumSize = New System.Drawing.Size(463, 287)
        Me.Name = "SaveCWMenu"
        Me.Text = "Select CW Parameters to Save"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DurationBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqDevBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqMaxBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelectSaveBtn As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FreqMinBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqMeanBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqCentBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqStopMargBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqStartMargBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqStopBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqStartBox As System.Windows.Forms.CheckBox
    Friend WithEvents StopBox As System.Windows.Forms.CheckBox
    Friend WithEvents StartBox As System.Windows.Forms.CheckBox
    Friend WithEvents CWSegBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqDevMargBox As System.Windows.Forms.CheckBox
    Friend WithEvents FreqModBox As System.Windows.Forms.CheckBox
End Class
