''' <summary>
''' Holds the settings and data for a single graph as plain get/set properties, with no logic of its
''' own. Each property reads or writes one private field, and no setter checks its value. A caller
''' fills in the titles, units, display flags, axis limits and the paired X and Y arrays, and gets
''' them back unchanged. Nothing ties the limits to the data, so the two must be set separately.
''' </summary>
Public Class PlotData
    Private s_Title As String
    Private s_Channel As String
    ''' <summary>
    ''' Left unset this is False, which the comment on this field maps to a plot.
    ''' </summary>
    Private b_GraphTypeHistogram As Boolean               'false = plot, true = histogram
    ''' <summary>
    ''' Until a caller changes them, points are off and lines are on.
    ''' </summary>
    Private b_ShowPoints As Boolean = False
    Private b_ShowLines As Boolean = True
    Private s_XAxisTitle As String                 'hz, seconds, etc.
    Private s_YAxisTitle As String
    ''' <summary>
    ''' The limits start at 0 and are never computed from the data arrays. No setter keeps Min below
    ''' Max, so setting only dMaxX = 10 gives 0 to 10, while setting only dMinX = 5 gives 5 to 0.
    ''' </summary>
    Private d_MinX As Double
    Private d_MaxX As Double
    Private d_MinY As Double
    Private d_MaxY As Double
    ''' <summary>
    ''' Both arrays start as Nothing and are paired only by index. Nothing here keeps their lengths
    ''' equal.
    ''' </summary>
    Private d_XData() As Double
    Private d_YData() As Double
    Private s_BaseUnits As String
    Private s_BaseUnitsY As String
    Private s_BaseUnitsYMkr As String
    Private s_TimeUnits As String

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

    ''' <summary>
    ''' This property is backed by s_BaseUnits, which has no X suffix, just as sTimeUnitsX is backed
    ''' by s_TimeUnits. Search by the property name when tracing uses.
    ''' </summary>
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

    Public Property sBaseUnitsYMkr() As String
        Get
            Return s_BaseUnitsYMkr
        End Get
        Set(ByVal Value As String)
            s_BaseUnitsYMkr = Value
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

    Public Property bGraphTypeHistogram() As Boolean
        Get
            Return b_GraphTypeHistogram
        End Get
        Set(ByVal Value As Boolean)
            b_GraphTypeHistogram = Value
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
    Public Property sYAxisTitle() As String
        Get
            Return s_YAxisTitle
        End Get
        Set(ByVal Value As String)
            s_YAxisTitle = Value
        End Set
    End Property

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
    ''' <summary>
    ''' The setter stores the caller's array reference, not a copy. Later changes the caller makes
    ''' to that array show up here, and the getter hands out that same array.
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

End Class
