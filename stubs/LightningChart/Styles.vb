' Stand-in for the chart library's style settings: a small replacement written from the program's callers.
' Plain holders: each keeps the values the code sets and gives them back.
Imports System.Drawing

Namespace Arction.LightningChartUltimate

    ''' <summary>Line colour, width and pattern of a series, constant line, grid or zoom rectangle.</summary>
    Public Class LineStyle
        Public Property Color As Color = Color.White
        Public Property Width As Single = 1
        Public Property Pattern As LinePattern = LinePattern.Solid
        Public Property AntiAliasing As LineAntialias
    End Class

    ''' <summary>Area fill of a background, legend or bar. Only Color is painted.</summary>
    Public Class Fill
        Public Property Color As Color = Color.Black
        Public Property GradientColor As Color = Color.Black
        Public Property GradientFill As GradientFill = GradientFill.Solid
        Public Property GradientDirection As Integer
        Public Property Style As RectFillStyle = RectFillStyle.ColorOnly
    End Class

    Public Class Shadow
        Public Property Visible As Boolean
        Public Property Color As Color = Color.Gray
        Public Property Offset As Point
    End Class

    ''' <summary>Shape and colours of a series' points or a cursor's track point. Points paint as squares in Color1.</summary>
    Public Class PointShapeStyle
        Public Property Shape As Shape
        Public Property Width As Integer = 3
        Public Property Height As Integer = 3
        Public Property GradientFill As GradientFillMarker
        Public Property Color1 As Color = Color.White
        Public Property Color2 As Color = Color.White
        Public Property Color3 As Color = Color.White
    End Class

    Public Class BarLabelStyle
        Public Property Shadow As New Shadow
        Public Property Font As Font
        Public Property VerticalAlign As BarsTitleVerticalAlign
        Public Property Color As Color = Color.White
    End Class

    Public Class ScaleNibs
        Public Property Size As Size
    End Class

    ''' <summary>Colour blending for the code's bar and label colours.</summary>
    Public NotInheritable Class ChartTools
        Private Sub New()
        End Sub

        ''' <summary>Moves colour from toward colour towards by percent (0 gives from, 100 gives towards), alpha included.</summary>
        Public Shared Function CalcGradient(from As Color, towards As Color, percent As Double) As Color
            Dim f As Double = Math.Max(0, Math.Min(100, percent)) / 100
            Return Color.FromArgb(Mix(from.A, towards.A, f), Mix(from.R, towards.R, f), Mix(from.G, towards.G, f), Mix(from.B, towards.B, f))
        End Function

        Private Shared Function Mix(a As Byte, b As Byte, f As Double) As Integer
            Return CInt(Math.Round(a + (CInt(b) - CInt(a)) * f))
        End Function
    End Class

End Namespace

Namespace Arction.LightningChartUltimate.Titles

    ''' <summary>Text of a chart, axis or series title, or of an axis' units. Axis titles are painted; the rest are kept.</summary>
    Public Class TitleStyle
        Public Property Text As String = ""
        Public Property Color As Color = Color.White
        Public Property Visible As Boolean = True
        Public Property DistanceToAxis As Integer
        Public Property HorizontalAlign As AlignmentHorizontal
        Public Property VerticalAlign As AlignmentVertical
        Public Property Offset As Point
    End Class

End Namespace
