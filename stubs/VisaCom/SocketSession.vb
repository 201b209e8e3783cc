' Stand-in for the VISA COM library (VisaComLib): a small replacement written from the program's callers.
' The session behind IO: a connected TCP socket with a read buffer. A read that gets no byte within
' Timeout milliseconds raises a COMException, as does any use after Close or a dropped connection.
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

Namespace VisaComLib

    Friend Class SocketSession
        Implements IMessage

        Private client As TcpClient
        Private ReadOnly buffer(65535) As Byte
        Private head As Integer
        Private tail As Integer

        Public Sub New(connected As TcpClient)
            client = connected
            client.NoDelay = True
        End Sub

        Public Property Timeout As Integer = 2000 Implements IMessage.Timeout

        Public Sub Clear() Implements IMessage.Clear
            Dim sock As Socket = OpenSocket()
            head = 0
            tail = 0
            While sock.Available > 0
                sock.Receive(buffer, 0, Math.Min(sock.Available, buffer.Length), SocketFlags.None)
            End While
        End Sub

        Public Sub Close() Implements IMessage.Close
            OpenSocket()
            client.Close()
            client = Nothing
        End Sub

        Public Sub Write(bytes() As Byte)
            Try
                OpenSocket().Send(bytes)
            Catch ex As SocketException
                Throw New COMException("Write failed: " & ex.Message)
            End Try
        End Sub

        ''' <summary>Next byte, waiting up to Timeout for it.</summary>
        Public Function ReadByte() As Byte
            If head = tail Then Fill()
            Dim b As Byte = buffer(head)
            head += 1
            Return b
        End Function

        ''' <summary>The next byte without taking it, or -1 when none comes within Timeout.</summary>
        Public Function PeekByte() As Integer
            If head = tail Then
                Try
                    Fill()
                Catch ex As COMException
                    Return -1
                End Try
            End If
            Return buffer(head)
        End Function

        ''' <summary>Exactly count bytes.</summary>
        Public Function ReadBytes(count As Integer) As Byte()
            Dim result(count - 1) As Byte
            Dim done As Integer = 0
            While done < count
                If head = tail Then Fill()
                Dim n As Integer = Math.Min(count - done, tail - head)
                Array.Copy(buffer, head, result, done, n)
                head += n
                done += n
            End While
            Return result
        End Function

        ''' <summary>Bytes up to and including the next newline.</summary>
        Public Function ReadLine() As Byte()
            Dim line As New List(Of Byte)
            Do
                Dim b As Byte = ReadByte()
                line.Add(b)
                If b = 10 Then Return line.ToArray()
            Loop
        End Function

        Private Sub Fill()
            Dim sock As Socket = OpenSocket()
            Try
                ' Poll takes microseconds as an Integer, so a long timeout is waited out in slices.
                Dim remaining As Long = CLng(Math.Max(Timeout, 0)) * 1000L
                Do
                    Dim slice As Integer = CInt(Math.Min(remaining, Integer.MaxValue))
                    If sock.Poll(slice, SelectMode.SelectRead) Then Exit Do
                    remaining -= slice
                    If remaining <= 0 Then Throw New COMException("Timeout expired before the instrument replied.")
                Loop
                Dim n As Integer = sock.Receive(buffer, 0, buffer.Length, SocketFlags.None)
                If n = 0 Then Throw New COMException("The instrument closed the connection.")
                head = 0
                tail = n
            Catch ex As SocketException
                Throw New COMException("Read failed: " & ex.Message)
            End Try
        End Sub

        Private Function OpenSocket() As Socket
            If client Is Nothing Then Throw New COMException("The session is closed.")
            Return client.Client
        End Function

    End Class

End Namespace
