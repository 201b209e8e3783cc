' Stand-in for the chart library's XY series and constant lines: a small replacement written from the program's callers.
' Series keep their data and settings; a data or visibility change repaints the chart.
Imports System.Collections.Generic
Imports System.Drawing
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.Titles
Imports Arction.LightningChartUltimate.Views.ViewXY

Namespace Arction.LightningChartUltimate.SeriesXY

    ''' <summary>What every series shares: its Y axis, title, visibility and mouse setting.</summary>
    Public MustInherit Class SeriesBase
        Inherits ChartPart

        Private axis As AxisY
        Private shown As Boolean = True

        Protected Sub New(view As ViewXY, yAxis As AxisY)
            Me.View = view
            axis = yAxis
        End Sub

        Public Property Title As New TitleStyle
        Public Property MouseInteraction As Boolean = True

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                shown = value
                Changed()
            End Set
        End Property

        ''' <summary>Position of the series' Y axis in the view's YAxes; setting it picks that axis.</summary>
        Public Property AssignYAxisIndex As Integer
            Get
                If View Is Nothing Then Return -1
                Return View.YAxes.IndexOf(axis)
            End Get
            Set(value As Integer)
                axis = View.YAxes(value)
                Changed()
            End Set
        End Property

        ''' <summary>The axis the series is scaled to: its own, or the view's first.</summary>
        Friend ReadOnly Property YAxis As AxisY
            Get
                If axis Is Nothing AndAlso View IsNot Nothing AndAlso View.YAxes.Count > 0 Then Return View.YAxes(0)
                Return axis
            End Get
        End Property
    End Class

    Public Class PointLineSeries
        Inherits SeriesBase

        Private showLine As Boolean = True
        Private showPoints As Boolean
        Friend X As Double() = New Double() {}
        Friend Y As Double() = New Double() {}

        Public Sub New(view As ViewXY, yAxis As AxisY)
            MyBase.New(view, yAxis)
        End Sub

        Public Property LineStyle As New LineStyle
        Public Property PointStyle As New PointShapeStyle

        Public Property LineVisible As Boolean
            Get
                Return showLine
            End Get
            Set(value As Boolean)
                showLine = value
                Changed()
            End Set
        End Property

        Public Property PointsVisible As Boolean
            Get
                Return showPoints
            End Get
            Set(value As Boolean)
                showPoints = value
                Changed()
            End Set
        End Property

        ''' <summary>Replaces the points with copies of xValues and yValues, paired by index.</summary>
        Public Sub SetValues(xValues As Double(), yValues As Double())
            X = If(xValues Is Nothing, New Double() {}, CType(xValues.Clone(), Double()))
            Y = If(yValues Is Nothing, New Double() {}, CType(yValues.Clone(), Double()))
            Changed()
        End Sub

        Public Sub Clear()
            X = New Double() {}
            Y = New Double() {}
            Changed()
        End Sub

        ''' <summary>Has the series redrawn from its data.</summary>
        Public Sub InvalidateData()
            Changed()
        End Sub
    End Class

    ''' <summary>A line series the code creates and styles but never fills; it paints nothing.</summary>
    Public Class SampleDataSeries
        Inherits SeriesBase

        Public Sub New(view As ViewXY, yAxis As AxisY)
            MyBase.New(view, yAxis)
        End Sub

        Public Property LineStyle As New LineStyle
    End Class

    Public Class BarSeries
        Inherits SeriesBase

        ''' <summary>One bar: its X position, height and label text.</summary>
        Friend Structure Bar
            Public X As Double
            Public Y As Double
            Public Text As String
        End Structure

        Friend ReadOnly Bars As New List(Of Bar)

        Public Sub New(view As ViewXY, yAxis As AxisY)
            MyBase.New(view, yAxis)
        End Sub

        Public Property Fill As New Fill
        Public Property BarWidth As Integer = 10
        Public Property Shadow As New Shadow
        Public Property BorderColor As Color = Color.Gray
        Public Property LabelStyle As New BarLabelStyle

        ''' <summary>Adds a bar of height y at x; with invalidateChart False the chart repaints later (on EndUpdate or the next change).</summary>
        Public Sub AddValue(x As Double, y As Double, text As String, invalidateChart As Boolean)
            Bars.Add(New Bar With {.X = x, .Y = y, .Text = text})
            If invalidateChart Then Changed()
        End Sub

        Public Sub Clear()
            Bars.Clear()
            Changed()
        End Sub
    End Class

    ''' <summary>A horizontal marker line at Value on its Y axis.</summary>
    Public Class ConstantLine
        Inherits SeriesBase

        Private level As Double

        Public Sub New(view As ViewXY, yAxis As AxisY)
            MyBase.New(view, yAxis)
        End Sub

        Public Property LineStyle As New LineStyle
        Public Property BlinkOnMouseOver As Boolean
        Public Property Behind As Boolean

        Public Property Value As Double
            Get
                Return level
            End Get
            Set(value As Double)
                level = value
                Changed()
            End Set
        End Property
    End Class

End Namespace
