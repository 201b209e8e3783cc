' Stand-in for the SDF library's file object: a small replacement written from the program's callers.
' It does not write real SDF; it writes the headers and samples it is given in this plain layout:
'
'   1. Header, UTF-8 text, every line ended by one LF (0x0A), no BOM. For each record attached, in
'      the order attached (SdfMeasHdrs.Add, SdfDataHdrs.Add, SdfVectHdrs.Add, SdfChanHdrs.Add, and
'      setting SdfScanBig), a line "[SdfMeasHdr]" ("[SdfDataHdr]", "[SdfVectHdr]", "[SdfChanHdr]",
'      "[SdfScanBig]") and then one "key=value" line per field of that record, the key being the
'      field's name ("window.windowType" etc. for the channel's window, "xUnit" for the x unit).
'      Numbers use the invariant culture (Double and Single in round-trip "R" form), booleans are
'      True/False, enums are written by member name, arrays as comma-separated values.
'   2. The marker line "DATA" (the first line that is exactly DATA; no header line can be).
'   3. One block per SdfYData.Write call, in call order, until the end of the file:
'        Int32 scan index (SdfYData.Scan when Write was called), Int32 count N,
'        N x Int16 samples (the first N of the array passed), all little-endian.
'      The samples are the caller's counts; volts = count * channelScale of the [SdfChanHdr];
'      sample k of scan s lies at abscissa_firstX + k * abscissa_deltaX within that scan.
'
' Open with access 2 (access_replace, SDF_WRITE_ACCESS) creates or overwrites the file. The header is
' written at the first Write, or at Close if nothing was written; records attached after that are refused.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace AgtSdf5xLib

    Public Class SdfFile
        Private ReadOnly records As New List(Of ISdfRecord)
        Private stream As FileStream
        Private data As BinaryWriter
        Private scanBig As Global.AgtSdf5xLib.SdfScanBig

        Public ReadOnly SdfMeasHdrs As New SdfHdrs(Of SdfMeasHdr)(Me)
        Public ReadOnly SdfDataHdrs As New SdfHdrs(Of SdfDataHdr)(Me)
        Public ReadOnly SdfVectHdrs As New SdfHdrs(Of SdfVectHdr)(Me)
        Public ReadOnly SdfChanHdrs As New SdfHdrs(Of SdfChanHdr)(Me)
        Public ReadOnly SdfYData As New SdfYData(Me)

        Public Sub Open(ByVal name As String, ByVal access As Access_type)
            If access <> Access_type.access_replace Then
                Throw New NotSupportedException("Only write access (2) is supported: nothing reads SDF back.")
            End If
            Close()
            records.Clear()
            scanBig = Nothing
            stream = New FileStream(name, FileMode.Create, FileAccess.Write)
        End Sub

        Public Property SdfScanBig As Global.AgtSdf5xLib.SdfScanBig
            Get
                Return scanBig
            End Get
            Set(ByVal value As Global.AgtSdf5xLib.SdfScanBig)
                Attach(value)
                scanBig = value
            End Set
        End Property

        Friend Sub Attach(ByVal record As ISdfRecord)
            If stream Is Nothing Then Throw New InvalidOperationException("The SDF file is not open.")
            If data IsNot Nothing Then Throw New InvalidOperationException("Headers must be attached before the first scan is written.")
            records.Add(record)
        End Sub

        Friend Sub WriteScan(ByVal scan As Integer, ByVal count As Integer, ByVal ydata As Short())
            If stream Is Nothing Then Throw New InvalidOperationException("The SDF file is not open.")
            If data Is Nothing Then WriteHeader()
            data.Write(scan)
            data.Write(count)
            For i As Integer = 0 To count - 1
                data.Write(ydata(i))
            Next
        End Sub

        Private Sub WriteHeader()
            Dim w As New StringWriter()
            For Each r As ISdfRecord In records
                r.WriteText(w)
            Next
            w.Write("DATA" & vbLf)
            Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(w.ToString())
            data = New BinaryWriter(stream)
            data.Write(bytes)
        End Sub

        Public Sub Close()
            If stream Is Nothing Then Return
            If data Is Nothing Then WriteHeader()
            data.Close()
            data = Nothing
            stream = Nothing
        End Sub
    End Class

    Public Class SdfFileClass
        Inherits SdfFile
    End Class

    ''' <summary>The list of one kind of header record of a file; Add attaches a record to it.</summary>
    Public Class SdfHdrs(Of T)
        Private ReadOnly file As SdfFile

        Friend Sub New(ByVal file As SdfFile)
            Me.file = file
        End Sub

        Public Sub Add(ByVal hdr As T)
            file.Attach(DirectCast(CObj(hdr), ISdfRecord))
        End Sub
    End Class

    ''' <summary>The samples of a file: set Scan, then Write a scan's counts.</summary>
    Public Class SdfYData
        Private ReadOnly file As SdfFile

        Public Scan As Integer

        Friend Sub New(ByVal file As SdfFile)
            Me.file = file
        End Sub

        Public Sub Write(ByVal count As Integer, ByVal ydata As Short())
            file.WriteScan(Scan, count, ydata)
        End Sub
    End Class

End Namespace
