' Stand-in for the SDF library's header records: a small replacement written from the program's callers.
' Each record keeps the fields the program sets and writes them as "key=value" lines under a
' "[RecordName]" line (see SdfFile.vb for the whole file layout). The *Class types are the creatable
' names some callers use; they are the same records.
Imports System.Globalization
Imports System.IO

Namespace AgtSdf5xLib

    Friend Interface ISdfRecord
        Sub WriteText(ByVal w As TextWriter)
    End Interface

    Friend Module SdfText
        Function Num(ByVal v As Double) As String
            Return v.ToString("R", CultureInfo.InvariantCulture)
        End Function

        Function Num(ByVal v As Single) As String
            Return v.ToString("R", CultureInfo.InvariantCulture)
        End Function

        Function Num(ByVal v As Long) As String
            Return v.ToString(CultureInfo.InvariantCulture)
        End Function

        Function Num(ByVal v As Short()) As String
            Return String.Join(",", Array.ConvertAll(v, Function(x) x.ToString(CultureInfo.InvariantCulture)))
        End Function
    End Module

    Public Class SdfMeasHdr
        Implements ISdfRecord

        Public blockSize As Integer
        Public zoomModeOn As Boolean
        Public spanFreq As Double
        Public centerFreq As Double
        Public measType As Measure_type
        Public realTime As Boolean
        Public measTitle As String = ""

        Friend Sub WriteText(ByVal w As TextWriter) Implements ISdfRecord.WriteText
            w.Write("[SdfMeasHdr]" & vbLf)
            w.Write("blockSize=" & Num(blockSize) & vbLf)
            w.Write("zoomModeOn=" & zoomModeOn.ToString() & vbLf)
            w.Write("spanFreq=" & Num(spanFreq) & vbLf)
            w.Write("centerFreq=" & Num(centerFreq) & vbLf)
            w.Write("measType=" & measType.ToString() & vbLf)
            w.Write("realTime=" & realTime.ToString() & vbLf)
            w.Write("measTitle=" & measTitle & vbLf)
        End Sub
    End Class

    Public Class SdfMeasHdrClass
        Inherits SdfMeasHdr
    End Class

    ''' <summary>The unit of an axis; the program only sets it.</summary>
    Public Class SdfUnit
        Public Unit As Unit_type

        Public Sub SetUnit(ByVal unit As Unit_type)
            Me.Unit = unit
        End Sub
    End Class

    Public Class SdfDataHdr
        Implements ISdfRecord

        Public dataTitle As String = ""
        Public dataType As Data_type
        Public ReadOnly xUnit As New SdfUnit
        Public Domain As Global.AgtSdf5xLib.Domain
        Public num_of_points As Integer
        Public last_valid_index As Integer
        Public abscissa_firstX As Double
        Public abscissa_deltaX As Double
        Public XResolution_type As Global.AgtSdf5xLib.XResolution_type
        Public ydata_type As Number_type
        Public yPerPoint As Short
        Public yIsComplex As Boolean
        Public scanData As Boolean
        Public lastScanPoints As Integer

        Friend Sub WriteText(ByVal w As TextWriter) Implements ISdfRecord.WriteText
            w.Write("[SdfDataHdr]" & vbLf)
            w.Write("dataTitle=" & dataTitle & vbLf)
            w.Write("dataType=" & dataType.ToString() & vbLf)
            w.Write("xUnit=" & xUnit.Unit.ToString() & vbLf)
            w.Write("Domain=" & Domain.ToString() & vbLf)
            w.Write("num_of_points=" & Num(num_of_points) & vbLf)
            w.Write("last_valid_index=" & Num(last_valid_index) & vbLf)
            w.Write("abscissa_firstX=" & Num(abscissa_firstX) & vbLf)
            w.Write("abscissa_deltaX=" & Num(abscissa_deltaX) & vbLf)
            w.Write("XResolution_type=" & XResolution_type.ToString() & vbLf)
            w.Write("ydata_type=" & ydata_type.ToString() & vbLf)
            w.Write("yPerPoint=" & Num(yPerPoint) & vbLf)
            w.Write("yIsComplex=" & yIsComplex.ToString() & vbLf)
            w.Write("scanData=" & scanData.ToString() & vbLf)
            w.Write("lastScanPoints=" & Num(lastScanPoints) & vbLf)
        End Sub
    End Class

    Public Class SdfDataHdrClass
        Inherits SdfDataHdr
    End Class

    ''' <summary>
    ''' Two channel indexes and two powers of channel, set either by index on the arrays or through
    ''' the set_ methods.
    ''' </summary>
    Public Class SdfVectHdr
        Implements ISdfRecord

        Public the_CHANNEL_record(1) As Short
        Public pwrOfChan(1) As Short

        Public Sub set_the_CHANNEL_record(ByVal index As Integer, ByVal value As Short)
            the_CHANNEL_record(index) = value
        End Sub

        Public Sub set_pwrOfChan(ByVal index As Integer, ByVal value As Short)
            pwrOfChan(index) = value
        End Sub

        Friend Sub WriteText(ByVal w As TextWriter) Implements ISdfRecord.WriteText
            w.Write("[SdfVectHdr]" & vbLf)
            w.Write("the_CHANNEL_record=" & Num(the_CHANNEL_record) & vbLf)
            w.Write("pwrOfChan=" & Num(pwrOfChan) & vbLf)
        End Sub
    End Class

    Public Class SdfVectHdrClass
        Inherits SdfVectHdr
    End Class

    ''' <summary>The window description of a channel; the program only sets it.</summary>
    Public Class SdfWindow
        Public windowType As Window_type
        Public wideBandCorr As Single
        Public narrowBandCorr As Single
        Public windowBandWidth As Single
        Public windowCorrMode As Window_corr_mode
    End Class

    ''' <summary>
    ''' range is the full-scale voltage in dB (20 log10 volts); channelScale is volts per stored count.
    ''' </summary>
    Public Class SdfChanHdr
        Implements ISdfRecord

        Public ReadOnly window As New SdfWindow
        Public pointNum As Integer
        Public range As Single
        Public channelScale As Double

        Friend Sub WriteText(ByVal w As TextWriter) Implements ISdfRecord.WriteText
            w.Write("[SdfChanHdr]" & vbLf)
            w.Write("window.windowType=" & window.windowType.ToString() & vbLf)
            w.Write("window.wideBandCorr=" & Num(window.wideBandCorr) & vbLf)
            w.Write("window.narrowBandCorr=" & Num(window.narrowBandCorr) & vbLf)
            w.Write("window.windowBandWidth=" & Num(window.windowBandWidth) & vbLf)
            w.Write("window.windowCorrMode=" & window.windowCorrMode.ToString() & vbLf)
            w.Write("pointNum=" & Num(pointNum) & vbLf)
            w.Write("range=" & Num(range) & vbLf)
            w.Write("channelScale=" & Num(channelScale) & vbLf)
        End Sub
    End Class

    Public Class SdfChanHdrClass
        Inherits SdfChanHdr
    End Class

    ''' <summary>The number of scans the file is declared to hold.</summary>
    Public Class SdfScanBig
        Implements ISdfRecord

        Public num_of_scan As Integer
        Public last_scan_index As Integer

        Friend Sub WriteText(ByVal w As TextWriter) Implements ISdfRecord.WriteText
            w.Write("[SdfScanBig]" & vbLf)
            w.Write("num_of_scan=" & Num(num_of_scan) & vbLf)
            w.Write("last_scan_index=" & Num(last_scan_index) & vbLf)
        End Sub
    End Class

    Public Class SdfScanBigClass
        Inherits SdfScanBig
    End Class

    ''' <summary>The file header record: the program creates one but never sets or attaches it.</summary>
    Public Class SdfFileHdr
    End Class

    Public Class SdfFileHdrClass
        Inherits SdfFileHdr
    End Class

    ''' <summary>Declared by the program as a field type only; it has no members.</summary>
    Public Class SdfFileIO
    End Class

End Namespace
