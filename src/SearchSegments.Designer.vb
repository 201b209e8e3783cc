<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchSegments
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchSegments))
        Me.Criteria1 = New System.Windows.Forms.ComboBox()
        Me.Parameter1 = New System.Windows.Forms.ComboBox()
        Me.SearchBtn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PulseGroupBox = New System.Windows.Forms.GroupBox()
        Me.BoxAmpDroop = New System.Windows.Forms.TextBox()
        Me.BoxAmpStop = New System.Windows.Forms.TextBox()
        Me.BoxAmpStart = New System.Windows.Forms.TextBox()
        Me.BoxAmpPk = New System.Windows.Forms.TextBox()
        Me.BoxFreqExc = New System.Windows.Forms.TextBox()
        Me.BoxFreqDev = New System.Windows.Forms.TextBox()
        Me.BoxFreqAvg = New System.Windows.Forms.TextBox()
        Me.BoxFreqStop = New System.Windows.Forms.TextBox()
        Me.BoxFreqStart = New System.Windows.Forms.TextBox()
        Me.BoxPRF = New System.Windows.Forms.TextBox()
        Me.BoxPRI = New System.Windows.Forms.TextBox()
        Me.BoxPulseWidth = New System.Windows.Forms.TextBox()
        Me.BoxStop = New System.Windows.Forms.TextBox()
        Me.BoxStart = New System.Windows.Forms.TextBox()
        Me.BoxPNum = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BoxStat = New System.Windows.Forms.TextBox()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.PulseGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Criteria1
        '
        Me.Criteria1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Criteria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Criteria1.FormattingEnabled = True
        Me.Criteria1.Items.AddRange(New Object() {"Min", "Max", "Mean", "Median"})
        Me.Criteria1.Location = New System.Drawing.Point(243, 66)
        Me.Criteria1.Name = "Criteria1"
        Me.Criteria1.Size = New System.Drawing.Size(84, 28)
        Me.Criteria1.TabIndex = 304
        '
        'Parameter1
        '
        Me.Parameter1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Parameter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Parameter1.FormattingEnabled = True
        Me.Parameter1.Items.AddRange(New Object() {"Pulse Number", "Start Time ", "Pulse Width (PW)", "Pulse Rep Intvl (PRI)", "Pulse Rep Freq (PRF)", "Frequency Average", "Frequency Start", "Frequency Stop", "Freq. Exc. (MHz/uS)", "Frequency Deviation", "Amplitude Peak dBm", "Amplitude Start dBm", "Amplitude Stop dBm", "Amplitude Droop dB", "Pulse Rise Time", "Pulse Fall Time"})
        Me.Parameter1.Location = New System.Drawing.Point(59, 66)
        Me.Parameter1.MaxDropDownItems = 20
        Me.Parameter1.Name = "Parameter1"
        Me.Parameter1.Size = New System.Drawing.Size(178, 28)
        Me.Parameter1.TabIndex = 303
        '
        'SearchBtn
        '
        Me.SearchBtn.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SearchBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBtn.Location = New System.Drawing.Point(60, 108)
        Me.SearchBtn.Name = "SearchBtn"
        Me.SearchBtn.Size = New System.Drawing.Size(270, 36)
        Me.SearchBtn.TabIndex = 319
        Me.SearchBtn.Text = "Search Segments"
        Me.SearchBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(107, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 20)
        Me.Label1.TabIndex = 320
        Me.Label1.Text = "Parameter"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(245, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 20)
        Me.Label2.TabIndex = 321
        Me.Label2.Text = "Criteria"
        '
        'PulseGroupBox
        '
        Me.PulseGroupBox.Controls.Add(Me.BoxAmpDroop)
        Me.PulseGroupBox.Controls.Add(Me.BoxAmpStop)
        Me.PulseGroupBox.Controls.Add(Me.BoxAmpStart)
        Me.PulseGroupBox.Controls.Add(Me.BoxAmpPk)
        Me.PulseGroupBox.Controls.Add(Me.BoxFreqExc)
        Me.PulseGroupBox.Controls.Add(Me.BoxFreqDev)
        Me.PulseGroupBox.Controls.Add(Me.BoxFreqAvg)
        Me.PulseGroupBox.Controls.Add(Me.BoxFreqStop)
        Me.PulseGroupBox.Controls.Add(Me.BoxFreqStart)
        Me.PulseGroupBox.Controls.Add(Me.BoxPRF)
        Me.PulseGroupBox.Controls.Add(Me.BoxPRI)
        Me.PulseGroupBox.Controls.Add(Me.BoxPulseWidth)
        Me.PulseGroupBox.Controls.Add(Me.BoxStop)
        Me.PulseGroupBox.Controls.Add(Me.BoxStart)
        Me.PulseGroupBox.Controls.Add(Me.BoxPNum)
        Me.PulseGroupBox.Controls.Add(Me.Label17)
        Me.PulseGroupBox.Controls.Add(Me.Label16)
        Me.PulseGroupBox.Controls.Add(Me.Label15)
        Me.PulseGroupBox.Controls.Add(Me.Label14)
        Me.PulseGroupBox.Controls.Add(Me.Label13)
        Me.PulseGroupBox.Controls.Add(Me.Label12)
        Me.PulseGroupBox.Controls.Add(Me.Label11)
        Me.PulseGroupBox.Controls.Add(Me.Label10)
        Me.PulseGroupBox.Controls.Add(Me.Label9)
        Me.PulseGroupBox.Controls.Add(Me.Label8)
        Me.PulseGroupBox.Controls.Add(Me.Label7)
        Me.PulseGroupBox.Controls.Add(Me.Label6)
        Me.PulseGroupBox.Controls.Add(Me.Label5)
        Me.PulseGroupBox.Controls.Add(Me.Label4)
        Me.PulseGroupBox.Controls.Add(Me.Label3)
        Me.PulseGroupBox.Location = New System.Drawing.Point(24, 203)
        Me.PulseGroupBox.Name = "PulseGroupBox"
        Me.PulseGroupBox.Size = New System.Drawing.Size(348, 336)
        Me.PulseGroupBox.TabIndex = 322
        Me.PulseGroupBox.TabStop = False
        Me.PulseGroupBox.Text = "Pulse Results"
        '
        'BoxAmpDroop
        '
        Me.BoxAmpDroop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxAmpDroop.Location = New System.Drawing.Point(188, 289)
        Me.BoxAmpDroop.Name = "BoxAmpDroop"
        Me.BoxAmpDroop.ReadOnly = True
        Me.BoxAmpDroop.Size = New System.Drawing.Size(138, 20)
        Me.BoxAmpDroop.TabIndex = 29
        Me.BoxAmpDroop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxAmpStop
        '
        Me.BoxAmpStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxAmpStop.Location = New System.Drawing.Point(188, 270)
        Me.BoxAmpStop.Name = "BoxAmpStop"
        Me.BoxAmpStop.ReadOnly = True
        Me.BoxAmpStop.Size = New System.Drawing.Size(138, 20)
        Me.BoxAmpStop.TabIndex = 28
        Me.BoxAmpStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxAmpStart
        '
        Me.BoxAmpStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxAmpStart.Location = New System.Drawing.Point(188, 251)
        Me.BoxAmpStart.Name = "BoxAmpStart"
        Me.BoxAmpStart.ReadOnly = True
        Me.BoxAmpStart.Size = New System.Drawing.Size(138, 20)
        Me.BoxAmpStart.TabIndex = 27
        Me.BoxAmpStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxAmpPk
        '
        Me.BoxAmpPk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxAmpPk.Location = New System.Drawing.Point(188, 232)
        Me.BoxAmpPk.Name = "BoxAmpPk"
        Me.BoxAmpPk.ReadOnly = True
        Me.BoxAmpPk.Size = New System.Drawing.Size(138, 20)
        Me.BoxAmpPk.TabIndex = 26
        Me.BoxAmpPk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxFreqExc
        '
        Me.BoxFreqExc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxFreqExc.Location = New System.Drawing.Point(188, 213)
        Me.BoxFreqExc.Name = "BoxFreqExc"
        Me.BoxFreqExc.ReadOnly = True
        Me.BoxFreqExc.Size = New System.Drawing.Size(138, 20)
        Me.BoxFreqExc.TabIndex = 25
        Me.BoxFreqExc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxFreqDev
        '
        Me.BoxFreqDev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxFreqDev.Location = New System.Drawing.Point(188, 194)
        Me.BoxFreqDev.Name = "BoxFreqDev"
        Me.BoxFreqDev.ReadOnly = True
        Me.BoxFreqDev.Size = New System.Drawing.Size(138, 20)
        Me.BoxFreqDev.TabIndex = 24
        Me.BoxFreqDev.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxFreqAvg
        '
        Me.BoxFreqAvg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxFreqAvg.Location = New System.Drawing.Point(188, 175)
        Me.BoxFreqAvg.Name = "BoxFreqAvg"
        Me.BoxFreqAvg.ReadOnly = True
        Me.BoxFreqAvg.Size = New System.Drawing.Size(138, 20)
        Me.BoxFreqAvg.TabIndex = 23
        Me.BoxFreqAvg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxFreqStop
        '
        Me.BoxFreqStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxFreqStop.Location = New System.Drawing.Point(188, 156)
        Me.BoxFreqStop.Name = "BoxFreqStop"
        Me.BoxFreqStop.ReadOnly = True
        Me.BoxFreqStop.Size = New System.Drawing.Size(138, 20)
        Me.BoxFreqStop.TabIndex = 22
        Me.BoxFreqStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxFreqStart
        '
        Me.BoxFreqStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxFreqStart.Location = New System.Drawing.Point(188, 137)
        Me.BoxFreqStart.Name = "BoxFreqStart"
        Me.BoxFreqStart.ReadOnly = True
        Me.BoxFreqStart.Size = New System.Drawing.Size(138, 20)
        Me.BoxFreqStart.TabIndex = 21
        Me.BoxFreqStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxPRF
        '
        Me.BoxPRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxPRF.Location = New System.Drawing.Point(188, 118)
        Me.BoxPRF.Name = "BoxPRF"
        Me.BoxPRF.ReadOnly = True
        Me.BoxPRF.Size = New System.Drawing.Size(138, 20)
        Me.BoxPRF.TabIndex = 20
        Me.BoxPRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxPRI
        '
        Me.BoxPRI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxPRI.Location = New System.Drawing.Point(188, 99)
        Me.BoxPRI.Name = "BoxPRI"
        Me.BoxPRI.ReadOnly = True
        Me.BoxPRI.Size = New System.Drawing.Size(138, 20)
        Me.BoxPRI.TabIndex = 19
        Me.BoxPRI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxPulseWidth
        '
        Me.BoxPulseWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxPulseWidth.Location = New System.Drawing.Point(188, 78)
        Me.BoxPulseWidth.Name = "BoxPulseWidth"
        Me.BoxPulseWidth.ReadOnly = True
        Me.BoxPulseWidth.Size = New System.Drawing.Size(138, 20)
        Me.BoxPulseWidth.TabIndex = 18
        Me.BoxPulseWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxStop
        '
        Me.BoxStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxStop.Location = New System.Drawing.Point(188, 61)
        Me.BoxStop.Name = "BoxStop"
        Me.BoxStop.ReadOnly = True
        Me.BoxStop.Size = New System.Drawing.Size(138, 20)
        Me.BoxStop.TabIndex = 17
        Me.BoxStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxStart
        '
        Me.BoxStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxStart.Location = New System.Drawing.Point(188, 42)
        Me.BoxStart.Name = "BoxStart"
        Me.BoxStart.ReadOnly = True
        Me.BoxStart.Size = New System.Drawing.Size(138, 20)
        Me.BoxStart.TabIndex = 16
        Me.BoxStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoxPNum
        '
        Me.BoxPNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxPNum.Location = New System.Drawing.Point(188, 23)
        Me.BoxPNum.Name = "BoxPNum"
        Me.BoxPNum.ReadOnly = True
        Me.BoxPNum.Size = New System.Drawing.Size(138, 20)
        Me.BoxPNum.TabIndex = 15
        Me.BoxPNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(42, 290)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 17)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Amplitude Droop:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(53, 271)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(122, 17)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "Stop Amplitude:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(51, 252)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 17)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Start Amplitude:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(50, 233)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(125, 17)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Peak Amplitude:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 214)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(164, 17)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Frequency Excursion:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(13, 195)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(162, 17)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Frequency Deviation:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(49, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(126, 17)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Avg. Frequency:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(48, 157)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(127, 17)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Stop Frequency:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(46, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(129, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Start Frequency:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(132, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 17)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "PRF:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(137, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "PRI:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(76, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 17)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Pulse Width:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(89, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 17)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Stop Time:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(87, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Start Time:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(61, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Pulse Number:"
        '
        'BoxStat
        '
        Me.BoxStat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoxStat.Location = New System.Drawing.Point(111, 164)
        Me.BoxStat.Name = "BoxStat"
        Me.BoxStat.ReadOnly = True
        Me.BoxStat.Size = New System.Drawing.Size(179, 20)
        Me.BoxStat.TabIndex = 323
        Me.BoxStat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CloseBtn
        '
        Me.CloseBtn.Location = New System.Drawing.Point(310, 566)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(75, 23)
        Me.CloseBtn.TabIndex = 324
        Me.CloseBtn.Text = "Close"
        Me.CloseBtn.UseVisualStyleBackColor = True
        '
        'SearchSegments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(397, 601)
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.BoxStat)
        Me.Controls.Add(Me.PulseGroupBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SearchBtn)
        Me.Controls.Add(Me.Criteria1)
        Me.Controls.Add(Me.Parameter1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SearchSegments"
        Me.Text = "Specific Pulse Search"
        Me.PulseGroupBox.ResumeLayout(False)
        Me.PulseGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Criteria1 As System.Windows.Forms.ComboBox
    Friend WithEvents Parameter1 As System.Windows.Forms.ComboBox
    Friend WithEvents SearchBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PulseGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BoxAmpDroop As System.Windows.Forms.TextBox
    Friend WithEvents BoxAmpStop As System.Windows.Forms.TextBox
    Friend WithEvents BoxAmpStart As System.Windows.Forms.TextBox
    Friend WithEvents BoxAmpPk As System.Windows.Forms.TextBox
    Friend WithEvents BoxFreqExc As System.Windows.Forms.TextBox
    Friend WithEvents BoxFreqDev As System.Windows.Forms.TextBox
    Friend WithEvents BoxFreqAvg As System.Windows.Forms.TextBox
    Friend WithEvents BoxFreqStop As System.Windows.Forms.TextBox
    Friend WithEvents BoxFreqStart As System.Windows.Forms.TextBox
    Friend WithEvents BoxPRF As System.Windows.Forms.TextBox
    Friend WithEvents BoxPRI As System.Windows.Forms.TextBox
    Friend WithEvents BoxPulseWidth As System.Windows.Forms.TextBox
    Friend WithEvents BoxStop As System.Windows.Forms.TextBox
    Friend WithEvents BoxStart As System.Windows.Forms.TextBox
    Friend WithEvents BoxPNum As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BoxStat As System.Windows.Forms.TextBox
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
End Class
