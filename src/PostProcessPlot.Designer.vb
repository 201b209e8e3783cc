<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PostProcessPlot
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PostProcessPlot))
        Me.ThresholdSet = New NineRays.Win.Widgets.AdvancedSlider
        Me.ThreshSetBtn = New System.Windows.Forms.Button
        Me.PanelChartP = New System.Windows.Forms.Panel
        Me.MarkerAdvancebtn = New System.Windows.Forms.Button
        Me.AutoScaleBtn = New System.Windows.Forms.Button
        Me.CTLPanel = New System.Windows.Forms.Panel
        Me.ScrollControl = New System.Windows.Forms.CheckBox
        Me.MkrBox = New System.Windows.Forms.CheckBox
        Me.PointsBox = New System.Windows.Forms.CheckBox
        Me.LinesBox = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ShapeLed8 = New NineRays.Win.Widgets.ShapeLed
        Me.XPerDivA = New System.Windows.Forms.LinkLabel
        Me.ShapeLed7 = New NineRays.Win.Widgets.ShapeLed
        Me.ScaleRndVoltsUpBtn = New System.Windows.Forms.Button
        Me.ScaleRndVoltsDnBtn = New System.Windows.Forms.Button
        Me.YAxisGroup = New System.Windows.Forms.GroupBox
        Me.ShapeLed5 = New NineRays.Win.Widgets.ShapeLed
        Me.ShapeLed4 = New NineRays.Win.Widgets.ShapeLed
        Me.YAxisUp = New System.Windows.Forms.Button
        Me.YPerDivA = New System.Windows.Forms.LinkLabel
        Me.YAxisDown = New System.Windows.Forms.Button
        Me.MPanel = New System.Windows.Forms.Panel
        Me.MkrPanel = New System.Windows.Forms.Panel
        Me.MkrPanelBottom = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.VMkrYDelta = New System.Windows.Forms.Label
        Me.VMkrXDelta = New System.Windows.Forms.Label
        Me.MkrPanelTop = New System.Windows.Forms.Panel
        Me.ShapeLed1 = New NineRays.Win.Widgets.ShapeLed
        Me.ShapeLed6 = New NineRays.Win.Widgets.ShapeLed
        Me.VMkr1Y = New System.Windows.Forms.Label
        Me.VMkr2Y = New System.Windows.Forms.Label
        Me.VMkr1X = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.VMkr2X = New System.Windows.Forms.Label
        Me.CursorXSet = New NineRays.Win.Widgets.AdvancedSlider
        Me.CursorYSet = New NineRays.Win.Widgets.AdvancedSlider
        Me.MkrSelect = New System.Windows.Forms.ComboBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveTraceDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialogResults = New System.Windows.Forms.SaveFileDialog
        Me.PanelChartP.SuspendLayout()
        Me.CTLPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.YAxisGroup.SuspendLayout()
        Me.MPanel.SuspendLayout()
        Me.MkrPanel.SuspendLayout()
        Me.MkrPanelBottom.SuspendLayout()
        Me.MkrPanelTop.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThresholdSet
        '
        Me.ThresholdSet.ActiveBarColor = System.Drawing.Color.Gainsboro
        Me.ThresholdSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThresholdSet.BackColor = System.Drawing.Color.Transparent
        Me.ThresholdSet.BarIndent = 15
        Me.ThresholdSet.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ThresholdSet.InactiveLedColor = System.Drawing.Color.White
        Me.ThresholdSet.IndicatorWidth = 2
        Me.ThresholdSet.Labels = New String(-1) {}
        Me.ThresholdSet.LabelsPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        Me.ThresholdSet.Location = New System.Drawing.Point(708, 30)
        Me.ThresholdSet.Maximum = 1000
        Me.ThresholdSet.Name = "ThresholdSet"
        Me.ThresholdSet.Orientation = NineRays.Win.Widgets.Orientation.Vertical
        Me.ThresholdSet.Size = New System.Drawing.Size(30, 439)
        Me.ThresholdSet.SliderSize = New System.Drawing.Size(30, 30)
        Me.ThresholdSet.TabIndex = 303
        Me.ThresholdSet.Text = "AdvancedSlider1"
        Me.ThresholdSet.TicksLenght = 1
        Me.ThresholdSet.TicksPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        '
        'ThreshSetBtn
        '
        Me.ThreshSetBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThreshSetBtn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ThreshSetBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThreshSetBtn.ForeColor = System.Drawing.Color.Black
        Me.ThreshSetBtn.Location = New System.Drawing.Point(624, 373)
        Me.ThreshSetBtn.Name = "ThreshSetBtn"
        Me.ThreshSetBtn.Size = New System.Drawing.Size(76, 38)
        Me.ThreshSetBtn.TabIndex = 304
        Me.ThreshSetBtn.Text = "Apply Threshold"
        Me.ThreshSetBtn.UseVisualStyleBackColor = False
        Me.ThreshSetBtn.Visible = False
        '
        'PanelChartP
        '
        Me.PanelChartP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelChartP.Controls.Add(Me.MarkerAdvancebtn)
        Me.PanelChartP.Controls.Add(Me.AutoScaleBtn)
        Me.PanelChartP.Controls.Add(Me.ThreshSetBtn)
        Me.PanelChartP.Location = New System.Drawing.Point(6, 30)
        Me.PanelChartP.Name = "PanelChartP"
        Me.PanelChartP.Size = New System.Drawing.Size(702, 481)
        Me.PanelChartP.TabIndex = 305
        '
        'MarkerAdvancebtn
        '
        Me.MarkerAdvancebtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarkerAdvancebtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerAdvancebtn.Location = New System.Drawing.Point(630, 325)
        Me.MarkerAdvancebtn.Name = "MarkerAdvancebtn"
        Me.MarkerAdvancebtn.Size = New System.Drawing.Size(66, 42)
        Me.MarkerAdvancebtn.TabIndex = 310
        Me.MarkerAdvancebtn.Text = "Next Marker"
        Me.MarkerAdvancebtn.UseVisualStyleBackColor = True
        '
        'AutoScaleBtn
        '
        Me.AutoScaleBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoScaleBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBtn.Location = New System.Drawing.Point(624, 24)
        Me.AutoScaleBtn.Name = "AutoScaleBtn"
        Me.AutoScaleBtn.Size = New System.Drawing.Size(71, 43)
        Me.AutoScaleBtn.TabIndex = 309
        Me.AutoScaleBtn.Text = "Auto Scale"
        Me.AutoScaleBtn.UseVisualStyleBackColor = True
        '
        'CTLPanel
        '
        Me.CTLPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CTLPanel.Controls.Add(Me.ScrollControl)
        Me.CTLPanel.Controls.Add(Me.MkrBox)
        Me.CTLPanel.Controls.Add(Me.PointsBox)
        Me.CTLPanel.Controls.Add(Me.LinesBox)
        Me.CTLPanel.Controls.Add(Me.GroupBox1)
        Me.CTLPanel.Controls.Add(Me.YAxisGroup)
        Me.CTLPanel.Location = New System.Drawing.Point(6, 547)
        Me.CTLPanel.Name = "CTLPanel"
        Me.CTLPanel.Size = New System.Drawing.Size(426, 102)
        Me.CTLPanel.TabIndex = 306
        '
        'ScrollControl
        '
        Me.ScrollControl.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ScrollControl.AutoSize = True
        Me.ScrollControl.Location = New System.Drawing.Point(330, 36)
        Me.ScrollControl.Name = "ScrollControl"
        Me.ScrollControl.Size = New System.Drawing.Size(82, 17)
        Me.ScrollControl.TabIndex = 254
        Me.ScrollControl.Text = "Scroll Mode"
        Me.ScrollControl.UseVisualStyleBackColor = True
        '
        'MkrBox
        '
        Me.MkrBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.MkrBox.AutoSize = True
        Me.MkrBox.Location = New System.Drawing.Point(330, 12)
        Me.MkrBox.Name = "MkrBox"
        Me.MkrBox.Size = New System.Drawing.Size(94, 17)
        Me.MkrBox.TabIndex = 253
        Me.MkrBox.Text = "Show Markers"
        Me.MkrBox.UseVisualStyleBackColor = True
        '
        'PointsBox
        '
        Me.PointsBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PointsBox.AutoSize = True
        Me.PointsBox.Checked = True
        Me.PointsBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PointsBox.Location = New System.Drawing.Point(330, 78)
        Me.PointsBox.Name = "PointsBox"
        Me.PointsBox.Size = New System.Drawing.Size(85, 17)
        Me.PointsBox.TabIndex = 252
        Me.PointsBox.Text = "Show Points"
        Me.PointsBox.UseVisualStyleBackColor = True
        '
        'LinesBox
        '
        Me.LinesBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LinesBox.AutoSize = True
        Me.LinesBox.Checked = True
        Me.LinesBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LinesBox.Location = New System.Drawing.Point(330, 60)
        Me.LinesBox.Name = "LinesBox"
        Me.LinesBox.Size = New System.Drawing.Size(81, 17)
        Me.LinesBox.TabIndex = 251
        Me.LinesBox.Text = "Show Lines"
        Me.LinesBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ShapeLed8)
        Me.GroupBox1.Controls.Add(Me.XPerDivA)
        Me.GroupBox1.Controls.Add(Me.ShapeLed7)
        Me.GroupBox1.Controls.Add(Me.ScaleRndVoltsUpBtn)
        Me.GroupBox1.Controls.Add(Me.ScaleRndVoltsDnBtn)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(162, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(152, 90)
        Me.GroupBox1.TabIndex = 250
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "X Axis / Div"
        '
        'ShapeLed8
        '
        Me.ShapeLed8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ShapeLed8.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed8.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed8.Location = New System.Drawing.Point(25, 48)
        Me.ShapeLed8.Name = "ShapeLed8"
        Me.ShapeLed8.Shape = NineRays.Win.Widgets.ShapeKinds.RightArrowHead
        Me.ShapeLed8.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed8.TabIndex = 315
        Me.ShapeLed8.Text = "ShapeLed8"
        '
        'XPerDivA
        '
        Me.XPerDivA.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.XPerDivA.AutoSize = True
        Me.XPerDivA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XPerDivA.Location = New System.Drawing.Point(18, 18)
        Me.XPerDivA.Name = "XPerDivA"
        Me.XPerDivA.Size = New System.Drawing.Size(36, 17)
        Me.XPerDivA.TabIndex = 310
        Me.XPerDivA.TabStop = True
        Me.XPerDivA.Text = "xxxx"
        '
        'ShapeLed7
        '
        Me.ShapeLed7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ShapeLed7.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed7.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed7.Location = New System.Drawing.Point(72, 49)
        Me.ShapeLed7.Name = "ShapeLed7"
        Me.ShapeLed7.Shape = NineRays.Win.Widgets.ShapeKinds.LeftArrowHead
        Me.ShapeLed7.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed7.TabIndex = 314
        Me.ShapeLed7.Text = "ShapeLed7"
        '
        'ScaleRndVoltsUpBtn
        '
        Me.ScaleRndVoltsUpBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ScaleRndVoltsUpBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleRndVoltsUpBtn.Location = New System.Drawing.Point(62, 45)
        Me.ScaleRndVoltsUpBtn.Name = "ScaleRndVoltsUpBtn"
        Me.ScaleRndVoltsUpBtn.Size = New System.Drawing.Size(41, 24)
        Me.ScaleRndVoltsUpBtn.TabIndex = 313
        Me.ScaleRndVoltsUpBtn.UseVisualStyleBackColor = True
        '
        'ScaleRndVoltsDnBtn
        '
        Me.ScaleRndVoltsDnBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ScaleRndVoltsDnBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScaleRndVoltsDnBtn.Location = New System.Drawing.Point(16, 45)
        Me.ScaleRndVoltsDnBtn.Name = "ScaleRndVoltsDnBtn"
        Me.ScaleRndVoltsDnBtn.Size = New System.Drawing.Size(40, 24)
        Me.ScaleRndVoltsDnBtn.TabIndex = 312
        Me.ScaleRndVoltsDnBtn.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ScaleRndVoltsDnBtn.UseVisualStyleBackColor = True
        '
        'YAxisGroup
        '
        Me.YAxisGroup.Controls.Add(Me.ShapeLed5)
        Me.YAxisGroup.Controls.Add(Me.ShapeLed4)
        Me.YAxisGroup.Controls.Add(Me.YAxisUp)
        Me.YAxisGroup.Controls.Add(Me.YPerDivA)
        Me.YAxisGroup.Controls.Add(Me.YAxisDown)
        Me.YAxisGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisGroup.Location = New System.Drawing.Point(6, 6)
        Me.YAxisGroup.Name = "YAxisGroup"
        Me.YAxisGroup.Size = New System.Drawing.Size(152, 90)
        Me.YAxisGroup.TabIndex = 249
        Me.YAxisGroup.TabStop = False
        Me.YAxisGroup.Text = "Y Axis / Div"
        '
        'ShapeLed5
        '
        Me.ShapeLed5.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed5.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed5.Location = New System.Drawing.Point(39, 48)
        Me.ShapeLed5.Name = "ShapeLed5"
        Me.ShapeLed5.Shape = NineRays.Win.Widgets.ShapeKinds.UpArrowHead
        Me.ShapeLed5.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed5.TabIndex = 288
        Me.ShapeLed5.Text = "ShapeLed5"
        '
        'ShapeLed4
        '
        Me.ShapeLed4.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed4.InactiveLedColor = System.Drawing.Color.Black
        Me.ShapeLed4.Location = New System.Drawing.Point(94, 48)
        Me.ShapeLed4.Name = "ShapeLed4"
        Me.ShapeLed4.Shape = NineRays.Win.Widgets.ShapeKinds.DownArrowHead
        Me.ShapeLed4.Size = New System.Drawing.Size(21, 17)
        Me.ShapeLed4.TabIndex = 287
        Me.ShapeLed4.Text = "ShapeLed4"
        '
        'YAxisUp
        '
        Me.YAxisUp.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.YAxisUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisUp.Location = New System.Drawing.Point(76, 45)
        Me.YAxisUp.Name = "YAxisUp"
        Me.YAxisUp.Size = New System.Drawing.Size(56, 24)
        Me.YAxisUp.TabIndex = 241
        Me.YAxisUp.UseVisualStyleBackColor = True
        '
        'YPerDivA
        '
        Me.YPerDivA.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.YPerDivA.AutoSize = True
        Me.YPerDivA.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YPerDivA.Location = New System.Drawing.Point(12, 18)
        Me.YPerDivA.Name = "YPerDivA"
        Me.YPerDivA.Size = New System.Drawing.Size(36, 17)
        Me.YPerDivA.TabIndex = 238
        Me.YPerDivA.TabStop = True
        Me.YPerDivA.Text = "xxxx"
        '
        'YAxisDown
        '
        Me.YAxisDown.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.YAxisDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YAxisDown.Location = New System.Drawing.Point(20, 45)
        Me.YAxisDown.Name = "YAxisDown"
        Me.YAxisDown.Size = New System.Drawing.Size(56, 24)
        Me.YAxisDown.TabIndex = 240
        Me.YAxisDown.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.YAxisDown.UseVisualStyleBackColor = True
        '
        'MPanel
        '
        Me.MPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MPanel.Controls.Add(Me.MkrPanel)
        Me.MPanel.Location = New System.Drawing.Point(438, 547)
        Me.MPanel.Name = "MPanel"
        Me.MPanel.Size = New System.Drawing.Size(306, 102)
        Me.MPanel.TabIndex = 307
        '
        'MkrPanel
        '
        Me.MkrPanel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.MkrPanel.Controls.Add(Me.MkrPanelBottom)
        Me.MkrPanel.Controls.Add(Me.MkrPanelTop)
        Me.MkrPanel.Location = New System.Drawing.Point(24, 6)
        Me.MkrPanel.Name = "MkrPanel"
        Me.MkrPanel.Size = New System.Drawing.Size(258, 90)
        Me.MkrPanel.TabIndex = 310
        '
        'MkrPanelBottom
        '
        Me.MkrPanelBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MkrPanelBottom.BackColor = System.Drawing.Color.DimGray
        Me.MkrPanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MkrPanelBottom.Controls.Add(Me.Label4)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrYDelta)
        Me.MkrPanelBottom.Controls.Add(Me.VMkrXDelta)
        Me.MkrPanelBottom.Location = New System.Drawing.Point(6, 60)
        Me.MkrPanelBottom.Name = "MkrPanelBottom"
        Me.MkrPanelBottom.Size = New System.Drawing.Size(246, 27)
        Me.MkrPanelBottom.TabIndex = 127
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "Delta:"
        '
        'VMkrYDelta
        '
        Me.VMkrYDelta.AutoSize = True
        Me.VMkrYDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrYDelta.ForeColor = System.Drawing.Color.White
        Me.VMkrYDelta.Location = New System.Drawing.Point(144, 5)
        Me.VMkrYDelta.Name = "VMkrYDelta"
        Me.VMkrYDelta.Size = New System.Drawing.Size(32, 13)
        Me.VMkrYDelta.TabIndex = 114
        Me.VMkrYDelta.Text = "0.00"
        '
        'VMkrXDelta
        '
        Me.VMkrXDelta.AutoSize = True
        Me.VMkrXDelta.BackColor = System.Drawing.Color.DimGray
        Me.VMkrXDelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkrXDelta.ForeColor = System.Drawing.Color.White
        Me.VMkrXDelta.Location = New System.Drawing.Point(54, 5)
        Me.VMkrXDelta.Name = "VMkrXDelta"
        Me.VMkrXDelta.Size = New System.Drawing.Size(32, 13)
        Me.VMkrXDelta.TabIndex = 113
        Me.VMkrXDelta.Text = "0.00"
        '
        'MkrPanelTop
        '
        Me.MkrPanelTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MkrPanelTop.BackColor = System.Drawing.Color.DimGray
        Me.MkrPanelTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed1)
        Me.MkrPanelTop.Controls.Add(Me.ShapeLed6)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1Y)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2Y)
        Me.MkrPanelTop.Controls.Add(Me.VMkr1X)
        Me.MkrPanelTop.Controls.Add(Me.Label5)
        Me.MkrPanelTop.Controls.Add(Me.Label3)
        Me.MkrPanelTop.Controls.Add(Me.VMkr2X)
        Me.MkrPanelTop.Location = New System.Drawing.Point(6, 6)
        Me.MkrPanelTop.Name = "MkrPanelTop"
        Me.MkrPanelTop.Size = New System.Drawing.Size(246, 50)
        Me.MkrPanelTop.TabIndex = 126
        '
        'ShapeLed1
        '
        Me.ShapeLed1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed1.InactiveLedColor = System.Drawing.Color.Yellow
        Me.ShapeLed1.Location = New System.Drawing.Point(4, 7)
        Me.ShapeLed1.Name = "ShapeLed1"
        Me.ShapeLed1.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed1.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed1.TabIndex = 206
        Me.ShapeLed1.Text = "ShapeLed1"
        '
        'ShapeLed6
        '
        Me.ShapeLed6.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.ShapeLed6.InactiveLedColor = System.Drawing.Color.LimeGreen
        Me.ShapeLed6.Location = New System.Drawing.Point(4, 26)
        Me.ShapeLed6.Name = "ShapeLed6"
        Me.ShapeLed6.Shape = NineRays.Win.Widgets.ShapeKinds.Circle
        Me.ShapeLed6.Size = New System.Drawing.Size(10, 10)
        Me.ShapeLed6.TabIndex = 205
        Me.ShapeLed6.Text = "ShapeLed6"
        '
        'VMkr1Y
        '
        Me.VMkr1Y.AutoSize = True
        Me.VMkr1Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1Y.ForeColor = System.Drawing.Color.White
        Me.VMkr1Y.Location = New System.Drawing.Point(144, 5)
        Me.VMkr1Y.Name = "VMkr1Y"
        Me.VMkr1Y.Size = New System.Drawing.Size(32, 13)
        Me.VMkr1Y.TabIndex = 121
        Me.VMkr1Y.Text = "0.00"
        '
        'VMkr2Y
        '
        Me.VMkr2Y.AutoSize = True
        Me.VMkr2Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2Y.ForeColor = System.Drawing.Color.White
        Me.VMkr2Y.Location = New System.Drawing.Point(144, 25)
        Me.VMkr2Y.Name = "VMkr2Y"
        Me.VMkr2Y.Size = New System.Drawing.Size(32, 13)
        Me.VMkr2Y.TabIndex = 122
        Me.VMkr2Y.Text = "0.00"
        '
        'VMkr1X
        '
        Me.VMkr1X.AutoSize = True
        Me.VMkr1X.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr1X.ForeColor = System.Drawing.Color.White
        Me.VMkr1X.Location = New System.Drawing.Point(54, 5)
        Me.VMkr1X.Name = "VMkr1X"
        Me.VMkr1X.Size = New System.Drawing.Size(32, 13)
        Me.VMkr1X.TabIndex = 117
        Me.VMkr1X.Text = "0.00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(15, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "Mkr1:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(15, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Mkr2:"
        '
        'VMkr2X
        '
        Me.VMkr2X.AutoSize = True
        Me.VMkr2X.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VMkr2X.ForeColor = System.Drawing.Color.White
        Me.VMkr2X.Location = New System.Drawing.Point(54, 24)
        Me.VMkr2X.Name = "VMkr2X"
        Me.VMkr2X.Size = New System.Drawing.Size(32, 13)
        Me.VMkr2X.TabIndex = 120
        Me.VMkr2X.Text = "0.00"
        '
        'CursorXSet
        '
        Me.CursorXSet.ActiveBarColor = System.Drawing.Color.Gainsboro
        Me.CursorXSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CursorXSet.BackColor = System.Drawing.Color.Transparent
        Me.CursorXSet.BarIndent = 15
        Me.CursorXSet.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.CursorXSet.InactiveLedColor = System.Drawing.Color.Yellow
        Me.CursorXSet.IndicatorWidth = 2
        Me.CursorXSet.Labels = New String(-1) {}
        Me.CursorXSet.LabelsPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        Me.CursorXSet.Location = New System.Drawing.Point(54, 517)
        Me.CursorXSet.Maximum = 1000
        Me.CursorXSet.Minimum = -1000
        Me.CursorXSet.Name = "CursorXSet"
        Me.CursorXSet.Size = New System.Drawing.Size(600, 28)
        Me.CursorXSet.SliderSize = New System.Drawing.Size(30, 30)
        Me.CursorXSet.TabIndex = 310
        Me.CursorXSet.Text = "AdvancedSlider1"
        Me.CursorXSet.TicksLenght = 1
        Me.CursorXSet.TicksPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        '
        'CursorYSet
        '
        Me.CursorYSet.ActiveBarColor = System.Drawing.Color.Gainsboro
        Me.CursorYSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CursorYSet.BackColor = System.Drawing.Color.Transparent
        Me.CursorYSet.BarIndent = 15
        Me.CursorYSet.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.CursorYSet.InactiveLedColor = System.Drawing.Color.Yellow
        Me.CursorYSet.IndicatorWidth = 2
        Me.CursorYSet.Labels = New String(-1) {}
        Me.CursorYSet.LabelsPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        Me.CursorYSet.Location = New System.Drawing.Point(708, 30)
        Me.CursorYSet.Maximum = 1000
        Me.CursorYSet.Name = "CursorYSet"
        Me.CursorYSet.Orientation = NineRays.Win.Widgets.Orientation.Vertical
        Me.CursorYSet.Size = New System.Drawing.Size(30, 439)
        Me.CursorYSet.SliderSize = New System.Drawing.Size(30, 30)
        Me.CursorYSet.TabIndex = 311
        Me.CursorYSet.Text = "AdvancedSlider1"
        Me.CursorYSet.TicksLenght = 1
        Me.CursorYSet.TicksPosition = NineRays.Win.Widgets.SliderElementsPosition.Default
        '
        'MkrSelect
        '
        Me.MkrSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MkrSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MkrSelect.FormattingEnabled = True
        Me.MkrSelect.Items.AddRange(New Object() {"Mkr1", "Mkr2"})
        Me.MkrSelect.Location = New System.Drawing.Point(660, 516)
        Me.MkrSelect.Name = "MkrSelect"
        Me.MkrSelect.Size = New System.Drawing.Size(84, 24)
        Me.MkrSelect.TabIndex = 312
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(747, 24)
        Me.MenuStrip1.TabIndex = 313
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveTraceDataToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'SaveTraceDataToolStripMenuItem
        '
        Me.SaveTraceDataToolStripMenuItem.Name = "SaveTraceDataToolStripMenuItem"
        Me.SaveTraceDataToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SaveTraceDataToolStripMenuItem.Text = "&Save Trace Data"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'PostProcessPlot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(747, 652)
        Me.Controls.Add(Me.MPanel)
        Me.Controls.Add(Me.CursorYSet)
        Me.Controls.Add(Me.CursorXSet)
        Me.Controls.Add(Me.CTLPanel)
        Me.Controls.Add(Me.PanelChartP)
        Me.Controls.Add(Me.ThresholdSet)
        Me.Controls.Add(Me.MkrSelect)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "PostProcessPlot"
        Me.Text = "Agilent Oscilloscope Signal Analyzer Plot"
        Me.PanelChartP.ResumeLayout(False)
        Me.CTLPanel.ResumeLayout(False)
        Me.CTLPanel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.YAxisGroup.ResumeLayout(False)
        Me.YAxisGroup.PerformLayout()
        Me.MPanel.ResumeLayout(False)
        Me.MkrPanel.ResumeLayout(False)
        Me.MkrPanelBottom.ResumeLayout(False)
        Me.MkrPanelBottom.PerformLayout()
        Me.MkrPanelTop.ResumeLayout(False)
        Me.MkrPanelTop.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ThresholdSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents ThreshSetBtn As System.Windows.Forms.Button
    Friend WithEvents PanelChartP As System.Windows.Forms.Panel
    Friend WithEvents AutoScaleBtn As System.Windows.Forms.Button
    Friend WithEvents CTLPanel As System.Windows.Forms.Panel
    Friend WithEvents MPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents YAxisGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ShapeLed5 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed4 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents YAxisUp As System.Windows.Forms.Button
    Friend WithEvents YPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents YAxisDown As System.Windows.Forms.Button
    Friend WithEvents PointsBox As System.Windows.Forms.CheckBox
    Friend WithEvents LinesBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeLed8 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents XPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents ShapeLed7 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ScaleRndVoltsUpBtn As System.Windows.Forms.Button
    Friend WithEvents ScaleRndVoltsDnBtn As System.Windows.Forms.Button
    Friend WithEvents MkrPanel As System.Windows.Forms.Panel
    Friend WithEvents MkrPanelTop As System.Windows.Forms.Panel
    Friend WithEvents ShapeLed1 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed6 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents VMkr1Y As System.Windows.Forms.Label
    Friend WithEvents VMkr2Y As System.Windows.Forms.Label
    Friend WithEvents VMkr1X As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VMkr2X As System.Windows.Forms.Label
    Friend WithEvents MkrPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents VMkrYDelta As System.Windows.Forms.Label
    Friend WithEvents VMkrXDelta As System.Windows.Forms.Label
    Friend WithEvents CursorXSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents CursorYSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents MkrBox As System.Windows.Forms.CheckBox
    Friend WithEvents MarkerAdvancebtn As System.Windows.Forms.Button
    Friend WithEvents MkrSelect As System.Windows.Forms.ComboBox
    Friend WithEvents ScrollControl As System.Windows.Forms.CheckBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTraceDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialogResults As System.Windows.Forms.SaveFileDialog
End Class
