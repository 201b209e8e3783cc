<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Controls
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Controls))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DET2BWBtn = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DET1BWBtn = New System.Windows.Forms.ComboBox
        Me.RangeBox = New System.Windows.Forms.TextBox
        Me.RangeDownLed = New NineRays.Win.Widgets.ShapeLed
        Me.RangeUpLed = New NineRays.Win.Widgets.ShapeLed
        Me.RangeUp = New System.Windows.Forms.Button
        Me.RangeDown = New System.Windows.Forms.Button
        Me.DiffCheckBox = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CH4LED = New NineRays.Win.Widgets.ShapeLed
        Me.CH3LED = New NineRays.Win.Widgets.ShapeLed
        Me.CH2LED = New NineRays.Win.Widgets.ShapeLed
        Me.CH1LED = New NineRays.Win.Widgets.ShapeLed
        Me.ShowDET1 = New System.Windows.Forms.CheckBox
        Me.ShowDET2 = New System.Windows.Forms.CheckBox
        Me.DT2Set = New System.Windows.Forms.ComboBox
        Me.DT1Set = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.AutoRangeBtn = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ShowRF1Btn = New System.Windows.Forms.CheckBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.ShowRF3Btn = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ShowRF4Btn = New System.Windows.Forms.CheckBox
        Me.CH4Sel = New System.Windows.Forms.RadioButton
        Me.ShowRF2Btn = New System.Windows.Forms.CheckBox
        Me.CH3Sel = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.CH2Sel = New System.Windows.Forms.RadioButton
        Me.CH1Sel = New System.Windows.Forms.RadioButton
        Me.VOff1 = New System.Windows.Forms.NumericUpDown
        Me.Fs1 = New System.Windows.Forms.DomainUpDown
        Me.Label34 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.TimeOutSetCtl = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.HoldoffNumBtn = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.HodoffTermBtn = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DelaySetBox = New System.Windows.Forms.NumericUpDown
        Me.TrigLevSet = New System.Windows.Forms.NumericUpDown
        Me.Label38 = New System.Windows.Forms.Label
        Me.DelayTermBox2 = New System.Windows.Forms.ComboBox
        Me.ShowTrigLevBtn = New System.Windows.Forms.Button
        Me.HWTrigBtn = New System.Windows.Forms.RadioButton
        Me.SwTrigBtn = New System.Windows.Forms.RadioButton
        Me.TrigChanSel = New System.Windows.Forms.ComboBox
        Me.TrigSlopeSel = New System.Windows.Forms.ComboBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.oBWAutoRngAcq = New System.ComponentModel.BackgroundWorker
        Me.GroupBox2.SuspendLayout()
        CType(Me.VOff1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TimeOutSetCtl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HoldoffNumBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelaySetBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrigLevSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DET2BWBtn)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.DET1BWBtn)
        Me.GroupBox2.Controls.Add(Me.RangeBox)
        Me.GroupBox2.Controls.Add(Me.RangeDownLed)
        Me.GroupBox2.Controls.Add(Me.RangeUpLed)
        Me.GroupBox2.Controls.Add(Me.RangeUp)
        Me.GroupBox2.Controls.Add(Me.RangeDown)
        Me.GroupBox2.Controls.Add(Me.DiffCheckBox)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CH4LED)
        Me.GroupBox2.Controls.Add(Me.CH3LED)
        Me.GroupBox2.Controls.Add(Me.CH2LED)
        Me.GroupBox2.Controls.Add(Me.CH1LED)
        Me.GroupBox2.Controls.Add(Me.ShowDET1)
        Me.GroupBox2.Controls.Add(Me.ShowDET2)
        Me.GroupBox2.Controls.Add(Me.DT2Set)
        Me.GroupBox2.Controls.Add(Me.DT1Set)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.AutoRangeBtn)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ShowRF1Btn)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.ShowRF3Btn)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.ShowRF4Btn)
        Me.GroupBox2.Controls.Add(Me.CH4Sel)
        Me.GroupBox2.Controls.Add(Me.ShowRF2Btn)
        Me.GroupBox2.Controls.Add(Me.CH3Sel)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.CH2Sel)
        Me.GroupBox2.Controls.Add(Me.CH1Sel)
        Me.GroupBox2.Controls.Add(Me.VOff1)
        Me.GroupBox2.Controls.Add(Me.Fs1)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(398, 253)
        Me.GroupBox2.TabIndex = 167
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Channel Settings"
        '
        'DET2BWBtn
        '
        Me.DET2BWBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DET2BWBtn.FormattingEnabled = True
        Me.DET2BWBtn.Items.AddRange(New Object() {"Norm", "Low"})
        Me.DET2BWBtn.Location = New System.Drawing.Point(327, 126)
        Me.DET2BWBtn.Name = "DET2BWBtn"
        Me.DET2BWBtn.Size = New System.Drawing.Size(64, 24)
        Me.DET2BWBtn.TabIndex = 296
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(326, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 17)
        Me.Label5.TabIndex = 295
        Me.Label5.Text = "Det. BW"
        '
        'DET1BWBtn
        '
        Me.DET1BWBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DET1BWBtn.FormattingEnabled = True
        Me.DET1BWBtn.Items.AddRange(New Object() {"Norm", "Low"})
        Me.DET1BWBtn.Location = New System.Drawing.Point(327, 101)
        Me.DET1BWBtn.Name = "DET1BWBtn"
        Me.DET1BWBtn.Size = New System.Drawing.Size(64, 24)
        Me.DET1BWBtn.TabIndex = 294
        '
        'RangeBox
        '
        Me.RangeBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.RangeBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeBox.Location = New System.Drawing.Point(161, 41)
        Me.RangeBox.Name = "RangeBox"
        Me.RangeBox.ReadOnly = True
        Me.RangeBox.Size = New System.Drawing.Size(89, 23)
        Me.RangeBox.TabIndex = 293
        Me.RangeBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RangeDownLed
        '
        Me.RangeDownLed.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.RangeDownLed.InactiveLedColor = System.Drawing.Color.Black
        Me.RangeDownLed.Location = New System.Drawing.Point(207, 72)
        Me.RangeDownLed.Name = "RangeDownLed"
        Me.RangeDownLed.Shape = NineRays.Win.Widgets.ShapeKinds.DiagonallyDown
        Me.RangeDownLed.Size = New System.Drawing.Size(21, 17)
        Me.RangeDownLed.TabIndex = 292
        Me.RangeDownLed.Text = "ShapeLed5"
        '
        'RangeUpLed
        '
        Me.RangeUpLed.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.RangeUpLed.InactiveLedColor = System.Drawing.Color.Black
        Me.RangeUpLed.Location = New System.Drawing.Point(253, 72)
        Me.RangeUpLed.Name = "RangeUpLed"
        Me.RangeUpLed.Shape = NineRays.Win.Widgets.ShapeKinds.DiagonallyUp
        Me.RangeUpLed.Size = New System.Drawing.Size(21, 17)
        Me.RangeUpLed.TabIndex = 291
        Me.RangeUpLed.Text = "ShapeLed4"
        '
        'RangeUp
        '
        Me.RangeUp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RangeUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeUp.Location = New System.Drawing.Point(241, 68)
        Me.RangeUp.Name = "RangeUp"
        Me.RangeUp.Size = New System.Drawing.Size(44, 24)
        Me.RangeUp.TabIndex = 290
        Me.RangeUp.UseVisualStyleBackColor = True
        '
        'RangeDown
        '
        Me.RangeDown.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RangeDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RangeDown.Location = New System.Drawing.Point(195, 68)
        Me.RangeDown.Name = "RangeDown"
        Me.RangeDown.Size = New System.Drawing.Size(44, 24)
        Me.RangeDown.TabIndex = 289
        Me.RangeDown.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RangeDown.UseVisualStyleBackColor = True
        '
        'DiffCheckBox
        '
        Me.DiffCheckBox.AutoSize = True
        Me.DiffCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiffCheckBox.Location = New System.Drawing.Point(18, 231)
        Me.DiffCheckBox.Name = "DiffCheckBox"
        Me.DiffCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.DiffCheckBox.TabIndex = 224
        Me.DiffCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 229)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(253, 17)
        Me.Label4.TabIndex = 223
        Me.Label4.Text = "Enable Differential Measurements"
        '
        'CH4LED
        '
        Me.CH4LED.ActiveLedColor = System.Drawing.Color.Violet
        Me.CH4LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.CH4LED.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH4LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.CH4LED.Location = New System.Drawing.Point(87, 138)
        Me.CH4LED.Name = "CH4LED"
        Me.CH4LED.Size = New System.Drawing.Size(18, 17)
        Me.CH4LED.TabIndex = 222
        Me.CH4LED.Text = "ShapeLed1"
        '
        'CH3LED
        '
        Me.CH3LED.ActiveLedColor = System.Drawing.Color.LightSkyBlue
        Me.CH3LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.CH3LED.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH3LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.CH3LED.Location = New System.Drawing.Point(87, 106)
        Me.CH3LED.Name = "CH3LED"
        Me.CH3LED.Size = New System.Drawing.Size(18, 17)
        Me.CH3LED.TabIndex = 221
        Me.CH3LED.Text = "ShapeLed1"
        '
        'CH2LED
        '
        Me.CH2LED.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.CH2LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.CH2LED.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH2LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.CH2LED.Location = New System.Drawing.Point(87, 70)
        Me.CH2LED.Name = "CH2LED"
        Me.CH2LED.Size = New System.Drawing.Size(18, 17)
        Me.CH2LED.TabIndex = 220
        Me.CH2LED.Text = "ShapeLed1"
        '
        'CH1LED
        '
        Me.CH1LED.ActiveLedColor = System.Drawing.Color.Yellow
        Me.CH1LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.CH1LED.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH1LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.CH1LED.Location = New System.Drawing.Point(87, 38)
        Me.CH1LED.Name = "CH1LED"
        Me.CH1LED.Size = New System.Drawing.Size(18, 17)
        Me.CH1LED.TabIndex = 219
        Me.CH1LED.Text = "ShapeLed1"
        '
        'ShowDET1
        '
        Me.ShowDET1.AutoSize = True
        Me.ShowDET1.Checked = True
        Me.ShowDET1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowDET1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowDET1.Location = New System.Drawing.Point(151, 106)
        Me.ShowDET1.Name = "ShowDET1"
        Me.ShowDET1.Size = New System.Drawing.Size(15, 14)
        Me.ShowDET1.TabIndex = 218
        Me.ShowDET1.UseVisualStyleBackColor = True
        '
        'ShowDET2
        '
        Me.ShowDET2.AutoSize = True
        Me.ShowDET2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowDET2.Location = New System.Drawing.Point(151, 129)
        Me.ShowDET2.Name = "ShowDET2"
        Me.ShowDET2.Size = New System.Drawing.Size(15, 14)
        Me.ShowDET2.TabIndex = 217
        Me.ShowDET2.UseVisualStyleBackColor = True
        '
        'DT2Set
        '
        Me.DT2Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DT2Set.FormattingEnabled = True
        Me.DT2Set.Items.AddRange(New Object() {"RF1", "RF2", "RF3", "RF4"})
        Me.DT2Set.Location = New System.Drawing.Point(257, 126)
        Me.DT2Set.Name = "DT2Set"
        Me.DT2Set.Size = New System.Drawing.Size(64, 24)
        Me.DT2Set.TabIndex = 216
        '
        'DT1Set
        '
        Me.DT1Set.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DT1Set.FormattingEnabled = True
        Me.DT1Set.Items.AddRange(New Object() {"RF1", "RF2", "RF3", "RF4"})
        Me.DT1Set.Location = New System.Drawing.Point(257, 101)
        Me.DT1Set.Name = "DT1Set"
        Me.DT1Set.Size = New System.Drawing.Size(64, 24)
        Me.DT1Set.TabIndex = 215
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(172, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 17)
        Me.Label7.TabIndex = 214
        Me.Label7.Text = "Detector2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(172, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 213
        Me.Label3.Text = "Detector1"
        '
        'AutoRangeBtn
        '
        Me.AutoRangeBtn.Location = New System.Drawing.Point(9, 172)
        Me.AutoRangeBtn.Name = "AutoRangeBtn"
        Me.AutoRangeBtn.Size = New System.Drawing.Size(127, 38)
        Me.AutoRangeBtn.TabIndex = 212
        Me.AutoRangeBtn.Text = "Auto-Range Active Channels"
        Me.AutoRangeBtn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(102, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 17)
        Me.Label2.TabIndex = 188
        Me.Label2.Text = "Select"
        '
        'ShowRF1Btn
        '
        Me.ShowRF1Btn.AutoSize = True
        Me.ShowRF1Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowRF1Btn.Location = New System.Drawing.Point(18, 38)
        Me.ShowRF1Btn.Name = "ShowRF1Btn"
        Me.ShowRF1Btn.Size = New System.Drawing.Size(15, 14)
        Me.ShowRF1Btn.TabIndex = 187
        Me.ShowRF1Btn.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(48, 138)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(37, 17)
        Me.Label33.TabIndex = 186
        Me.Label33.Text = "RF4"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(48, 105)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(37, 17)
        Me.Label32.TabIndex = 185
        Me.Label32.Text = "RF3"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(48, 68)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 17)
        Me.Label30.TabIndex = 184
        Me.Label30.Text = "RF2"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(48, 36)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(37, 17)
        Me.Label18.TabIndex = 183
        Me.Label18.Text = "RF1"
        '
        'ShowRF3Btn
        '
        Me.ShowRF3Btn.AutoSize = True
        Me.ShowRF3Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowRF3Btn.Location = New System.Drawing.Point(18, 106)
        Me.ShowRF3Btn.Name = "ShowRF3Btn"
        Me.ShowRF3Btn.Size = New System.Drawing.Size(15, 14)
        Me.ShowRF3Btn.TabIndex = 147
        Me.ShowRF3Btn.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 17)
        Me.Label8.TabIndex = 182
        Me.Label8.Text = "Enable"
        '
        'ShowRF4Btn
        '
        Me.ShowRF4Btn.AutoSize = True
        Me.ShowRF4Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowRF4Btn.Location = New System.Drawing.Point(18, 140)
        Me.ShowRF4Btn.Name = "ShowRF4Btn"
        Me.ShowRF4Btn.Size = New System.Drawing.Size(15, 14)
        Me.ShowRF4Btn.TabIndex = 146
        Me.ShowRF4Btn.UseVisualStyleBackColor = True
        '
        'CH4Sel
        '
        Me.CH4Sel.AutoSize = True
        Me.CH4Sel.Enabled = False
        Me.CH4Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH4Sel.Location = New System.Drawing.Point(121, 142)
        Me.CH4Sel.Name = "CH4Sel"
        Me.CH4Sel.Size = New System.Drawing.Size(14, 13)
        Me.CH4Sel.TabIndex = 178
        Me.CH4Sel.UseVisualStyleBackColor = True
        '
        'ShowRF2Btn
        '
        Me.ShowRF2Btn.AutoSize = True
        Me.ShowRF2Btn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowRF2Btn.Location = New System.Drawing.Point(18, 70)
        Me.ShowRF2Btn.Name = "ShowRF2Btn"
        Me.ShowRF2Btn.Size = New System.Drawing.Size(15, 14)
        Me.ShowRF2Btn.TabIndex = 145
        Me.ShowRF2Btn.UseVisualStyleBackColor = True
        '
        'CH3Sel
        '
        Me.CH3Sel.AutoSize = True
        Me.CH3Sel.Enabled = False
        Me.CH3Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH3Sel.Location = New System.Drawing.Point(121, 107)
        Me.CH3Sel.Name = "CH3Sel"
        Me.CH3Sel.Size = New System.Drawing.Size(14, 13)
        Me.CH3Sel.TabIndex = 177
        Me.CH3Sel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(168, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 17)
        Me.Label1.TabIndex = 173
        Me.Label1.Text = "Range (V)"
        '
        'CH2Sel
        '
        Me.CH2Sel.AutoSize = True
        Me.CH2Sel.Enabled = False
        Me.CH2Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH2Sel.Location = New System.Drawing.Point(121, 73)
        Me.CH2Sel.Name = "CH2Sel"
        Me.CH2Sel.Size = New System.Drawing.Size(14, 13)
        Me.CH2Sel.TabIndex = 172
        Me.CH2Sel.UseVisualStyleBackColor = True
        '
        'CH1Sel
        '
        Me.CH1Sel.AutoSize = True
        Me.CH1Sel.Checked = True
        Me.CH1Sel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CH1Sel.Location = New System.Drawing.Point(121, 40)
        Me.CH1Sel.Name = "CH1Sel"
        Me.CH1Sel.Size = New System.Drawing.Size(14, 13)
        Me.CH1Sel.TabIndex = 171
        Me.CH1Sel.TabStop = True
        Me.CH1Sel.UseVisualStyleBackColor = True
        '
        'VOff1
        '
        Me.VOff1.DecimalPlaces = 2
        Me.VOff1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VOff1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.VOff1.Location = New System.Drawing.Point(261, 41)
        Me.VOff1.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.VOff1.Minimum = New Decimal(New Integer() {500, 0, 0, -2147352576})
        Me.VOff1.Name = "VOff1"
        Me.VOff1.Size = New System.Drawing.Size(58, 23)
        Me.VOff1.TabIndex = 168
        '
        'Fs1
        '
        Me.Fs1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fs1.Items.Add("20")
        Me.Fs1.Items.Add("8")
        Me.Fs1.Items.Add("4")
        Me.Fs1.Items.Add("2")
        Me.Fs1.Items.Add("0.8")
        Me.Fs1.Items.Add("0.4")
        Me.Fs1.Items.Add("0.2")
        Me.Fs1.Items.Add("0.08")
        Me.Fs1.Items.Add("0.04")
        Me.Fs1.Items.Add("0.02")
        Me.Fs1.Items.Add("0.008")
        Me.Fs1.Items.Add("0.004")
        Me.Fs1.Location = New System.Drawing.Point(257, 196)
        Me.Fs1.Name = "Fs1"
        Me.Fs1.Size = New System.Drawing.Size(62, 23)
        Me.Fs1.TabIndex = 165
        Me.Fs1.Text = "4"
        Me.Fs1.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(250, 18)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(79, 17)
        Me.Label34.TabIndex = 99
        Me.Label34.Text = "Offset (V)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CloseBtn)
        Me.GroupBox5.Controls.Add(Me.TimeOutSetCtl)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.HoldoffNumBtn)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.HodoffTermBtn)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.DelaySetBox)
        Me.GroupBox5.Controls.Add(Me.TrigLevSet)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.DelayTermBox2)
        Me.GroupBox5.Controls.Add(Me.ShowTrigLevBtn)
        Me.GroupBox5.Controls.Add(Me.HWTrigBtn)
        Me.GroupBox5.Controls.Add(Me.SwTrigBtn)
        Me.GroupBox5.Controls.Add(Me.TrigChanSel)
        Me.GroupBox5.Controls.Add(Me.TrigSlopeSel)
        Me.GroupBox5.Controls.Add(Me.Label81)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(416, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(353, 253)
        Me.GroupBox5.TabIndex = 175
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Trigger Settings"
        '
        'CloseBtn
        '
        Me.CloseBtn.Location = New System.Drawing.Point(240, 216)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(108, 30)
        Me.CloseBtn.TabIndex = 218
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'TimeOutSetCtl
        '
        Me.TimeOutSetCtl.DecimalPlaces = 3
        Me.TimeOutSetCtl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeOutSetCtl.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TimeOutSetCtl.Location = New System.Drawing.Point(91, 225)
        Me.TimeOutSetCtl.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TimeOutSetCtl.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.TimeOutSetCtl.Name = "TimeOutSetCtl"
        Me.TimeOutSetCtl.Size = New System.Drawing.Size(69, 23)
        Me.TimeOutSetCtl.TabIndex = 217
        Me.TimeOutSetCtl.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 227)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 17)
        Me.Label13.TabIndex = 216
        Me.Label13.Text = "Time Out:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 117)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 17)
        Me.Label12.TabIndex = 215
        Me.Label12.Text = "Level"
        '
        'HoldoffNumBtn
        '
        Me.HoldoffNumBtn.DecimalPlaces = 3
        Me.HoldoffNumBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HoldoffNumBtn.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.HoldoffNumBtn.Location = New System.Drawing.Point(91, 189)
        Me.HoldoffNumBtn.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.HoldoffNumBtn.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.HoldoffNumBtn.Name = "HoldoffNumBtn"
        Me.HoldoffNumBtn.Size = New System.Drawing.Size(69, 23)
        Me.HoldoffNumBtn.TabIndex = 214
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 191)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 17)
        Me.Label11.TabIndex = 213
        Me.Label11.Text = "Holdoff:"
        '
        'HodoffTermBtn
        '
        Me.HodoffTermBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HodoffTermBtn.FormattingEnabled = True
        Me.HodoffTermBtn.Items.AddRange(New Object() {"s", "ms", "us", "ns"})
        Me.HodoffTermBtn.Location = New System.Drawing.Point(172, 189)
        Me.HodoffTermBtn.Name = "HodoffTermBtn"
        Me.HodoffTermBtn.Size = New System.Drawing.Size(54, 24)
        Me.HodoffTermBtn.TabIndex = 212
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 154)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 17)
        Me.Label10.TabIndex = 211
        Me.Label10.Text = "Slope:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(162, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 17)
        Me.Label6.TabIndex = 209
        Me.Label6.Text = "Source:"
        '
        'DelaySetBox
        '
        Me.DelaySetBox.DecimalPlaces = 3
        Me.DelaySetBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelaySetBox.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.DelaySetBox.Location = New System.Drawing.Point(91, 70)
        Me.DelaySetBox.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.DelaySetBox.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.DelaySetBox.Name = "DelaySetBox"
        Me.DelaySetBox.Size = New System.Drawing.Size(69, 23)
        Me.DelaySetBox.TabIndex = 208
        '
        'TrigLevSet
        '
        Me.TrigLevSet.DecimalPlaces = 3
        Me.TrigLevSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrigLevSet.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TrigLevSet.Location = New System.Drawing.Point(91, 115)
        Me.TrigLevSet.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TrigLevSet.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.TrigLevSet.Name = "TrigLevSet"
        Me.TrigLevSet.Size = New System.Drawing.Size(69, 23)
        Me.TrigLevSet.TabIndex = 207
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(6, 72)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(54, 17)
        Me.Label38.TabIndex = 206
        Me.Label38.Text = "Delay:"
        '
        'DelayTermBox2
        '
        Me.DelayTermBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelayTermBox2.FormattingEnabled = True
        Me.DelayTermBox2.Items.AddRange(New Object() {"s", "ms", "us", "ns", "ps"})
        Me.DelayTermBox2.Location = New System.Drawing.Point(172, 70)
        Me.DelayTermBox2.Name = "DelayTermBox2"
        Me.DelayTermBox2.Size = New System.Drawing.Size(54, 24)
        Me.DelayTermBox2.TabIndex = 205
        '
        'ShowTrigLevBtn
        '
        Me.ShowTrigLevBtn.Location = New System.Drawing.Point(193, 119)
        Me.ShowTrigLevBtn.Name = "ShowTrigLevBtn"
        Me.ShowTrigLevBtn.Size = New System.Drawing.Size(150, 50)
        Me.ShowTrigLevBtn.TabIndex = 203
        Me.ShowTrigLevBtn.Text = "Show Trigger Level On Display"
        Me.ShowTrigLevBtn.UseVisualStyleBackColor = False
        Me.ShowTrigLevBtn.Visible = False
        '
        'HWTrigBtn
        '
        Me.HWTrigBtn.AutoSize = True
        Me.HWTrigBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HWTrigBtn.Location = New System.Drawing.Point(84, 27)
        Me.HWTrigBtn.Name = "HWTrigBtn"
        Me.HWTrigBtn.Size = New System.Drawing.Size(76, 21)
        Me.HWTrigBtn.TabIndex = 174
        Me.HWTrigBtn.Text = "TRIG'd"
        Me.HWTrigBtn.UseVisualStyleBackColor = True
        '
        'SwTrigBtn
        '
        Me.SwTrigBtn.AutoSize = True
        Me.SwTrigBtn.Checked = True
        Me.SwTrigBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SwTrigBtn.Location = New System.Drawing.Point(9, 27)
        Me.SwTrigBtn.Name = "SwTrigBtn"
        Me.SwTrigBtn.Size = New System.Drawing.Size(69, 21)
        Me.SwTrigBtn.TabIndex = 120
        Me.SwTrigBtn.TabStop = True
        Me.SwTrigBtn.Text = "AUTO"
        Me.SwTrigBtn.UseVisualStyleBackColor = True
        '
        'TrigChanSel
        '
        Me.TrigChanSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrigChanSel.FormattingEnabled = True
        Me.TrigChanSel.Items.AddRange(New Object() {"RF 1", "RF 2", "RF 3", "RF 4", "AUX", "LINE"})
        Me.TrigChanSel.Location = New System.Drawing.Point(234, 26)
        Me.TrigChanSel.Name = "TrigChanSel"
        Me.TrigChanSel.Size = New System.Drawing.Size(73, 24)
        Me.TrigChanSel.TabIndex = 31
        Me.TrigChanSel.Text = "Trigger Input"
        '
        'TrigSlopeSel
        '
        Me.TrigSlopeSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrigSlopeSel.FormattingEnabled = True
        Me.TrigSlopeSel.Items.AddRange(New Object() {"POS", "NEG"})
        Me.TrigSlopeSel.Location = New System.Drawing.Point(91, 151)
        Me.TrigSlopeSel.Name = "TrigSlopeSel"
        Me.TrigSlopeSel.Size = New System.Drawing.Size(69, 24)
        Me.TrigSlopeSel.TabIndex = 37
        Me.TrigSlopeSel.Text = "Trigger Slope"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(168, 117)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(18, 17)
        Me.Label81.TabIndex = 36
        Me.Label81.Text = "V"
        '
        'oBWAutoRngAcq
        '
        Me.oBWAutoRngAcq.WorkerSupportsCancellation = True
        '
        'Controls
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(780, 274)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(720, 308)
        Me.Name = "Controls"
        Me.Text = "Hardware/Display Control Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.VOff1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.TimeOutSetCtl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HoldoffNumBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelaySetBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrigLevSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ShowRF1Btn As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ShowRF3Btn As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ShowRF4Btn As System.Windows.Forms.CheckBox
    Friend WithEvents CH4Sel As System.Windows.Forms.RadioButton
    Friend WithEvents ShowRF2Btn As System.Windows.Forms.CheckBox
    Friend WithEvents CH3Sel As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CH2Sel As System.Windows.Forms.RadioButton
    Friend WithEvents CH1Sel As System.Windows.Forms.RadioButton
    Friend WithEvents VOff1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fs1 As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AutoRangeBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DelaySetBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents TrigLevSet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents DelayTermBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ShowTrigLevBtn As System.Windows.Forms.Button
    Friend WithEvents HWTrigBtn As System.Windows.Forms.RadioButton
    Friend WithEvents SwTrigBtn As System.Windows.Forms.RadioButton
    Friend WithEvents TrigChanSel As System.Windows.Forms.ComboBox
    Friend WithEvents TrigSlopeSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents DT1Set As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DT2Set As System.Windows.Forms.ComboBox
    Friend WithEvents ShowDET1 As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDET2 As System.Windows.Forms.CheckBox
    Friend WithEvents CH1LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents CH4LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents CH3LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents CH2LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents HoldoffNumBtn As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents HodoffTermBtn As System.Windows.Forms.ComboBox
    Friend WithEvents oBWAutoRngAcq As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimeOutSetCtl As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DiffCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RangeDownLed As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents RangeUpLed As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents RangeUp As System.Windows.Forms.Button
    Friend WithEvents RangeDown As System.Windows.Forms.Button
    Friend WithEvents RangeBox As System.Windows.Forms.TextBox
    Friend WithEvents DET1BWBtn As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DET2BWBtn As System.Windows.Forms.ComboBox
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
End Class
