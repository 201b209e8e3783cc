' Stand-in for the chart library's axes: a small replacement written from the program's callers.
' An axis keeps its range and settings; a change of range repaints the chart.
Imports System.Drawing
Imports Arction.LightningChartUltimate.Titles

Namespace Arction.LightningChartUltimate.Axes

    ''' <summary>What the X axis and the Y axes share.</summary>
    Public MustInherit Class AxisBase
        Inherits ChartPart

        Private min As Double = 0
        Private max As Double = 10

        Public Property Minimum As Double
            Get
                Return min
            End Get
            Set(value As Double)
                min = value
                Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return max
            End Get
            Set(value As Double)
                max = value
                Changed()
            End Set
        End Property

        Public Sub SetRange(minimum As Double, maximum As Double)
            min = minimum
            max = maximum
            Changed()
        End Sub

        Public Property MajorDiv As Double = 1
        Public Property MajorDivCount As Integer = 10
        Public Property AutoDivSpacing As Boolean = True
        Public Property Title As New TitleStyle
        Public Property Units As New TitleStyle
        Public Property AxisColor As Color = Color.White
        Public Property AxisThickness As Integer = 1
        Public Property LabelsColor As Color = Color.White
        Public Property LabelsNumberFormat As String = ""
        Public Property MajorDivTickStyle As New LineStyle
        Public Property MinorDivTickStyle As New LineStyle
        Public Property MajorGrid As New LineStyle
        Public Property ScaleNibs As New ScaleNibs

        ''' <summary>Pixel position of value v between p0 (at Minimum) and p1 (at Maximum); NaN when the range is empty or v is not finite.</summary>
        Friend Function ToPixel(v As Double, p0 As Single, p1 As Single) As Single
            Dim span As Double = max - min
            If span = 0 OrElse Double.IsNaN(span) OrElse Double.IsInfinity(span) OrElse Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Return Single.NaN
            Dim p As Double = p0 + (v - min) / span * (p1 - p0)
            ' GDI+ fails on huge coordinates; points far outside the graph are clipped anyway.
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, p)))
        End Function
    End Class

    Public Class AxisX
        Inherits AxisBase

        Public Property ScrollMode As XAxisScrollMode
        Public Property ValueType As AxisValueType
        Public Property LabelsPosition As Alignment
        Public Property MouseScaling As Boolean = True
        Public Property MouseScrolling As Boolean = True
    End Class

    Public Class AxisY
        Inherits AxisBase

        Public Sub New(view As Views.ViewXY.ViewXY)
            Me.View = view
        End Sub

        Public Property Visible As Boolean = True
        Public Property LabelsFormat As String = ""
    End Class

End Namespace
