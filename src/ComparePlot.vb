' This is the designer half of a Windows Forms window that compares traces on one LightningChart
' chart. It declares the WithEvents controls for markers, axis scaling, cursors and trace
' selection. It also declares three parallel groups of fields, numbered 1 to 3, each holding X and
' Y data arrays, an axis title, unit strings, Y scale limits, an active flag and a histogram flag.
' The chart, point-line series, bar series, Y axes and bar view options follow the same 1-to-3
' numbering. Dispose releases the components container before the base Form is disposed.
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.SeriesXY
Imports Arction.LightningChartUltimate.Axes
Imports System.Windows.Forms
Imports System.Xml.XPath

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose (disposing True) and
        ' only when it exists, so a finalizer-driven call never touches managed components.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still disposes its handle and child controls
            ' even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared Friend WithEvents, so any handler with a Handles clause for one
    ''' of them binds automatically whenever the field is assigned. The set mixes standard WinForms
    ''' controls with NineRays ShapeLed and AdvancedSlider widgets.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VMkrYDelta As System.Windows.Forms.Label
    Friend WithEvents VMkrXDelta As System.Windows.Forms.Label
    Friend WithEvents MkrPanelBottom As System.Windows.Forms.Panel
    Friend WithEvents MkrPanelTop As System.Windows.Forms.Panel
    Friend WithEvents ShapeLed1 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed6 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents VMkr1Y As System.Windows.Forms.Label
    Friend WithEvents VMkr2Y As System.Windows.Forms.Label
    Friend WithEvents VMkr1X As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VMkr2X As System.Windows.Forms.Label
    Friend WithEvents MkrPanel As System.Windows.Forms.Panel
    Friend WithEvents YAxisDown As System.Windows.Forms.Button
    Friend WithEvents MPanel As System.Windows.Forms.Panel
    Friend WithEvents SaveTraceDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents YAxisUp As System.Windows.Forms.Button
    Friend WithEvents CursorYSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents CursorXSet As NineRays.Win.Widgets.AdvancedSlider
    Friend WithEvents CTLPanel As System.Windows.Forms.Panel
    Friend WithEvents ScrollControl As System.Windows.Forms.CheckBox
    Friend WithEvents MkrBox As System.Windows.Forms.CheckBox
    Friend WithEvents PointsBox As System.Windows.Forms.CheckBox
    Friend WithEvents LinesBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ShapeLed8 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents XPerDivA As System.Windows.Forms.LinkLabel
    Friend WithEvents ShapeLed7 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ScaleRndVoltsUpBtn As System.Windows.Forms.Button
    Friend WithEvents ScaleRndVoltsDnBtn As System.Windows.Forms.Button
    Friend WithEvents YAxisGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ShapeLed5 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents ShapeLed4 As NineRays.Win.Widgets.ShapeLed
    Friend WithEvents MarkerAdvancebtn As System.Windows.Forms.Button
    Friend WithEvents AutoScaleBtn As System.Windows.Forms.Button
    Friend WithEvents PanelChartC As System.Windows.Forms.Panel
    Friend WithEvents SaveFileDialogResults As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MkrSelect As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents CompareBox As System.Windows.Forms.GroupBox
    Friend WithEvents Trace3Btn As System.Windows.Forms.RadioButton
    Friend WithEvents Trace2Btn As System.Windows.Forms.RadioButton
    Friend WithEvents Trace1Btn As System.Windows.Forms.RadioButton
    Friend WithEvents MatchScaleBtn As System.Windows.Forms.CheckBox
    Friend WithEvents LegendBtn As System.Windows.Forms.Button

    ''' <summary>
    ''' This is the single chart instance that the series, axis, constant-line and cursor fields
    ''' below belong with. Like every object field here, it is Nothing until it is assigned.
    ''' </summary>
    Private Cchart As LightningChartUltimate
    ''' <summary>
    ''' One declaration gives pls1, pls2 and pls3 the same PointLineSeries type, and all three start
    ''' as Nothing.
    ''' </summary>
    Private pls1, pls2, pls3 As PointLineSeries
    ''' <summary>
    ''' The default of 10 applies unless the value is reassigned.
    ''' </summary>
    Private majorGridCount As Integer = 10
    ''' <summary>
    ''' The six constant lines and the two cursors are separate fields rather than a collection, so
    ''' any loop over them must name each field explicitly.
    ''' </summary>
    Private pcl1 As ConstantLine
    Private pcl2 As ConstantLine
    Private pcl3 As ConstantLine
    Private pcl4 As ConstantLine
    Private pcl5 As ConstantLine
    Private pcl6 As ConstantLine
    Private plsc1 As Views.ViewXY.LineSeriesCursor
    Private plsc2 As Views.ViewXY.LineSeriesCursor
    Private bs1 As BarSeries
    Private bs2 As BarSeries
    Private bs3 As BarSeries
    Private barView1 As Views.ViewXY.BarViewOptions
    Private barView2 As Views.ViewXY.BarViewOptions
    Private barView3 As Views.ViewXY.BarViewOptions
    Private Yaxis1 As AxisY
    Private Yaxis2 As AxisY
    Private Yaxis3 As AxisY
    Private Xaxis As AxisX
    ''' <summary>
    ''' The value starts at 1, the number of the first of the three trace field groups.
    ''' </summary>
    Private iActiveTrace As Integer = 1
    Private myXAxisTitle As String
    Private s_TimeUnits As String
    Private s_BaseUnits As String
    ''' <summary>
    ''' Double fields default to 0, so each minimum equals its maximum and every scale range has
    ''' zero width until real limits are stored.
    ''' </summary>
    Private myMaxXScale As Double
    Private myMinXScale As Double
    Private myMaxYScale1 As Double
    Private myMinYScale1 As Double
    Private myMaxYScale2 As Double
    Private myMinYScale2 As Double
    Private myMaxYScale3 As Double
    Private myMinYScale3 As Double
    Private myTitle As String
    Private myYAxisTitle1 As String
    ''' <summary>
    ''' Boolean fields default to False, so no trace group is flagged active at construction.
    ''' </summary>
    Private b_Active1 As Boolean
    Private s_BaseUnitsY1 As String
    Private s_BaseUnitsYMkr1 As String
    Private myXAxisData1() As Double
    Private myYAxisData1() As Double
    ''' <summary>
    ''' The explicit False matches the Boolean default; the same holds for the other histogram flags
    ''' and myGraphAddThreshold.
    ''' </summary>
    Private myGraphTypeHist1 As Boolean = False
    Private b_Active2 As Boolean
    Private myYAxisTitle2 As String
    Private s_BaseUnitsY2 As String
    Private s_BaseUnitsYMkr2 As String
    Private myXAxisData2() As Double
    Private myYAxisData2() As Double
    Private myGraphTypeHist2 As Boolean = False
    Private b_Active3 As Boolean
    Private myYAxisTitle3 As String
    Private s_BaseUnitsY3 As String
    Private s_BaseUnitsYMkr3 As String
    Private myXAxisData3() As Double
    Private myYAxisData3() As Double
    Private myGraphTypeHist3 As Boolean = False
    Private myGraphAddThreshold As Boolean = False

    ''' <summary>
    ''' The constructor only calls InitializeComponent, so every field not set there keeps its
    ''' declared initializer or its type's default value.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
