' Holds the fields for this partial class (plot objects, CW lists, search controls and a CSV path
' for a user CW map) and imports GDI BitBlt with its copy code for copying pixel blocks between
' device contexts.
Imports Agilent.LXA.OscopeDll
Imports System.Math
Imports Agilent.Multiinstrument.IMainModel
Imports System.Windows.Forms
Imports System.Data.OleDb


Partial Public Class OSACWAnalyzer

    Dim oPlot As New PostProcessPlot
    Dim myoPlotData As New PlotData
    Dim CWList As ArrayList
    Dim CWSubList As ArrayList
    Dim myCW As CW

    Public Shared IMain As IMainModel
    Dim iMinBins As Integer = 2
    Dim bUseSubCWList As Boolean = False
    Dim bDataValid As Boolean = False
    Dim iChannel As Integer
    Dim oSearchCW As New SearchControlsCW()

    ' Declare the location for recalling a user state map
    Dim myPlot1 As PostProcessPlot
    Dim myplot2 As PostProcessPlot
    ''' <summary>
    ''' Plain concatenation adds no separator, so sPathConfig must already end with one.
    ''' </summary>
    Dim UserStateMapFile1 As String = sPathConfig & "UserCWMap.csv" 'defining the file path for our CSV data

    ''' <summary>
    ''' Standard GDI raster-operation code, passed as dwRop, that copies source pixels unchanged.
    ''' </summary>
    Private Const SRCCOPY As Integer = 13369376
    Private m_PrintBitmap As Bitmap

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Window Function Imports"

#Region "Windows Printing System"


    ''' <summary>
    ''' Auto lets the runtime pick the character set; returns False when the copy fails.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

#End Region

#End Region

End Class
