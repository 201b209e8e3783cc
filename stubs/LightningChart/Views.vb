' Stand-in for the chart library's XY view: a small replacement written from the program's callers.
' The view holds the axes, series, marker lines, cursors and layout settings that the chart paints.
Imports System.Drawing
Imports System.Windows.Forms
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.SeriesXY

Namespace Arction.LightningChartUltimate.Views.ViewXY

    Public Class ViewXY
        Friend ReadOnly Chart As LightningChartUltimate

        Friend Sub New(chart As LightningChartUltimate)
            Me.Chart = chart
            XAxis = New AxisX With {.View = Me}
            YAxes = New PartList(Of AxisY)(Me)
            YAxes.Add(New AxisY(Me))
            PointLineSeries = New PartList(Of PointLineSeries)(Me)
            SampleDataSeries = New PartList(Of SampleDataSeries)(Me)
            BarSeries = New PartList(Of BarSeries)(Me)
            ConstantLines = New PartList(Of ConstantLine)(Me)
            LineSeriesCursors = New PartList(Of LineSeriesCursor)(Me)
            BarViewOptions = New BarViewOptions(Me)
        End Sub

        Public ReadOnly Property XAxis As AxisX
        Public ReadOnly Property YAxes As PartList(Of AxisY)
        Public ReadOnly Property PointLineSeries As PartList(Of PointLineSeries)
        Public ReadOnly Property SampleDataSeries As PartList(Of SampleDataSeries)
        Public ReadOnly Property BarSeries As PartList(Of BarSeries)
        Public ReadOnly Property ConstantLines As PartList(Of ConstantLine)
        Public ReadOnly Property LineSeriesCursors As PartList(Of LineSeriesCursor)
        Public Property BarViewOptions As BarViewOptions
        Public Property LegendBox As New LegendBox
        Public Property AutoYFit As New AutoYFit
        Public Property GraphBackground As New Fill
        ''' <summary>
        ''' Kept only: the chart's painting never reads this style, whereas LightningChart draws its
        ''' mouse zoom rectangle with it.
        ''' </summary>
        Public Property ZoomRectLine As New LineStyle
        Public Property DropOldSeriesData As Boolean

        Private edges As New Padding(60, 30, 30, 50)

        ''' <summary>Space in pixels between the control's edges and the graph area.</summary>
        Public Property Margins As Padding
            Get
                Return edges
            End Get
            Set(value As Padding)
                edges = value
                Changed()
            End Set
        End Property

        ''' <summary>Asks the chart to repaint (at EndUpdate when inside BeginUpdate).</summary>
        Friend Sub Changed()
            Chart.Repaint()
        End Sub
    End Class

    Public Class BarViewOptions
        Public Sub New(view As ViewXY)
        End Sub

        Public Property Grouping As BarsGrouping
        Public Property Stacking As BarsStacking
    End Class

    ''' <summary>A vertical cursor line at ValueAtXAxis on the X axis.</summary>
    Public Class LineSeriesCursor
        Inherits ChartPart

        Private position As Double
        Private shown As Boolean = True

        Public Sub New(view As ViewXY)
            Me.View = view
        End Sub

        ''' <summary>
        ''' Kept only: the cursor stays exactly at ValueAtXAxis, whereas a LightningChart cursor
        ''' with SnapToPoints set moves onto the nearest point of a series.
        ''' </summary>
        Public Property SnapToPoints As Boolean
        Public Property FullHeight As Boolean = True
        Public Property Style As CursorStyle
        Public Property TrackPoint As New PointShapeStyle
        Public Property Width As Integer = 1
        Public Property Color As Color = Color.White

        Public Property ValueAtXAxis As Double
            Get
                Return position
            End Get
            Set(value As Double)
                position = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                shown = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>Legend settings; kept only, the legend is not painted.</summary>
    Public Class LegendBox
        Public Property Visible As Boolean = True
        Public Property Layout As LegendBoxLayout
        Public Property Position As LegendBoxPosition
        Public Property Categorization As LegendBoxCategorization
        Public Property Fill As New Fill
        Public Property Shadow As New Shadow
        Public Property SeriesTitleColor As Color = Color.White
        Public Property CheckBoxColor As Color = Color.White
        Public Property CheckMarkColor As Color = Color.White
        Public Property CategoryColor As Color = Color.White
        Public Property CategoryFont As Font
        Public Property ValueLabelFont As Font
        Public Property SeriesTitleFont As Font
    End Class

    ''' <summary>Automatic Y fitting settings; kept only.</summary>
    Public Class AutoYFit
        Public Property TargetAllYAxes As Boolean
        Public Property Thorough As Boolean
    End Class

End Namespace
