' Builds the form's voltage-against-time chart inside PanelChart in one batched pass: PlotCreate
' wraps every setting between BeginUpdate and EndUpdate so the chart redraws once, at the end. It
' styles the background, legend and both axes using colour, margin and grid-count fields held
' elsewhere in the ORA class. It then creates the traces, choosing by bUseSds between nine
' point-line series and one sample-data series. Four horizontal marker lines and four snapping
' cursors follow. All of them start hidden, each coloured to match one of the first four data
' colours. Every object created here is stored in a form field, so the rest of the class can reach
' the traces, markers and cursors after this method returns.
Imports System.Windows.Forms
Imports System.Drawing
Imports Arction.LightningChartUltimate.Views.ViewXY
Imports Arction.LightningChartUltimate.SeriesXY
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.ThreeD
Imports Arction.LightningChartUltimate.Views
Imports Arction.LightningChartUltimate
Imports L = Arction.LightningChartUltimate
Partial Public Class ORA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads chart, PanelChart and the colour, margin and grid-count fields, so those must exist
    ''' before it runs. It configures and attaches objects but adds no data, so every trace starts
    ''' empty. Nothing here clears the chart's collections first, so a second call would append a
    ''' second set of series, markers and cursors.
    ''' </summary>
    Private Sub PlotCreate()

        ' Suspends redrawing until the EndUpdate at the end of the method. The two calls must stay
        ' paired so that all the settings below are applied together in a single redraw.
        chart.BeginUpdate()

        With chart.ViewXY
            ' Combined with the scrolling X axis set further down, points that scroll out of view
            ' are dropped rather than kept, so a series does not keep growing as time advances.
            .DropOldSeriesData = True
        End With

        ' Sets the parent and also adds the chart to the panel's Controls, which attaches the same
        ' control to PanelChart. The Dock = Fill further down then makes it fill that panel.
        chart.Parent = PanelChart
        PanelChart.Controls.Add(chart)
        chart.Name = "OSA Chart"
        ' Main caption above the plot. It shares colorText with the axis titles, units and legend
        ' text, so one colour field recolours all captions together.
        chart.Title.Text = "RF Volts vs Time"
        chart.Title.Color = colorText
        '----------------------------------------chart.ViewXY-----------------------------------
        chart.ViewXY.Margins = New Windows.Forms.Padding(mleft, mtop, mright, mfullbottom)
        '-------------------------------------------------------------------------------
        chart.Background.Color = colorGradient
        ' The outer area shades linearly from colorGradient to colorBackground at 270 degrees. The
        ' plot area below stays a flat colorBackground because its gradient fill is None.
        chart.Background.GradientColor = colorBackground
        chart.Background.GradientFill = L.GradientFill.Linear
        chart.Background.GradientDirection = 270
        '-------------------------------------------------------------------------------
        chart.ViewXY.GraphBackground.Color = colorBackground
        chart.ViewXY.GraphBackground.GradientColor = colorBackground
        chart.ViewXY.GraphBackground.GradientDirection = 270
        chart.ViewXY.GraphBackground.GradientFill = L.GradientFill.None
        ' define LegendBox bounds
        '-------------------------------------------------------------------------------
        chart.ViewXY.LegendBox.Visible = False
        ' The legend is hidden but fully styled here. Code elsewhere only has to set Visible to
        ' True to show it in the top right corner, stacked vertically, with matching colours.
        chart.ViewXY.LegendBox.Layout = LegendBoxLayout.Vertical
        chart.ViewXY.LegendBox.Position = LegendBoxPosition.RightTop
        chart.ViewXY.LegendBox.SeriesTitleColor = colorText
        chart.ViewXY.LegendBox.Shadow.Color = colorAxes
        chart.ViewXY.LegendBox.Fill.Color = colorBackground
        chart.ViewXY.LegendBox.Fill.GradientFill = L.GradientFill.None
        chart.ViewXY.LegendBox.Fill.GradientColor = colorBackground
        chart.ViewXY.LegendBox.CheckBoxColor = colorAxes
        chart.ViewXY.LegendBox.CheckMarkColor = colorText
        ' only series title without name
        chart.ViewXY.LegendBox.Categorization = LegendBoxCategorization.None
        chart.ViewXY.LegendBox.CategoryColor = colorText
        ' Each font property gets its own new 8-point bold sans-serif Font object, so all three
        ' legend fonts look alike but are separate objects.
        chart.ViewXY.LegendBox.CategoryFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        chart.ViewXY.LegendBox.ValueLabelFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        chart.ViewXY.LegendBox.SeriesTitleFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        ' Docking makes the chart follow the panel's size. The margins set earlier stay fixed in
        ' pixels, so only the plot area grows or shrinks.
        chart.Dock = DockStyle.Fill
        '-------------------------------------------------------------------------------
        Dim titleUnitsDistance As Integer = 40
        ' Pixel distances from the axis line. The X title and X units both sit 40 out, and the Y
        ' title sits 65 out. The Y units use the 50 held in labelsUnitsDistanceX.
        Dim labelsUnitsDistanceY As Integer = 65
        Dim labelsUnitsDistanceX As Integer = 50
        '-------------------------------------------------------------------------------
        Dim nibSize As Size = New Size(8, 8)
        '-------------------------------------------------------------------------------
        'X AXIS
        chart.ViewXY.XAxis.ScrollMode = XAxisScrollMode.Scrolling
        '-------------------------------------------------------------------------------
        'title
        chart.ViewXY.XAxis.Title.Visible = True
        chart.ViewXY.XAxis.Title.Color = colorText
        chart.ViewXY.XAxis.Title.Text = "Time"
        chart.ViewXY.XAxis.Title.DistanceToAxis = titleUnitsDistance
        ' automatic scaling
        chart.ViewXY.XAxis.AutoDivSpacing = False
        ' Automatic division spacing is switched off just above, so the chart uses the division
        ' values given here and the MajorDivCount set below instead of choosing its own.
        chart.ViewXY.XAxis.MajorDiv = 2
        chart.ViewXY.XAxis.ValueType = AxisValueType.Number
        chart.ViewXY.XAxis.AxisColor = colorAxes
        chart.ViewXY.XAxis.LabelsColor = colorAxes
        chart.ViewXY.XAxis.AxisThickness = 5
        ' Labels always keep three decimals, so a time of 12.5 is printed as 12.500, with the unit
        ' text "us" set below.
        chart.ViewXY.XAxis.LabelsNumberFormat = "0.000"
        chart.ViewXY.XAxis.LabelsPosition = Alignment.Far
        ' divisions
        chart.ViewXY.XAxis.MajorDivCount = majorGridCount
        chart.ViewXY.XAxis.MajorDivTickStyle.Color = colorAxes
        chart.ViewXY.XAxis.MinorDivTickStyle.Color = colorAxes
        chart.ViewXY.XAxis.MajorGrid.Color = colorAxes
        ' Major grid lines are solid and share colorAxes with the axis line, ticks and labels, so
        ' the grid and axis recolour together.
        chart.ViewXY.XAxis.MajorGrid.Pattern = LinePattern.Solid
        'units
        chart.ViewXY.XAxis.Units.Color = colorText
        chart.ViewXY.XAxis.Units.Visible = True
        chart.ViewXY.XAxis.Units.Text = "us"
        chart.ViewXY.XAxis.Units.DistanceToAxis = titleUnitsDistance
        chart.ViewXY.XAxis.Units.HorizontalAlign = AlignmentHorizontal.Center
        ' user interactions
        chart.ViewXY.XAxis.MouseScaling = True
        ' Mouse scaling and scrolling are switched on here for the X axis only. The Y axis gets
        ' scale nibs of the same 8-by-8 size but no such flags, so it keeps the library's defaults
        ' for them.
        chart.ViewXY.XAxis.MouseScrolling = True
        chart.ViewXY.XAxis.ScaleNibs.Size = nibSize
        '-------------------------------------------------------------------------------
        'Y AXIS
        'LeftAxis
        '-------------------------------------------------------------------------------
        chart.ViewXY.YAxes(0).Title.Text = "Volts"
        ' Only YAxes(0) is configured, and every series, marker and cursor below is bound to it.
        ' All traces therefore share one volt scale, and zooming Y affects them all at once.
        chart.ViewXY.YAxes(0).Title.Color = colorText
        chart.ViewXY.YAxes(0).Title.DistanceToAxis = labelsUnitsDistanceY
        chart.ViewXY.YAxes(0).AxisColor = colorAxes
        chart.ViewXY.YAxes(0).LabelsColor = colorAxes
        chart.ViewXY.YAxes(0).AxisThickness = 5
        chart.ViewXY.YAxes(0).LabelsNumberFormat = "0.000"
        ' Both label format properties get "0.000", so a reading of 1.25 V is labelled 1.250.
        chart.ViewXY.YAxes(0).LabelsFormat = "0.000"
        ' units
        chart.ViewXY.YAxes(0).Units.Color = colorText
        chart.ViewXY.YAxes(0).Units.Text = "V"
        ' The units text uses the 50-pixel distance, while the Y title above uses 65.
        chart.ViewXY.YAxes(0).Units.DistanceToAxis = labelsUnitsDistanceX
        chart.ViewXY.YAxes(0).Units.VerticalAlign = AlignmentVertical.Bottom
        ' divisions
        chart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        ' The Y axis takes the same majorGridCount as the X axis, so both axes are split into the
        ' same number of major divisions.
        chart.ViewXY.YAxes(0).MajorDivTickStyle.Color = colorAxes
        chart.ViewXY.YAxes(0).MinorDivTickStyle.Color = colorAxes
        chart.ViewXY.YAxes(0).MajorGrid.Color = colorAxes
        chart.ViewXY.YAxes(0).MajorGrid.Pattern = LinePattern.Solid
        ' user interactions
        chart.ViewXY.YAxes(0).ScaleNibs.Size = nibSize
        ' As on X, automatic spacing is off, so the MajorDivCount set above decides the Y grid.
        chart.ViewXY.YAxes(0).AutoDivSpacing = False
        '-------------------------------------------------------------------------------
        chart.ViewXY.ZoomRectLine.Color = colorText
        ' The zoom rectangle drawn while dragging with the mouse uses the text colour with a
        ' long-dash line.
        chart.ViewXY.ZoomRectLine.Pattern = LinePattern.LineLongDash
        '===============================================================================
        Dim stdPointSize As Integer = 3
        '===============================================================================
        If bUseSds = False Then
            'Using standard point line series
            '-------------------------------------------------------------------------------
            'TRACES
            '-------------------------------------------------------------------------------
            ls1 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ' Every point-line trace is built the same way: a hidden title offset 10 pixels up, a
            ' title colour taken from the line colour, a 1-pixel line without antialiasing, and
            ' 3-by-3 points filled in one colour. Of the four RF traces, only ls1 and ls3 start
            ' visible.
            ls1.Title.Text = "RF 1"
            ls1.Title.HorizontalAlign = AlignmentHorizontal.Left
            ls1.Title.Offset = New Point(0, -10)
            ls1.Title.Visible = False
            ls1.LineStyle.Color = colorData1
            ls1.Title.Color = ls1.LineStyle.Color
            ls1.LineStyle.Width = 1
            ls1.LineStyle.AntiAliasing = LineAntialias.None
            ls1.Visible = True
            ls1.LineVisible = True
            ls1.PointsVisible = False
            ' This trace uses stdPointSize, while the others write 3 directly. Both give 3 today,
            ' but changing stdPointSize alone would resize only this trace.
            ls1.PointStyle.Height = stdPointSize
            ls1.PointStyle.Width = stdPointSize
            ls1.PointStyle.Color1 = colorData1
            ls1.PointStyle.Color2 = colorData1
            '-------------------------------------------------------------------------------
            ls2 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ls2.Title.Text = "RF 2"
            ls2.Title.HorizontalAlign = AlignmentHorizontal.Left
            ls2.Title.Offset = New Point(0, -10)
            ls2.Title.Visible = False
            ls2.LineStyle.Color = colorData2
            ls2.Title.Color = ls2.LineStyle.Color
            ls2.LineStyle.Width = 1
            ls2.LineStyle.AntiAliasing = LineAntialias.None
            ' ls2 starts hidden, unlike ls1 and ls3, so showing it later only needs Visible set to
            ' True.
            ls2.Visible = False
            ls2.LineVisible = True
            ls2.PointsVisible = False
            ls2.PointStyle.Height = 3
            ls2.PointStyle.Width = 3
            ls2.PointStyle.Color1 = colorData2
            ls2.PointStyle.Color2 = colorData2
            '-------------------------------------------------------------------------------
            ls3 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ls3.Title.Text = "RF 3"
            ls3.Title.HorizontalAlign = AlignmentHorizontal.Left
            ls3.Title.Offset = New Point(0, -10)
            ls3.Title.Visible = False
            ls3.LineStyle.Color = colorData3
            ls3.Title.Color = ls3.LineStyle.Color
            ls3.LineStyle.Width = 1
            ls3.LineStyle.AntiAliasing = LineAntialias.None
            ls3.Visible = True
            ls3.LineVisible = True
            ls3.PointsVisible = False
            ls3.PointStyle.Height = 3
            ls3.PointStyle.Width = 3
            ls3.PointStyle.Color1 = colorData3
            ls3.PointStyle.Color2 = colorData3
            '-------------------------------------------------------------------------------
            ls4 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ls4.Title.Text = "RF 4"
            ls4.Title.HorizontalAlign = AlignmentHorizontal.Left
            ls4.Title.Offset = New Point(0, -10)
            ls4.Title.Visible = False
            ls4.LineStyle.Color = colorData4
            ls4.Title.Color = ls4.LineStyle.Color
            ls4.LineStyle.Width = 1
            ls4.LineStyle.AntiAliasing = LineAntialias.None
            ls4.Visible = False
            ls4.LineVisible = True
            ls4.PointsVisible = False
            ls4.PointStyle.Height = 3
            ls4.PointStyle.Width = 3
            ls4.PointStyle.Color1 = colorData4
            ls4.PointStyle.Color2 = colorData4
            '-------------------------------------------------------------------------------
            'DT and AVG traces
            lsdt1 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ' The two DT traces draw as lines like the RF traces, but they start hidden, each in
            ' its own colour.
            lsdt1.Title.Text = "DT 1"
            lsdt1.Title.HorizontalAlign = AlignmentHorizontal.Left
            lsdt1.Title.Offset = New Point(0, -10)
            lsdt1.Title.Visible = False
            lsdt1.LineStyle.Color = colorDataDT1
            lsdt1.Title.Color = lsdt1.LineStyle.Color
            lsdt1.LineStyle.Width = 1
            lsdt1.LineStyle.AntiAliasing = LineAntialias.None
            lsdt1.Visible = False
            lsdt1.LineVisible = True
            lsdt1.PointsVisible = False
            lsdt1.PointStyle.Height = 3
            lsdt1.PointStyle.Width = 3
            lsdt1.PointStyle.Color1 = colorDataDT1
            lsdt1.PointStyle.Color2 = colorDataDT1
            '-------------------------------------------------------------------------------
            lsdt2 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            lsdt2.Title.Text = "DT 2"
            lsdt2.Title.HorizontalAlign = AlignmentHorizontal.Left
            lsdt2.Title.Offset = New Point(0, -10)
            lsdt2.Title.Visible = False
            lsdt2.LineStyle.Color = colorDataDT2
            lsdt2.Title.Color = lsdt2.LineStyle.Color
            lsdt2.LineStyle.Width = 1
            lsdt2.LineStyle.AntiAliasing = LineAntialias.None
            lsdt2.Visible = False
            lsdt2.LineVisible = True
            lsdt2.PointsVisible = False
            lsdt2.PointStyle.Height = 3
            lsdt2.PointStyle.Width = 3
            lsdt2.PointStyle.Color1 = colorDataDT2
            lsdt2.PointStyle.Color2 = colorDataDT2
            '-------------------------------------------------------------------------------
            lsavg1 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            lsavg1.Title.Text = "Avg 1"
            lsavg1.Title.HorizontalAlign = AlignmentHorizontal.Left
            lsavg1.Title.Offset = New Point(0, -10)
            lsavg1.Title.Visible = False
            lsavg1.LineStyle.Color = colorAvg1
            lsavg1.Title.Color = colorAvg1
            lsavg1.LineStyle.Width = 1
            lsavg1.LineStyle.AntiAliasing = LineAntialias.None
            lsavg1.Visible = False
            ' The average traces show points only, with no connecting line, so each value appears
            ' as a separate 3-pixel dot.
            lsavg1.LineVisible = False
            lsavg1.PointsVisible = True
            lsavg1.PointStyle.Height = 3
            lsavg1.PointStyle.Width = 3
            lsavg1.PointStyle.Color1 = colorAvg1
            lsavg1.PointStyle.Color2 = colorAvg1
            '-------------------------------------------------------------------------------
            lsavg2 = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            lsavg2.Title.Text = "Avg 2"
            lsavg2.Title.HorizontalAlign = AlignmentHorizontal.Left
            lsavg2.Title.Offset = New Point(0, -10)
            lsavg2.Title.Visible = False
            lsavg2.LineStyle.Color = colorAvg2
            lsavg2.Title.Color = colorAvg2
            lsavg2.LineStyle.Width = 1
            lsavg2.LineStyle.AntiAliasing = LineAntialias.None
            lsavg2.Visible = False
            lsavg2.LineVisible = False
            lsavg2.PointsVisible = True
            lsavg2.PointStyle.Height = 3
            lsavg2.PointStyle.Width = 3
            lsavg2.PointStyle.Color1 = colorAvg2
            lsavg2.PointStyle.Color2 = colorAvg2
            '-------------------------------------------------------------------------------
            lsdiff = New PointLineSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            lsdiff.Title.Text = "Diff"
            lsdiff.Title.HorizontalAlign = AlignmentHorizontal.Left
            lsdiff.Title.Offset = New Point(0, -10)
            lsdiff.Title.Visible = False
            lsdiff.LineStyle.Color = colorDiff
            lsdiff.Title.Color = colorDiff
            lsdiff.LineStyle.Width = 1
            lsdiff.LineStyle.AntiAliasing = LineAntialias.None
            lsdiff.Visible = False
            ' The difference trace is also points-only and hidden, and it draws in colorDiff.
            lsdiff.LineVisible = False
            lsdiff.PointsVisible = True
            lsdiff.PointStyle.Height = 3
            lsdiff.PointStyle.Width = 3
            lsdiff.PointStyle.Color1 = colorDiff
            lsdiff.PointStyle.Color2 = colorDiff
        Else
            'Using sample data series
            sds1 = New SampleDataSeries(chart.ViewXY, chart.ViewXY.YAxes(0))
            ' When bUseSds is True, this single series replaces all nine point-line series. This
            ' method then leaves ls1 through lsdiff unassigned, so any code using them has to
            ' branch on the same flag.
            sds1.Title.Text = "RF 1"
            sds1.Title.HorizontalAlign = AlignmentHorizontal.Left
            sds1.Title.Offset = New Point(0, -10)
            sds1.Title.Visible = False
            sds1.LineStyle.Color = colorData1
            sds1.Title.Color = sds1.LineStyle.Color
            sds1.LineStyle.Width = 1
            ' sds1 sets no visibility or point style here, so those keep the library's defaults.
            sds1.LineStyle.AntiAliasing = LineAntialias.None
        End If
        '-------------------------------------------------------------------------------
        If bUseSds = False Then
            ' Trace lines ignore the mouse, so mouse actions go to the axes, markers and cursors
            ' instead of the series.
            ls1.MouseInteraction = False
            ls2.MouseInteraction = False
            ls3.MouseInteraction = False
            ls4.MouseInteraction = False
            lsdt1.MouseInteraction = False
            lsdt2.MouseInteraction = False
            lsavg1.MouseInteraction = False
            lsavg2.MouseInteraction = False
            lsdiff.MouseInteraction = False
            ' Series are appended in the order ls1, ls2, ls3, ls4, lsdt1, lsdt2, lsavg1, lsavg2,
            ' lsdiff. If the collection starts empty, ls1 sits at index 0 and lsdiff at index 8,
            ' and any lookup by index depends on this order.
            chart.ViewXY.PointLineSeries.Add(ls1)
            chart.ViewXY.PointLineSeries.Add(ls2)
            chart.ViewXY.PointLineSeries.Add(ls3)
            chart.ViewXY.PointLineSeries.Add(ls4)
            chart.ViewXY.PointLineSeries.Add(lsdt1)
            chart.ViewXY.PointLineSeries.Add(lsdt2)
            chart.ViewXY.PointLineSeries.Add(lsavg1)
            chart.ViewXY.PointLineSeries.Add(lsavg2)
            chart.ViewXY.PointLineSeries.Add(lsdiff)
        Else
            ' In sample-data mode only sds1 goes into the chart, and it goes into the
            ' SampleDataSeries collection instead of PointLineSeries.
            sds1.MouseInteraction = False
            chart.ViewXY.SampleDataSeries.Add(sds1)
        End If
        '-------------------------------------------------------------------------------
        ' Constant line for markers
        cl1 = New ConstantLine(chart.ViewXY, chart.ViewXY.YAxes(0))
        ' Each constant line is bound to YAxes(0) and marks one Y value, so the four markers are
        ' horizontal levels measured in volts on the shared scale.
        cl2 = New ConstantLine(chart.ViewXY, chart.ViewXY.YAxes(0))
        cl3 = New ConstantLine(chart.ViewXY, chart.ViewXY.YAxes(0))
        cl4 = New ConstantLine(chart.ViewXY, chart.ViewXY.YAxes(0))

        'Setup first constant line
        cl1.LineStyle.Pattern = LinePattern.Solid
        ' Each marker is a 3-pixel solid line in the colour of its matching RF trace: cl1 uses
        ' colorData1, through cl4 with colorData4. Behind is False, so it draws in front of the
        ' traces. With MouseInteraction on, it responds to the mouse and blinks while hovered.
        cl1.LineStyle.Width = 3
        cl1.LineStyle.Color = colorData1
        cl1.BlinkOnMouseOver = True
        cl1.Behind = False
        cl1.MouseInteraction = True
        ' All four markers start at 0 V and hidden, so once shown they overlap on the same level
        ' until moved.
        cl1.Value = 0
        cl1.Visible = False
        cl1.Title.Text = "Mkr1"
        'Setup 2nd constant line
        cl2.LineStyle.Pattern = LinePattern.Solid
        cl2.LineStyle.Width = 3
        ' Same settings as cl1 apart from colour and title, so the markers differ only by
        ' colorData2 and the Mkr2 label.
        cl2.LineStyle.Color = colorData2
        cl2.BlinkOnMouseOver = True
        cl2.Behind = False
        cl2.MouseInteraction = True
        cl2.Value = 0
        cl2.Visible = False
        cl2.Title.Text = "Mkr2"
        'Setup 3rd constant line
        cl3.LineStyle.Pattern = LinePattern.Solid
        cl3.LineStyle.Width = 3
        cl3.LineStyle.Color = colorData3
        cl3.BlinkOnMouseOver = True
        cl3.Behind = False
        cl3.MouseInteraction = True
        cl3.Value = 0
        cl3.Visible = False
        cl3.Title.Text = "Mkr3"
        'Setup 4th constant line
        cl4.LineStyle.Pattern = LinePattern.Solid
        cl4.LineStyle.Width = 3
        cl4.LineStyle.Color = colorData4
        cl4.BlinkOnMouseOver = True
        cl4.Behind = False
        cl4.MouseInteraction = True
        cl4.Value = 0
        cl4.Visible = False
        cl4.Title.Text = "Mkr4"

        ' Add all consant lines to chart.ViewXY
        chart.ViewXY.ConstantLines.Add(cl1)
        ' Markers are appended in the order cl1 to cl4, which gives their positions in
        ' ConstantLines.
        chart.ViewXY.ConstantLines.Add(cl2)
        chart.ViewXY.ConstantLines.Add(cl3)
        chart.ViewXY.ConstantLines.Add(cl4)
        '-------------------------------------------------------------------------------
        lsc1 = New LineSeriesCursor(chart.ViewXY)
        ' Cursors are attached to the view rather than to a Y axis, so they mark positions along
        ' the time axis.
        lsc2 = New LineSeriesCursor(chart.ViewXY)
        lsc3 = New LineSeriesCursor(chart.ViewXY)
        lsc4 = New LineSeriesCursor(chart.ViewXY)
        '' changes in data 
        lsc1.FullHeight = False
        ' With snapping on, the cursor moves to data points of the series instead of arbitrary
        ' positions between them.
        lsc1.SnapToPoints = True
        lsc1.Style = CursorStyle.Circle
        '' shape
        lsc1.TrackPoint.Shape = Shape.Triangle
        lsc1.TrackPoint.Height = 5
        lsc1.TrackPoint.Width = 5
        'gradiant fill
        lsc1.TrackPoint.GradientFill = GradientFillMarker.Linear
        ' The track point is a red 5-by-5 triangle with all three gradient colours red, so the
        ' linear gradient looks like a flat fill. Only the 3-pixel cursor colour, colorData1 to
        ' colorData4, tells the four cursors apart.
        lsc1.TrackPoint.Color1 = Color.Red
        lsc1.TrackPoint.Color2 = Color.Red
        lsc1.TrackPoint.Color3 = Color.Red
        '' border
        lsc1.Width = 3
        lsc1.Color = colorData1
        lsc1.Visible = False
        '-------------------------------------------------------------------------------
        '' changes in data 
        lsc2.FullHeight = False
        lsc2.SnapToPoints = True
        lsc2.Style = CursorStyle.Circle

        '' shape
        lsc2.TrackPoint.Shape = Shape.Triangle
        lsc2.TrackPoint.Height = 5
        lsc2.TrackPoint.Width = 5

        'gradiant fill
        lsc2.TrackPoint.GradientFill = GradientFillMarker.Linear
        lsc2.TrackPoint.Color1 = Color.Red
        lsc2.TrackPoint.Color2 = Color.Red
        lsc2.TrackPoint.Color3 = Color.Red

        '' border
        lsc2.Width = 3
        ' Cursor 2 takes colorData2, matching trace ls2 and marker cl2, so trace, marker and
        ' cursor with the same number share a colour.
        lsc2.Color = colorData2
        lsc2.Visible = False
        '-------------------------------------------------------------------------------
        '' changes in data 
        lsc3.FullHeight = False
        lsc3.SnapToPoints = True
        lsc3.Style = CursorStyle.Circle

        '' shape
        lsc3.TrackPoint.Shape = Shape.Triangle
        lsc3.TrackPoint.Height = 5
        lsc3.TrackPoint.Width = 5

        'gradiant fill
        lsc3.TrackPoint.GradientFill = GradientFillMarker.Linear
        lsc3.TrackPoint.Color1 = Color.Red
        lsc3.TrackPoint.Color2 = Color.Red
        lsc3.TrackPoint.Color3 = Color.Red

        '' border
        lsc3.Width = 3
        lsc3.Color = colorData3
        lsc3.Visible = False
        '-------------------------------------------------------------------------------
        '' changes in data 
        lsc4.FullHeight = False
        lsc4.SnapToPoints = True
        lsc4.Style = CursorStyle.Circle

        '' shape
        lsc4.TrackPoint.Shape = Shape.Triangle
        lsc4.TrackPoint.Height = 5
        lsc4.TrackPoint.Width = 5

        'gradiant fill
        lsc4.TrackPoint.GradientFill = GradientFillMarker.Linear
        lsc4.TrackPoint.Color1 = Color.Red
        lsc4.TrackPoint.Color2 = Color.Red
        lsc4.TrackPoint.Color3 = Color.Red

        '' border
        lsc4.Width = 3
        lsc4.Color = colorData4

        ' All four cursors start hidden, like the markers, and they are appended below in the
        ' order lsc1 to lsc4.
        lsc4.Visible = False
        '-------------------------------------------------------------------------------

        chart.ViewXY.LineSeriesCursors.Add(lsc1)
        chart.ViewXY.LineSeriesCursors.Add(lsc2)
        chart.ViewXY.LineSeriesCursors.Add(lsc3)
        chart.ViewXY.LineSeriesCursors.Add(lsc4)

        ' Chart-wide mouse switch. The axis scaling and scrolling, the marker interaction and the
        ' zoom rectangle set above all act through it.
        chart.MouseInteraction = True

        ' Errors raised inside the chart are not thrown as exceptions into the code that drives
        ' it.
        chart.ThrowChartExceptions = False


        '-------------------------------------------------------------------------------

        chart.RaiseEventsAfterDraw = False
        ' The panel is enabled only after the chart has been attached and configured. The
        ' EndUpdate that follows applies everything in one redraw.
        PanelChart.Enabled = True
        '-------------------------------------------------------------------------------
        chart.EndUpdate()

    End Sub
End Class
