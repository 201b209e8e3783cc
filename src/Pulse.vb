''' <summary>
''' Holds the measured values of one pulse in separate fields, and each field is read and written
''' through its own property with no checks or side effects. Nothing is derived inside the class.
''' Width, center frequency and the dBm values are stored as given rather than computed from times,
''' frequency ends or volts, so the code that fills an instance must keep those related values
''' consistent. Fields declared with Dim are private and start at zero, so a value that was never
''' set reads the same as a true zero.
''' </summary>
Public Class Pulse

    ''' <summary>
    ''' Private, because a class-level Dim is private, and reachable only through iPulseNumber.
    ''' </summary>
    Dim i_PulseNumber As Integer
    Dim STime As Double      'Pulse Start Time
    Dim ETime As Double      'Pulse End Time
    ''' <summary>
    ''' Kept apart from STime and ETime, so setting STime to 10 and ETime to 15 does not make PW 5
    ''' unless the caller also sets PulseWidth.
    ''' </summary>
    Dim PW As Double        'Pulse Width
    Dim FreqStart As Double 'Start Frequency of Pulse.
    Dim FreqEnd As Double   'End Frequency of Pulse.
    ''' <summary>
    ''' Not worked out from FreqStart and FreqEnd. It is filled only through FrequencyMean.
    ''' </summary>
    Dim FreqCenter As Double    'Freq Center of the pulse
    ''' <summary>
    ''' Each peak, initial and end amplitude is kept as a volts and dBm pair with no conversion
    ''' between them, so writing one member of a pair leaves its partner unchanged.
    ''' </summary>
    Dim AmpPeakDetVolt As Double
    Dim AmpPeakRFVolt As Double
    Dim AmpPeakDetDbm As Double
    Dim AmpPeakRFDbm As Double
    Dim AmpInitDetVolt As Double ' initial pulse detected amplitude (in volts)
    Dim AmpInitDetDbm As Double ' initial pulse detected amplitude (in dbm)

    Dim AmpEndDetVolt As Double ' pulse amplitude at end of pulse
    Dim AmpEndDetDbm As Double ' pulse amplitude at end of pulse
    ''' <summary>
    ''' The class holds no link to any other pulse, so the caller must fill this in through
    ''' PulseRepInterval.
    ''' </summary>
    Dim PRIToPreviousPulse As Double
    ''' <summary>
    ''' Stored apart from STime, with no rule here tying the two together.
    ''' </summary>
    Dim SegmentStartTime As Double 'Pulse segment start time
    ''' <summary>
    ''' RTime and FTime back RiseTime and FallTime and are only what the caller supplies.
    ''' </summary>
    Dim RTime As Double
    Dim FTime As Double

    ''' <summary>
    ''' Each property below is a direct get and set of one field, so a read returns the last value
    ''' written, or zero if nothing was written.
    ''' </summary>
    Public Property iPulseNumber() As Integer
        Get
            Return i_PulseNumber
        End Get
        Set(ByVal value As Integer)
            i_PulseNumber = value
        End Set
    End Property
    Public Property RiseTime() As Double
        Get
            Return RTime
        End Get
        Set(ByVal value As Double)
            RTime = value
        End Set
    End Property
    Public Property FallTime() As Double
        Get
            Return FTime
        End Get
        Set(ByVal value As Double)
            FTime = value
        End Set
    End Property
    Public Property SegStartTime() As Double
        Get
            Return SegmentStartTime
        End Get
        Set(ByVal value As Double)
            SegmentStartTime = value
        End Set
    End Property
    Public Property StartTime() As Double
        Get
            Return STime
        End Get
        Set(ByVal value As Double)
            STime = value
        End Set
    End Property
    Public Property EndTime() As Double
        Get
            Return ETime
        End Get
        Set(ByVal value As Double)
            ETime = value
        End Set
    End Property
    Public Property PulseWidth() As Double
        Get
            Return PW
        End Get
        Set(ByVal value As Double)
            PW = value
        End Set
    End Property
    ''' <summary>
    ''' The property name differs from its backing field, PRIToPreviousPulse.
    ''' </summary>
    Public Property PulseRepInterval() As Double
        Get
            Return PRIToPreviousPulse
        End Get
        Set(ByVal value As Double)
            PRIToPreviousPulse = value
        End Set
    End Property
    Public Property FrequencyStart() As Double
        Get
            Return FreqStart
        End Get
        Set(ByVal value As Double)
            FreqStart = value
        End Set
    End Property
    Public Property FrequencyEnd() As Double
        Get
            Return FreqEnd
        End Get
        Set(ByVal value As Double)
            FreqEnd = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored FreqCenter as is, with no averaging of the start and end frequencies.
    ''' </summary>
    Public Property FrequencyMean() As Double
        Get
            Return FreqCenter
        End Get
        Set(ByVal value As Double)
            FreqCenter = value
        End Set
    End Property

    Public Property AmplitudeDetVolts() As Double
        Get
            Return AmpPeakDetVolt
        End Get
        Set(ByVal value As Double)
            AmpPeakDetVolt = value
        End Set
    End Property
    Public Property AmplitudeRFVolts() As Double
        Get
            Return AmpPeakRFVolt
        End Get
        Set(ByVal value As Double)
            AmpPeakRFVolt = value
        End Set
    End Property
    Public Property AmplitudeDetDbm() As Double
        Get
            Return AmpPeakDetDbm
        End Get
        Set(ByVal value As Double)
            AmpPeakDetDbm = value
        End Set
    End Property
    ''' <summary>
    ''' The RF peak values have no initial or end counterparts, unlike the detected amplitudes
    ''' below.
    ''' </summary>
    Public Property AmplitudeRFDbm() As Double
        Get
            Return AmpPeakRFDbm
        End Get
        Set(ByVal value As Double)
            AmpPeakRFDbm = value
        End Set
    End Property
    Public Property AmplitudeInitDetVolts() As Double
        Get
            Return AmpInitDetVolt
        End Get
        Set(ByVal value As Double)
            AmpInitDetVolt = value
        End Set
    End Property
    Public Property AmplitudeInitDetDbm() As Double
        Get
            Return AmpInitDetDbm
        End Get
        Set(ByVal value As Double)
            AmpInitDetDbm = value
        End Set
    End Property
    Public Property AmplitudeEndDetVolts() As Double
        Get
            Return AmpEndDetVolt
        End Get
        Set(ByVal value As Double)
            AmpEndDetVolt = value
        End Set
    End Property
    Public Property AmplitudeEndDetDbm() As Double
        Get
            Return AmpEndDetDbm
        End Get
        Set(ByVal value As Double)
            AmpEndDetDbm = value
        End Set
    End Property

End Class
