Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Views
Imports Arction.LightningChartUltimate.Utils
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.Series
Imports Arction.LightningChartUltimate.Titles
Imports Arction.LightningChartUltimate.Annotations
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.IsolatedStorage

Partial Public Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

End Class
