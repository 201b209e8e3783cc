' Builds the comparison chart: it creates a chart control inside PanelChartC, styles its
' background, legend and axes, and sets up one time axis shared by three voltage Y axes. Each of
' the three channels gets a point-line series, a bar series and two marker lines, all tied to that
' channel's Y axis. Two line-series cursors are added last. Every object is kept in a form field
' such as Xaxis, Yaxis1 to Yaxis3, pls1 to pls3, bs1 to bs3, pcl1 to pcl6 and plsc1 and plsc2, so
' this method must run before other code reads those fields. Each call makes a new chart and adds
' it to the panel again.
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.SeriesXY

Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all of its work between BeginUpdate and EndUpdate. The Y axes, marker lines and cursors
    ''' start hidden, so other code must turn them on.
    ''' </summary>
    Public Sub LPlotCreate()

#Region " Define Display OSA Plot "

        'chart settings
        Cchart = New Arction.LightningChartUltimate.LightningChartUltimate()
        ' BeginUpdate stops redraws until the matching EndUpdate at the end of this method, so the
        ' many property changes below show up in one repaint. The two calls must stay paired.
        Cchart.BeginUpdate()
        ' Lets the chart drop series points that fall behind the scrolling X axis, which keeps
        ' memory use bounded while data streams in.
        Cchart.ViewXY.DropOldSeriesData = True
        ' The chart is hosted in PanelChartC, and Dock = Fill further down makes it fill the
        ' panel.
        Cchart.Parent = PanelChartC
        PanelChartC.Controls.Add(Cchart)
        ' The control name is fixed text, not a value taken from the panel.
        Cchart.Name = "OSA Chart"

        ' Title
        Cchart.Title.Text = "RF Volts vs Time"
        ' colorText, colorAxes, colorBackground, colorGradient and colorData1 to colorData3 are
        ' form fields, so the theme is chosen outside this method.
        Cchart.Title.Color = colorText

        ' Set up YT mode
        Cchart.ViewXY.Margins = New Padding(mleft, mtop, mright, mfullbottom)

        ' Format area outside control
        Cchart.Background.Color = colorGradient
        ' The outer background blends from colorGradient to colorBackground, with the gradient
        ' direction set to 270.
        Cchart.Background.GradientColor = colorBackground
        Cchart.Background.GradientFill = CType(4, GradientFill)
        Cchart.Background.GradientDirection = 270

        ' Format area around the chart
        Cchart.ViewXY.GraphBackground.Color = colorBackground
        ' The plot area fill color and gradient color are both colorBackground, and the fill is
        ' Solid, so the area shows one flat color.
        Cchart.ViewXY.GraphBackground.GradientColor = colorBackground
        Cchart.ViewXY.GraphBackground.GradientDirection = 270
        Cchart.ViewXY.GraphBackground.GradientFill = GradientFill.Solid

        ' Format legend box
        Cchart.ViewXY.LegendBox.Visible = False
        ' The legend is hidden, but it is fully styled here so that setting Visible to True
        ' elsewhere shows a legend that matches the theme.
        Cchart.ViewXY.LegendBox.Layout = LegendBoxLayout.Vertical
        Cchart.ViewXY.LegendBox.Position = CType(6, LegendBoxPosition)
        Cchart.ViewXY.LegendBox.SeriesTitleColor = colorText
        Cchart.ViewXY.LegendBox.Shadow.Color = colorAxes
        Cchart.ViewXY.LegendBox.Fill.Color = colorBackground
        Cchart.ViewXY.LegendBox.Fill.GradientFill = GradientFill.Solid
        Cchart.ViewXY.LegendBox.Fill.GradientColor = colorBackground
        Cchart.ViewXY.LegendBox.CheckBoxColor = colorAxes
        Cchart.ViewXY.LegendBox.CheckMarkColor = colorText
        ' With no categorization, series are listed in the legend without category headers.
        Cchart.ViewXY.LegendBox.Categorization = LegendBoxCategorization.None
        Cchart.ViewXY.LegendBox.CategoryColor = colorText
        ' Each legend text role gets its own new 8-point bold sans-serif Font object.
        Cchart.ViewXY.LegendBox.CategoryFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        Cchart.ViewXY.LegendBox.ValueLabelFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        Cchart.ViewXY.LegendBox.SeriesTitleFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)

        ' Format all axes
        Cchart.Dock = DockStyle.Fill
        ' These are pixel offsets. The X title and units sit 40 px from the axis. On the Y axes
        ' the units sit 50 px out and the title 65 px out, so the units land between the tick
        ' labels and the title.
        Dim paddingX As Integer = 40
        Dim paddingY As Integer = 65
        Dim paddingUnit As Integer = 50
        ' Size is a structure, so each axis's ScaleNibs.Size gets its own copy of this 8 by 8
        ' value.
        Dim scaleNibSize As New Size(8, 8)

        ' X axis
        Cchart.ViewXY.XAxis.ScrollMode = XAxisScrollMode.Scrolling
        Cchart.ViewXY.XAxis.Title.Visible = True
        Cchart.ViewXY.XAxis.Title.Color = colorText
        Cchart.ViewXY.XAxis.Title.Text = "Time"
        Cchart.ViewXY.XAxis.Title.DistanceToAxis = paddingX
        ' Turning off automatic division spacing means the fixed division settings below decide
        ' where the ticks go.
        Cchart.ViewXY.XAxis.AutoDivSpacing = False
        Cchart.ViewXY.XAxis.MajorDiv = 2
        Cchart.ViewXY.XAxis.ValueType = AxisValueType.Number
        Cchart.ViewXY.XAxis.AxisColor = colorAxes
        Cchart.ViewXY.XAxis.LabelsColor = colorAxes
        Cchart.ViewXY.XAxis.AxisThickness = 5
        ' Time labels always show three decimals, so a value of 12.5 is drawn as 12.500 next to
        ' the "us" unit.
        Cchart.ViewXY.XAxis.LabelsNumberFormat = "0.000"
        Cchart.ViewXY.XAxis.LabelsPosition = CType(3, Alignment)
        ' majorGridCount is a form field. The X axis and all three Y axes use it, so their grids
        ' stay matched.
        Cchart.ViewXY.XAxis.MajorDivCount = majorGridCount
        Cchart.ViewXY.XAxis.MajorDivTickStyle.Color = colorAxes
        Cchart.ViewXY.XAxis.MinorDivTickStyle.Color = colorAxes
        Cchart.ViewXY.XAxis.MajorGrid.Color = colorAxes
        Cchart.ViewXY.XAxis.MajorGrid.Pattern = LinePattern.Solid
        Cchart.ViewXY.XAxis.Units.Color = colorText
        Cchart.ViewXY.XAxis.Units.Visible = True
        Cchart.ViewXY.XAxis.Units.Text = "us"
        Cchart.ViewXY.XAxis.Units.DistanceToAxis = paddingX
        Cchart.ViewXY.XAxis.Units.HorizontalAlign = AlignmentHorizontal.Right
        ' Mouse scaling and scrolling let the user zoom and pan the time axis directly.
        Cchart.ViewXY.XAxis.MouseScaling = True
        Cchart.ViewXY.XAxis.MouseScrolling = True
        Cchart.ViewXY.XAxis.ScaleNibs.Size = scaleNibSize
        ' Keeps a reference to the chart's built-in X axis for use by other code.
        Xaxis = Cchart.ViewXY.XAxis

        ' Calculate Optimum Fit of Y Axis for all series
        Cchart.ViewXY.AutoYFit.TargetAllYAxes = True
        Cchart.ViewXY.AutoYFit.Thorough = True

        ' Y axis
        Cchart.ViewXY.YAxes(0).Title.Text = "Volts1"
        Cchart.ViewXY.YAxes(0).Title.Color = colorData1
        Cchart.ViewXY.YAxes(0).Title.DistanceToAxis = paddingY
        Cchart.ViewXY.YAxes(0).AxisColor = colorData1
        Cchart.ViewXY.YAxes(0).LabelsColor = colorData1
        Cchart.ViewXY.YAxes(0).AxisThickness = 5
        Cchart.ViewXY.YAxes(0).LabelsNumberFormat = "0.000"
        Cchart.ViewXY.YAxes(0).LabelsFormat = "0.000"
        Cchart.ViewXY.YAxes(0).Units.Color = colorData1
        Cchart.ViewXY.YAxes(0).Units.Text = "V"
        Cchart.ViewXY.YAxes(0).Units.DistanceToAxis = paddingUnit
        Cchart.ViewXY.YAxes(0).Units.VerticalAlign = AlignmentVertical.Top
        Cchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        Cchart.ViewXY.YAxes(0).MajorDivTickStyle.Color = colorAxes
        Cchart.ViewXY.YAxes(0).MinorDivTickStyle.Color = colorAxes
        Cchart.ViewXY.YAxes(0).MajorGrid.Color = colorAxes
        Cchart.ViewXY.YAxes(0).MajorGrid.Pattern = LinePattern.Solid
        Cchart.ViewXY.YAxes(0).ScaleNibs.Size = scaleNibSize
        Cchart.ViewXY.YAxes(0).AutoDivSpacing = False
        ' Yaxis1 refers to the same object as YAxes(0), so a change made through either name
        ' affects the same axis.
        Yaxis1 = Cchart.ViewXY.YAxes(0)

        ' Add Y Axis 2
        Yaxis2 = New Arction.LightningChartUltimate.Axes.AxisY(chart.ViewXY)
        Yaxis2.Title.Text = "Volts2"
        Yaxis2.Title.Color = colorData2
        Yaxis2.Title.DistanceToAxis = paddingY
        Yaxis2.AxisColor = colorData2
        Yaxis2.LabelsColor = colorData2
        Yaxis2.AxisThickness = 5
        Yaxis2.LabelsNumberFormat = "0.000"
        Yaxis2.LabelsFormat = "0.000"
        Yaxis2.Units.Color = colorData2
        Yaxis2.Units.Text = "V"
        Yaxis2.Units.DistanceToAxis = paddingUnit
        Yaxis2.Units.VerticalAlign = AlignmentVertical.Top
        Yaxis2.MajorDivCount = majorGridCount
        Yaxis2.MajorDivTickStyle.Color = colorAxes
        Yaxis2.MinorDivTickStyle.Color = colorAxes
        Yaxis2.MajorGrid.Color = colorAxes
        Yaxis2.MajorGrid.Pattern = LinePattern.Solid
        Yaxis2.ScaleNibs.Size = scaleNibSize
        Yaxis2.AutoDivSpacing = False
        ' The add order here fixes this axis's index. Inserting another axis before it would shift
        ' the indexes the series use.
        Cchart.ViewXY.YAxes.Add(Yaxis2)

        ' Add Y Axis 3
        Yaxis3 = New Arction.LightningChartUltimate.Axes.AxisY(chart.ViewXY)
        Yaxis3.Title.Text = "Volts3"
        Yaxis3.Title.Color = colorData3
        Yaxis3.Title.DistanceToAxis = paddingY
        Yaxis3.AxisColor = colorData3
        Yaxis3.LabelsColor = colorData3
        Yaxis3.AxisThickness = 5
        Yaxis3.LabelsNumberFormat = "0.000"
        Yaxis3.LabelsFormat = "0.000"
        Yaxis3.Units.Color = colorData3
        Yaxis3.Units.Text = "V"
        Yaxis3.Units.DistanceToAxis = paddingUnit
        Yaxis3.Units.VerticalAlign = AlignmentVertical.Top
        Yaxis3.MajorDivCount = majorGridCount
        Yaxis3.MajorDivTickStyle.Color = colorAxes
        Yaxis3.MinorDivTickStyle.Color = colorAxes
        Yaxis3.MajorGrid.Color = colorAxes
        Yaxis3.MajorGrid.Pattern = LinePattern.Solid
        Yaxis3.ScaleNibs.Size = scaleNibSize
        Yaxis3.AutoDivSpacing = False
        Cchart.ViewXY.YAxes.Add(Yaxis3)

        ' Y Axes visible?
        Yaxis1.Visible = False
        Yaxis2.Visible = False
        Yaxis3.Visible = False

        ' The zoom rectangle drawn while dragging uses the text color and the custom line pattern
        ' given on the next line.
        Cchart.ViewXY.ZoomRectLine.Color = colorText
        Cchart.ViewXY.ZoomRectLine.Pattern = CType(&HF0F0F0F, LinePattern) ' custom pattern

#End Region

#Region " Add LightningChart Series "

        ' Add "Point Line" series - Ch 1
        pls1 = New PointLineSeries(Cchart.ViewXY, Yaxis1)
        pls1.AssignYAxisIndex = 0

        ' Format the Data series
        pls1.Title.Text = "Data 1"
        pls1.Title.HorizontalAlign = AlignmentHorizontal.Left
        pls1.Title.Offset = New Point(0, -10)
        ' Series titles are hidden, but their text and color are set so that showing them needs no
        ' further setup.
        pls1.Title.Visible = False
        pls1.LineStyle.Color = colorData1
        pls1.Title.Color = pls1.LineStyle.Color
        pls1.LineStyle.Width = 1
        ' Antialiasing is off, which keeps dense time-domain traces cheaper to draw.
        pls1.LineStyle.AntiAliasing = LineAntialias.None
        pls1.Visible = True
        pls1.LineVisible = True
        ' Point markers are off, but their 5 by 5 style in the channel color is ready if
        ' PointsVisible is switched on.
        pls1.PointsVisible = False
        pls1.PointStyle.Height = 5
        pls1.PointStyle.Width = 5
        pls1.PointStyle.Color1 = colorData1
        pls1.PointStyle.Color2 = colorData1

        ' Add "Point Line" series - Ch 2
        pls2 = New PointLineSeries(Cchart.ViewXY, Yaxis2)
        ' Index 1 matches Yaxis2's position in YAxes after it was added.
        pls2.AssignYAxisIndex = 1

        ' Format the Data series
        pls2.Title.Text = "Data 2"
        pls2.Title.HorizontalAlign = AlignmentHorizontal.Left
        pls2.Title.Offset = New Point(0, -10)
        pls2.Title.Visible = False
        pls2.LineStyle.Color = colorData2
        pls2.Title.Color = pls1.LineStyle.Color
        pls2.LineStyle.Width = 1
        pls2.LineStyle.AntiAliasing = LineAntialias.None
        pls2.Visible = True
        pls2.LineVisible = True
        pls2.PointsVisible = False
        pls2.PointStyle.Height = 5
        pls2.PointStyle.Width = 5
        pls2.PointStyle.Color1 = colorData2
        pls2.PointStyle.Color2 = colorData2

        ' Add "Point Line" series - Ch 3
        pls3 = New PointLineSeries(Cchart.ViewXY, Yaxis3)
        ' Index 2 matches Yaxis3, the last axis added.
        pls3.AssignYAxisIndex = 2

        ' Format the Data series
        pls3.Title.Text = "Data 3"
        pls3.Title.HorizontalAlign = AlignmentHorizontal.Left
        pls3.Title.Offset = New Point(0, -10)
        pls3.Title.Visible = False
        pls3.LineStyle.Color = colorData3
        pls3.Title.Color = pls1.LineStyle.Color
        pls3.LineStyle.Width = 1
        pls3.LineStyle.AntiAliasing = LineAntialias.None
        pls3.Visible = True
        pls3.LineVisible = True
        pls3.PointsVisible = False
        pls3.PointStyle.Height = 5
        pls3.PointStyle.Width = 5
        pls3.PointStyle.Color1 = colorData3
        pls3.PointStyle.Color2 = colorData3

        ' Turns on mouse interaction for the three line series.
        pls1.MouseInteraction = True
        pls2.MouseInteraction = True
        pls3.MouseInteraction = True

        ' Add Series to Cchart
        Cchart.ViewXY.PointLineSeries.Add(pls1)
        Cchart.ViewXY.PointLineSeries.Add(pls2)
        Cchart.ViewXY.PointLineSeries.Add(pls3)

        ' Add Bar series - Ch 1
        bs1 = New BarSeries(Cchart.ViewXY, Yaxis1)
        ' Each bar series has its own BarViewOptions object here. The view keeps only the options
        ' object assigned last.
        barView1 = New Arction.LightningChartUltimate.Views.ViewXY.BarViewOptions(Cchart.ViewXY)

        bs1.AssignYAxisIndex = 0
        bs1.Title.HorizontalAlign = AlignmentHorizontal.Right
        bs1.Title.Color = colorData1
        bs1.Title.Text = "Data 1"
        bs1.Title.Visible = False
        bs1.Fill.Color = colorData1
        ' The gradient color is derived from a fill color by ChartTools.CalcGradient with
        ' Color.Black and a value of 50.
        bs1.Fill.GradientColor = ChartTools.CalcGradient(bs1.Fill.Color, Color.Black, 50)
        bs1.Fill.GradientDirection = 270
        bs1.Fill.Style = Arction.LightningChartUltimate.RectFillStyle.ColorOnly
        bs1.BarWidth = 20 ' This attribute sets the bar width In pixels.
        bs1.Shadow.Visible = True
        bs1.Shadow.Offset = New Point(2, 2)
        bs1.BorderColor = Color.LightGray
        bs1.LabelStyle.Shadow.Visible = True
        bs1.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        ' Bar labels get a shadow, a bold 8-point font and a color derived by CalcGradient from a
        ' fill color and semi-transparent white.
        bs1.LabelStyle.VerticalAlign = CType(4, BarsTitleVerticalAlign)
        bs1.LabelStyle.Color = ChartTools.CalcGradient(bs1.Fill.Color, Color.FromArgb(100, 255, 255, 255), 70)
        ' This sets the grouping and turns stacking off. The assignment on the following lines
        ' makes these options the view's current bar options.
        barView1.Grouping = CType(2, BarsGrouping)
        barView1.Stacking = BarsStacking.None
        ' The view's bar options are replaced again at the next two assignments, so the barView3
        ' settings are the ones left in effect. All three sets hold the same values.
        Cchart.ViewXY.BarViewOptions = barView1

        ' Add Series to Cchart
        Cchart.ViewXY.BarSeries.Add(bs1)

        ' Add Bar series - Ch 2
        bs2 = New BarSeries(Cchart.ViewXY, Yaxis2)
        barView2 = New Arction.LightningChartUltimate.Views.ViewXY.BarViewOptions(Cchart.ViewXY)

        ' Index 1 ties this bar series to the second Y axis.
        bs2.AssignYAxisIndex = 1
        bs2.Title.HorizontalAlign = AlignmentHorizontal.Right
        bs2.Title.Color = colorData2
        bs2.Title.Text = "Data 2"
        bs2.Title.Visible = False
        bs2.Fill.Color = colorData2
        bs2.Fill.GradientColor = ChartTools.CalcGradient(bs1.Fill.Color, Color.Black, 50)
        bs2.Fill.GradientDirection = 270
        bs2.Fill.Style = Arction.LightningChartUltimate.RectFillStyle.ColorOnly
        bs2.BarWidth = 20 ' This attribute sets the bar width In pixels.
        bs2.Shadow.Visible = True
        bs2.Shadow.Offset = New Point(2, 2)
        bs2.BorderColor = Color.LightGray
        bs2.LabelStyle.Shadow.Visible = True
        bs2.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        bs2.LabelStyle.VerticalAlign = CType(4, BarsTitleVerticalAlign)
        bs2.LabelStyle.Color = ChartTools.CalcGradient(bs1.Fill.Color, Color.FromArgb(100, 255, 255, 255), 70)
        barView2.Grouping = CType(2, BarsGrouping)
        barView2.Stacking = BarsStacking.None
        ' Replaces barView1 as the view's bar options.
        Cchart.ViewXY.BarViewOptions = barView2

        ' Add Series to Cchart
        Cchart.ViewXY.BarSeries.Add(bs2)

        ' Add Bar series - Ch 3
        bs3 = New BarSeries(Cchart.ViewXY, Yaxis3)
        ' bs3 is built on Yaxis3 and gets index 2 below, like pls3.
        barView3 = New Arction.LightningChartUltimate.Views.ViewXY.BarViewOptions(Cchart.ViewXY)

        bs3.AssignYAxisIndex = 2
        bs3.Title.HorizontalAlign = AlignmentHorizontal.Right
        bs3.Title.Color = colorData2
        bs3.Title.Text = "Data 2"
        bs3.Title.Visible = False
        bs3.Fill.Color = colorData2
        bs3.Fill.GradientColor = ChartTools.CalcGradient(bs1.Fill.Color, Color.Black, 50)
        bs3.Fill.GradientDirection = 270
        bs3.Fill.Style = Arction.LightningChartUltimate.RectFillStyle.ColorOnly
        bs3.BarWidth = 20 ' This attribute sets the bar width In pixels.
        bs3.Shadow.Visible = True
        bs3.Shadow.Offset = New Point(2, 2)
        bs3.BorderColor = Color.LightGray
        bs3.LabelStyle.Shadow.Visible = True
        bs3.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        bs3.LabelStyle.VerticalAlign = CType(4, BarsTitleVerticalAlign)
        bs3.LabelStyle.Color = ChartTools.CalcGradient(bs1.Fill.Color, Color.FromArgb(100, 255, 255, 255), 70)
        barView3.Grouping = CType(2, BarsGrouping)
        barView3.Stacking = BarsStacking.None
        ' This last assignment leaves barView3 as the bar options in effect for the view.
        Cchart.ViewXY.BarViewOptions = barView3

        ' Add Series to Cchart
        Cchart.ViewXY.BarSeries.Add(bs3)

        ' Add CL1, CL2 cursor series - Ch 1
        pcl1 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis1)
        pcl2 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis1)

        pcl1.LineStyle.Pattern = LinePattern.Solid
        pcl1.LineStyle.Width = 3
        pcl1.LineStyle.Color = colorData1
        ' The marker blinks when the mouse is over it, and mouse interaction is on, so the user
        ' can act on it directly.
        pcl1.BlinkOnMouseOver = True
        pcl1.Behind = False
        pcl1.MouseInteraction = True
        ' Markers start at a value of 0 and hidden. Other code must place them and show them.
        pcl1.Value = 0
        pcl1.Visible = False
        pcl1.Title.Text = "Mkr1a"
        pcl2.LineStyle.Pattern = LinePattern.Solid
        pcl2.LineStyle.Width = 3
        pcl2.LineStyle.Color = colorData2
        pcl2.BlinkOnMouseOver = True
        pcl2.Behind = False
        pcl2.MouseInteraction = True
        pcl2.Value = 0
        pcl2.Visible = False
        pcl2.Title.Text = "Mkr2a"

        ' Add Series to Cchart
        Cchart.ViewXY.ConstantLines.Add(pcl1)
        Cchart.ViewXY.ConstantLines.Add(pcl2)

        ' Add CL1, CL2 cursor series - Ch 2
        pcl3 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis2)
        pcl4 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis2)

        pcl3.LineStyle.Pattern = LinePattern.Solid
        pcl3.LineStyle.Width = 3
        pcl3.LineStyle.Color = colorData1
        pcl3.BlinkOnMouseOver = True
        pcl3.Behind = False
        pcl3.MouseInteraction = True
        pcl3.Value = 0
        pcl3.Visible = False
        pcl3.Title.Text = "Mkr1b"
        pcl4.LineStyle.Pattern = LinePattern.Solid
        pcl4.LineStyle.Width = 3
        pcl4.LineStyle.Color = colorData2
        pcl4.BlinkOnMouseOver = True
        pcl4.Behind = False
        pcl4.MouseInteraction = True
        pcl4.Value = 0
        pcl4.Visible = False
        pcl4.Title.Text = "Mkr2b"

        ' Add Series to Cchart
        Cchart.ViewXY.ConstantLines.Add(pcl3)
        Cchart.ViewXY.ConstantLines.Add(pcl4)

        ' Add CL1, CL2 cursor series - Ch 3
        pcl5 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis3)
        pcl6 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(Cchart.ViewXY, Yaxis3)

        pcl5.LineStyle.Pattern = LinePattern.Solid
        pcl5.LineStyle.Width = 3
        pcl5.LineStyle.Color = colorData1
        pcl5.BlinkOnMouseOver = True
        pcl5.Behind = False
        pcl5.MouseInteraction = True
        pcl5.Value = 0
        pcl5.Visible = False
        pcl5.Title.Text = "Mkr1c"
        pcl6.LineStyle.Pattern = LinePattern.Solid
        pcl6.LineStyle.Width = 3
        pcl6.LineStyle.Color = colorData2
        pcl6.BlinkOnMouseOver = True
        pcl6.Behind = False
        pcl6.MouseInteraction = True
        pcl6.Value = 0
        pcl6.Visible = False
        pcl6.Title.Text = "Mkr2c"

        ' Add Series to Cchart
        Cchart.ViewXY.ConstantLines.Add(pcl5)
        Cchart.ViewXY.ConstantLines.Add(pcl6)

        ' Add "Line Series Cursor" from Cursor toolbox - Ch 1
        plsc1 = New Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor(Cchart.ViewXY)
        plsc2 = New Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor(Cchart.ViewXY)

        plsc1.FullHeight = False
        ' Snapping makes the cursor jump to the nearest data point instead of stopping between
        ' samples.
        plsc1.SnapToPoints = True
        plsc1.Style = CType(2, CursorStyle)
        plsc1.TrackPoint.Shape = CType(3, Shape)
        plsc1.TrackPoint.Height = 5
        plsc1.TrackPoint.Width = 5
        plsc1.TrackPoint.GradientFill = GradientFillMarker.Solid
        ' All three track-point colors are red and the fill is solid, so the 5 by 5 track point
        ' looks the same whatever the cursor's own color.
        plsc1.TrackPoint.Color1 = Color.Red
        plsc1.TrackPoint.Color2 = Color.Red
        plsc1.TrackPoint.Color3 = Color.Red
        plsc1.Width = 3
        plsc1.Color = colorData1
        ' The cursor starts hidden. Only its line color, colorData1 here and colorData2 for the
        ' second cursor, tells the two apart.
        plsc1.Visible = False

        ' Format series cursor 2
        plsc2.FullHeight = False
        plsc2.SnapToPoints = True
        plsc2.Style = CType(2, CursorStyle)
        plsc2.TrackPoint.Shape = CType(3, Shape)
        plsc2.TrackPoint.Height = 5
        plsc2.TrackPoint.Width = 5
        plsc2.TrackPoint.GradientFill = GradientFillMarker.Solid
        plsc2.TrackPoint.Color1 = Color.Red
        plsc2.TrackPoint.Color2 = Color.Red
        plsc2.TrackPoint.Color3 = Color.Red
        plsc2.Width = 3
        plsc2.Color = colorData2
        plsc2.Visible = False

        ' Add markers and cursors
        Cchart.ViewXY.LineSeriesCursors.Add(plsc1)
        Cchart.ViewXY.LineSeriesCursors.Add(plsc2)

#End Region

        ' Mouse interaction is enabled for the whole chart, which the per-object mouse settings
        ' above also depend on.
        Cchart.MouseInteraction = True
        ' With ThrowChartExceptions off, errors inside the chart are not thrown as exceptions to
        ' the code that calls it.
        Cchart.ThrowChartExceptions = False
        ' Events are not held back until after each draw.
        Cchart.RaiseEventsAfterDraw = False
        ' Makes sure the host panel accepts input once the chart is in it.
        PanelChartC.Enabled = True

        ' Ends the update started at the top, so all the configuration above is drawn at once.
        Cchart.EndUpdate()
    End Sub
End Class
