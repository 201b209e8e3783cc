' Stand-in for the chart library's enumerations: a small replacement written from the program's callers.
' Only the members the program names; the stand-in paints none of these settings.
Namespace Arction.LightningChartUltimate

    Public Enum LinePattern
        Solid
        Dash
        LineLongDash
    End Enum

    Public Enum LineAntialias
        None
    End Enum

    Public Enum AlignmentHorizontal
        Left
        Center
        Right
    End Enum

    Public Enum AlignmentVertical
        Top
        Bottom
        TopOutside
    End Enum

    Public Enum Alignment
        Far
        FarSide
    End Enum

    Public Enum GradientFill
        None
        Solid
        Linear
        Radial
    End Enum

    Public Enum GradientFillMarker
        Solid
        Linear
    End Enum

    Public Enum RectFillStyle
        ColorOnly
        ColorGradient
    End Enum

    Public Enum Shape
        Circle
        Triangle
    End Enum

    Public Enum CursorStyle
        Circle
        CrossHair
    End Enum

    Public Enum BarsGrouping
        None
    End Enum

    Public Enum BarsStacking
        None
        Normal
    End Enum

    Public Enum BarsTitleVerticalAlign
        Inside
    End Enum

    Public Enum LegendBoxLayout
        Vertical
        Horizontal
    End Enum

    Public Enum LegendBoxPosition
        RightTop
        RightBottom
    End Enum

    Public Enum LegendBoxCategorization
        None
        SeriesType
    End Enum

    Public Enum XAxisScrollMode
        Scrolling
    End Enum

    Public Enum AxisValueType
        Number
    End Enum

End Namespace
