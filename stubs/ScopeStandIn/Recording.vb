' Oscilloscope stand-in: one recording in the program's single-recording .bin format.
' Layout (as the program writes it): doubles 0, 0, sample interval, x origin, full scale; Int32 N;
' N doubles of volts. Sample i lies at time x origin + i * interval.
Imports System.IO

Friend Class Recording
    Public ReadOnly Interval As Double
    Public ReadOnly XOrigin As Double
    Public ReadOnly FullScale As Double
    Public ReadOnly Volts() As Double

    Public Sub New(path As String)
        Using reader As New BinaryReader(File.OpenRead(path))
            reader.ReadDouble()
            reader.ReadDouble()
            Interval = reader.ReadDouble()
            XOrigin = reader.ReadDouble()
            FullScale = reader.ReadDouble()
            Dim count As Integer = reader.ReadInt32()
            If count < 1 OrElse Interval <= 0 Then Throw New InvalidDataException(path & ": no samples or no sample interval")
            ReDim Volts(count - 1)
            For i As Integer = 0 To count - 1
                Volts(i) = reader.ReadDouble()
            Next
        End Using
    End Sub

    Public ReadOnly Property Duration As Double
        Get
            Return Volts.Length * Interval
        End Get
    End Property

    Public Function TimeOf(index As Integer) As Double
        Return XOrigin + index * Interval
    End Function

    Public Function PeakAbs() As Double
        Dim peak As Double = 0
        For Each v As Double In Volts
            peak = Math.Max(peak, Math.Abs(v))
        Next
        Return peak
    End Function

    ''' <summary>
    ''' The recorded voltage at time t, linearly interpolated between samples (a time within a
    ''' millionth of an interval of a sample gives that sample exactly); 0 V outside the recording.
    ''' </summary>
    Public Function ValueAt(t As Double) As Double
        Dim p As Double = (t - XOrigin) / Interval
        Dim nearest As Double = Math.Round(p)
        If Math.Abs(p - nearest) < 0.000001 Then p = nearest
        If p < 0 OrElse p > Volts.Length - 1 Then Return 0
        Dim i As Integer = CInt(Math.Floor(p))
        If i = Volts.Length - 1 Then Return Volts(i)
        Return Volts(i) + (Volts(i + 1) - Volts(i)) * (p - i)
    End Function

    ''' <summary>
    ''' Start times of the pulses: a pulse starts at the first sample whose magnitude reaches half the
    ''' peak, and lasts while samples stay at or above 0.4 of the peak, allowing gaps of up to
    ''' bridge samples (0 for a detector envelope; about a carrier period for RF, whose magnitude
    ''' dips to zero twice a cycle).
    ''' </summary>
    Public Function PulseStarts(bridge As Integer) As List(Of Double)
        Dim starts As New List(Of Double)
        Dim peak As Double = PeakAbs()
        If peak = 0 Then Return starts
        Dim inPulse As Boolean = False
        Dim lastHigh As Integer = 0
        For i As Integer = 0 To Volts.Length - 1
            Dim m As Double = Math.Abs(Volts(i))
            If inPulse Then
                If m >= 0.4 * peak Then
                    lastHigh = i
                ElseIf i - lastHigh > bridge Then
                    inPulse = False
                End If
            End If
            If Not inPulse AndAlso m >= 0.5 * peak Then
                inPulse = True
                lastHigh = i
                starts.Add(TimeOf(i))
            End If
        Next
        Return starts
    End Function

    ''' <summary>
    ''' For RF: twice the median spacing of the local maxima of |v| above half the peak, which is
    ''' at least a half carrier period, so bridging that many samples keeps one pulse whole.
    ''' </summary>
    Public Function CarrierBridge() As Integer
        Dim peak As Double = PeakAbs()
        Dim spacings As New List(Of Integer)
        Dim last As Integer = -1
        For i As Integer = 1 To Volts.Length - 2
            Dim m As Double = Math.Abs(Volts(i))
            If m >= 0.5 * peak AndAlso m >= Math.Abs(Volts(i - 1)) AndAlso m > Math.Abs(Volts(i + 1)) Then
                If last >= 0 Then spacings.Add(i - last)
                last = i
            End If
        Next
        If spacings.Count = 0 Then Return 1
        spacings.Sort()
        Return 2 * spacings(spacings.Count \ 2)
    End Function
End Class
