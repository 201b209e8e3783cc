''' <summary>
''' Holds the measured description of one CW segment: its entry index, start, end and duration
''' times, time from trigger, start, end, center, mean, minimum and maximum frequencies, frequency
''' deviation, the margins attached to start, end and deviation, and a frequency-modulation kind.
''' Each public property reads or writes its protected backing field directly, with no validation,
''' conversion or cross-checking, so values stay exactly as a caller sets them. The fields are
''' Protected, so derived classes can set them without going through the properties.
''' </summary>
Public Class CW
    'CW related
    Protected i_CWEntry As Integer
    Protected d_StartTime As Double
    Protected d_EndTime As Double
    ''' <summary>
    ''' Stored on its own, not computed from d_StartTime and d_EndTime, so a caller that changes
    ''' either time must also update the duration to keep the three consistent.
    ''' </summary>
    Protected d_DurationCW As Double
    Protected d_TimeFromTrigger As Double    'time from beginning of capture or start of modulation
    Protected d_FreqStart As Double
    ''' <summary>
    ''' Start, end and deviation margins are independent values; nothing here applies them to
    ''' d_FreqStart, d_FreqEnd or d_FreqDeviation, so any tolerance check happens in the code that
    ''' reads them.
    ''' </summary>
    Protected d_FreqStartMargin As Double
    Protected d_FreqEnd As Double
    Protected d_FreqEndMargin As Double
    ''' <summary>
    ''' Center, mean, minimum and maximum are separate stored results; the class neither enforces
    ''' d_FreqMin &lt;= d_FreqMean &lt;= d_FreqMax nor derives the center from them.
    ''' </summary>
    Protected d_FreqCenter As Double
    Protected d_FreqMean As Double
    Protected d_FreqMin As Double
    Protected d_FreqMax As Double
    Protected d_FreqDeviation As Double
    Protected d_FreqDeviationMargin As Double
    Protected e_FreqModulation As eFreqModulationOnCW
    Public Property eFreqModulation() As eFreqModulationOnCW
        Get
            Return e_FreqModulation
        End Get
        Set(ByVal Value As eFreqModulationOnCW)
            e_FreqModulation = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero until set, as with every field here, since the class defines no constructor that
    ''' initialises them.
    ''' </summary>
    Public Property iCWEntry() As Integer
        Get
            Return Me.i_CWEntry
        End Get
        Set(ByVal Value As Integer)
            i_CWEntry = Value
        End Set
    End Property

    Public Property dStartTime() As Double
        Get
            Return Me.d_StartTime
        End Get
        Set(ByVal Value As Double)
            d_StartTime = Value
        End Set
    End Property

    Public Property dEndTime() As Double
        Get
            Return Me.d_EndTime
        End Get
        Set(ByVal Value As Double)
            d_EndTime = Value
        End Set
    End Property

    Public Property dDurationCW() As Double
        Get
            Return Me.d_DurationCW
        End Get
        Set(ByVal Value As Double)
            d_DurationCW = Value
        End Set
    End Property
    Public Property dTimeFromTrigger() As Double
        Get
            Return Me.d_TimeFromTrigger
        End Get
        Set(ByVal Value As Double)
            d_TimeFromTrigger = Value
        End Set
    End Property
    Public Property dFreqStart() As Double
        Get
            Return Me.d_FreqStart
        End Get
        Set(ByVal Value As Double)
            d_FreqStart = Value
        End Set
    End Property

    Public Property dFreqStartMargin() As Double
        Get
            Return Me.d_FreqStartMargin
        End Get
        Set(ByVal Value As Double)
            d_FreqStartMargin = Value
        End Set
    End Property

    Public Property dFreqEnd() As Double
        Get
            Return Me.d_FreqEnd
        End Get
        Set(ByVal Value As Double)
            d_FreqEnd = Value
        End Set
    End Property

    Public Property dFreqEndMargin() As Double
        Get
            Return Me.d_FreqEndMargin
        End Get
        Set(ByVal Value As Double)
            d_FreqEndMargin = Value
        End Set
    End Property

    Public Property dFreqCenter() As Double
        Get
            Return Me.d_FreqCenter
        End Get
        Set(ByVal Value As Double)
            d_FreqCenter = Value
        End Set
    End Property
    Public Property dFreqMax() As Double
        Get
            Return Me.d_FreqMax
        End Get
        Set(ByVal Value As Double)
            d_FreqMax = Value
        End Set
    End Property
    Public Property dFreqMean() As Double
        Get
            Return Me.d_FreqMean
        End Get
        Set(ByVal Value As Double)
            d_FreqMean = Value
        End Set
    End Property

    Public Property dFreqMin() As Double
        Get
            Return Me.d_FreqMin
        End Get
        Set(ByVal Value As Double)
            d_FreqMin = Value
        End Set
    End Property

    Public Property dFreqDeviation() As Double
        Get
            Return Me.d_FreqDeviation
        End Get
        Set(ByVal Value As Double)
            d_FreqDeviation = Value
        End Set
    End Property

    Public Property dFreqDeviationMargin() As Double
        Get
            Return Me.d_FreqDeviationMargin
        End Get
        Set(ByVal Value As Double)
            d_FreqDeviationMargin = Value
        End Set
    End Property

End Class
