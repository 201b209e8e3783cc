' Stand-in for the VISA COM library (VisaComLib): a small replacement written from the program's callers.
' Opens a session from a resource string. Only TCP/IP addresses are served, as a raw SCPI socket:
'   TCPIP0::<host>::<port>::SOCKET  -> that host and port
'   TCPIP0::<host>[::inst0]::INSTR  -> that host, port 5025 (no port is given, so the SCPI raw-socket
'                                      port, which instruments listen on for plain SCPI, is used)
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

Namespace VisaComLib

    Public Class ResourceManagerClass
        Implements ResourceManager

        Private Const ScpiSocketPort As Integer = 5025

        ''' <summary>
        ''' Connects within openTimeout milliseconds; a refused or unanswered connection raises a
        ''' COMException. The access mode is not used.
        ''' </summary>
        Public Function Open(resourceName As String, Optional mode As Integer = 0, Optional openTimeout As Integer = 2000) As IMessage Implements ResourceManager.Open
            Dim parts() As String = resourceName.Trim().Split(New String() {"::"}, StringSplitOptions.None)
            If parts.Length < 3 OrElse Not parts(0).ToUpperInvariant().StartsWith("TCPIP") Then
                Throw New COMException("Resource not supported: " & resourceName)
            End If
            Dim host As String = parts(1)
            Dim port As Integer = ScpiSocketPort
            If parts(parts.Length - 1).ToUpperInvariant() = "SOCKET" Then
                If parts.Length <> 4 OrElse Not Integer.TryParse(parts(2), port) Then
                    Throw New COMException("Bad socket resource: " & resourceName)
                End If
            End If

            Dim client As New TcpClient()
            Try
                Dim pending As IAsyncResult = client.BeginConnect(host, port, Nothing, Nothing)
                If Not pending.AsyncWaitHandle.WaitOne(openTimeout) Then
                    Throw New COMException("Timeout opening " & resourceName)
                End If
                client.EndConnect(pending)
            Catch ex As SocketException
                client.Close()
                Throw New COMException("Cannot open " & resourceName & ": " & ex.Message)
            Catch
                client.Close()
                Throw
            End Try
            Return New SocketSession(client)
        End Function

    End Class

End Namespace
