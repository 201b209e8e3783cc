<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StreamingADC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StreamingADC))
        Me.ExitStreamBtn = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.SingleBtn = New System.Windows.Forms.Button()
        Me.CaptLed = New NineRays.Win.Widgets.ShapeLed()
        Me.StopBtn = New System.Windows.Forms.Button()
        Me.OverallBar = New System.Windows.Forms.ProgressBar()
        Me.StrStatusDisplay = New System.Windows.Forms.Label()
        Me.StatusInd = New NineRays.Win.Widgets.ShapeLed()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StrFTDet2ChanBox = New System.Windows.Forms.TextBox()
        Me.StrFTDET1ChanBox = New System.Windows.Forms.TextBox()
        Me.StrCH4Led = New NineRays.Win.Widgets.ShapeLed()
        Me.ShowInputBtn = New System.Windows.Forms.Button()
        Me.StrCH3Led = New NineRays.Win.Widgets.ShapeLed()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.StrCH2LED = New NineRays.Win.Widgets.ShapeLed()
        Me.StrCH1LED = New NineRays.Win.Widgets.ShapeLed()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TrigLED = New NineRays.Win.Widgets.ShapeLed()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ChoosePathBtn = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.AnalyzeSegmentBox = New System.Windows.Forms.CheckBox()
        Me.CapturesBox = New System.Windows.Forms.NumericUpDown()
        Me.SegLbl = New System.Windows.Forms.Label()
        Me.SegmentedCaptureBox = New System.Windows.Forms.CheckBox()
        Me.ManConvert = New System.Windows.Forms.Button()
        Me.AcqConvBtn = New System.Windows.Forms.RadioButton()
        Me.AcqOnlyBtn = New System.Windows.Forms.RadioButton()
        Me.FileConvBox = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ConvertBar = New System.Windows.Forms.ProgressBar()
        Me.ConvLED = New NineRays.Win.Widgets.ShapeLed()
        Me.FileLED = New NineRays.Win.Widgets.ShapeLed()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AcqBar = New System.Windows.Forms.ProgressBar()
        Me.ADCReadBox = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.EndBox = New System.Windows.Forms.Label()
        Me.StartBox = New System.Windows.Forms.Label()
        Me.FilePathBox = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.oBWStream = New System.ComponentModel.BackgroundWorker()
        Me.oBWSingAcqSegmented = New System.ComponentModel.BackgroundWorker()
        Me.oBWAcqBar = New System.ComponentModel.BackgroundWorker()
        Me.oBWManConvert = New System.ComponentModel.BackgroundWorker()
        Me.FolderBrowserDialog3 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ManTimeSetBtn = New System.Windows.Forms.Button()
        Me.StrTimeWindVal = New System.Windows.Forms.NumericUpDown()
        Me.TimeOutSetCtlStr = New System.Windows.Forms.NumericUpDown()
        Me.StrSPoints = New System.Windows.Forms.LinkLabel()
        Me.StrSampFreqBox = New System.Windows.Forms.LinkLabel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.StrDnTBtn = New System.Windows.Forms.Button()
        Me.StrUpTBtn = New System.Windows.Forms.Button()
        Me.StrTimeSetTerm = New System.Windows.Forms.ComboBox()
        Me.StrTimeWindow2 = New System.Windows.Forms.Label()
        Me.oBWSegmAnalyzer = New System.ComponentModel.BackgroundWorker()
        Me.oBWSingAcqContinuous = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.CapturesBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.StrTimeWindVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeOutSetCtlStr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitStreamBtn
        '
        Me.ExitStreamBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitStreamBtn.Location = New System.Drawing.Point(720, 516)
        Me.ExitStreamBtn.Name = "ExitStreamBtn"
        Me.ExitStreamBtn.Size = New System.Drawing.Size(162, 55)
        Me.ExitStreamBtn.TabIndex = 222
        Me.ExitStreamBtn.Text = "Exit File Capture Mode"
        Me.ExitStreamBtn.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(3, 70)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(124, 16)
        Me.Label45.TabIndex = 207
        Me.Label45.Text = "Start Acquisition:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 347)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 224
        Me.Label1.Text = "File Convert Progress:"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.SingleBtn)
        Me.GroupBox12.Controls.Add(Me.CaptLed)
        Me.GroupBox12.Controls.Add(Me.StopBtn)
        Me.GroupBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(205, 92)
        Me.GroupBox12.TabIndex = 229
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Main Control"
        '
        'SingleBtn
        '
        Me.SingleBtn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SingleBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SingleBtn.Location = New System.Drawing.Point(6, 19)
        Me.SingleBtn.Name = "SingleBtn"
        Me.SingleBtn.Size = New System.Drawing.Size(126, 29)
        Me.SingleBtn.TabIndex = 92
        Me.SingleBtn.Text = "Start Capture"
        Me.SingleBtn.UseVisualStyleBackColor = False
        '
        'CaptLed
        '
        Me.CaptLed.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.CaptLed.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.CaptLed.InactiveLedColor = System.Drawing.Color.Gray
        Me.CaptLed.Location = New System.Drawing.Point(143, 19)
        Me.CaptLed.Name = "CaptLed"
        Me.CaptLed.Size = New System.Drawing.Size(14, 14)
        Me.CaptLed.TabIndex = 74
        Me.CaptLed.Text = "ShapeLed1"
        '
        'StopBtn
        '
        Me.StopBtn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StopBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StopBtn.Location = New System.Drawing.Point(6, 54)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(126, 32)
        Me.StopBtn.TabIndex = 93
        Me.StopBtn.Text = "Stop"
        Me.StopBtn.UseVisualStyleBackColor = False
        '
        'OverallBar
        '
        Me.OverallBar.Location = New System.Drawing.Point(25, 331)
        Me.OverallBar.Name = "OverallBar"
        Me.OverallBar.Size = New System.Drawing.Size(627, 13)
        Me.OverallBar.Step = 1
        Me.OverallBar.TabIndex = 230
        '
        'StrStatusDisplay
        '
        Me.StrStatusDisplay.AutoSize = True
        Me.StrStatusDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrStatusDisplay.Location = New System.Drawing.Point(26, 559)
        Me.StrStatusDisplay.Name = "StrStatusDisplay"
        Me.StrStatusDisplay.Size = New System.Drawing.Size(43, 13)
        Me.StrStatusDisplay.TabIndex = 233
        Me.StrStatusDisplay.Text = "Status"
        '
        'StatusInd
        '
        Me.StatusInd.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.StatusInd.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StatusInd.InactiveLedColor = System.Drawing.Color.Gray
        Me.StatusInd.Location = New System.Drawing.Point(10, 562)
        Me.StatusInd.Name = "StatusInd"
        Me.StatusInd.Size = New System.Drawing.Size(10, 10)
        Me.StatusInd.TabIndex = 234
        Me.StatusInd.Text = "ShapeLed2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.StrFTDet2ChanBox)
        Me.GroupBox3.Controls.Add(Me.StrFTDET1ChanBox)
        Me.GroupBox3.Controls.Add(Me.StrCH4Led)
        Me.GroupBox3.Controls.Add(Me.ShowInputBtn)
        Me.GroupBox3.Controls.Add(Me.StrCH3Led)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.StrCH2LED)
        Me.GroupBox3.Controls.Add(Me.StrCH1LED)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 115)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(205, 294)
        Me.GroupBox3.TabIndex = 241
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Channels"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 198)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 17)
        Me.Label2.TabIndex = 298
        Me.Label2.Text = "Detector2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 17)
        Me.Label3.TabIndex = 297
        Me.Label3.Text = "Detector1"
        '
        'StrFTDet2ChanBox
        '
        Me.StrFTDet2ChanBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrFTDet2ChanBox.Location = New System.Drawing.Point(115, 195)
        Me.StrFTDet2ChanBox.Name = "StrFTDet2ChanBox"
        Me.StrFTDet2ChanBox.ReadOnly = True
        Me.StrFTDet2ChanBox.Size = New System.Drawing.Size(45, 23)
        Me.StrFTDet2ChanBox.TabIndex = 296
        Me.StrFTDet2ChanBox.Text = "RF2"
        '
        'StrFTDET1ChanBox
        '
        Me.StrFTDET1ChanBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrFTDET1ChanBox.Location = New System.Drawing.Point(115, 165)
        Me.StrFTDET1ChanBox.Name = "StrFTDET1ChanBox"
        Me.StrFTDET1ChanBox.ReadOnly = True
        Me.StrFTDET1ChanBox.Size = New System.Drawing.Size(45, 23)
        Me.StrFTDET1ChanBox.TabIndex = 295
        Me.StrFTDET1ChanBox.Text = "RF1"
        '
        'StrCH4Led
        '
        Me.StrCH4Led.ActiveLedColor = System.Drawing.Color.Violet
        Me.StrCH4Led.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StrCH4Led.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.StrCH4Led.Location = New System.Drawing.Point(79, 135)
        Me.StrCH4Led.Name = "StrCH4Led"
        Me.StrCH4Led.Size = New System.Drawing.Size(18, 17)
        Me.StrCH4Led.TabIndex = 294
        Me.StrCH4Led.Text = "ShapeLed1"
        '
        'ShowInputBtn
        '
        Me.ShowInputBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowInputBtn.Location = New System.Drawing.Point(36, 240)
        Me.ShowInputBtn.Name = "ShowInputBtn"
        Me.ShowInputBtn.Size = New System.Drawing.Size(118, 42)
        Me.ShowInputBtn.TabIndex = 176
        Me.ShowInputBtn.Text = "Control Panel"
        Me.ShowInputBtn.UseVisualStyleBackColor = True
        '
        'StrCH3Led
        '
        Me.StrCH3Led.ActiveLedColor = System.Drawing.Color.LightSkyBlue
        Me.StrCH3Led.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StrCH3Led.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.StrCH3Led.Location = New System.Drawing.Point(79, 101)
        Me.StrCH3Led.Name = "StrCH3Led"
        Me.StrCH3Led.Size = New System.Drawing.Size(18, 17)
        Me.StrCH3Led.TabIndex = 293
        Me.StrCH3Led.Text = "ShapeLed1"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 33)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(37, 17)
        Me.Label17.TabIndex = 285
        Me.Label17.Text = "RF1"
        '
        'StrCH2LED
        '
        Me.StrCH2LED.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.StrCH2LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StrCH2LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.StrCH2LED.Location = New System.Drawing.Point(79, 65)
        Me.StrCH2LED.Name = "StrCH2LED"
        Me.StrCH2LED.Size = New System.Drawing.Size(18, 17)
        Me.StrCH2LED.TabIndex = 292
        Me.StrCH2LED.Text = "ShapeLed1"
        '
        'StrCH1LED
        '
        Me.StrCH1LED.ActiveLedColor = System.Drawing.Color.Yellow
        Me.StrCH1LED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.StrCH1LED.InactiveLedColor = System.Drawing.Color.DarkGray
        Me.StrCH1LED.Location = New System.Drawing.Point(79, 33)
        Me.StrCH1LED.Name = "StrCH1LED"
        Me.StrCH1LED.Size = New System.Drawing.Size(18, 17)
        Me.StrCH1LED.TabIndex = 291
        Me.StrCH1LED.Text = "ShapeLed1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(24, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(37, 17)
        Me.Label14.TabIndex = 288
        Me.Label14.Text = "RF4"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(24, 102)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 17)
        Me.Label15.TabIndex = 287
        Me.Label15.Text = "RF3"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(24, 65)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 17)
        Me.Label16.TabIndex = 286
        Me.Label16.Text = "RF2"
        '
        'TrigLED
        '
        Me.TrigLED.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.TrigLED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.TrigLED.InactiveLedColor = System.Drawing.Color.Gray
        Me.TrigLED.Location = New System.Drawing.Point(6, 299)
        Me.TrigLED.Name = "TrigLED"
        Me.TrigLED.Size = New System.Drawing.Size(10, 10)
        Me.TrigLED.TabIndex = 119
        Me.TrigLED.Text = "ShapeLed2"
        '
        'ChoosePathBtn
        '
        Me.ChoosePathBtn.BackColor = System.Drawing.Color.LightBlue
        Me.ChoosePathBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChoosePathBtn.Location = New System.Drawing.Point(432, 17)
        Me.ChoosePathBtn.Name = "ChoosePathBtn"
        Me.ChoosePathBtn.Size = New System.Drawing.Size(220, 27)
        Me.ChoosePathBtn.TabIndex = 242
        Me.ChoosePathBtn.Text = "Select Storage Directory"
        Me.ChoosePathBtn.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(420, 17)
        Me.Label6.TabIndex = 245
        Me.Label6.Text = "Storage Directory Path (Click Directory to Post Process):"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.AnalyzeSegmentBox)
        Me.GroupBox4.Controls.Add(Me.CapturesBox)
        Me.GroupBox4.Controls.Add(Me.SegLbl)
        Me.GroupBox4.Controls.Add(Me.SegmentedCaptureBox)
        Me.GroupBox4.Controls.Add(Me.ManConvert)
        Me.GroupBox4.Controls.Add(Me.AcqConvBtn)
        Me.GroupBox4.Controls.Add(Me.AcqOnlyBtn)
        Me.GroupBox4.Controls.Add(Me.FileConvBox)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.ConvertBar)
        Me.GroupBox4.Controls.Add(Me.ConvLED)
        Me.GroupBox4.Controls.Add(Me.FileLED)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.AcqBar)
        Me.GroupBox4.Controls.Add(Me.ADCReadBox)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.TrigLED)
        Me.GroupBox4.Controls.Add(Me.EndBox)
        Me.GroupBox4.Controls.Add(Me.StartBox)
        Me.GroupBox4.Controls.Add(Me.FilePathBox)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.ChoosePathBtn)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.OverallBar)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(219, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(661, 397)
        Me.GroupBox4.TabIndex = 246
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Capture Status"
        '
        'AnalyzeSegmentBox
        '
        Me.AnalyzeSegmentBox.AutoSize = True
        Me.AnalyzeSegmentBox.Checked = True
        Me.AnalyzeSegmentBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AnalyzeSegmentBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalyzeSegmentBox.Location = New System.Drawing.Point(450, 267)
        Me.AnalyzeSegmentBox.Name = "AnalyzeSegmentBox"
        Me.AnalyzeSegmentBox.Size = New System.Drawing.Size(198, 21)
        Me.AnalyzeSegmentBox.TabIndex = 276
        Me.AnalyzeSegmentBox.Text = "Auto Analyze Segments"
        Me.AnalyzeSegmentBox.UseVisualStyleBackColor = True
        Me.AnalyzeSegmentBox.Visible = False
        '
        'CapturesBox
        '
        Me.CapturesBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CapturesBox.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.CapturesBox.Location = New System.Drawing.Point(537, 238)
        Me.CapturesBox.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.CapturesBox.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.CapturesBox.Name = "CapturesBox"
        Me.CapturesBox.Size = New System.Drawing.Size(96, 26)
        Me.CapturesBox.TabIndex = 275
        Me.CapturesBox.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.CapturesBox.Visible = False
        '
        'SegLbl
        '
        Me.SegLbl.AutoSize = True
        Me.SegLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SegLbl.Location = New System.Drawing.Point(447, 241)
        Me.SegLbl.Name = "SegLbl"
        Me.SegLbl.Size = New System.Drawing.Size(84, 17)
        Me.SegLbl.TabIndex = 274
        Me.SegLbl.Text = "Segments:"
        Me.SegLbl.Visible = False
        '
        'SegmentedCaptureBox
        '
        Me.SegmentedCaptureBox.AutoSize = True
        Me.SegmentedCaptureBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SegmentedCaptureBox.Location = New System.Drawing.Point(450, 205)
        Me.SegmentedCaptureBox.Name = "SegmentedCaptureBox"
        Me.SegmentedCaptureBox.Size = New System.Drawing.Size(170, 21)
        Me.SegmentedCaptureBox.TabIndex = 245
        Me.SegmentedCaptureBox.Text = "Segmented Capture"
        Me.SegmentedCaptureBox.UseVisualStyleBackColor = True
        '
        'ManConvert
        '
        Me.ManConvert.BackColor = System.Drawing.Color.LightBlue
        Me.ManConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManConvert.Location = New System.Drawing.Point(432, 118)
        Me.ManConvert.Name = "ManConvert"
        Me.ManConvert.Size = New System.Drawing.Size(220, 39)
        Me.ManConvert.TabIndex = 272
        Me.ManConvert.Text = "Convert Files to VSA"
        Me.ManConvert.UseVisualStyleBackColor = False
        '
        'AcqConvBtn
        '
        Me.AcqConvBtn.AutoSize = True
        Me.AcqConvBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcqConvBtn.Location = New System.Drawing.Point(418, 92)
        Me.AcqConvBtn.Name = "AcqConvBtn"
        Me.AcqConvBtn.Size = New System.Drawing.Size(237, 17)
        Me.AcqConvBtn.TabIndex = 271
        Me.AcqConvBtn.Text = "Acquire,Store,and Convert Files: VSA"
        Me.AcqConvBtn.UseVisualStyleBackColor = True
        '
        'AcqOnlyBtn
        '
        Me.AcqOnlyBtn.AutoSize = True
        Me.AcqOnlyBtn.Checked = True
        Me.AcqOnlyBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcqOnlyBtn.Location = New System.Drawing.Point(418, 75)
        Me.AcqOnlyBtn.Name = "AcqOnlyBtn"
        Me.AcqOnlyBtn.Size = New System.Drawing.Size(156, 17)
        Me.AcqOnlyBtn.TabIndex = 270
        Me.AcqOnlyBtn.TabStop = True
        Me.AcqOnlyBtn.Text = "Acquire and Store Only"
        Me.AcqOnlyBtn.UseVisualStyleBackColor = True
        '
        'FileConvBox
        '
        Me.FileConvBox.AutoSize = True
        Me.FileConvBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileConvBox.Location = New System.Drawing.Point(31, 242)
        Me.FileConvBox.Name = "FileConvBox"
        Me.FileConvBox.Size = New System.Drawing.Size(50, 16)
        Me.FileConvBox.TabIndex = 269
        Me.FileConvBox.Text = "1/1/09"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(165, 16)
        Me.Label13.TabIndex = 268
        Me.Label13.Text = "ADC Data Transferred:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, 13)
        Me.Label7.TabIndex = 266
        Me.Label7.Text = "Data Transfer Progress:"
        '
        'ConvertBar
        '
        Me.ConvertBar.Location = New System.Drawing.Point(25, 363)
        Me.ConvertBar.Name = "ConvertBar"
        Me.ConvertBar.Size = New System.Drawing.Size(627, 13)
        Me.ConvertBar.Step = 1
        Me.ConvertBar.TabIndex = 267
        '
        'ConvLED
        '
        Me.ConvLED.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.ConvLED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.ConvLED.InactiveLedColor = System.Drawing.Color.Gray
        Me.ConvLED.Location = New System.Drawing.Point(6, 363)
        Me.ConvLED.Name = "ConvLED"
        Me.ConvLED.Size = New System.Drawing.Size(10, 10)
        Me.ConvLED.TabIndex = 265
        Me.ConvLED.Text = "ShapeLed2"
        '
        'FileLED
        '
        Me.FileLED.ActiveLedColor = System.Drawing.Color.LimeGreen
        Me.FileLED.Bevel.Style = NineRays.Win.Widgets.BevelStyle.StandardKeyKap
        Me.FileLED.InactiveLedColor = System.Drawing.Color.Gray
        Me.FileLED.Location = New System.Drawing.Point(6, 331)
        Me.FileLED.Name = "FileLED"
        Me.FileLED.Size = New System.Drawing.Size(10, 10)
        Me.FileLED.TabIndex = 264
        Me.FileLED.Text = "ShapeLed2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 283)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 13)
        Me.Label5.TabIndex = 261
        Me.Label5.Text = "Acquisition Progress:"
        '
        'AcqBar
        '
        Me.AcqBar.Location = New System.Drawing.Point(25, 299)
        Me.AcqBar.Name = "AcqBar"
        Me.AcqBar.Size = New System.Drawing.Size(627, 13)
        Me.AcqBar.Step = 1
        Me.AcqBar.TabIndex = 262
        '
        'ADCReadBox
        '
        Me.ADCReadBox.AutoSize = True
        Me.ADCReadBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADCReadBox.Location = New System.Drawing.Point(31, 187)
        Me.ADCReadBox.Name = "ADCReadBox"
        Me.ADCReadBox.Size = New System.Drawing.Size(50, 16)
        Me.ADCReadBox.TabIndex = 260
        Me.ADCReadBox.Text = "1/1/09"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 222)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(204, 16)
        Me.Label11.TabIndex = 259
        Me.Label11.Text = "VSA/Binary Files Converted:"
        '
        'EndBox
        '
        Me.EndBox.AutoSize = True
        Me.EndBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndBox.Location = New System.Drawing.Point(31, 138)
        Me.EndBox.Name = "EndBox"
        Me.EndBox.Size = New System.Drawing.Size(50, 16)
        Me.EndBox.TabIndex = 256
        Me.EndBox.Text = "1/1/09"
        '
        'StartBox
        '
        Me.StartBox.AutoSize = True
        Me.StartBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartBox.Location = New System.Drawing.Point(31, 88)
        Me.StartBox.Name = "StartBox"
        Me.StartBox.Size = New System.Drawing.Size(50, 16)
        Me.StartBox.TabIndex = 254
        Me.StartBox.Text = "1/1/09"
        '
        'FilePathBox
        '
        Me.FilePathBox.AutoSize = True
        Me.FilePathBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilePathBox.Location = New System.Drawing.Point(6, 46)
        Me.FilePathBox.Name = "FilePathBox"
        Me.FilePathBox.Size = New System.Drawing.Size(256, 12)
        Me.FilePathBox.TabIndex = 253
        Me.FilePathBox.Text = "C:Program Files\Contoso PAS\Streaming Captures"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(3, 118)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(158, 16)
        Me.Label10.TabIndex = 251
        Me.Label10.Text = "Acquisition Complete:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'oBWStream
        '
        Me.oBWStream.WorkerSupportsCancellation = True
        '
        'oBWSingAcqSegmented
        '
        Me.oBWSingAcqSegmented.WorkerSupportsCancellation = True
        '
        'oBWAcqBar
        '
        Me.oBWAcqBar.WorkerSupportsCancellation = True
        '
        'oBWManConvert
        '
        Me.oBWManConvert.WorkerSupportsCancellation = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ManTimeSetBtn)
        Me.GroupBox1.Controls.Add(Me.StrTimeWindVal)
        Me.GroupBox1.Controls.Add(Me.TimeOutSetCtlStr)
        Me.GroupBox1.Controls.Add(Me.StrSPoints)
        Me.GroupBox1.Controls.Add(Me.StrSampFreqBox)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label85)
        Me.GroupBox1.Controls.Add(Me.StrDnTBtn)
        Me.GroupBox1.Controls.Add(Me.StrUpTBtn)
        Me.GroupBox1.Controls.Add(Me.StrTimeSetTerm)
        Me.GroupBox1.Controls.Add(Me.StrTimeWindow2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(219, 415)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(661, 91)
        Me.GroupBox1.TabIndex = 260
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Acquisition Per Segment"
        '
        'ManTimeSetBtn
        '
        Me.ManTimeSetBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ManTimeSetBtn.Location = New System.Drawing.Point(247, 53)
        Me.ManTimeSetBtn.Name = "ManTimeSetBtn"
        Me.ManTimeSetBtn.Size = New System.Drawing.Size(160, 28)
        Me.ManTimeSetBtn.TabIndex = 302
        Me.ManTimeSetBtn.Text = "Apply"
        Me.ManTimeSetBtn.UseVisualStyleBackColor = True
        '
        'StrTimeWindVal
        '
        Me.StrTimeWindVal.DecimalPlaces = 3
        Me.StrTimeWindVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrTimeWindVal.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.StrTimeWindVal.Location = New System.Drawing.Point(247, 21)
        Me.StrTimeWindVal.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.StrTimeWindVal.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.StrTimeWindVal.Name = "StrTimeWindVal"
        Me.StrTimeWindVal.Size = New System.Drawing.Size(105, 26)
        Me.StrTimeWindVal.TabIndex = 301
        Me.StrTimeWindVal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TimeOutSetCtlStr
        '
        Me.TimeOutSetCtlStr.DecimalPlaces = 3
        Me.TimeOutSetCtlStr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeOutSetCtlStr.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.TimeOutSetCtlStr.Location = New System.Drawing.Point(558, 53)
        Me.TimeOutSetCtlStr.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TimeOutSetCtlStr.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.TimeOutSetCtlStr.Name = "TimeOutSetCtlStr"
        Me.TimeOutSetCtlStr.Size = New System.Drawing.Size(90, 26)
        Me.TimeOutSetCtlStr.TabIndex = 267
        Me.TimeOutSetCtlStr.Value = New Decimal(New Integer() {100, 0, 0, 65536})
        '
        'StrSPoints
        '
        Me.StrSPoints.AutoSize = True
        Me.StrSPoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrSPoints.Location = New System.Drawing.Point(78, 58)
        Me.StrSPoints.Name = "StrSPoints"
        Me.StrSPoints.Size = New System.Drawing.Size(62, 17)
        Me.StrSPoints.TabIndex = 265
        Me.StrSPoints.TabStop = True
        Me.StrSPoints.Text = "100000"
        '
        'StrSampFreqBox
        '
        Me.StrSampFreqBox.AutoSize = True
        Me.StrSampFreqBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrSampFreqBox.Location = New System.Drawing.Point(78, 26)
        Me.StrSampFreqBox.Name = "StrSampFreqBox"
        Me.StrSampFreqBox.Size = New System.Drawing.Size(62, 17)
        Me.StrSampFreqBox.TabIndex = 264
        Me.StrSampFreqBox.TabStop = True
        Me.StrSampFreqBox.Text = "40 GHz"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(447, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 17)
        Me.Label8.TabIndex = 266
        Me.Label8.Text = "Time Out (s):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 17)
        Me.Label4.TabIndex = 262
        Me.Label4.Text = "#Points:"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(6, 26)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(66, 17)
        Me.Label85.TabIndex = 260
        Me.Label85.Text = "SaRate:"
        '
        'StrDnTBtn
        '
        Me.StrDnTBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrDnTBtn.Location = New System.Drawing.Point(451, 20)
        Me.StrDnTBtn.Name = "StrDnTBtn"
        Me.StrDnTBtn.Size = New System.Drawing.Size(95, 28)
        Me.StrDnTBtn.TabIndex = 253
        Me.StrDnTBtn.Text = "<<<"
        Me.StrDnTBtn.UseVisualStyleBackColor = True
        '
        'StrUpTBtn
        '
        Me.StrUpTBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrUpTBtn.Location = New System.Drawing.Point(552, 20)
        Me.StrUpTBtn.Name = "StrUpTBtn"
        Me.StrUpTBtn.Size = New System.Drawing.Size(96, 28)
        Me.StrUpTBtn.TabIndex = 252
        Me.StrUpTBtn.Text = ">>>"
        Me.StrUpTBtn.UseVisualStyleBackColor = True
        '
        'StrTimeSetTerm
        '
        Me.StrTimeSetTerm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrTimeSetTerm.FormattingEnabled = True
        Me.StrTimeSetTerm.Items.AddRange(New Object() {"s", "ms", "us", "ns"})
        Me.StrTimeSetTerm.Location = New System.Drawing.Point(359, 20)
        Me.StrTimeSetTerm.Name = "StrTimeSetTerm"
        Me.StrTimeSetTerm.Size = New System.Drawing.Size(48, 28)
        Me.StrTimeSetTerm.TabIndex = 256
        '
        'StrTimeWindow2
        '
        Me.StrTimeWindow2.AutoSize = True
        Me.StrTimeWindow2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StrTimeWindow2.Location = New System.Drawing.Point(246, 24)
        Me.StrTimeWindow2.Name = "StrTimeWindow2"
        Me.StrTimeWindow2.Size = New System.Drawing.Size(91, 24)
        Me.StrTimeWindow2.TabIndex = 258
        Me.StrTimeWindow2.Text = "10.00 uS"
        Me.StrTimeWindow2.Visible = False
        '
        'oBWSegmAnalyzer
        '
        Me.oBWSegmAnalyzer.WorkerSupportsCancellation = True
        '
        'oBWSingAcqContinuous
        '
        Me.oBWSingAcqContinuous.WorkerSupportsCancellation = True
        '
        'StreamingADC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(892, 584)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusInd)
        Me.Controls.Add(Me.StrStatusDisplay)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.ExitStreamBtn)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(900, 618)
        Me.MinimumSize = New System.Drawing.Size(900, 618)
        Me.Name = "StreamingADC"
        Me.Text = "Contoso Infiniium Oscilloscope Signal Analyzer  (Capture to File)"
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.CapturesBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.StrTimeWindVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeOutSetCtlStr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ExitStreamBtn As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents SingleBtn As System.Windows.Forms.Button
    Friend WithEvents CaptLed As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents StopBtn As System.Windows.Forms.Button
    Friend WithEvents OverallBar As System.Windows.Forms.ProgressBar
    Friend WithEvents StrStatusDisplay As System.Windows.Forms.Label
    Friend WithEvents StatusInd As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ChoosePathBtn As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StartBox As System.Windows.Forms.Label
    Friend WithEvents FilePathBox As System.Windows.Forms.Label
    Friend WithEvents EndBox As System.Windows.Forms.Label
    Friend WithEvents TrigLED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents oBWStream As System.ComponentModel.BackgroundWorker
    Friend WithEvents oBWSingAcqSegmented As System.ComponentModel.BackgroundWorker
    Friend WithEvents ADCReadBox As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AcqBar As System.Windows.Forms.ProgressBar
    Friend WithEvents oBWAcqBar As System.ComponentModel.BackgroundWorker
    Friend WithEvents FileLED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents FileConvBox As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ConvertBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ConvLED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ManConvert As System.Windows.Forms.Button
    Friend WithEvents AcqConvBtn As System.Windows.Forms.RadioButton
    Friend WithEvents AcqOnlyBtn As System.Windows.Forms.RadioButton
    Friend WithEvents ShowInputBtn As System.Windows.Forms.Button
    Friend WithEvents oBWManConvert As System.ComponentModel.BackgroundWorker
    Friend WithEvents SegmentedCaptureBox As System.Windows.Forms.CheckBox
    Friend WithEvents SegLbl As System.Windows.Forms.Label
    Friend WithEvents CapturesBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents AnalyzeSegmentBox As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog3 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StrCH4Led As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents StrCH3Led As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents StrCH2LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents StrCH1LED As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents StrFTDet2ChanBox As System.Windows.Forms.TextBox
    Friend WithEvents StrFTDET1ChanBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents StrSPoints As System.Windows.Forms.LinkLabel
    Friend WithEvents StrSampFreqBox As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StrTimeWindow2 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents StrDnTBtn As System.Windows.Forms.Button
    Friend WithEvents StrUpTBtn As System.Windows.Forms.Button
    Friend WithEvents StrTimeSetTerm As System.Windows.Forms.ComboBox
    Friend WithEvents TimeOutSetCtlStr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents oBWSegmAnalyzer As System.ComponentModel.BackgroundWorker
    Friend WithEvents oBWSingAcqContinuous As System.ComponentModel.BackgroundWorker
    Friend WithEvents StrTimeWindVal As System.Windows.Forms.NumericUpDown
    Friend WithEvents ManTimeSetBtn As System.Windows.Forms.Button

End Class
