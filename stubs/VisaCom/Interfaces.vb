' Stand-in for the VISA COM library (VisaComLib): a small replacement written from the program's callers.
' The enums and interfaces the program names: the block and list types it reads, the message session
' (IO) and the formatted I/O object that wraps it.
Namespace VisaComLib

    ''' <summary>Element type of a definite-length binary block (#<n><length><bytes>).</summary>
    Public Enum IEEEBinaryType
        ''' <summary>Signed 16-bit integers, returned as Short().</summary>
        BinaryType_I2 = 2
        ''' <summary>8-byte IEEE doubles, returned as Double().</summary>
        BinaryType_R8 = 8
    End Enum

    ''' <summary>Element type of a separated text list.</summary>
    Public Enum IEEEASCIIType
        ''' <summary>Doubles, returned as Double().</summary>
        ASCIIType_R8 = 8
    End Enum

    ''' <summary>An open instrument session: timeout, clear and close.</summary>
    Public Interface IMessage
        ''' <summary>Milliseconds a read waits for the instrument before it fails.</summary>
        Property Timeout As Integer
        ''' <summary>Drops whatever the instrument has sent and not been read yet.</summary>
        Sub Clear()
        Sub Close()
    End Interface

    ''' <summary>Formatted reads and writes over a session.</summary>
    Public Interface IFormattedIO488
        Property IO As IMessage
        ''' <summary>True when binary blocks arrive most significant byte first.</summary>
        Property InstrumentBigEndian As Boolean
        Sub WriteString(data As String, Optional flushAndEND As Boolean = True)
        Function ReadString() As String
        Function ReadIEEEBlock(type As IEEEBinaryType, Optional seekToBlock As Boolean = False, Optional flushToEND As Boolean = True) As Object
        Function ReadList(type As IEEEASCIIType, Optional listSeparator As String = ",") As Object
    End Interface

    Public Interface FormattedIO488
        Inherits IFormattedIO488
    End Interface

    Public Interface ResourceManager
        Function Open(resourceName As String, Optional mode As Integer = 0, Optional openTimeout As Integer = 2000) As IMessage
    End Interface

End Namespace
