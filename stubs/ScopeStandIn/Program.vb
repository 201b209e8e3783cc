' Oscilloscope stand-in: a plain program in place of the instrument, answering the program's SCPI on
' 127.0.0.1 and serving waveforms from a recording.
'   ScopeStandIn.exe [<port>] <recording.bin>      (port 5025, the SCPI raw-socket port, if left out)
' The recording is the program's single-recording .bin; its detector trace is read from the file of
' the same name (up to the first dot) with "DET.bin" appended, beside it, when that file exists.
' Serves one connection at a time, then waits for the next.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Program
    Function Main(args As String()) As Integer
        Dim port As Integer = 5025
        Dim recordingPath As String
        If args.Length = 2 AndAlso Integer.TryParse(args(0), port) Then
            recordingPath = args(1)
        ElseIf args.Length = 1 Then
            recordingPath = args(0)
        Else
            Console.Error.WriteLine("usage: ScopeStandIn.exe [<port>] <recording.bin>")
            Return 2
        End If

        Dim scope As Scope
        Try
            Dim fileName As String = Path.GetFileName(recordingPath)
            Dim dot As Integer = fileName.IndexOf("."c)
            Dim detectorPath As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(recordingPath)), If(dot < 0, fileName, fileName.Substring(0, dot)) & "DET.bin")
            Dim detector As Recording = Nothing
            If File.Exists(detectorPath) Then detector = New Recording(detectorPath)
            scope = New Scope(New Recording(recordingPath), detector)
            Console.WriteLine("recording " & recordingPath & If(detector Is Nothing, " (no detector file)", " with " & detectorPath) & ", " & scope.PulseCount & " pulse(s)")
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        Try
            listener.Start()
        Catch ex As SocketException
            Console.Error.WriteLine("cannot listen on 127.0.0.1:" & port & ": " & ex.Message)
            Return 1
        End Try
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                client.NoDelay = True
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Try
                    Do
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        Dim reply() As Byte = scope.Execute(line)
                        If reply IsNot Nothing Then stream.Write(reply, 0, reply.Length)
                    Loop
                Catch ex As IOException
                    ' The program went away mid-exchange: wait for the next connection.
                End Try
            End Using
        Loop
    End Function
End Module
