' Test helper: writes inputs in the program's own recording format (MainModel.WriteSignalFile):
' doubles 0, 0, sample interval, x origin, full scale; Int32 N; N doubles of volts; and <name>DET.bin
' beside it with the detector envelope.
Imports System.IO

Friend Module Signals
    Friend Const SampleInterval As Double = 0.000000001   ' 1 GSa/s
    Friend Const Carrier As Double = 100000000.0          ' 100 MHz
    Friend Const PulseWidth As Double = 0.000001          ' 1 us
    Friend Const PulseRepetition As Double = 0.000004     ' 4 us
    Friend Const Amplitude As Double = 0.5                ' V
    Friend Const Samples As Integer = 20000               ' 20 us: five pulses

    ''' <summary>True inside a pulse: pulses start at 1 us and then every PulseRepetition.</summary>
    Friend Function InPulse(t As Double) As Boolean
        Dim since = t - 0.000001
        Return since >= 0 AndAlso (since Mod PulseRepetition) < PulseWidth
    End Function

    ''' <summary>Writes a pulsed carrier to path and its detector envelope to its DET file.</summary>
    Friend Function PulsedRecording(path As String) As String
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Dim rf(Samples - 1) As Double, det(Samples - 1) As Double
        For i = 0 To Samples - 1
            Dim t = i * SampleInterval
            If InPulse(t) Then
                rf(i) = Amplitude * Math.Sin(2 * Math.PI * Carrier * t)
                det(i) = Amplitude
            End If
        Next
        WriteBin(path, rf)
        WriteBin(IO.Path.ChangeExtension(path, Nothing) & "DET.bin", det)
        Return path
    End Function

    Friend Sub WriteBin(path As String, volts As Double())
        Using w As New BinaryWriter(File.Create(path))
            w.Write(0.0) : w.Write(0.0) : w.Write(SampleInterval) : w.Write(0.0) : w.Write(Amplitude)
            w.Write(volts.Length)
            For Each v In volts
                w.Write(v)
            Next
        End Using
    End Sub

    Friend Function TempFolder(name As String) As String
        Dim p = IO.Path.Combine(IO.Path.GetTempPath(), "ora-tests", name & "-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(p)
        Return p
    End Function
End Module
