<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordMultiListPlayer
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecordMultiListPlayer))
        Me.MaxFileCountLbl = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CurrentFileCountBox = New System.Windows.Forms.TextBox()
        Me.SignalPathLbl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NextFileBtn = New System.Windows.Forms.Button()
        Me.NextFileLedBtn = New NineRays.Win.Widgets.ShapeLed()
        Me.PrevFileLEDBtn = New NineRays.Win.Widgets.ShapeLed()
        Me.PrevFileBtn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AutoPlayBtn = New NineRays.Win.Widgets.ShapeLed()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TimerUpdateSet = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SubFileSelect = New System.Windows.Forms.NumericUpDown()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AutoStopBtn = New NineRays.Win.Widgets.ShapeLed()
        CType(Me.TimerUpdateSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubFileSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MaxFileCountLbl
        '
        Me.MaxFileCountLbl.AutoSize = True
        Me.MaxFileCountLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaxFileCountLbl.Location = New System.Drawing.Point(108, 61)
        Me.MaxFileCountLbl.Name = "MaxFileCountLbl"
        Me.MaxFileCountLbl.Size = New System.Drawing.Size(29, 20)
        Me.MaxFileCountLbl.TabIndex = 2
        Me.MaxFileCountLbl.Text = "10"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(385, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Current File #"
        '
        'CurrentFileCountBox
        '
        Me.CurrentFileCountBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CurrentFileCountBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentFileCountBox.Location = New System.Drawing.Point(389, 85)
        Me.CurrentFileCountBox.Name = "CurrentFileCountBox"
        Me.CurrentFileCountBox.ReadOnly = True
        Me.CurrentFileCountBox.Size = New System.Drawing.Size(114, 26)
        Me.CurrentFileCountBox.TabIndex = 4
        '
        'SignalPathLbl
        '
        Me.SignalPathLbl.AutoSize = True
        Me.SignalPathLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SignalPathLbl.Location = New System.Drawing.Point(13, 38)
        Me.SignalPathLbl.Name = "SignalPathLbl"
        Me.SignalPathLbl.Size = New System.Drawing.Size(56, 13)
        Me.SignalPathLbl.TabIndex = 5
        Me.SignalPathLbl.Text = "C:\Temp"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 20)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Signal Path"
        '
        'NextFileBtn
        '
        Me.NextFileBtn.Location = New System.Drawing.Point(531, 80)
        Me.NextFileBtn.Name = "NextFileBtn"
        Me.NextFileBtn.Size = New System.Drawing.Size(125, 31)
        Me.NextFileBtn.TabIndex = 7
        Me.NextFileBtn.UseVisualStyleBackColor = True
        '
        'NextFileLedBtn
        '
        Me.NextFileLedBtn.Bevel.Style = CType(NineRays.Win.Widgets.BevelStyle.[Overridden], NineRays.Win.Widgets.BevelStyle)
        Me.NextFileLedBtn.InactiveLedColor = System.Drawing.Color.Black
        Me.NextFileLedBtn.Location = New System.Drawing.Point(573, 83)
        Me.NextFileLedBtn.Name = "NextFileLedBtn"
        Me.NextFileLedBtn.Shape = NineRays.Win.Widgets.ShapeKinds.CircleRight
        Me.NextFileLedBtn.Size = New System.Drawing.Size(41, 23)
        Me.NextFileLedBtn.TabIndex = 8
        Me.NextFileLedBtn.Text = "ShapeLed1"
        '
        'PrevFileLEDBtn
        '
        Me.PrevFileLEDBtn.Bevel.Style = CType(NineRays.Win.Widgets.BevelStyle.[Overridden], NineRays.Win.Widgets.BevelStyle)
        Me.PrevFileLEDBtn.InactiveLedColor = System.Drawing.Color.Black
        Me.PrevFileLEDBtn.Location = New System.Drawing.Point(265, 83)
        Me.PrevFileLEDBtn.Name = "PrevFileLEDBtn"
        Me.PrevFileLEDBtn.Shape = NineRays.Win.Widgets.ShapeKinds.CircleLeft
        Me.PrevFileLEDBtn.Size = New System.Drawing.Size(41, 23)
        Me.PrevFileLEDBtn.TabIndex = 10
        Me.PrevFileLEDBtn.Text = "ShapeLed2"
        '
        'PrevFileBtn
        '
        Me.PrevFileBtn.Location = New System.Drawing.Point(223, 80)
        Me.PrevFileBtn.Name = "PrevFileBtn"
        Me.PrevFileBtn.Size = New System.Drawing.Size(125, 31)
        Me.PrevFileBtn.TabIndex = 9
        Me.PrevFileBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Sub-Files:"
        '
        'AutoPlayBtn
        '
        Me.AutoPlayBtn.Bevel.Style = CType(NineRays.Win.Widgets.BevelStyle.[Overridden], NineRays.Win.Widgets.BevelStyle)
        Me.AutoPlayBtn.InactiveLedColor = System.Drawing.Color.Black
        Me.AutoPlayBtn.Location = New System.Drawing.Point(818, 80)
        Me.AutoPlayBtn.Name = "AutoPlayBtn"
        Me.AutoPlayBtn.Shape = NineRays.Win.Widgets.ShapeKinds.ArrowRight
        Me.AutoPlayBtn.Size = New System.Drawing.Size(45, 31)
        Me.AutoPlayBtn.TabIndex = 12
        Me.AutoPlayBtn.Text = "ShapeLed1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(806, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Play All"
        '
        'TimerUpdateSet
        '
        Me.TimerUpdateSet.DecimalPlaces = 1
        Me.TimerUpdateSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimerUpdateSet.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TimerUpdateSet.Location = New System.Drawing.Point(903, 82)
        Me.TimerUpdateSet.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TimerUpdateSet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimerUpdateSet.Name = "TimerUpdateSet"
        Me.TimerUpdateSet.Size = New System.Drawing.Size(73, 26)
        Me.TimerUpdateSet.TabIndex = 14
        Me.TimerUpdateSet.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(888, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 20)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Update Rate"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(982, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 20)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "S"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 20)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Sub-File:"
        '
        'SubFileSelect
        '
        Me.SubFileSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubFileSelect.Location = New System.Drawing.Point(112, 86)
        Me.SubFileSelect.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.SubFileSelect.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SubFileSelect.Name = "SubFileSelect"
        Me.SubFileSelect.Size = New System.Drawing.Size(73, 26)
        Me.SubFileSelect.TabIndex = 17
        Me.SubFileSelect.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'AutoStopBtn
        '
        Me.AutoStopBtn.Bevel.Style = CType(NineRays.Win.Widgets.BevelStyle.[Overridden], NineRays.Win.Widgets.BevelStyle)
        Me.AutoStopBtn.InactiveLedColor = System.Drawing.Color.Black
        Me.AutoStopBtn.Location = New System.Drawing.Point(743, 82)
        Me.AutoStopBtn.Name = "AutoStopBtn"
        Me.AutoStopBtn.Shape = NineRays.Win.Widgets.ShapeKinds.Square
        Me.AutoStopBtn.Size = New System.Drawing.Size(42, 26)
        Me.AutoStopBtn.TabIndex = 19
        Me.AutoStopBtn.Text = "ShapeLed2"
        '
        'RecordMultiListPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1012, 122)
        Me.Controls.Add(Me.AutoStopBtn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.SubFileSelect)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TimerUpdateSet)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AutoPlayBtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PrevFileLEDBtn)
        Me.Controls.Add(Me.PrevFileBtn)
        Me.Controls.Add(Me.NextFileLedBtn)
        Me.Controls.Add(Me.NextFileBtn)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.SignalPathLbl)
        Me.Controls.Add(Me.CurrentFileCountBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MaxFileCountLbl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1020, 156)
        Me.MinimumSize = New System.Drawing.Size(1020, 156)
        Me.Name = "RecordMultiListPlayer"
        Me.Text = "(OSA) Long Duration Signal Player"
        CType(Me.TimerUpdateSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubFileSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MaxFileCountLbl As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CurrentFileCountBox As System.Windows.Forms.TextBox
    Friend WithEvents SignalPathLbl As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NextFileBtn As System.Windows.Forms.Button
    Friend WithEvents NextFileLedBtn As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents PrevFileLEDBtn As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents PrevFileBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AutoPlayBtn As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TimerUpdateSet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents SubFileSelect As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents AutoStopBtn As NineRays.Win.Widgets.ShapeLed
End Class
