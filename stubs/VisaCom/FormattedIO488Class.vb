' Stand-in for the VISA COM library (VisaComLib): a small replacement written from the program's callers.
' Formatted SCPI I/O over the session in IO: text commands out, reply lines, definite-length binary
' blocks (#<n><length><bytes>) and comma lists in.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Text

Namespace VisaComLib

    Public Class FormattedIO488Class
        Implements FormattedIO488

        Public Property IO As IMessage Implements IFormattedIO488.IO

        Public Property InstrumentBigEndian As Boolean Implements IFormattedIO488.InstrumentBigEndian

        ''' <summary>
        ''' Sends data; with flushAndEND (the default) a newline follows, ending the message.
        ''' </summary>
        Public Sub WriteString(data As String, Optional flushAndEND As Boolean = True) Implements IFormattedIO488.WriteString
            If flushAndEND Then data &= vbLf
            Session().Write(Encoding.ASCII.GetBytes(data))
        End Sub

        ''' <summary>One reply line, with its closing newline.</summary>
        Public Function ReadString() As String Implements IFormattedIO488.ReadString
            Return Encoding.ASCII.GetString(Session().ReadLine())
        End Function

        ''' <summary>
        ''' Reads #<n><length><bytes> and returns Short() for I2 or Double() for R8, in the byte order
        ''' InstrumentBigEndian gives. seekToBlock skips anything before the '#'. The newline ending
        ''' the reply is taken too; flushToEND also drops anything else up to it.
        ''' </summary>
        Public Function ReadIEEEBlock(type As IEEEBinaryType, Optional seekToBlock As Boolean = False, Optional flushToEND As Boolean = True) As Object Implements IFormattedIO488.ReadIEEEBlock
            Dim s As SocketSession = Session()
            Dim b As Byte = s.ReadByte()
            If seekToBlock Then
                While b <> AscW("#"c)
                    b = s.ReadByte()
                End While
            End If
            If b <> AscW("#"c) Then
                If b <> 10 Then s.ReadLine()
                Throw New COMException("The reply is not a binary block.")
            End If
            Dim digits As Integer = s.ReadByte() - AscW("0"c)
            If digits < 1 OrElse digits > 9 Then Throw New COMException("The binary block has no definite length.")
            Dim length As Integer = Integer.Parse(Encoding.ASCII.GetString(s.ReadBytes(digits)), CultureInfo.InvariantCulture)
            Dim bytes() As Byte = s.ReadBytes(length)

            If flushToEND Then
                s.ReadLine()
            ElseIf s.PeekByte() = 10 Then
                s.ReadByte()
            End If

            Dim size As Integer = CInt(type)
            Dim count As Integer = length \ size
            If InstrumentBigEndian = BitConverter.IsLittleEndian Then
                For i As Integer = 0 To count - 1
                    Array.Reverse(bytes, i * size, size)
                Next
            End If
            If type = IEEEBinaryType.BinaryType_I2 Then
                Dim values(count - 1) As Short
                Buffer.BlockCopy(bytes, 0, values, 0, count * size)
                Return values
            Else
                Dim values(count - 1) As Double
                Buffer.BlockCopy(bytes, 0, values, 0, count * size)
                Return values
            End If
        End Function

        ''' <summary>One reply line split at listSeparator, as Double().</summary>
        Public Function ReadList(type As IEEEASCIIType, Optional listSeparator As String = ",") As Object Implements IFormattedIO488.ReadList
            Dim line As String = ReadString().Trim()
            If line = "" Then Return New Double() {}
            Dim items() As String = line.Split(New String() {listSeparator}, StringSplitOptions.None)
            Dim values(items.Length - 1) As Double
            For i As Integer = 0 To items.Length - 1
                values(i) = Double.Parse(items(i).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)
            Next
            Return values
        End Function

        Private Function Session() As SocketSession
            Dim s As SocketSession = TryCast(IO, SocketSession)
            If s Is Nothing Then Throw New COMException("No instrument session is open.")
            Return s
        End Function

    End Class

End Namespace
