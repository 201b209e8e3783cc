''' <summary>
''' Holds up to three data series for one comparison graph as plain get/set properties with no logic
''' of their own. Fields with no suffix belong to the first series, and those ending in 2 or 3
''' belong to the others, except the active flags, which are numbered 1 to 3. Title, channel, the
''' point and line flags, the X axis title and the X and time units are single values shared by all
''' series. Each series has its own active and histogram flags, Y axis title, Y units, limits and
''' X/Y arrays. No setter validates or links values, so each series' fields must be set one by one.
''' </summary>
Public Class PlotDataCompare
    Private s_Title As String
    Private s_Channel As String
    ''' <summary>
    ''' Each series chooses plot or histogram on its own, so one graph can mix the two types. All
    ''' three flags start False.
    ''' </summary>
    Private b_GraphTypeHistogram As Boolean               'false = plot, true = histogram
    Private b_GraphTypeHistogram2 As Boolean               'false = plot, true = histogram
    Private b_GraphTypeHistogram3 As Boolean               'false = plot, true = histogram
    Private b_ShowPoints As Boolean = False
    Private b_ShowLines As Boolean = True
    ''' <summary>
    ''' One X axis title and one set of X units serve all three series, while Y titles and Y units
    ''' are kept per series.
    ''' </summary>
    Private s_XAxisTitle As String                 'hz, seconds, etc.
    Private s_YAxisTitle As String
    Private s_YAxisTitle2 As String
    Private s_YAxisTitle3 As String
    ''' <summary>
    ''' All three active flags start False and nothing sets them from the data. A series with arrays
    ''' assigned stays inactive until its flag is set, and a series flagged active may still have
    ''' Nothing arrays.
    ''' </summary>
    Private b_Active1 As Boolean
    Private b_Active2 As Boolean
    Private b_Active3 As Boolean
    ''' <summary>
    ''' Each series keeps its own X and Y limits, all starting at 0. None are derived from the data
    ''' or checked for Min below Max, so setting only dMaxY2 = 50 leaves series 2 spanning 0 to 50
    ''' on Y.
    ''' </summary>
    Private d_MinX As Double
    Private d_MaxX As Double
    Private d_MinY As Double
    Private d_MaxY As Double
    Private d_MinX2 As Double
    Private d_MaxX2 As Double
    Private d_MinY2 As Double
    Private d_MaxY2 As Double
    Private d_MinX3 As Double
    Private d_MaxX3 As Double
    Private d_MinY3 As Double
    Private d_MaxY3 As Double
    ''' <summary>
    ''' The data arrays start as Nothing and are paired only by index. Nothing here keeps an X array
    ''' and its Y array the same length.
    ''' </summary>
    Private d_XData() As Double
    Private d_YData() As Double
    Private d_XData2() As Double
    Private d_YData2() As Double
    Private d_XData3() As Double
    Private d_YData3() As Double
    ''' <summary>
    ''' s_BaseUnits is exposed as sBaseUnitsX and s_TimeUnits as sTimeUnitsX. The Y units and marker
    ''' units have one field per series.
    ''' </summary>
    Private s_BaseUnits As String
    Private s_TimeUnits As String
    Private s_BaseUnitsY As String
    Private s_BaseUnitsYMkr As String
    Private s_BaseUnitsY2 As String
    Private s_BaseUnitsYMkr2 As String
    Private s_BaseUnitsY3 As String
    Private s_BaseUnitsYMkr3 As String
    ''' <summary>
    ''' The active flags are the only members numbered from 1. For every other per-series member the
    ''' first series has no suffix, so bActive1 goes with sYAxisTitle, dMinX and dXData.
    ''' </summary>
    Public Property bActive1() As Boolean
        Get
            Return b_Active1
        End Get
        Set(ByVal Value As Boolean)
            b_Active1 = Value
        End Set
    End Property

    Public Property bActive2() As Boolean
        Get
            Return b_Active2
        End Get
        Set(ByVal Value As Boolean)
            b_Active2 = Value
        End Set
    End Property

    Public Property bActive3() As Boolean
        Get
            Return b_Active3
        End Get
        Set(ByVal Value As Boolean)
            b_Active3 = Value
        End Set
    End Property

    Public Property bShowPoints() As Boolean
        Get
            Return b_ShowPoints
        End Get
        Set(ByVal Value As Boolean)
            b_ShowPoints = Value
        End Set
    End Property

    Public Property bShowLines() As Boolean
        Get
            Return b_ShowLines
        End Get
        Set(ByVal Value As Boolean)
            b_ShowLines = Value
        End Set
    End Property

    Public Property sBaseUnitsX() As String
        Get
            Return s_BaseUnits
        End Get
        Set(ByVal Value As String)
            s_BaseUnits = Value
        End Set
    End Property

    Public Property sBaseUnitsY() As String
        Get
            Return s_BaseUnitsY
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsY = Value
        End Set
    End Property

    Public Property sBaseUnitsY2() As String
        Get
            Return s_BaseUnitsY2
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsY2 = Value
        End Set
    End Property

    Public Property sBaseUnitsY3() As String
        Get
            Return s_BaseUnitsY3
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsY3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Marker Y units are stored apart from the plain Y units for every series and are never
    ''' synced. Setting sBaseUnitsY leaves sBaseUnitsYMkr unchanged.
    ''' </summary>
    Public Property sBaseUnitsYMkr() As String
        Get
            Return s_BaseUnitsYMkr
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsYMkr = Value
        End Set
    End Property

    Public Property sBaseUnitsYMkr2() As String
        Get
            Return s_BaseUnitsYMkr2
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsYMkr2 = Value
        End Set
    End Property
    Public Property sBaseUnitsYMkr3() As String
        Get
            Return s_BaseUnitsYMkr3
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsYMkr3 = Value
        End Set
    End Property
    Public Property sTimeUnitsX() As String
        Get
            Return s_TimeUnits
        End Get
        Set(ByVal Value As String)
            s_TimeUnits = Value
        End Set
    End Property

    Public Property sTitle() As String
        Get
            Return s_Title
        End Get
        Set(ByVal Value As String)
            s_Title = Value
        End Set
    End Property
    Public Property sChannel() As String
        Get
            Return s_Channel
        End Get
        Set(ByVal Value As String)
            s_Channel = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the first series' histogram flag; series 2 and 3 use the suffixed properties below.
    ''' </summary>
    Public Property bGraphTypeHistogram() As Boolean
        Get
            Return b_GraphTypeHistogram
        End Get
        Set(ByVal Value As Boolean)
            b_GraphTypeHistogram = Value
        End Set
    End Property
    Public Property bGraphTypeHistogram2() As Boolean
        Get
            Return b_GraphTypeHistogram2
        End Get
        Set(ByVal Value As Boolean)
            b_GraphTypeHistogram2 = Value
        End Set
    End Property
    Public Property bGraphTypeHistogram3() As Boolean
        Get
            Return b_GraphTypeHistogram3
        End Get
        Set(ByVal Value As Boolean)
            b_GraphTypeHistogram3 = Value
        End Set
    End Property

    Public Property sXAxisTitle() As String
        Get
            Return s_XAxisTitle
        End Get
        Set(ByVal Value As String)
            s_XAxisTitle = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the first series' Y title. With three Y titles and one X title, the series share an
    ''' X axis label but each keeps its own Y axis label.
    ''' </summary>
    Public Property sYAxisTitle() As String
        Get
            Return s_YAxisTitle
        End Get
        Set(ByVal Value As String)
            s_YAxisTitle = Value
        End Set
    End Property
    Public Property sYAxisTitle2() As String
        Get
            Return s_YAxisTitle2
        End Get
        Set(ByVal Value As String)
            s_YAxisTitle2 = Value
        End Set
    End Property
    Public Property sYAxisTitle3() As String
        Get
            Return s_YAxisTitle3
        End Get
        Set(ByVal Value As String)
            s_YAxisTitle3 = Value
        End Set
    End Property

    ''' <summary>
    ''' These are the first series' limits. Each series has its own four, so changing dMinX here
    ''' does not move dMinX2 or dMinX3.
    ''' </summary>
    Public Property dMinX() As Double
        Get
            Return d_MinX
        End Get
        Set(ByVal Value As Double)
            d_MinX = Value
        End Set
    End Property
    Public Property dMaxX() As Double
        Get
            Return d_MaxX
        End Get
        Set(ByVal Value As Double)
            d_MaxX = Value
        End Set
    End Property
    Public Property dMinY() As Double
        Get
            Return d_MinY
        End Get
        Set(ByVal Value As Double)
            d_MinY = Value
        End Set
    End Property
    Public Property dMaxY() As Double
        Get
            Return d_MaxY
        End Get
        Set(ByVal Value As Double)
            d_MaxY = Value
        End Set
    End Property

    Public Property dMinX2() As Double
        Get
            Return d_MinX2
        End Get
        Set(ByVal Value As Double)
            d_MinX2 = Value
        End Set
    End Property
    Public Property dMaxX2() As Double
        Get
            Return d_MaxX2
        End Get
        Set(ByVal Value As Double)
            d_MaxX2 = Value
        End Set
    End Property
    Public Property dMinY2() As Double
        Get
            Return d_MinY2
        End Get
        Set(ByVal Value As Double)
            d_MinY2 = Value
        End Set
    End Property
    Public Property dMaxY2() As Double
        Get
            Return d_MaxY2
        End Get
        Set(ByVal Value As Double)
            d_MaxY2 = Value
        End Set
    End Property
    Public Property dMinX3() As Double
        Get
            Return d_MinX3
        End Get
        Set(ByVal Value As Double)
            d_MinX3 = Value
        End Set
    End Property
    Public Property dMaxX3() As Double
        Get
            Return d_MaxX3
        End Get
        Set(ByVal Value As Double)
            d_MaxX3 = Value
        End Set
    End Property
    Public Property dMinY3() As Double
        Get
            Return d_MinY3
        End Get
        Set(ByVal Value As Double)
            d_MinY3 = Value
        End Set
    End Property
    Public Property dMaxY3() As Double
        Get
            Return d_MaxY3
        End Get
        Set(ByVal Value As Double)
            d_MaxY3 = Value
        End Set
    End Property
    ''' <summary>
    ''' As with the single-series data, these setters keep the caller's array reference rather than
    ''' a copy. Edits to that array after assignment are seen through these getters.
    ''' </summary>
    Public Property dXData() As Double()
        Get
            Return d_XData
        End Get
        Set(ByVal Value As Double())
            d_XData = Value
        End Set
    End Property

    Public Property dYData() As Double()
        Get
            Return d_YData
        End Get
        Set(ByVal Value As Double())
            d_YData = Value
        End Set
    End Property
    Public Property dXData2() As Double()
        Get
            Return d_XData2
        End Get
        Set(ByVal Value As Double())
            d_XData2 = Value
        End Set
    End Property

    Public Property dYData2() As Double()
        Get
            Return d_YData2
        End Get
        Set(ByVal Value As Double())
            d_YData2 = Value
        End Set
    End Property
    Public Property dXData3() As Double()
        Get
            Return d_XData3
        End Get
        Set(ByVal Value As Double())
            d_XData3 = Value
        End Set
    End Property

    Public Property dYData3() As Double()
        Get
            Return d_YData3
        End Get
        Set(ByVal Value As Double())
            d_YData3 = Value
        End Set
    End Property
End Class
