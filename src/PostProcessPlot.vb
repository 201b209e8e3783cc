' A Windows Forms plot window that shows one set of X/Y data in a LightningChart view, either as a
' point-line trace or as a bar histogram, with zoom, scroll, autoscale, two markers, an optional
' threshold line and CSV export. LPlotCreate builds the chart once. The write-only properties then
' take titles, units, scale limits and the data arrays, and UpdatePlotGraph loads the series and
' fits both axes to the data. Every zoom, scroll, autoscale or typed per-division change rewrites
' the axis limits around majorGridCount divisions and then calls ReadDisplayScalePerDivision. That
' method clamps very small spans, turns the per-division step into an SI-prefixed label and
' refreshes the marker readouts. The marker sliders map a slider position onto the visible axis
' range to move two cursor and constant-line pairs, and UpdateMarkers shows their values and
' differences.
Imports Math
Imports CenterSpace.NMath.Core
Imports System.Drawing.Color
Imports Arction.LightningChartUltimate

Imports System.IO

''' <summary>
''' Form that owns one chart, its trace and bar series, the two marker pairs and the threshold line,
''' plus the settings the caller pushes in through the write-only properties.
''' </summary>
Public Class PostProcessPlot
    ''' <summary>
    ''' Created only in LPlotCreate and dereferenced by nearly every other member, including the
    ''' Load handler, so LPlotCreate has to run before the form is first shown and before any update
    ''' or scaling call.
    ''' </summary>
    Private pchart As LightningChartUltimate

    ''' <summary>
    ''' Trace series used when GraphTypeHistogram is False; its points and line visibility are
    ''' toggled by ShowPoints, HidePoints, ShowLines and HideLines.
    ''' </summary>
    Private pls1 As Arction.LightningChartUltimate.SeriesXY.PointLineSeries
    ''' <summary>
    ''' Number of major divisions on both axes. Every span calculation divides the axis range by
    ''' this value or spreads half of it on each side of the centre, so changing it changes every
    ''' zoom, scroll and autoscale result.
    ''' </summary>
    Private majorGridCount As Integer = 10
    ''' <summary>
    ''' pcl1 and pcl2 are horizontal lines giving the Y values of markers 1 and 2; pclthresh is the
    ''' threshold line whose value follows the ThresholdSet slider.
    ''' </summary>
    Private pcl1, pcl2, pclthresh As Arction.LightningChartUltimate.SeriesXY.ConstantLine
    ''' <summary>
    ''' Vertical cursors giving the X positions of the markers: marker 1 is plsc1 with pcl1, and
    ''' marker 2 is plsc2 with pcl2.
    ''' </summary>
    Private plsc1 As Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor, plsc2 As Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor

    ''' <summary>
    ''' Bar series used when GraphTypeHistogram is True; it shares Y axis 0 with the trace so both
    ''' use the same scaling code.
    ''' </summary>
    Private bs1 As Arction.LightningChartUltimate.SeriesXY.BarSeries
    Private barView1 As Arction.LightningChartUltimate.Views.ViewXY.BarViewOptions

    ''' <summary>
    ''' s_BaseUnits is the unit text placed after the X per-division value, while s_TimeUnits picks
    ''' the X scale factor and the X axis unit label.
    ''' </summary>
    Dim s_BaseUnits As String
    ''' <summary>
    ''' Y axis unit label, the unit for marker readouts and the key that picks the Y per-division
    ''' scale factor in ReadDisplayScalePerDivision.
    ''' </summary>
    Dim s_BaseUnitsY As String
    ''' <summary>
    ''' Unit text placed after the Y per-division value; "dB" changes how small steps are formatted
    ''' and "MHz" is shown as Hz after rescaling.
    ''' </summary>
    Dim s_BaseUnitsYMkr As String
    Dim s_TimeUnits As String
    Dim myTitle As String
    Dim myYAxisTitle As String
    Dim myXAxisTitle As String
    ''' <summary>
    ''' Explicit axis limits; only UpdateXAxisScaling and UpdateYaxisScaling read them, except that
    ''' UpdatePlotGraph uses myMaxYScale as a fallback Y maximum.
    ''' </summary>
    Dim myMaxXScale As Double
    Dim myMinXScale As Double
    Dim myMaxYScale As Double
    Dim myMinYScale As Double
    ''' <summary>
    ''' The arrays passed to XData and YData are stored by reference, not copied, so later changes
    ''' made by the caller show up in the next update or save. Indexing pairs X(i) with Y(i), so
    ''' YData must be at least as long as XData for the histogram and the reverse for the CSV
    ''' export.
    ''' </summary>
    Dim myXAxisData() As Double
    Dim myYAxisData() As Double

    ''' <summary>
    ''' Both flags are read only in UpdatePlotGraph, so setting them has no visible effect until
    ''' that method runs again.
    ''' </summary>
    Dim myGraphTypeHist As Boolean = False
    Dim myGraphAddThreshold As Boolean = False
    ''' <summary>
    ''' Like the other write-only properties below, this only stores its value, and nothing on
    ''' screen changes until an update or per-division refresh reads the field.
    ''' </summary>
    Public WriteOnly Property sBaseUnitsX() As String
        Set(ByVal value As String)
            s_BaseUnits = value
        End Set
    End Property
    Public WriteOnly Property sBaseUnitsY() As String
        Set(ByVal value As String)
            s_BaseUnitsY = value
        End Set
    End Property
    Public WriteOnly Property sBaseUnitsYMkr() As String
        Set(ByVal value As String)
            s_BaseUnitsYMkr = value
        End Set
    End Property
    Public WriteOnly Property sTimeUnitsX() As String
        Set(ByVal value As String)
            s_TimeUnits = value
        End Set
    End Property
    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            myTitle = value
        End Set
    End Property
    Public WriteOnly Property XAxisTitle() As String
        Set(ByVal value As String)
            myXAxisTitle = value
        End Set
    End Property
    Public WriteOnly Property YAxisTitle() As String
        Set(ByVal value As String)
            myYAxisTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Used by UpdateYaxisScaling; when set to positive infinity, that method substitutes ten times
    ''' MinYScale.
    ''' </summary>
    Public WriteOnly Property MaxYScale() As Double
        Set(ByVal value As Double)
            myMaxYScale = value
        End Set
    End Property
    Public WriteOnly Property MinYScale() As Double
        Set(ByVal value As Double)
            myMinYScale = value
        End Set
    End Property
    Public WriteOnly Property MaxXScale() As Double
        Set(ByVal value As Double)
            myMaxXScale = value
        End Set
    End Property
    Public WriteOnly Property MinXScale() As Double
        Set(ByVal value As Double)
            myMinXScale = value
        End Set
    End Property

    ''' <summary>
    ''' Values go straight to the series and to the X axis fit in UpdatePlotGraph, so they are in
    ''' the same units the X axis displays.
    ''' </summary>
    Public WriteOnly Property XData() As Double()
        Set(ByVal value As Double())
            myXAxisData = value
        End Set
    End Property
    Public WriteOnly Property YData() As Double()
        Set(ByVal value As Double())
            myYAxisData = value
        End Set
    End Property
    ''' <summary>
    ''' True switches UpdatePlotGraph from the trace series to one bar per X/Y pair.
    ''' </summary>
    Public WriteOnly Property GraphTypeHistogram() As Boolean
        Set(ByVal value As Boolean)
            myGraphTypeHist = value
        End Set
    End Property
    ''' <summary>
    ''' True makes UpdatePlotGraph show the threshold line, slider and set button and hide the
    ''' marker checkbox.
    ''' </summary>
    Public WriteOnly Property ShowGraphThreshold() As Boolean
        Set(ByVal value As Boolean)
            myGraphAddThreshold = value
        End Set
    End Property
    'The first time this form is loaded:
    Private Sub PostProcessPlot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ReadDisplayScalePerDivision takes no parameters; VB relaxed delegate conversion lets it
        ' handle these events anyway. Refreshing on click and on mouse-capture change keeps the
        ' per-division labels current after mouse zooming or panning.
        AddHandler pchart.Click, AddressOf ReadDisplayScalePerDivision
        AddHandler pchart.MouseCaptureChanged, AddressOf ReadDisplayScalePerDivision
        ' The form opens with the marker selector panel showing and the marker readout panel
        ' hidden; MkrShowWindows later shows MPanel.
        MkrPanel.Show()
        MkrPanel.Visible = True
        MPanel.Hide()
        MarkerAdvancebtn.Visible = False
        ' Index 0 means the sliders drive marker 1 (plsc1 and pcl1), and index 1 means marker 2.
        MkrSelect.SelectedIndex = 0

        CursorYSet.Visible = False
        CursorXSet.Visible = False
        MkrBox.Checked = False
        ' The chart panel starts 35 pixels larger in each direction because the cursor sliders are
        ' hidden. EnableCursorControls takes the space back and DisableCursorControls returns it,
        ' so those two calls must alternate to keep the size stable.
        PanelChartP.Size = New Size With {.Width = PanelChartP.Size.Width + 35, .Height = PanelChartP.Size.Height + 35}

    End Sub
    ''' <summary>
    ''' Pushes the stored titles, units and data into the chart and fits both axes to the data's
    ''' minimum and maximum. XData and YData must be set first, and the title, unit and flag
    ''' properties are read on every call.
    ''' </summary>
    Public Sub UpdatePlotGraph()

        ' Chart changes between BeginUpdate and EndUpdate are applied together, so the series
        ' reload and axis changes appear as one redraw.
        pchart.BeginUpdate()

        pchart.Title.Text = myTitle
        pchart.Title.Visible = True

        pchart.ViewXY.XAxis.Title.Text = myXAxisTitle
        pchart.ViewXY.YAxes(0).Title.Text = myYAxisTitle
        pchart.ViewXY.XAxis.Units.Text = s_TimeUnits
        pchart.ViewXY.YAxes(0).Units.Text = s_BaseUnitsY
        ' The threshold mode shows the threshold controls and hides the marker checkbox, so
        ' markers and threshold are not offered together.
        If myGraphAddThreshold = True Then
            pclthresh.Visible = True
            ThresholdSet.Visible = True
            ThreshSetBtn.Visible = True
            MkrBox.Visible = False
            ' Each call with the threshold flag set narrows the chart panel by 35 pixels to make
            ' room for the threshold controls.
            PanelChartP.Size = New Size With {.Width = PanelChartP.Size.Width - 35, .Height = PanelChartP.Size.Height}
        Else
            pclthresh.Visible = False
            ThresholdSet.Visible = False
            ThreshSetBtn.Visible = False
            MkrBox.Visible = True
        End If
        ' Both series are cleared so that switching between trace and histogram never leaves the
        ' other series' old data on screen.
        pls1.Clear()
        bs1.Clear()
        If myGraphTypeHist = False Then

            ' Replaces the trace with the X/Y pairs in one call; X(i) is plotted against Y(i).
            pls1.SetValues(myXAxisData, myYAxisData)

        ElseIf myGraphTypeHist = True Then

            ' One bar per sample at its X position, with an empty label; Y(i) is read for every
            ' index of XData.
            For i As Integer = 0 To myXAxisData.Length - 1
                If i = myXAxisData.Length - 1 Then
                    i = i
                End If
                bs1.AddValue(myXAxisData(i), myYAxisData(i), "", False)

            Next

        End If

        Dim dMaxData As Double
        Dim dMinData As Double

        ' With automatic division spacing off, the chart keeps the MajorDivCount and MajorDiv
        ' values set here instead of choosing its own.
        pchart.ViewXY.YAxes(0).AutoDivSpacing = False
        pchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount

        ' If the Y maximum comes back infinite, the caller's MaxYScale is used as the top of the
        ' axis instead.
        dMaxData = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myYAxisData)
        If Double.IsInfinity(dMaxData) = True Then

            dMaxData = myMaxYScale
        End If

        dMinData = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myYAxisData)
        ' Axis fitted exactly to the data, e.g. Y from -1 to 2.4 gives a major division of 3.4 /
        ' 10 = 0.34; the autoscale and zoom buttons round this to a tidier step.
        pchart.ViewXY.YAxes(0).Minimum = dMinData
        pchart.ViewXY.YAxes(0).Maximum = dMaxData
        pchart.ViewXY.YAxes(0).MajorDiv = (dMaxData - dMinData) / majorGridCount

        pchart.ViewXY.XAxis.AutoDivSpacing = False
        pchart.ViewXY.XAxis.MajorDivCount = majorGridCount

        ' Same exact fit for X: data from 0 to 3.5 gives 0.35 per division.
        Dim dMaxAcqTime As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myXAxisData)
        Dim dMinAcqTime As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myXAxisData)
        pchart.ViewXY.XAxis.Minimum = dMinAcqTime
        pchart.ViewXY.XAxis.Maximum = dMaxAcqTime
        pchart.ViewXY.XAxis.MajorDiv = (dMaxAcqTime - dMinAcqTime) / majorGridCount

        pchart.EndUpdate()

        ' Called after EndUpdate so the per-division labels and marker readouts read the limits
        ' just set.
        ReadDisplayScalePerDivision()
        If myGraphAddThreshold = True Then

            Dim myMaxVIn As Integer
            Dim myMinVIn As Integer
            ' The slider range is 0 to the rounded Y maximum, and it starts at a quarter of that
            ' by integer division: a maximum of 13.6 rounds to 14, so the slider runs 0 to 14 and
            ' starts at 14 \ 4 = 3.
            myMaxVIn = Math.Round(Math.Round((Linq.Enumerable.Max(myYAxisData))))
            myMinVIn = 0
            ThresholdSet.Maximum = myMaxVIn
            ThresholdSet.Minimum = 0
            ThresholdSet.Value = myMaxVIn \ 4

        End If

    End Sub
    ''' <summary>
    ''' Multiplies every element of dDataIn by dMult through an NMath DoubleVector and returns a new
    ''' array in dDataOut, e.g. a factor of 1e6 turns 0.000002 into 2. The ReDim result is replaced
    ''' by the ToArray output.
    ''' </summary>
    Private Sub ApplyTimeMultToData(ByVal dMult As Double, ByVal dDataIn As Double(), ByRef dDataOut As Double())
        ReDim dDataOut(0 To dDataIn.Length - 1)
        Dim dDataVector As New DoubleVector(dDataIn)
        dDataVector = DoubleVector.Multiply(dDataVector, dMult)
        dDataOut = dDataVector.ToArray
    End Sub
    Public Sub SetPlotToTrace()


    End Sub
    Public Sub SetPlotToHistogram()
    End Sub
    ''' <summary>
    ''' Shows the X and Y cursor sliders and the marker advance button, hides the selector with
    ''' marker 1 chosen, and shrinks the chart panel to make room.
    ''' </summary>
    Private Sub EnableCursorControls()
        MkrSelect.SelectedIndex = 0
        MkrSelect.Visible = False

        CursorXSet.Visible = True
        CursorYSet.Visible = True
        MarkerAdvancebtn.Visible = True
        ' Flag kept alongside the slider visibility; MkrShowWindows and MkrHideWindows test
        ' CursorXSet.Visible to decide whether to call Enable or Disable.
        bCursorControlsEnabled = True

        ' Reverses the 35-pixel growth applied in the Load handler and in DisableCursorControls.
        PanelChartP.Size = New Size With {.Width = PanelChartP.Size.Width - 35, .Height = PanelChartP.Size.Height - 35}

        ' Centring each slider raises its ValueChanged event, which runs UpdateCursorPositions and
        ' moves the selected marker to the middle of the view; with a range of 0 to 1000 the
        ' slider goes to 500.
        CursorXSet.Value = CursorXSet.Minimum + (CursorXSet.Maximum - CursorXSet.Minimum) / 2
        CursorYSet.Value = CursorYSet.Minimum + (CursorYSet.Maximum - CursorYSet.Minimum) / 2

    End Sub
    ''' <summary>
    ''' Mirror of EnableCursorControls: hides the sliders and advance button, resets the selection
    ''' to marker 1 and gives the 35 pixels back to the chart panel.
    ''' </summary>
    Private Sub DisableCursorControls()

        MkrSelect.SelectedIndex = 0
        MkrSelect.Visible = False

        CursorXSet.Visible = False
        CursorYSet.Visible = False
        MarkerAdvancebtn.Visible = False
        PanelChartP.Size = New Size With {.Width = PanelChartP.Size.Width + 35, .Height = PanelChartP.Size.Height + 35}

        bCursorControlsEnabled = False

    End Sub

    ''' <summary>
    ''' Applies MinXScale and MaxXScale as they are and spreads majorGridCount equal divisions
    ''' across them, e.g. 0 to 5 gives 0.5 per division; no rounding to tidy steps is done.
    ''' </summary>
    Public Sub UpdateXAxisScaling()
        pchart.BeginUpdate()
        pchart.ViewXY.XAxis.Maximum = myMaxXScale
        pchart.ViewXY.XAxis.Minimum = myMinXScale
        pchart.ViewXY.XAxis.MajorDivCount = majorGridCount
        pchart.ViewXY.XAxis.MajorDiv = (myMaxXScale - myMinXScale) / majorGridCount
        pchart.EndUpdate()

    End Sub
    ''' <summary>
    ''' Applies MinYScale and MaxYScale with majorGridCount divisions. An infinite maximum becomes
    ''' ten times the minimum, e.g. a minimum of 0.5 gives a maximum of 5 and 0.45 per division.
    ''' </summary>
    Public Sub UpdateYaxisScaling()
        pchart.BeginUpdate()
        Dim dMyMaxYScale#
        dMyMaxYScale = 0
        dMyMaxYScale = myMaxYScale
        Dim dMyMinYScale As Double
        dMyMinYScale = myMinYScale
        If Double.IsInfinity(dMyMaxYScale) = True Then
            dMyMaxYScale = 10 * dMyMinYScale
        End If
        pchart.ViewXY.YAxes(0).Maximum = dMyMaxYScale
        pchart.ViewXY.YAxes(0).Minimum = dMyMinYScale
        pchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        pchart.ViewXY.YAxes(0).MajorDiv = (dMyMaxYScale - dMyMinYScale) / majorGridCount
        pchart.EndUpdate()
        ' The substituted maximum is kept in the field, so the next call starts from the finite
        ' value.
        myMaxYScale = dMyMaxYScale

    End Sub
    Private Sub MkrCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Makes both marker pairs visible, parks them at the centre of the current view, shows the
    ''' readout panel and turns on the slider controls if they are not already showing.
    ''' </summary>
    Private Sub MkrShowWindows()

        pchart.BeginUpdate()
        pcl1.Visible = True
        pcl2.Visible = True

        plsc1.Visible = True
        plsc2.Visible = True

        Dim dYVal As Double
        Dim dXval As Double

        ' Centre of the current Y range: an axis from -1.3 to 2.7 puts both horizontal marker
        ' lines at 0.7.
        dYVal = pchart.ViewXY.YAxes(0).Minimum + (pchart.ViewXY.YAxes(0).Maximum - pchart.ViewXY.YAxes(0).Minimum) / 2
        pcl1.Value = dYVal
        pcl2.Value = dYVal
        ' Both vertical cursors start at the same X centre, so the X delta reads zero until one
        ' marker is moved.
        dXval = pchart.ViewXY.XAxis.Minimum + (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / 2
        plsc1.ValueAtXAxis = dXval
        plsc2.ValueAtXAxis = dXval
        pchart.EndUpdate()

        MPanel.Visible = True
        MPanel.Show()
        ' Testing slider visibility keeps EnableCursorControls from running twice, which would
        ' shrink the chart panel a second time.
        If CursorXSet.Visible = False Then
            EnableCursorControls()
        End If

    End Sub
    Private Sub MkrHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Hides both marker pairs and the readout panel, and turns off the slider controls only if
    ''' they are showing, so the panel size is restored once.
    ''' </summary>
    Private Sub MkrHideWindows()
        pchart.BeginUpdate()

        pcl1.Visible = False
        pcl2.Visible = False

        plsc1.Visible = False
        plsc2.Visible = False

        pchart.EndUpdate()

        MPanel.Hide()
        If CursorXSet.Visible = True Then
            DisableCursorControls()
        End If

    End Sub

    ''' <summary>
    ''' Moves the threshold line to the slider value as it changes; the value is in Y axis units.
    ''' </summary>
    Private Sub ThresholdSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThresholdSet.ValueChanged
        pchart.BeginUpdate()
        pclthresh.Value = ThresholdSet.Value
        pchart.EndUpdate()
    End Sub
    ''' <summary>
    ''' Stores the slider value in iCWThresholdValue only when the set button is pressed; moving the
    ''' slider alone changes just the drawn line.
    ''' </summary>
    Private Sub ThreshSetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThreshSetBtn.Click
        iCWThresholdValue = ThresholdSet.Value

    End Sub

    ''' <summary>
    ''' Builds the chart inside PanelChartP, styles axes and legend, and creates every series,
    ''' constant line and cursor used elsewhere. All the fields the other methods dereference are
    ''' assigned here, so it must run once before any update, scaling or marker call.
    ''' </summary>
    Public Sub LPlotCreate()
        ' Create the chart
        pchart = New LightningChartUltimate()
        pchart.BeginUpdate()
        ' Lets the chart discard series data it no longer needs rather than growing without limit.
        pchart.ViewXY.DropOldSeriesData = True
        ' The chart is placed in PanelChartP, and with Dock set to Fill below it follows the
        ' panel's size changes made by the cursor show and hide code.
        pchart.Parent = PanelChartP

        PanelChartP.Controls.Add(pchart)
        pchart.Name = "OSA Chart"
        pchart.Title.Text = "RF Volts vs Time"
        pchart.Title.Color = colorText
        ' mleft, mtop, mright and mfullbottom set the space around the plot area for labels and
        ' titles.
        pchart.ViewXY.Margins = New Padding(mleft, mtop, mright, mfullbottom)
        pchart.Background.Color = colorGradient
        pchart.Background.GradientColor = colorBackground
        pchart.Background.GradientFill = Arction.LightningChartUltimate.GradientFill.Radial
        pchart.Background.GradientDirection = 270

        ' Set view properties
        pchart.ViewXY.GraphBackground.Color = colorBackground
        pchart.ViewXY.GraphBackground.GradientColor = colorBackground
        pchart.ViewXY.GraphBackground.GradientDirection = 270
        pchart.ViewXY.GraphBackground.GradientFill = Arction.LightningChartUltimate.GradientFill.Solid

        pchart.ViewXY.LegendBox.Visible = False
        pchart.ViewXY.LegendBox.Layout = Arction.LightningChartUltimate.LegendBoxLayout.Horizontal
        pchart.ViewXY.LegendBox.Position = Arction.LightningChartUltimate.LegendBoxPosition.RightBottom
        pchart.ViewXY.LegendBox.SeriesTitleColor = colorText
        pchart.ViewXY.LegendBox.Shadow.Color = colorAxes
        pchart.ViewXY.LegendBox.Fill.Color = colorBackground
        pchart.ViewXY.LegendBox.Fill.GradientFill = Arction.LightningChartUltimate.GradientFill.Solid
        pchart.ViewXY.LegendBox.Fill.GradientColor = colorBackground
        pchart.ViewXY.LegendBox.CheckBoxColor = colorAxes
        pchart.ViewXY.LegendBox.CheckMarkColor = colorText
        pchart.ViewXY.LegendBox.Categorization = Arction.LightningChartUltimate.LegendBoxCategorization.SeriesType
        pchart.ViewXY.LegendBox.CategoryColor = colorText
        pchart.ViewXY.LegendBox.CategoryFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)

        pchart.ViewXY.LegendBox.ValueLabelFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        pchart.ViewXY.LegendBox.SeriesTitleFont = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        pchart.Dock = DockStyle.Fill
        Dim dXTitleDistance As Integer = 40
        Dim dYTitleDistance As Integer = 65
        Dim dUnitsDistance As Integer = 50
        Dim dWidgetSize As Size = New Size(8, 8)
        ' The X axis starts with a title of Time, units of "us" and a major division of 2;
        ' UpdatePlotGraph replaces the title, units and scaling with the caller's values.
        pchart.ViewXY.XAxis.ScrollMode = Arction.LightningChartUltimate.XAxisScrollMode.Scrolling
        ' Set up X axis
        pchart.ViewXY.XAxis.Title.Visible = True
        pchart.ViewXY.XAxis.Title.Color = colorText
        pchart.ViewXY.XAxis.Title.Text = "Time"
        pchart.ViewXY.XAxis.Title.DistanceToAxis = dXTitleDistance
        pchart.ViewXY.XAxis.AutoDivSpacing = False
        pchart.ViewXY.XAxis.MajorDiv = 2
        pchart.ViewXY.XAxis.ValueType = Arction.LightningChartUltimate.AxisValueType.Number
        pchart.ViewXY.XAxis.AxisColor = colorAxes
        pchart.ViewXY.XAxis.LabelsColor = colorAxes
        pchart.ViewXY.XAxis.AxisThickness = 5
        ' Axis labels show three decimals, matching the 0.001 minimum division enforced in
        ' ReadDisplayScalePerDivision.
        pchart.ViewXY.XAxis.LabelsNumberFormat = "0.000"
        pchart.ViewXY.XAxis.LabelsPosition = Arction.LightningChartUltimate.Alignment.FarSide
        pchart.ViewXY.XAxis.MajorDivCount = majorGridCount
        pchart.ViewXY.XAxis.MajorDivTickStyle.Color = colorAxes
        pchart.ViewXY.XAxis.MinorDivTickStyle.Color = colorAxes
        pchart.ViewXY.XAxis.MajorGrid.Color = colorAxes
        pchart.ViewXY.XAxis.MajorGrid.Pattern = Arction.LightningChartUltimate.LinePattern.Solid
        pchart.ViewXY.XAxis.Units.Color = colorText
        pchart.ViewXY.XAxis.Units.Visible = True
        pchart.ViewXY.XAxis.Units.Text = "us"
        pchart.ViewXY.XAxis.Units.DistanceToAxis = dXTitleDistance
        pchart.ViewXY.XAxis.Units.HorizontalAlign = Arction.LightningChartUltimate.AlignmentHorizontal.Right
        ' Mouse zoom and pan on the X axis change the limits directly; the Click and
        ' MouseCaptureChanged handlers added on Load refresh the per-division labels afterwards.
        pchart.ViewXY.XAxis.MouseScaling = True
        pchart.ViewXY.XAxis.MouseScrolling = True
        pchart.ViewXY.XAxis.ScaleNibs.Size = dWidgetSize

        ' Set up Y axis
        pchart.ViewXY.YAxes(0).Title.Text = "Volts"
        ' Y axis defaults to a "Volts" title and "V" units until UpdatePlotGraph applies the
        ' caller's titles and units.
        pchart.ViewXY.YAxes(0).Title.Color = colorText
        pchart.ViewXY.YAxes(0).Title.DistanceToAxis = dYTitleDistance
        pchart.ViewXY.YAxes(0).AxisColor = colorAxes
        pchart.ViewXY.YAxes(0).LabelsColor = colorAxes
        pchart.ViewXY.YAxes(0).AxisThickness = 5
        pchart.ViewXY.YAxes(0).LabelsNumberFormat = "0.000"
        pchart.ViewXY.YAxes(0).LabelsFormat = "0.000"
        pchart.ViewXY.YAxes(0).Units.Color = colorText
        pchart.ViewXY.YAxes(0).Units.Text = "V"
        pchart.ViewXY.YAxes(0).Units.DistanceToAxis = dUnitsDistance
        pchart.ViewXY.YAxes(0).Units.VerticalAlign = Arction.LightningChartUltimate.AlignmentVertical.TopOutside
        pchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        pchart.ViewXY.YAxes(0).MajorDivTickStyle.Color = colorAxes
        pchart.ViewXY.YAxes(0).MinorDivTickStyle.Color = colorAxes
        pchart.ViewXY.YAxes(0).MajorGrid.Color = colorAxes
        pchart.ViewXY.YAxes(0).MajorGrid.Pattern = Arction.LightningChartUltimate.LinePattern.Solid
        pchart.ViewXY.YAxes(0).ScaleNibs.Size = dWidgetSize
        ' As on X, automatic division spacing is off so the code's MajorDiv and MajorDivCount
        ' values stay in force.
        pchart.ViewXY.YAxes(0).AutoDivSpacing = False

        ' Zoom window line settings
        pchart.ViewXY.ZoomRectLine.Color = colorText
        pchart.ViewXY.ZoomRectLine.Pattern = Arction.LightningChartUltimate.LinePattern.Dash

        ' The trace is bound to Y axis 0, the same axis that every Y scaling method changes.
        pls1 = New Arction.LightningChartUltimate.SeriesXY.PointLineSeries(pchart.ViewXY, pchart.ViewXY.YAxes(0))

        pls1.Title.Text = "RF 1"
        pls1.Title.HorizontalAlign = Arction.LightningChartUltimate.AlignmentHorizontal.Left
        pls1.Title.Offset = New Point(0, -10)
        pls1.Title.Visible = False
        pls1.LineStyle.Color = colorData1
        pls1.Title.Color = pls1.LineStyle.Color
        pls1.LineStyle.Width = 1
        ' Points and lines both start visible, matching ShowPoints and ShowLines; the Points and
        ' Lines checkboxes switch them later.
        pls1.LineStyle.AntiAliasing = Arction.LightningChartUltimate.LineAntialias.None
        pls1.Visible = True
        pls1.LineVisible = True
        pls1.PointsVisible = True
        pls1.PointStyle.Height = 5
        pls1.PointStyle.Width = 5
        pls1.PointStyle.Color1 = colorData1
        pls1.PointStyle.Color2 = colorData1
        pls1.MouseInteraction = True
        pchart.ViewXY.PointLineSeries.Add(pls1)

        ' Bars share Y axis 0 with the trace, so histogram mode uses the same Y scaling, zoom and
        ' markers.
        bs1 = New Arction.LightningChartUltimate.SeriesXY.BarSeries(pchart.ViewXY, pchart.ViewXY.YAxes(0))
        barView1 = New Arction.LightningChartUltimate.Views.ViewXY.BarViewOptions(pchart.ViewXY)
        bs1.Title.HorizontalAlign = Arction.LightningChartUltimate.AlignmentHorizontal.Right
        bs1.Title.Color = Yellow
        bs1.Title.Text = "Data"
        bs1.Title.Visible = False
        bs1.Fill.Color = Yellow
        ' The gradient runs from the yellow fill toward black, and the label colour is derived
        ' from the fill in the same way.
        bs1.Fill.GradientColor = Arction.LightningChartUltimate.ChartTools.CalcGradient(bs1.Fill.Color, Color.Black, 50)
        bs1.Fill.GradientDirection = 270
        bs1.Fill.Style = Arction.LightningChartUltimate.RectFillStyle.ColorGradient
        bs1.BarWidth = 20
        bs1.Shadow.Visible = True
        bs1.Shadow.Offset = New Point(2, 2)
        bs1.BorderColor = Color.LightGray
        bs1.LabelStyle.Shadow.Visible = True
        bs1.LabelStyle.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Bold)
        bs1.LabelStyle.VerticalAlign = Arction.LightningChartUltimate.BarsTitleVerticalAlign.Inside
        bs1.LabelStyle.Color = Arction.LightningChartUltimate.ChartTools.CalcGradient(bs1.Fill.Color, Color.FromArgb(100, 255, 255, 255), 70)
        ' No grouping and normal stacking for the single bar series.
        barView1.Grouping = Arction.LightningChartUltimate.BarsGrouping.None
        barView1.Stacking = Arction.LightningChartUltimate.BarsStacking.Normal

        pchart.ViewXY.BarViewOptions = barView1
        pchart.ViewXY.BarSeries.Add(bs1)
        ' Add constant line pcl1
        pcl1 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(pchart.ViewXY, pchart.ViewXY.YAxes(0))
        ' Add constant line pcl2
        pcl2 = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(pchart.ViewXY, pchart.ViewXY.YAxes(0))
        ' Marker lines start hidden at value 0 and are shown and centred only by MkrShowWindows.
        pcl1.LineStyle.Pattern = Arction.LightningChartUltimate.LinePattern.Solid
        pcl1.LineStyle.Width = 3
        pcl1.LineStyle.Color = colorData1
        pcl1.BlinkOnMouseOver = True
        pcl1.Behind = False
        pcl1.MouseInteraction = True
        pcl1.Value = 0
        pcl1.Visible = False
        pcl1.Title.Text = "Mkr1"
        pcl2.LineStyle.Pattern = Arction.LightningChartUltimate.LinePattern.Solid
        pcl2.LineStyle.Width = 3
        pcl2.LineStyle.Color = colorData2
        pcl2.BlinkOnMouseOver = True
        pcl2.Behind = False
        pcl2.MouseInteraction = True
        pcl2.Value = 0
        pcl2.Visible = False
        pcl2.Title.Text = "Mkr2"
        ' Threshold line, hidden at 0 until UpdatePlotGraph runs with ShowGraphThreshold set;
        ' ThresholdSet then moves it.
        pclthresh = New Arction.LightningChartUltimate.SeriesXY.ConstantLine(pchart.ViewXY, pchart.ViewXY.YAxes(0))
        pclthresh.LineStyle.Pattern = Arction.LightningChartUltimate.LinePattern.Solid
        pclthresh.LineStyle.Width = 3
        pclthresh.LineStyle.Color = colorData3
        pclthresh.BlinkOnMouseOver = True
        pclthresh.Behind = False
        pclthresh.MouseInteraction = True
        pclthresh.Value = 0
        pclthresh.Visible = False
        pclthresh.Title.Text = "Thresh"

        ' All three horizontal lines belong to the chart's constant-line collection and are only
        ' hidden or shown afterwards, never removed.
        pchart.ViewXY.ConstantLines.Add(pcl1)
        pchart.ViewXY.ConstantLines.Add(pcl2)
        pchart.ViewXY.ConstantLines.Add(pclthresh)

        ' Vertical marker cursors; their ValueAtXAxis is set from the X slider or centred by
        ' MkrShowWindows.
        plsc1 = New Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor(pchart.ViewXY)
        plsc2 = New Arction.LightningChartUltimate.Views.ViewXY.LineSeriesCursor(pchart.ViewXY)
        ' Crosshair cursors with a small red track point, snapping to data points instead of
        ' spanning the full plot height.
        plsc1.FullHeight = False
        plsc1.SnapToPoints = True
        plsc1.Style = Arction.LightningChartUltimate.CursorStyle.CrossHair
        plsc1.TrackPoint.Shape = Arction.LightningChartUltimate.Shape.Circle
        plsc1.TrackPoint.Height = 5
        plsc1.TrackPoint.Width = 5
        plsc1.TrackPoint.GradientFill = Arction.LightningChartUltimate.GradientFillMarker.Solid
        plsc1.TrackPoint.Color1 = Color.Red
        plsc1.TrackPoint.Color2 = Color.Red
        plsc1.TrackPoint.Color3 = Color.Red
        plsc1.Width = 3
        plsc1.Color = colorData1
        plsc1.Visible = False
        plsc2.FullHeight = False
        plsc2.SnapToPoints = True
        plsc2.Style = Arction.LightningChartUltimate.CursorStyle.CrossHair
        plsc2.TrackPoint.Shape = Arction.LightningChartUltimate.Shape.Circle
        plsc2.TrackPoint.Height = 5
        plsc2.TrackPoint.Width = 5
        plsc2.TrackPoint.GradientFill = Arction.LightningChartUltimate.GradientFillMarker.Solid
        plsc2.TrackPoint.Color1 = Color.Red
        plsc2.TrackPoint.Color2 = Color.Red
        plsc2.TrackPoint.Color3 = Color.Red
        plsc2.Width = 3
        plsc2.Color = colorData2
        plsc2.Visible = False

        pchart.ViewXY.LineSeriesCursors.Add(plsc1)
        pchart.ViewXY.LineSeriesCursors.Add(plsc2)

        pchart.MouseInteraction = True

        ' Chart errors are not raised as exceptions here, and events are not held back until after
        ' drawing.
        pchart.ThrowChartExceptions = False
        pchart.RaiseEventsAfterDraw = False
        PanelChartP.Enabled = True

        pchart.EndUpdate()

    End Sub
    ''' <summary>
    ''' Button front end for RunAutoScalePlot.
    ''' </summary>
    Private Sub AutoScaleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoScaleBtn.Click

        RunAutoScalePlot()
    End Sub
    ''' <summary>
    ''' Fits both axes around the data's centre with a major division rounded up to the next step of
    ''' the ladder in FindRoundValueUp. Because the rounded step is larger than the raw one, ten of
    ''' them span at least the data range, so all the data stays in view.
    ''' </summary>
    Public Sub RunAutoScalePlot()

        Dim dXRange As Double
        Dim dXcent As Double
        Dim dXDiv As Double
        Dim dXDivRnd As Double
        Dim dXMinScale As Double
        Dim dYRange As Double
        Dim dYcent As Double
        Dim dYDiv As Double
        Dim dYDivRnd As Double
        Dim dYMinScale As Double
        ' Despite their names, dMaxAcqTime receives the smallest X value and dXMin the largest,
        ' and the arithmetic below uses them that way.
        Dim dMaxAcqTime As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myXAxisData)
        Dim dXMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myXAxisData)
        Dim dYMax As Double
        Dim dYMin As Double

        dYMin = CenterSpace.NMath.Stats.StatsFunctions.MinValue(myYAxisData)
        dYMax = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(myYAxisData)

        pchart.BeginUpdate()

        dXMinScale = 0.0
        dXRange = 0.0
        ' Example: X data from 0 to 3.5 gives a centre of 1.75 and a raw division of 0.35.
        dXcent = dMaxAcqTime + (dXMin - dMaxAcqTime) / 2
        dXDiv = (dXMin - dMaxAcqTime) / majorGridCount
        dXDivRnd = 0
        ' 0.35 becomes 0.4, so the axis runs from 1.75 - 2 = -0.25 to 1.75 + 2 = 3.75.
        NextRoundScale(dXDiv, dXDivRnd)

        dXMinScale = dXcent - dXDivRnd * (majorGridCount / 2)
        dXRange = dXcent + dXDivRnd * (majorGridCount / 2)
        pchart.ViewXY.XAxis.MajorDivCount = majorGridCount
        pchart.ViewXY.XAxis.MajorDiv = (dXRange - dXMinScale) / majorGridCount
        pchart.ViewXY.XAxis.Maximum = dXRange
        pchart.ViewXY.XAxis.Minimum = dXMinScale

        dYMinScale = 0.0
        dYRange = 0.0
        ' Example: Y data from -1 to 2.4 gives a centre of 0.7 and a raw division of 0.34, which
        ' rounds up to 0.4 for an axis of -1.3 to 2.7. Flat data gives a division of 0, which
        ' NextRoundScale turns into 1e-12 and ReadDisplayScalePerDivision then widens to 0.001.
        dYcent = dYMin + (dYMax - dYMin) / 2
        dYDiv = (dYMax - dYMin) / majorGridCount
        dYDivRnd = 0
        NextRoundScale(dYDiv, dYDivRnd)

        dYMinScale = dYcent - dYDivRnd * (majorGridCount / 2)
        dYRange = dYcent + dYDivRnd * (majorGridCount / 2)
        ' SetRange writes both limits together; MajorDiv is then recomputed from the limits
        ' actually set.
        pchart.ViewXY.YAxes(0).SetRange(dYMinScale, dYRange)

        pchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        pchart.ViewXY.YAxes(0).MajorDiv = (dYRange - dYMinScale) / majorGridCount
        pchart.EndUpdate()

        ' Refreshes the per-division labels, which also applies the 0.001 minimum division.
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' Rounds a per-division value up to the next tidy step. The value is scaled into a band of 1
    ''' to 1000 by a power of 1000, rounded to an Integer and stepped up by FindRoundValueUp, and
    ''' the result is scaled back. Example: 0.35 is 350 in thousandths, 350 becomes 400, so the
    ''' output is 0.4.
    ''' </summary>
    Private Sub NextRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Dim tdel5 As Double
        Dim tdel2 As Double
        Dim tExp12 As Double
        Dim tExp9 As Double
        Dim tExp6 As Double
        Dim tExp3 As Double
        Dim tExp1 As Double
        Dim tposExp3 As Double
        Dim tposExp6 As Double
        Dim tposExp9 As Double
        Dim tposExp12 As Double
        Dim tposExp15 As Double
        Dim tposExp18 As Double
        Dim lTestNum As Integer
        tExp12 = 0.000000000001
        tExp9 = 0.000000001
        tExp6 = 0.000001
        tExp3 = 0.001
        tExp1 = 1
        tposExp3 = 1.0E+03
        tposExp6 = 1.0E+06
        tposExp9 = 1.0E+09
        tposExp12 = 1.0E+12
        tposExp15 = 1.0E+15
        tposExp18 = 1.0E+18
        tdel5 = 0.00000000000001
        tdel2 = 0.000000000000002
        Dim dQ As Double
        ' Inputs above 1e9 are returned unchanged; no rounding is tried.
        dQ = ScaleIn / tposExp9
        Dim nQ As Integer
        If dQ > 1 Then
            ScaleOut = ScaleIn
        ElseIf ScaleIn < 1 Then
            ' Everything below 1e-9 lands in this first band, including zero and negative values:
            ' those give 0 or less here, which FindRoundValueUp turns into 1, so the result is
            ' 1e-12.
            If ScaleIn / tExp12 < 1000 Then
                ' Assigning the Double to an Integer rounds to the nearest whole number (halves to
                ' even), so 999.7 becomes 1000 and is stepped up to 2000.
                lTestNum = ScaleIn / tExp12
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tExp12

            ElseIf ScaleIn / tExp9 >= 1 And ScaleIn / tExp9 < 1000 Then

                lTestNum = ScaleIn / tExp9
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tExp9

            ElseIf ScaleIn / tExp6 >= 1 And ScaleIn / tExp6 < 1000 Then


                lTestNum = ScaleIn / tExp6
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tExp6

            ElseIf ScaleIn / tExp3 >= 1 And ScaleIn / tExp3 < 1000 Then

                lTestNum = ScaleIn / tExp3
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tExp3

            Else
                ScaleOut = ScaleIn
            End If
        Else

            ' Values from 1 upward use bands of 1, 1e3, 1e6 and higher; e.g. 35 stays in the unit
            ' band and becomes 50.
            If ScaleIn / tExp1 >= 1 And ScaleIn / tExp1 < 1000 Then
                lTestNum = ScaleIn / tExp1
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tExp1

            ElseIf ScaleIn / tposExp3 >= 1 And ScaleIn / tposExp3 < 1000 Then
                lTestNum = ScaleIn / tposExp3
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp3

            ElseIf ScaleIn / tposExp6 >= 1 And ScaleIn / tposExp6 < 1000 Then
                lTestNum = ScaleIn / tposExp6
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp6


            ElseIf ScaleIn / tposExp9 >= 1 And ScaleIn / tposExp9 < 1000 Then
                lTestNum = ScaleIn / tposExp9
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp9

            ElseIf ScaleIn / tposExp12 >= 1 And ScaleIn / tposExp12 < 1000 Then
                lTestNum = ScaleIn / tposExp12
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp12


            ElseIf ScaleIn / tposExp15 >= 1 And ScaleIn / tposExp15 < 1000 Then
                lTestNum = ScaleIn / tposExp15
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp15

            ElseIf ScaleIn / tposExp18 >= 1 And ScaleIn / tposExp18 < 1000 Then
                lTestNum = ScaleIn / tposExp18
                FindRoundValueUp(lTestNum, nQ)
                ScaleOut = nQ * tposExp18
            Else
                ScaleOut = ScaleIn
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rounds a per-division value down to the previous tidy step, the opposite of NextRoundScale,
    ''' using FindRoundValueDn within bands of 1000. Example: 0.35 is 350 thousandths, which becomes
    ''' 200, giving 0.2.
    ''' </summary>
    Private Sub PrevRoundScale(ByVal ScaleIn As Double, ByRef ScaleOut As Double)
        Dim tExpP18, tExp12 As Double
        Dim tExpP1, tExp9 As Double
        Dim tExpP3 As Double
        Dim tExp6 As Double
        Dim tExpP6 As Double
        Dim tExpP9 As Double
        Dim tExp3 As Double
        Dim tExpP12 As Double
        Dim tExpP15 As Double
        Dim tExpPOW As Double
        Dim lTestNum As Integer
        Dim nQ As Integer
        Dim dQ As Double
        tExp12 = 0.000000000001
        tExp9 = 0.000000001
        tExp6 = 0.000001
        tExp3 = 0.001
        tExpP1 = 1.0#
        tExpP3 = 1.0E+03
        tExpP6 = 1.0E+06
        tExpP9 = 1.0E+09
        tExpP12 = 1.0E+12
        tExpP15 = 1.0E+15
        tExpP18 = 1.0E+18
        tExpPOW = 1.0#
        If ScaleIn < 1 Then
            dQ = ScaleIn / tExp12
            ' Values below 1e-12, including zero and negatives, are returned unchanged, so
            ' repeated zoom-in stops there.
            If dQ < 1 Then

                ScaleOut = ScaleIn
            ElseIf ScaleIn / tExp12 >= 1 And ScaleIn / tExp12 < 1000 Then

                lTestNum = ScaleIn / tExp12
                ' tExpPOW is 0.5 only when the band value is 1 or less, which halves the step at
                ' the bottom of a band: 0.001 gives 1 × 0.001 × 0.5 = 0.0005.
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExp12 * tExpPOW

            ElseIf ScaleIn / tExp9 >= 1 And ScaleIn / tExp9 < 1000 Then

                lTestNum = ScaleIn / tExp9
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExp9 * tExpPOW

            ElseIf ScaleIn / tExp6 >= 1 And ScaleIn / tExp6 < 1000 Then
                lTestNum = ScaleIn / tExp6
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExp6 * tExpPOW

            ElseIf ScaleIn / tExp3 >= 1 And ScaleIn / tExp3 < 1000 Then
                lTestNum = ScaleIn / tExp3
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExp3 * tExpPOW

            Else
                ScaleOut = ScaleIn
            End If
        Else
            ' Same stepping for values of 1 and above, e.g. 7 becomes 5 and 150 becomes 100.
            If ScaleIn / tExpP1 >= 1 And ScaleIn / tExpP1 < 1000 Then
                lTestNum = ScaleIn / tExpP1
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExpP1 * tExpPOW

            ElseIf ScaleIn / tExpP3 >= 1 And ScaleIn / tExpP3 < 1000 Then
                lTestNum = ScaleIn / tExpP3
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExpP3 * tExpPOW

            ElseIf ScaleIn / tExpP6 >= 1 And ScaleIn / tExpP6 < 1000 Then
                lTestNum = ScaleIn / tExpP6
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExpP6 * tExpPOW

            ElseIf ScaleIn / tExpP9 >= 1 And ScaleIn / tExpP9 < 1000 Then
                lTestNum = ScaleIn / tExpP9
                FindRoundValueDn(lTestNum, tExpPOW, nQ)
                ScaleOut = nQ * tExpP9 * tExpPOW

            ElseIf ScaleIn / tExpP12 >= 1 And ScaleIn / tExpP12 < 1000 Then
                lTestNum = ScaleIn / tExpP12
                FindRoundValueDn(lTestNum, tExpPOW, nQ)

                ScaleOut = nQ * tExpP12 * tExpPOW

            ElseIf ScaleIn / tExpP15 >= 1 And ScaleIn / tExpP15 < 1000 Then

                lTestNum = ScaleIn / tExpP15
                FindRoundValueDn(lTestNum, tExpPOW, nQ)

                ScaleOut = nQ * tExpP15 * tExpPOW

            ElseIf ScaleIn / tExpP18 > 1 And ScaleIn / tExpP18 < 1000 Then

                lTestNum = ScaleIn / tExpP18
                FindRoundValueDn(lTestNum, tExpPOW, nQ)

                ScaleOut = nQ * tExpP18 * tExpPOW

            Else
                ScaleOut = ScaleIn
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps an Integer to the next value on the ladder 1, 2, 5, 10, 20, 50, 100, 200, 400, 500,
    ''' 1000, 2000, 4000, 8000. For inputs from 0 to 3999 the output is always strictly larger than
    ''' the input, e.g. 4 gives 5, 49 gives 50 and 399 gives 400.
    ''' </summary>
    Private Sub FindRoundValueUp(ByVal Scale As Integer, ByRef NumOut As Integer)
        Dim lScaleVal As Integer = Scale

        If lScaleVal >= 4000 Then
            NumOut = 8000
        ElseIf lScaleVal >= 2000 And lScaleVal <= 3999 Then
            NumOut = 4000
        ElseIf lScaleVal >= 1000 And lScaleVal <= 1999 Then
            NumOut = 2000
        ElseIf lScaleVal >= 500 And lScaleVal <= 999 Then
            NumOut = 1000
        ElseIf lScaleVal >= 400 And lScaleVal <= 499 Then
            NumOut = 500

        ElseIf lScaleVal >= 200 And lScaleVal <= 399 Then
            NumOut = 400
        ElseIf lScaleVal >= 100 And lScaleVal <= 199 Then
            NumOut = 200
        ElseIf lScaleVal >= 50 And lScaleVal <= 99 Then
            NumOut = 100

        ElseIf lScaleVal >= 20 And lScaleVal <= 49 Then
            NumOut = 50
        ElseIf lScaleVal >= 10 And lScaleVal <= 19 Then
            NumOut = 20
        ElseIf lScaleVal >= 5 And lScaleVal <= 9 Then
            NumOut = 10

        ElseIf lScaleVal >= 2 And lScaleVal <= 4 Then
            NumOut = 5
        ElseIf lScaleVal >= 1 And lScaleVal <= 2 Then
            ' A value of 2 is already caught by the branch above, so only 1 reaches this branch
            ' and becomes 2.
            NumOut = 2
        ElseIf lScaleVal < 1 Then
            ' Zero and negative inputs map to the smallest step.
            NumOut = 1
        End If
    End Sub
    ''' <summary>
    ''' Maps an Integer down to the previous value on the ladder used by FindRoundValueUp, e.g. 10
    ''' gives 5, 150 gives 100 and 2 gives 1. DivideFact is reset to 1 on every call and changed
    ''' only in the lowest branch.
    ''' </summary>
    Private Sub FindRoundValueDn(ByVal Scale As Integer, ByRef DivideFact As Double, ByRef NumOut As Integer)
        Dim lScaleVal As Integer
        DivideFact = 1.0#
        lScaleVal = Scale
        If lScaleVal > 4001 Then
            NumOut = 4000
        ElseIf lScaleVal >= 2001 And lScaleVal <= 4000 Then
            NumOut = 2000
        ElseIf lScaleVal >= 1001 And lScaleVal <= 2000 Then
            NumOut = 1000
        ElseIf lScaleVal >= 501 And lScaleVal <= 1000 Then
            NumOut = 500
        ElseIf lScaleVal >= 401 And lScaleVal <= 500 Then
            NumOut = 400
        ElseIf lScaleVal >= 201 And lScaleVal <= 400 Then
            NumOut = 200
        ElseIf lScaleVal >= 101 And lScaleVal <= 200 Then
            NumOut = 100
        ElseIf lScaleVal >= 51 And lScaleVal <= 100 Then
            NumOut = 50
        ElseIf lScaleVal >= 21 And lScaleVal <= 50 Then
            NumOut = 20
        ElseIf lScaleVal >= 11 And lScaleVal <= 20 Then
            NumOut = 10
        ElseIf lScaleVal >= 6 And lScaleVal <= 10 Then
            NumOut = 5
        ElseIf lScaleVal >= 3 And lScaleVal <= 5 Then
            NumOut = 2
        ElseIf lScaleVal = 2 Then
            NumOut = 1
        ElseIf lScaleVal <= 1 Then
            ' At 1 or below there is no smaller whole step, so the caller is told to halve 1
            ' instead.
            DivideFact = 0.5
            NumOut = 1
        End If

    End Sub

    Private Sub MkrBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrBox.CheckedChanged


    End Sub
    ''' <summary>
    ''' Checking the box shows and centres the markers; clearing it hides them and the slider
    ''' controls.
    ''' </summary>
    Private Sub MkrBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrBox.Click

        If MkrBox.Checked = True Then
            MkrShowWindows()
        Else
            MkrHideWindows()
        End If

    End Sub
    ''' <summary>
    ''' Colours the sliders' inactive LEDs to show which marker they drive: yellow for marker 1 and
    ''' lime green for marker 2.
    ''' </summary>
    Private Sub SetUpMarkerToCursor()
        Select Case MkrSelect.SelectedIndex
            Case 0

                CursorXSet.InactiveLedColor = System.Drawing.Color.Yellow
                CursorYSet.InactiveLedColor = System.Drawing.Color.Yellow

            Case 1
                CursorXSet.InactiveLedColor = System.Drawing.Color.LimeGreen
                CursorYSet.InactiveLedColor = System.Drawing.Color.LimeGreen

        End Select

    End Sub
    ''' <summary>
    ''' Toggles the sliders between marker 1 and marker 2; the index change also recolours the
    ''' sliders through MkrSelect_SelectedIndexChanged, and the readouts are then refreshed.
    ''' </summary>
    Private Sub MarkerAdvancebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerAdvancebtn.Click
        Select Case MkrSelect.SelectedIndex
            Case 0

                MkrSelect.SelectedIndex = 1

            Case 1

                MkrSelect.SelectedIndex = 0


        End Select
        UpdateMarkers()


    End Sub
    ''' <summary>
    ''' Writes both markers' X and Y values and their absolute differences into the readout labels,
    ''' with X in s_TimeUnits and Y in s_BaseUnitsY.
    ''' </summary>
    Private Sub UpdateMarkers()

        VMkr1X.Text = RoundAndFormat(plsc1.ValueAtXAxis, s_TimeUnits)
        VMkr2X.Text = RoundAndFormat(plsc2.ValueAtXAxis, s_TimeUnits)

        VMkr1Y.Text = RoundAndFormat(pcl1.Value, s_BaseUnitsY)
        VMkr2Y.Text = RoundAndFormat(pcl2.Value, s_BaseUnitsY)
        VMkrXDelta.Text = RoundAndFormat(Math.Abs(plsc1.ValueAtXAxis - plsc2.ValueAtXAxis), s_TimeUnits)
        Dim s_DeltaUnitsY As String
        s_DeltaUnitsY = s_BaseUnitsY
        ' The difference of two dBm readings is a ratio, so the Y delta is labelled dB.
        If s_DeltaUnitsY = "dBm" Then
            s_DeltaUnitsY = "dB"
        End If
        VMkrYDelta.Text = RoundAndFormat(Math.Abs(pcl1.Value - pcl2.Value), s_DeltaUnitsY)
    End Sub
    ''' <summary>
    ''' Formats a number with sNumFormat, converts the result back to a Double and then to a string
    ''' before appending the unit. The rounding comes from sNumFormat, but trailing zeros it adds
    ''' are lost, e.g. "2.500" comes back as "2.5".
    ''' </summary>
    Private Function RoundAndFormat(ByVal NumIn As Double, ByVal sUnit As String) As String
        Dim tempD#
        Dim tstr$
        RoundAndFormat = ""
        tempD = Format(NumIn, sNumFormat)
        tstr = tempD.ToString
        RoundAndFormat = tstr & " " & sUnit
    End Function
    Private Sub MkrSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrSelect.SelectedIndexChanged
        SetUpMarkerToCursor()

    End Sub
    ''' <summary>
    ''' Turns the slider positions into axis values for the selected marker: each slider's fraction
    ''' of CursorControlPoints is applied to the currently visible axis range. Both sliders call
    ''' this on every change, so the marker follows the view's current limits, not the data's.
    ''' </summary>
    Private Sub UpdateCursorPositions()

        Dim dMaxTimeVal As Double
        Dim dMinTimeVal As Double
        Dim dMaxBaseVal As Double
        Dim dMinBaseVal As Double
        Dim iXCordpoint As Integer
        Dim iYCordpoint As Integer
        Dim dXPercentPoint As Double
        Dim dYPercentPoint As Double
        ' Both sliders run from 0 to CursorControlPoints, reset on each call so the fraction below
        ' always uses that scale.
        CursorXSet.Maximum = CursorControlPoints
        CursorYSet.Maximum = CursorControlPoints
        CursorXSet.Minimum = 0
        CursorYSet.Minimum = 0
        iXCordpoint = CursorXSet.Value
        iYCordpoint = CursorYSet.Value

        dMaxTimeVal = pchart.ViewXY.XAxis.Maximum


        dMinTimeVal = pchart.ViewXY.XAxis.Minimum


        dMaxBaseVal = pchart.ViewXY.YAxes(0).Maximum
        dMinBaseVal = pchart.ViewXY.YAxes(0).Minimum

        ' The / operator on two Integers yields a Double in VB, so the fraction is not truncated
        ' to 0 or 1.
        dXPercentPoint = iXCordpoint / CursorControlPoints
        Dim tMkr1TimeVal As Double
        ' Example: an X slider at a quarter of CursorControlPoints on an axis of -0.25 to 3.75
        ' gives 4 × 0.25 - 0.25 = 0.75.
        tMkr1TimeVal = (dMaxTimeVal - dMinTimeVal) * dXPercentPoint + dMinTimeVal

        Dim tMkrBaseVal As Double
        dYPercentPoint = iYCordpoint / CursorControlPoints
        tMkrBaseVal = (dMaxBaseVal - dMinBaseVal) * dYPercentPoint + dMinBaseVal


        pchart.BeginUpdate()
        ' Only the selected marker moves; the other keeps its last position.
        Select Case MkrSelect.SelectedIndex
            Case 0
                plsc1.ValueAtXAxis = tMkr1TimeVal
                pcl1.Value = tMkrBaseVal
            Case 1
                plsc2.ValueAtXAxis = tMkr1TimeVal
                pcl2.Value = tMkrBaseVal
        End Select
        pchart.EndUpdate()
        CursorXSet.Update()
        CursorYSet.Update()
        UpdateMarkers()
    End Sub

    Private Sub CursorYSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CursorYSet.ValueChanged
        UpdateCursorPositions()

    End Sub
    Private Sub CursorXSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CursorXSet.ValueChanged
        UpdateCursorPositions()

    End Sub
    ''' <summary>
    ''' Checkbox front ends for line and point visibility on the trace series.
    ''' </summary>
    Private Sub LinesBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinesBox.Click
        If LinesBox.Checked = True Then
            ShowLines()
        Else
            HideLines()
        End If
    End Sub
    Private Sub PointsBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointsBox.Click
        If PointsBox.Checked = True Then
            ShowPoints()
        Else
            HidePoints()
        End If

    End Sub
    ''' <summary>
    ''' The show and hide methods also set the matching checkbox, so calling them from outside keeps
    ''' the checkbox in step with the chart.
    ''' </summary>
    Public Sub ShowPoints()
        pchart.BeginUpdate()

        pls1.PointsVisible = True
        pchart.EndUpdate()
        PointsBox.Checked = True
    End Sub
    Public Sub HidePoints()
        pchart.BeginUpdate()

        pls1.PointsVisible = False

        pchart.EndUpdate()
        PointsBox.Checked = False

    End Sub
    Public Sub ShowLines()
        pchart.BeginUpdate()

        pls1.LineVisible = True

        pchart.EndUpdate()
        LinesBox.Checked = True

    End Sub
    Public Sub HideLines()
        pchart.BeginUpdate()

        pls1.LineVisible = False

        pchart.EndUpdate()
        LinesBox.Checked = False

    End Sub


    ''' <summary>
    ''' With ScrollControl clear, this and YAxisUp zoom Y out by one tidy step; with it checked they
    ''' move the Y view up one division.
    ''' </summary>
    Private Sub ShapeLed4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed4.Click
        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndUpY()
        Else
            'do the scroll
            ScrollYUp()
        End If
    End Sub
    Private Sub YAxisUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisUp.Click
        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndUpY()
        Else
            'do the scroll
            ScrollYUp()
        End If
    End Sub
    ''' <summary>
    ''' With ScrollControl clear, this and YAxisDown zoom Y in by one tidy step; with it checked
    ''' they move the Y view down one division.
    ''' </summary>
    Private Sub ShapeLed5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed5.Click
        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndDnY()
        Else
            'do the scroll
            ScrollYDn()
        End If
    End Sub
    Private Sub YAxisDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisDown.Click
        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndDnY()
        Else
            'do the scroll
            ScrollYDn()
        End If
    End Sub
    ''' <summary>
    ''' With ScrollControl clear, this and ScaleRndVoltsUpBtn zoom X out by one tidy step; with it
    ''' checked they move the X view right one division.
    ''' </summary>
    Private Sub ShapeLed7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed7.Click

        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndUp()
        Else
            'do the scroll
            ScrollXUp()
        End If

    End Sub
    Private Sub ScaleRndVoltsUpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsUpBtn.Click

        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndUp()
        Else
            'do the scroll
            ScrollXUp()
        End If

    End Sub
    ''' <summary>
    ''' With ScrollControl clear, this and ScaleRndVoltsDnBtn zoom X in by one tidy step; with it
    ''' checked they move the X view left one division.
    ''' </summary>
    Private Sub ShapeLed8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed8.Click

        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndDn()
        Else
            'do the scroll
            ScrollXDn()

        End If
    End Sub
    Private Sub ScaleRndVoltsDnBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsDnBtn.Click

        If ScrollControl.Checked = False Then
            'Do the normal zoom control
            ScaleZoomVoltRndDn()
        Else
            'do the scroll
            ScrollXDn()

        End If
    End Sub
    ''' <summary>
    ''' Moves both X limits up by the current major division, keeping the span: 0 to 10 with 1 per
    ''' division becomes 1 to 11.
    ''' </summary>
    Private Sub ScrollXUp()
        Dim dXMaxT As Double
        Dim dXMinT As Double
        Dim dXDiv As Double

        dXDiv = pchart.ViewXY.XAxis.MajorDiv
        Dim tMaxXCent As Double
        tMaxXCent = 0
        Dim tMinXCent As Double
        Dim temp1 As Double
        temp1 = pchart.ViewXY.XAxis.Minimum
        Dim temp2 As Double
        temp2 = pchart.ViewXY.XAxis.Maximum
        dXMaxT = 0
        dXMinT = 0

        dXMaxT = temp2 + dXDiv
        dXMinT = temp1 + dXDiv
        pchart.BeginUpdate()

        pchart.ViewXY.XAxis.Maximum = dXMaxT
        pchart.ViewXY.XAxis.Minimum = dXMinT

        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Moves both X limits down by the current major division, keeping the span.
    ''' </summary>
    Private Sub ScrollXDn()
        Dim dXMaxT As Double
        Dim dXMinT As Double
        Dim dXDiv As Double

        dXDiv = pchart.ViewXY.XAxis.MajorDiv
        Dim tMaxXCent As Double = 0
        Dim tMinXCent As Double
        Dim temp1 As Double
        temp1 = pchart.ViewXY.XAxis.Minimum
        Dim temp2 As Double
        temp2 = pchart.ViewXY.XAxis.Maximum
        dXMaxT = 0
        dXMinT = 0

        dXMaxT = temp2 - dXDiv
        dXMinT = temp1 - dXDiv
        pchart.BeginUpdate()

        pchart.ViewXY.XAxis.Maximum = dXMaxT
        pchart.ViewXY.XAxis.Minimum = dXMinT

        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Moves both Y limits up by the current major division, keeping the span.
    ''' </summary>
    Private Sub ScrollYUp()

        Dim dYMaxV As Double
        Dim dYMinV As Double
        Dim dYDiv As Double

        dYDiv = pchart.ViewXY.YAxes(0).MajorDiv
        Dim tMaxYCent As Double
        tMaxYCent = 0
        Dim tMinYCent As Double
        Dim temp1 As Double
        temp1 = pchart.ViewXY.YAxes(0).Minimum
        Dim temp2 As Double
        temp2 = pchart.ViewXY.YAxes(0).Maximum
        dYMaxV = 0
        dYMinV = 0

        dYMaxV = temp2 + dYDiv
        dYMinV = temp1 + dYDiv
        pchart.BeginUpdate()

        pchart.ViewXY.YAxes(0).Maximum = dYMaxV
        pchart.ViewXY.YAxes(0).Minimum = dYMinV

        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Moves both Y limits down by the current major division, keeping the span.
    ''' </summary>
    Private Sub ScrollYDn()

        Dim dYMaxV As Double
        Dim dYMinV As Double
        Dim dYDiv As Double

        dYDiv = pchart.ViewXY.YAxes(0).MajorDiv
        Dim tMaxYCent As Double
        tMaxYCent = 0
        Dim tMinYCent As Double
        Dim temp1 As Double
        temp1 = pchart.ViewXY.YAxes(0).Minimum
        Dim temp2 As Double
        temp2 = pchart.ViewXY.YAxes(0).Maximum
        dYMaxV = 0
        dYMinV = 0

        dYMaxV = temp2 - dYDiv
        dYMinV = temp1 - dYDiv
        pchart.BeginUpdate()

        pchart.ViewXY.YAxes(0).Maximum = dYMaxV
        pchart.ViewXY.YAxes(0).Minimum = dYMinV

        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Zooms X out around the current centre: the present division is rounded to three decimals and
    ''' then stepped up by NextRoundScale.
    ''' </summary>
    Public Sub ScaleZoomVoltRndUp()
        Dim dXMax As Double = 0
        Dim dXMin As Double = 0
        Dim dXCent As Double = 0
        Dim dXDiv As Double = 0
        dXCent = pchart.ViewXY.XAxis.Minimum + (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / 2
        dXDiv = (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / majorGridCount
        Dim dXdivr As Double
        ' Rounding to thousandths keeps small floating-point error from pushing the value into the
        ' next step; a division below 0.0005 becomes 0, ends up as 1e-12 and is widened back to
        ' 0.001 by ReadDisplayScalePerDivision.
        dXdivr = Math.Round((dXDiv * 1000)) / 1000
        dXDiv = dXdivr
        Dim dXDivRnd As Double = 0
        Dim tTrunBase As Double = 0
        Dim tmaxVdeal As Double = pchart.ViewXY.XAxis.MajorDiv
        Dim tMaxCent As Double = 0
        Dim tMinCent As Double = 0
        Dim tMaxRange As Double = 0
        ' Example: an axis of 0 to 3.5 has centre 1.75 and division 0.35, which becomes 0.4,
        ' giving -0.25 to 3.75.
        NextRoundScale(dXDiv, dXDivRnd)
        dXMax = dXCent + dXDivRnd * majorGridCount / 2
        dXMin = dXCent - dXDivRnd * majorGridCount / 2
        pchart.BeginUpdate()

        pchart.ViewXY.XAxis.Maximum = dXMax
        pchart.ViewXY.XAxis.Minimum = dXMin
        pchart.ViewXY.XAxis.MajorDiv = dXDivRnd
        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Zooms X in around the current centre using PrevRoundScale: for the same 0 to 3.5 axis, 0.35
    ''' becomes 0.2 and the axis becomes 0.75 to 2.75.
    ''' </summary>
    Public Sub ScaleZoomVoltRndDn()
        Dim dXMax As Double = 0
        Dim dXMin As Double = 0
        Dim dXCent As Double = 0
        Dim dXDiv As Double = 0
        dXCent = pchart.ViewXY.XAxis.Minimum + (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / 2
        dXDiv = (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / majorGridCount
        Dim dXdivr As Double
        dXdivr = Math.Round((dXDiv * 1000)) / 1000
        dXDiv = dXdivr
        Dim dXDivRnd As Double = 0
        Dim tTrunBase As Double = 0
        Dim tmaxVdeal As Double = pchart.ViewXY.XAxis.MajorDiv
        Dim tMaxCent As Double = 0
        Dim tMinCent As Double = 0
        Dim tMaxRange As Double = 0
        PrevRoundScale(dXDiv, dXDivRnd)
        dXMax = dXCent + dXDivRnd * majorGridCount / 2
        dXMin = dXCent - dXDivRnd * majorGridCount / 2

        pchart.BeginUpdate()

        pchart.ViewXY.XAxis.Maximum = dXMax
        pchart.ViewXY.XAxis.Minimum = dXMin
        pchart.ViewXY.XAxis.MajorDiv = dXDivRnd
        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub
    ''' <summary>
    ''' Y counterpart of ScaleZoomVoltRndUp: -1 to 2.4 has centre 0.7 and division 0.34, which
    ''' becomes 0.4, giving -1.3 to 2.7.
    ''' </summary>
    Public Sub ScaleZoomVoltRndUpY()
        Dim dYMaxV As Double = pchart.ViewXY.YAxes(0).Maximum
        Dim dYMinV As Double = pchart.ViewXY.YAxes(0).Minimum
        Dim dYDivRnd As Double = 0
        Dim dYMaxT As Double = 0
        Dim dYMinT As Double = 0
        Dim dYCent As Double = dYMinV + (dYMaxV - dYMinV) / 2
        Dim dYDiv As Double = (dYMaxV - dYMinV) / majorGridCount
        Dim dYdivr As Double = Math.Round((dYDiv * 1000)) / 1000
        dYDiv = dYdivr

        NextRoundScale(dYDiv, dYDivRnd)
        dYMinT = dYCent - dYDivRnd * (majorGridCount / 2)
        dYMaxT = dYCent + dYDivRnd * (majorGridCount / 2)
        pchart.BeginUpdate()

        pchart.ViewXY.YAxes(0).Maximum = dYMaxT
        pchart.ViewXY.YAxes(0).Minimum = dYMinT
        pchart.ViewXY.YAxes(0).MajorDiv = (dYMaxT - dYMinT) / majorGridCount
        pchart.EndUpdate()
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' Y counterpart of ScaleZoomVoltRndDn: a division of 0.34 becomes 0.2, so the axis narrows to
    ''' 0.7 ± 1.
    ''' </summary>
    Public Sub ScaleZoomVoltRndDnY()
        Dim dYMaxV As Double = pchart.ViewXY.YAxes(0).Maximum
        Dim dYMinV As Double = pchart.ViewXY.YAxes(0).Minimum
        Dim dYDivRnd As Double = 0
        Dim dYMaxT As Double = 0
        Dim dYMinT As Double = 0
        Dim dYCent As Double = dYMinV + (dYMaxV - dYMinV) / 2
        Dim dYDiv As Double = (dYMaxV - dYMinV) / majorGridCount
        Dim dYdivr As Double = Math.Round((dYDiv * 1000)) / 1000
        dYDiv = dYdivr

        PrevRoundScale(dYDiv, dYDivRnd)
        dYMinT = dYCent - dYDivRnd * (majorGridCount / 2)
        dYMaxT = dYCent + dYDivRnd * (majorGridCount / 2)
        pchart.BeginUpdate()

        pchart.ViewXY.YAxes(0).Maximum = dYMaxT
        pchart.ViewXY.YAxes(0).Minimum = dYMinT
        pchart.ViewXY.YAxes(0).MajorDiv = (dYMaxT - dYMinT) / majorGridCount
        pchart.EndUpdate()
        ReadDisplayScalePerDivision()

    End Sub
    ''' <summary>
    ''' Refreshes the marker readouts if they are showing, enforces a minimum division of 0.001 on
    ''' each axis, and writes the per-division step into XPerDivA and YPerDivA with a unit prefix
    ''' chosen by UnitConverter. Every zoom, scroll and typed-scale method ends by calling it.
    ''' </summary>
    Private Sub ReadDisplayScalePerDivision()

        Dim dXMaxVal As Double
        Dim dYMaxVal As Double
        Dim dYMinVal As Double
        Dim iMajDiv As Integer
        Dim iMajDivY As Integer
        Dim sScaleStringX As String
        Dim sScaleStringY As String
        Dim dMaxXRnd As Double
        Dim dMinXRnd As Double
        Dim dMaxYRnd As Double
        Dim dMinYRnd As Double
        Dim sTimeUnits1 As String
        Dim sBaseUnits1 As String
        Dim dTimeMult As Double
        Dim dBaseMult As Double
        Dim sTempScaleStringX As String = ""
        Dim sTempScaleStringY As String = ""
        Dim dScaleX As Double
        Dim dScaleY As Double
        ' Readouts are refreshed only while the marker panel is visible.
        If MPanel.Visible = True Then
            UpdateMarkers()
        End If
        pchart.BeginUpdate()
        XPerDivA.Text = ""
        YPerDivA.Text = ""

        sScaleStringX = ""
        sScaleStringY = ""

        sTempScaleStringX = ""
        sTempScaleStringY = ""
        dTimeMult = TimeMult
        dBaseMult = 1

        dXMaxVal = pchart.ViewXY.XAxis.MajorDiv
        iMajDiv = pchart.ViewXY.XAxis.MajorDivCount
        dMaxXRnd = pchart.ViewXY.XAxis.Maximum
        dMinXRnd = pchart.ViewXY.XAxis.Minimum

        dMaxYRnd = pchart.ViewXY.YAxes(0).Maximum
        dMinYRnd = pchart.ViewXY.YAxes(0).Minimum
        iMajDivY = pchart.ViewXY.YAxes(0).MajorDivCount

        Dim dVertDiv As Double
        Dim tdVdvi As Double
        Dim dXDiv As Double, dYDiv As Double
        Dim tdMxvr As Double
        Dim tdMnvr As Double = 0
        Dim tdMxXmr As Double
        Dim tdMnXmr As Double
        Dim temp As Double
        ' The step is taken from the axis limits, not from MajorDiv, so it matches what the labels
        ' below describe.
        dXDiv = (dMaxXRnd - dMinXRnd) / majorGridCount
        dYDiv = (dMaxYRnd - dMinYRnd) / majorGridCount
        temp = 0
        ' A span under 0.01 is widened to 0.01 around its centre: 1.000 to 1.004 becomes 0.997 to
        ' 1.007, ten divisions of 0.001.
        If dXDiv < 0.001 Then
            dXDiv = 0.001
            temp = ((pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / 2) + pchart.ViewXY.XAxis.Minimum
            pchart.ViewXY.XAxis.Maximum = temp + majorGridCount / 2 * 0.001
            pchart.ViewXY.XAxis.Minimum = temp - majorGridCount / 2 * 0.001

        End If
        If dYDiv < 0.001 Then
            dYDiv = 0.001
            temp = ((pchart.ViewXY.YAxes(0).Maximum - pchart.ViewXY.YAxes(0).Minimum) / 2) + pchart.ViewXY.YAxes(0).Minimum
            pchart.ViewXY.YAxes(0).Maximum = temp + majorGridCount / 2 * 0.001
            pchart.ViewXY.YAxes(0).Minimum = temp - majorGridCount / 2 * 0.001
        End If
        Dim sTempUnitY As String
        sTempUnitY = UCase(s_BaseUnitsY)
        ' The Y scale factor follows s_BaseUnitsY, compared without case: MHz values are
        ' multiplied up to Hz in UnitConverter, while us and ns values are divided down to
        ' seconds.
        Select Case sTempUnitY
            Case "MHZ"
                dScaleY = 0.000001
                Dim dTempYdv As Double
                ' The step is rounded to the nearest millionth, i.e. a whole Hz when the unit is
                ' MHz: 0.2500004 becomes 0.25.
                dTempYdv = Format((dYDiv * 1000000), "#0") / 1000000
                dYDiv = dTempYdv

            Case "US"
                dScaleY = 1000000
            Case "NS"
                dScaleY = 1000000000
            Case Else
                dScaleY = 1
        End Select
        Dim sTempUnitT As String
        sTempUnitT = UCase(s_TimeUnits)
        ' The X scale factor follows s_TimeUnits in the same way; for MHz the step is rounded to
        ' three decimals, e.g. 0.12345 becomes 0.123.
        Select Case sTempUnitT
            Case "US"
                dTimeMult = 1000000
            Case "NS"
                dTimeMult = 1000000000
            Case "MHZ"
                dTimeMult = 0.000001
                Dim dTempYdv As Double
                dTempYdv = Format((dXDiv * 1000), "#0") / 1000
                dXDiv = dTempYdv
            Case Else
                dTimeMult = 1
        End Select
        ' The X label uses s_BaseUnits as its unit text. Example: units "us" and a step of 0.4
        ' give 4e-7, which UnitConverter shows as 400 with an n prefix.
        UnitConverter(s_BaseUnits, dTimeMult, dXDiv, sScaleStringX)
        ' Steps under 1 dB are shown as they are, with no prefix, since SI prefixes do not apply
        ' to decibels.
        If s_BaseUnitsYMkr = "dB" And dYDiv < 1 Then
            sScaleStringY = Format(dYDiv, sNumFormat) & " " & s_BaseUnitsYMkr
        Else
            Dim tBaseUnitY As String
            tBaseUnitY = s_BaseUnitsYMkr
            ' MHz values have already been scaled to Hz by dScaleY, so the prefix is applied to
            ' Hz: a 0.25 MHz step becomes 250000 Hz and is shown as 250 KHz.
            If tBaseUnitY = "MHz" Then
                tBaseUnitY = "Hz"
            End If
            UnitConverter(tBaseUnitY, dScaleY, dYDiv, sScaleStringY)
        End If
        YPerDivA.Text = sScaleStringY
        XPerDivA.Text = sScaleStringX
        ' Division counts are set again so they match majorGridCount after any of the limit
        ' changes above.
        pchart.ViewXY.XAxis.MajorDivCount = majorGridCount
        pchart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        pchart.EndUpdate()
    End Sub
    ''' <summary>
    ''' Divides the number by the multiplier, picks an SI prefix from the magnitude of the result
    ''' and returns the formatted value with prefix and unit in s_ReturnedUnit. The sign is kept;
    ''' only the magnitude chooses the prefix.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)
        s_ReturnedUnit = ""
        Dim dTempScaleVal As Double
        dTempScaleVal = d_NumberIn / d_TimeMultFactor
        Dim dConvertedNum As Double
        dConvertedNum = 0
        Dim dTwoThous As Double
        dTwoThous = 1000

        Dim dPositiveUnscaledNumber As Double
        Dim tpicoPrefix As Double
        Dim tnanoPrefix As Double
        Dim tmicroPrefix As Double
        Dim tmilliPrefix As Double
        Dim tPrefix As Double
        Dim tKiloPrefix As Double
        Dim tMegaPrefix As Double
        Dim tGigaPrefix As Double
        Dim tStr As String
        tStr = ""

        Dim dAdjustMilliVal As Double
        tpicoPrefix = 0.000000000001
        tnanoPrefix = 0.000000001
        tmicroPrefix = 0.000001
        tmilliPrefix = 0.001
        tPrefix = 1
        tKiloPrefix = 1000
        tMegaPrefix = 1000000
        tGigaPrefix = 1000000000
        dAdjustMilliVal = 0.0001

        ' Example with unit V and a multiplier of 1: 0.0005 is in the micro band and gives 500 uV;
        ' 0.0009996 rounds to 1000 there and moves up to m.
        dPositiveUnscaledNumber = Math.Abs(dTempScaleVal)

        Select Case dPositiveUnscaledNumber
            Case Is < 1
                ' Decibel values under 1 are printed with three decimals and no prefix.
                If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
                    dConvertedNum = dTempScaleVal
                    tStr = Format((dConvertedNum), "#0.000")
                    s_ReturnedUnit = tStr & " " & s_BaseUnitVal
                Else
                    Select Case dPositiveUnscaledNumber
                        ' Bands are pico below 1e-9, then nano, micro and milli up to 1, each
                        ' upper bound set just below the next prefix so that, e.g., exactly 1e-6
                        ' counts as micro. Zero falls into the pico band.
                        Case Is < tnanoPrefix
                            dConvertedNum = dTempScaleVal / tpicoPrefix
                            ' A value that rounds to 1000 or more inside a band is shown with the
                            ' next larger prefix instead.
                            If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " p" & s_BaseUnitVal
                            Else
                                dConvertedNum = dConvertedNum / 1000
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " n" & s_BaseUnitVal
                            End If
                        Case tnanoPrefix To tmicroPrefix - (0.0000001 * tpicoPrefix)
                            dConvertedNum = dTempScaleVal / tnanoPrefix
                            If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " n" & s_BaseUnitVal
                            Else
                                dConvertedNum = dConvertedNum / 1000
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " u" & s_BaseUnitVal
                            End If
                        Case tmicroPrefix To tmilliPrefix - (0.0000001 * tpicoPrefix)
                            dConvertedNum = dTempScaleVal / tmicroPrefix
                            If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " u" & s_BaseUnitVal
                            Else
                                dConvertedNum = dConvertedNum / 1000
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " m" & s_BaseUnitVal
                            End If
                        Case tmilliPrefix To tPrefix - (0.0000001 * tpicoPrefix)
                            dConvertedNum = dTempScaleVal / tmilliPrefix
                            If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " m" & s_BaseUnitVal
                            Else
                                dConvertedNum = dConvertedNum / 1000
                                tStr = Format((dConvertedNum), sNumFormat)
                                s_ReturnedUnit = tStr & " " & s_BaseUnitVal
                            End If
                    End Select
                End If

            ' From 1 upward the bands are unit, K, M and G; values of 1e9 or more always use G
            ' with no upper limit, e.g. 2500 with unit Hz gives 2.5 KHz.
            Case Else
                Select Case dPositiveUnscaledNumber
                    Case Is >= tGigaPrefix
                        dConvertedNum = dTempScaleVal / tGigaPrefix
                        tStr = Format((dConvertedNum), sNumFormat)
                        s_ReturnedUnit = tStr & " G" & s_BaseUnitVal

                    Case Is >= tMegaPrefix
                        dConvertedNum = dTempScaleVal / tMegaPrefix
                        If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " M" & s_BaseUnitVal
                        Else
                            dConvertedNum = dConvertedNum / 1000
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " G" & s_BaseUnitVal
                        End If

                    Case Is >= tKiloPrefix
                        dConvertedNum = dTempScaleVal / tKiloPrefix
                        If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " K" & s_BaseUnitVal
                        Else
                            dConvertedNum = dConvertedNum / 1000
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " M" & s_BaseUnitVal
                        End If
                    Case Is >= tPrefix
                        dConvertedNum = dTempScaleVal / tPrefix
                        If Math.Abs(Math.Round(dConvertedNum)) < 1000 Then
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " " & s_BaseUnitVal
                        Else
                            dConvertedNum = dConvertedNum / 1000
                            tStr = Format((dConvertedNum), sNumFormat)
                            s_ReturnedUnit = tStr & " K" & s_BaseUnitVal
                        End If

                End Select

        End Select

    End Sub
    ''' <summary>
    ''' Asks for a new Y per-division value and rebuilds the Y axis around its current centre, five
    ''' divisions on each side.
    ''' </summary>
    Private Sub YPerDivA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles YPerDivA.LinkClicked
        Dim dYPerDiv As Double
        Dim dYentPos As Double
        Dim TMultip As Double = 1
        dYentPos = 0
        dYPerDiv = (pchart.ViewXY.YAxes(0).Maximum - pchart.ViewXY.YAxes(0).Minimum) / majorGridCount

        dYentPos = pchart.ViewXY.YAxes(0).Minimum + (pchart.ViewXY.YAxes(0).Maximum - pchart.ViewXY.YAxes(0).Minimum) / 2
        Dim sTempVals As String = ""
        ' The prompt shows the Y title and unit, with the current step formatted to three decimals
        ' as the default.
        sTempVals = myYAxisTitle & " in " & s_BaseUnitsY
        Try

            Dim tstr2 As String
            tstr2 = Format(dYPerDiv, "#0.000")
            ' The InputBox string is converted to Double; Cancel returns an empty string, the
            ' conversion throws, and the Catch leaves the axis unchanged, as it does for any
            ' non-numeric entry.
            dYPerDiv = InputBox(sTempVals, "Set Y Axis per Division", tstr2)
            dYPerDiv = dYPerDiv / TMultip

            ' A zero entry is replaced by 0.1 so the axis keeps a nonzero span.
            If dYPerDiv = 0.0 Then
                dYPerDiv = 0.1
            End If
            pchart.BeginUpdate()

            ' Example: centre 0.7 and an entry of 0.5 give an axis of -1.8 to 3.2.
            pchart.ViewXY.YAxes(0).Maximum = dYentPos + 5 * dYPerDiv
            pchart.ViewXY.YAxes(0).Minimum = dYentPos - 5 * dYPerDiv

            pchart.EndUpdate()
            ReadDisplayScalePerDivision()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Asks for a new X per-division value and rebuilds the X axis around its current centre with
    ''' majorGridCount / 2 divisions on each side. Cancel or non-numeric input throws on conversion
    ''' and leaves the axis unchanged.
    ''' </summary>
    Private Sub XPerDivA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles XPerDivA.LinkClicked
        Dim dXPerDiv As Double
        Dim dXentPos As Double = 0
        Dim tMulti As Double = 1
        dXPerDiv = (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / majorGridCount
        dXentPos = pchart.ViewXY.XAxis.Minimum + (pchart.ViewXY.XAxis.Maximum - pchart.ViewXY.XAxis.Minimum) / 2
        Dim tstr1 As String
        tstr1 = Format(dXPerDiv, "#0.000")
        Dim sTempVals As String = ""
        sTempVals = myXAxisTitle & " in " & s_TimeUnits
        Try

            dXPerDiv = InputBox(sTempVals, "Set X Axis per Division", tstr1)
            dXPerDiv = dXPerDiv / tMulti
            ' A zero entry is replaced by 100 so the axis keeps a nonzero span.
            If dXPerDiv = 0.0 Then
                dXPerDiv = 100
            End If

            pchart.BeginUpdate()

            pchart.ViewXY.XAxis.Maximum = dXentPos + (majorGridCount / 2) * dXPerDiv
            pchart.ViewXY.XAxis.Minimum = dXentPos - (majorGridCount / 2) * dXPerDiv
            pchart.EndUpdate()
            ReadDisplayScalePerDivision()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The form is hidden rather than closed, so the chart, data and settings remain for the next
    ''' time it is shown.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Menu entry for exporting the current X/Y data as CSV.
    ''' </summary>
    Private Sub SaveTraceDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTraceDataToolStripMenuItem.Click
        FormattedSave()

    End Sub
    ''' <summary>
    ''' Lets the user choose a CSV file, starting in sPathFormattedResults (created if absent),
    ''' forces a .csv extension and writes the data through LocWriteCSVFormattedFileData, reporting
    ''' any failure in a message box.
    ''' </summary>
    Private Sub FormattedSave()
        Dim tName As String
        Dim tPath As String
        Dim FileDirect As String
        ' The working directory is saved first because the save dialog can change it; it is put
        ' back at the end of the method.
        FileDirect = Directory.GetCurrentDirectory
        Dim tPathCheck As Boolean
        tPathCheck = False
        Dim tNameStub As String
        Dim tSavedFileStr As String = ""
        Try
            tName = "Plot"

            tSavedFileStr = ""
            SaveFileDialogResults.Filter = "OSA " & tName & " (*.csv)|*.csv"

            SaveFileDialogResults.FileName = "OSA Plot"

            tPath = sPathFormattedResults
            tPathCheck = False
            Try

                ' Only the directory creation is attempted when the folder is missing; a failure
                ' there is reported but the dialog is still shown.
                If Directory.Exists(tPath) Then

                Else
                    Directory.CreateDirectory(tPath)
                End If
            Catch ex As Exception
                MsgBox("Error creating directory", MsgBoxStyle.Critical, "File Error")

            End Try

            SaveFileDialogResults.InitialDirectory = tPath

            If SaveFileDialogResults.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                tNameStub = SaveFileDialogResults.FileName
                Dim FileName As String = tNameStub

                ' The last four characters are compared without case, so both "data.CSV" and
                ' "data.csv" are left as they are, while "data" becomes "data.csv".
                tSavedFileStr = FileName.Substring(FileName.Length - 4, 4)
                If Not tSavedFileStr.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    tNameStub = tNameStub & ".csv"
                End If
                tPathCheck = True


                ' tPathCheck is passed by reference and set by the writer, so the error message
                ' appears only when writing failed.
                LocWriteCSVFormattedFileData(tNameStub, tName, tPathCheck)
                If Not tPathCheck Then MsgBox("Error creating file", MsgBoxStyle.Critical, "File Error")

            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Error creating file", MsgBoxStyle.Critical, "File Error")
        End Try

        ' Restores the working directory saved at the start.
        Directory.SetCurrentDirectory(FileDirect)

    End Sub
    ''' <summary>
    ''' Writes a three-line header (name with a timestamp, point count, "XY Data") and then one
    ''' "x,y" line per point. FileOK is set True only after the stream closes without error, and
    ''' False if anything throws.
    ''' </summary>
    Private Sub LocWriteCSVFormattedFileData(ByVal signalFile1 As String, ByVal Name As String, ByRef FileOK As Boolean)

        Dim k As Integer

        Dim lbBWriteStream As System.IO.StreamWriter = Nothing
        Try

            Dim tXAxisData() As Double
            ReDim tXAxisData(0 To myXAxisData.Length - 1)
            Dim tYAxisData() As Double
            ReDim tYAxisData(0 To myYAxisData.Length - 1)
            ' These assignments make the temporaries refer to the same arrays as the fields; the
            ' arrays from ReDim are discarded.
            tXAxisData = myXAxisData
            tYAxisData = myYAxisData


            lbBWriteStream = System.IO.File.CreateText(signalFile1)
            Dim strDateString_ext As String

            ' The write time is also stored in AcqAbsoluteTime and written with millisecond
            ' precision.
            AcqAbsoluteTime = Now()
            strDateString_ext = AcqAbsoluteTime.ToString("MM/dd/yyyy HH:mm:ss.fff")
            lbBWriteStream.WriteLine(Name & " :   " & strDateString_ext & ",")

            ' The count and the loop both use the Y array's length, so each Y value is paired with
            ' the X value at the same index.
            lbBWriteStream.WriteLine(tYAxisData.Length & ",")

            lbBWriteStream.WriteLine("XY Data" & " ,")
            Dim temp As Integer

            temp = tYAxisData.Length
            If temp > 0 Then


                For k = 0 To temp - 1
                    ' Numbers are turned into text with the & operator, which uses the current
                    ' culture's number format.
                    lbBWriteStream.WriteLine(tXAxisData(k) & "," & tYAxisData(k))
                Next
            End If
            lbBWriteStream.Close()
            FileOK = True
        Catch ex As Exception
            FileOK = False
        Finally
            ' Closing again in Finally releases the file when an exception interrupts writing; a
            ' second Close on a closed writer is harmless.
            If lbBWriteStream IsNot Nothing Then
                lbBWriteStream.Close()
            End If
        End Try


    End Sub
End Class
