Namespace Arction.LightningChartUltimate
    Public Class LightningChartUltimate
        Inherits System.Windows.Forms.Control
    End Class
End Namespace
Namespace Arction.LightningChartUltimate.SeriesXY
    Public Class PointLineSeries
    End Class
    Public Class BarSeries
    End Class
    Public Class ConstantLine
    End Class
    Public Class SampleDataSeries
    End Class
End Namespace
Namespace Arction.LightningChartUltimate.Views.ViewXY
    Public Class LineSeriesCursor
    End Class
    Public Class BarViewOptions
    End Class
End Namespace
Namespace Arction.LightningChartUltimate.Axes
    Public Class AxisX
    End Class
    Public Class AxisY
    End Class
End Namespace
