' Collects a comparison plot's settings from a caller and sets up the form when it loads. The
' write-only setters only copy each value into a private field, with no checks and no way to read
' it back. Each of three traces has its own active flag, X and Y arrays, histogram flag, Y title,
' unit strings and Y scale limits, while the X units, time units, titles and X scale limits are
' shared. On load, the form links chart clicks and mouse capture changes to re-reading the
' per-division scale, colours the trace buttons, turns off threshold adding, shows the marker
' panel and hides the cursor and advance controls.
Imports System.Drawing
Imports System

Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

#Region "Class ComparePLot - Variables "

#Region "Public Read_Write String"

    'Data definitions passed in from the main form
    Public WriteOnly Property sBaseUnitsX() As String
        Set(ByVal Value As String)
            ' Unit text is stored exactly as given, so an empty or Nothing value is kept as it is.
            s_BaseUnits = Value
        End Set
    End Property

    Public WriteOnly Property sTimeUnitsX() As String
        Set(ByVal Value As String)
            s_TimeUnits = Value
        End Set
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal Value As String)
            myTitle = Value
        End Set
    End Property

    Public WriteOnly Property XAxisTitle() As String
        Set(ByVal Value As String)
            myXAxisTitle = Value
        End Set
    End Property
#End Region

#Region "Public Read_Write Boolean"
    ''' <summary>
    ''' Trace 1's active flag is stored separately from its data, so a trace can have arrays
    ''' assigned and still be flagged inactive.
    ''' </summary>
    Public WriteOnly Property bActive1() As Boolean
        Set(ByVal Value As Boolean)
            b_Active1 = Value
        End Set
    End Property

    Public WriteOnly Property YAxisTitle1() As String
        Set(ByVal Value As String)
            myYAxisTitle1 = Value
        End Set
    End Property

    Public WriteOnly Property sBaseUnitsY1() As String
        Set(ByVal Value As String)
            s_BaseUnitsY1 = Value
        End Set
    End Property
    Public WriteOnly Property sBaseUnitsYMkr1() As String
        Set(ByVal Value As String)
            s_BaseUnitsYMkr1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the array reference is stored, so later changes the caller makes to the same array are
    ''' seen through this field.
    ''' </summary>
    Public WriteOnly Property XData1() As Double()
        Set(ByVal Value() As Double)
            myXAxisData1 = Value
        End Set
    End Property

    ''' <summary>
    ''' The X and Y arrays are set on their own, and nothing here checks that the two have the same
    ''' length or that either one is not Nothing.
    ''' </summary>
    Public WriteOnly Property YData1() As Double()
        Set(ByVal Value() As Double)
            myYAxisData1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Each trace has its own histogram flag, so the three traces can use different graph types.
    ''' </summary>
    Public WriteOnly Property GraphTypeHistogram1() As Boolean
        Set(ByVal Value As Boolean)
        myGraphTypeHist1 = Value
        End Set
    End Property

    Public WriteOnly Property bActive2() As Boolean
        Set(ByVal Value As Boolean)
            b_Active2 = Value
        End Set
    End Property

    Public WriteOnly Property YAxisTitle2() As String
        Set(ByVal Value As String)
            myYAxisTitle2 = Value
        End Set
    End Property

    Public WriteOnly Property sBaseUnitsY2() As String
        Set(ByVal Value As String)
            s_BaseUnitsY2 = Value
        End Set
    End Property

    Public WriteOnly Property sBaseUnitsYMkr2() As String
        Set(ByVal Value As String)
            s_BaseUnitsYMkr2 = Value
        End Set
    End Property

    Public WriteOnly Property XData2() As Double()
        Set(ByVal Value() As Double)
            myXAxisData2 = Value
        End Set
    End Property

    Public WriteOnly Property YData2() As Double()
        Set(ByVal Value() As Double)
            myYAxisData2 = Value
        End Set
    End Property

    Public WriteOnly Property GraphTypeHistogram2() As Boolean
        Set(ByVal Value As Boolean)
            myGraphTypeHist2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Trace 3 has the same set of fields as traces 1 and 2, each kept in its own numbered field.
    ''' </summary>
    Public WriteOnly Property bActive3() As Boolean
        Set(ByVal Value As Boolean)
            b_Active3 = Value
        End Set
    End Property

    Public WriteOnly Property YAxisTitle3() As String
        Set(ByVal Value As String)
            myYAxisTitle3 = Value
        End Set
    End Property

    Public WriteOnly Property sBaseUnitsY3() As String
        Set(ByVal Value As String)
            s_BaseUnitsY3 = Value
        End Set
    End Property

    Public WriteOnly Property sBaseUnitsYMkr3() As String
        Set(ByVal Value As String)
            s_BaseUnitsYMkr3 = Value
        End Set
    End Property

    Public WriteOnly Property XData3() As Double()
        Set(ByVal Value() As Double)
            myXAxisData3 = Value
        End Set
    End Property

    Public WriteOnly Property YData3() As Double()
        Set(ByVal Value() As Double)
            myYAxisData3 = Value
        End Set
    End Property

    Public WriteOnly Property GraphTypeHistogram3() As Boolean
        Set(ByVal Value As Boolean)
            myGraphTypeHist3 = Value
        End Set
    End Property
#End Region

#Region "Public Read_Write Double"
    
    ''' <summary>
    ''' Each trace keeps its own Y limits, and nothing here checks that the minimum is below the
    ''' maximum.
    ''' </summary>
    Public WriteOnly Property MaxYScale1() As Double
        Set(ByVal Value As Double)
            myMaxYScale1 = Value
        End Set
    End Property
    
    Public WriteOnly Property MinYScale1() As Double
        Set(ByVal Value As Double)
            myMinYScale1 = Value

        End Set
    End Property
    
    Public WriteOnly Property MaxYScale2() As Double
        Set(ByVal Value As Double)
            myMaxYScale2 = Value
        End Set
    End Property
    
    Public WriteOnly Property MinYScale2() As Double
        Set(ByVal Value As Double)
            myMinYScale2 = Value
        End Set
    End Property

    Public WriteOnly Property MaxYScale3() As Double
        Set(ByVal Value As Double)
            myMaxYScale3 = Value
        End Set
    End Property

    Public WriteOnly Property MinYScale3() As Double
        Set(ByVal Value As Double)
            myMinYScale3 = Value
        End Set
    End Property
    ''' <summary>
    ''' The three traces share one pair of X limits, unlike the Y limits, which are set per trace.
    ''' </summary>
    Public WriteOnly Property MaxXScale() As Double
        Set(ByVal Value As Double)
            myMaxXScale = Value
        End Set
    End Property

    Public WriteOnly Property MinXScale() As Double
        Set(ByVal Value As Double)
            myMinXScale = Value
        End Set
    End Property


#End Region


#End Region


#Region "Public Class ComparePlot_Load "

    ''' <summary>
    ''' A click or the end of a mouse capture on the chart follows the chart's own zoom and pan, so
    ''' the per-division labels are read again, as in PostProcessPlot. ComparePlot_Load leaves
    ''' threshold adding off, so no threshold line is placed.
    ''' </summary>
    Private Sub Add_ThresholdLine(ByVal sender As Object, ByVal e As System.EventArgs)
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' This does the same work as Add_ThresholdLine but is a separate method, used as the chart's
    ''' MouseCaptureChanged handler.
    ''' </summary>
    Private Sub Sub_Add_ThresholdLine(ByVal sender As Object, ByVal e As System.EventArgs)
        ReadDisplayScalePerDivision()
    End Sub

    Private Sub ComparePlot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The handlers are added here, so they only take effect once the form's Load event has
        ' run.
        AddHandler Cchart.Click, AddressOf Add_ThresholdLine
        AddHandler Cchart.MouseCaptureChanged, AddressOf Sub_Add_ThresholdLine
        ' Each trace button takes its text colour from Globals, so a button and its trace share
        ' the same colour.
        Trace1Btn.ForeColor = Globals.colorData1
        Trace2Btn.ForeColor = Globals.colorData2
        Trace3Btn.ForeColor = Globals.colorData3
        ' This keeps threshold adding off for this form, so the chart handlers only re-read the
        ' scale.
        myGraphAddThreshold = False
        MkrPanel.Show()
        MkrPanel.Visible = True

        MPanel.Hide()
        MarkerAdvancebtn.Visible = False
        ' Setting the index to 0 needs at least one item in MkrSelect, or the assignment throws.
        MkrSelect.SelectedIndex = 0
        CursorYSet.Visible = False
        CursorXSet.Visible = False
        MkrBox.Checked = False
        ' Size is a structure, so a new value is built and assigned to the panel rather than
        ' changing the panel's size in place.
        Dim chartSize As New Size
        ' Both dimensions grow by 35 pixels, so a 600 by 400 panel becomes 635 by 435.
        chartSize.Width = PanelChartC.Size.Width + 35
        chartSize.Height = PanelChartC.Size.Height + 35

        PanelChartC.Size = chartSize

    End Sub
#End Region

End Class
