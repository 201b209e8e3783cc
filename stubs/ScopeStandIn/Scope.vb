' Oscilloscope stand-in: the instrument state and the SCPI it answers.
' Commands arrive one message per line; a line may hold several commands separated by ';', where a
' command without a leading ':' continues the path of the one before (":CHAN1:RANG 1;OFFS 0").
' Headers are matched in SCPI short form, case-insensitively (":ACQuire:SEGMented:COUNt" and
' ":ACQ:SEGM:COUN" are the same setting). Every setting is kept as sent and returned by its query;
' the waveform queries are worked out from the recordings.
'
' Waveforms: CHAN1..CHAN4 (the RF inputs) all serve the RF recording; FUNC2 and FUNC4 (the program's
' two detectors, low-pass of |CHANn|) serve the detector recording as it was recorded, on the same
' time grid. Time 0 is the trigger: a normal acquisition holds ACQ:POIN samples at TIM:POS + i / SRAT
' in the recording's own time; in segmented mode segment k is triggered by pulse k of the recording.
' In AUTO sweep an acquisition always completes; in triggered sweep (:TRIG:SWE TRIG) only when the
' trigger source's recording crosses the trigger level on the trigger slope. Until then *OPC? gets
' no reply and :ADER? reads 0, as on an instrument that waits for its trigger; :STOP ends the wait.
Imports System.Globalization
Imports System.Text

Friend Class Scope
    ''' <summary>The raw code of the top of a channel's range (bottom: its negative).</summary>
    Private Const TopCode As Double = 30720

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly rf As Recording
    Private ReadOnly det As Recording
    Private ReadOnly triggers As List(Of Double)
    Private ReadOnly settings As New Dictionary(Of String, String)
    Private acquisitionDone As Boolean
    ''' <summary>An acquisition is waiting for a trigger that does not come.</summary>
    Private waiting As Boolean

    ''' <param name="detector">Nothing when there is no detector recording: the detectors then read 0 V.</param>
    Public Sub New(rfRecording As Recording, detector As Recording)
        rf = rfRecording
        det = detector
        ' Segment triggers: the pulse starts, found on the detector envelope when there is one,
        ' otherwise on the RF magnitude. With no pulse at all, the recording's own trigger (time 0).
        If det IsNot Nothing Then
            triggers = det.PulseStarts(0)
        Else
            triggers = rf.PulseStarts(rf.CarrierBridge())
        End If
        If triggers.Count = 0 Then triggers.Add(0)
        Reset()
    End Sub

    Public ReadOnly Property PulseCount As Integer
        Get
            Return triggers.Count
        End Get
    End Property

    ''' <summary>Runs one message line; returns the reply bytes (with the closing newline), or Nothing.</summary>
    Public Function Execute(line As String) As Byte()
        Dim replies As New List(Of Byte())
        Dim path As String = ""
        For Each part As String In line.Split(";"c)
            Dim command As String = part.Trim()
            If command = "" Then Continue For
            Dim cut As Integer = command.IndexOfAny(New Char() {" "c, ControlChars.Tab})
            Dim header As String = If(cut < 0, command, command.Substring(0, cut))
            Dim argText As String = If(cut < 0, "", command.Substring(cut + 1).Trim())
            Dim query As Boolean = header.EndsWith("?")
            header = header.TrimEnd("?"c)

            Dim key As String
            If header.StartsWith("*") Then
                key = header.ToUpperInvariant()
            Else
                key = String.Join(":", header.TrimStart(":"c).Split(":"c).Select(AddressOf Shorten))
                If Not header.StartsWith(":") AndAlso path <> "" Then key = path & ":" & key
                path = If(key.Contains(":"), key.Substring(0, key.LastIndexOf(":"c)), "")
            End If
            Dim args() As String = If(argText = "", New String() {}, argText.Split(","c).Select(Function(a) a.Trim()).ToArray())

            Try
                If query Then
                    Dim answered As Byte() = Answer(key, args)
                    If answered IsNot Nothing Then replies.Add(answered)
                Else
                    Apply(key, args)
                End If
            Catch ex As Exception
                Console.Error.WriteLine(command & ": " & ex.Message)
                If query Then replies.Add(Encoding.ASCII.GetBytes("0"))
            End Try
        Next
        If replies.Count = 0 Then Return Nothing

        Dim reply As New List(Of Byte)
        For i As Integer = 0 To replies.Count - 1
            If i > 0 Then reply.Add(AscW(";"c))
            reply.AddRange(replies(i))
        Next
        reply.Add(10)
        Return reply.ToArray()
    End Function

    Private Sub Reset()
        settings.Clear()
        Dim fullScale As Double = Math.Max(rf.FullScale, rf.PeakAbs())
        If fullScale <= 0 Then fullScale = 1
        For n As Integer = 1 To 4
            settings("CHAN" & n & ":DISP") = If(n = 1, "1", "0")
            settings("CHAN" & n & ":RANG") = Fmt(2 * fullScale)
            settings("CHAN" & n & ":OFFS") = "0"
            settings("FUNC" & n & ":DISP") = "0"
            settings("TRIG:LEV:CHAN" & n) = "0"
        Next
        settings("FUNC1:ABS") = "CHAN1"
        settings("FUNC2:LOWP") = "FUNC1"
        settings("FUNC3:ABS") = "CHAN2"
        settings("FUNC4:LOWP") = "FUNC3"
        settings("ACQ:POIN") = Fmt(rf.Volts.Length)
        settings("ACQ:SRAT") = Fmt(1 / rf.Interval)
        settings("ACQ:MODE") = "RTIM"
        settings("ACQ:SEGM:COUN") = "1"
        settings("ACQ:SEGM:IND") = "1"
        settings("TIM:POS") = Fmt(rf.XOrigin)
        settings("TIM:RANG") = Fmt(rf.Duration)
        settings("TIM:REFC") = "0"
        settings("TRIG:EDGE:SOUR") = "CHAN1"
        settings("TRIG:EDGE:SLOP") = "POS"
        settings("TRIG:SWE") = "AUTO"
        settings("TRIG:HOLD") = Fmt(0.0000001)
        settings("WAV:SOUR") = "CHAN1"
        settings("WAV:FORM") = "WORD"
        settings("WAV:BYT") = "LSBF"
        settings("WAV:SEGM:ALL") = "0"
        acquisitionDone = False
        waiting = False
    End Sub

    Private Sub Apply(key As String, args() As String)
        Select Case key
            Case "*RST"
                Reset()
            Case "DIG", "SING"
                ' The recording is there at once, so an acquisition completes as soon as it triggers.
                acquisitionDone = Triggered()
                waiting = Not acquisitionDone
            Case "STOP"
                waiting = False
            Case "AUT"
                ' AUTOSCALE
                Autoscale()
            Case "TRIG:LEV"
                ' ":TRIG:LEV CHAN1,0.1" sets the level of that source; a bare level sets the edge source's.
                If args.Length >= 2 Then
                    settings("TRIG:LEV:" & NormalizeArg(args(0))) = NormalizeArg(args(1))
                ElseIf args.Length = 1 Then
                    settings("TRIG:LEV:" & settings("TRIG:EDGE:SOUR")) = NormalizeArg(args(0))
                End If
            Case Else
                ' Every other command is kept as sent, for its query. Action commands (:STOP, *CLS,
                ' :CDIS, :WMEMory<n>:CLEar, :SYSTem:...) have nothing further to do here.
                settings(key) = String.Join(",", args.Select(AddressOf NormalizeArg))
        End Select
    End Sub

    Private Function Answer(key As String, args() As String) As Byte()
        Dim reply As String
        Select Case key
            Case "*IDN"
                ' maker, model, serial (two letters then the number), firmware revision (at least 02.05).
                reply = "STANDIN,SCOPE,SN0000001,02.50.0000"
            Case "*OPT"
                ' No option installed, so the option the program licenses on is never reported.
                reply = "0"
            Case "OPT"
                ' :OPTIONID?
                reply = "STANDIN0000001"
            Case "*OPC"
                If waiting Then Return Nothing
                reply = "1"
            Case "ADER"
                ' 1 once per completed acquisition, then 0 until the next one.
                reply = If(acquisitionDone, "1", "0")
                acquisitionDone = False
            Case "TRIG:LEV"
                Dim source As String = If(args.Length > 0, NormalizeArg(args(0)), settings("TRIG:EDGE:SOUR"))
                reply = Lookup("TRIG:LEV:" & source)
            Case "WAV:XINC"
                reply = Fmt(XIncrement())
            Case "WAV:XOR"
                ' Relative to the trigger, so in segmented mode the same for every segment.
                reply = Fmt(Num("TIM:POS"))
            Case "WAV:YINC"
                reply = Fmt(YIncrement())
            Case "WAV:YOR"
                reply = Fmt(YOrigin())
            Case "WAV:POIN"
                ' Points per segment, also when all segments are read at once.
                reply = Fmt(Points())
            Case "WAV:DATA"
                Return WaveData(args)
            Case "WAV:SEGM:XLIS"
                ' The time tags of all segments, as text (the program asks for it in ASCII format).
                reply = String.Join(",", Enumerable.Range(0, SegmentCount()).Select(Function(k) Fmt(TimeTag(k))))
            Case "WAV:SEGM:TTAG"
                reply = Fmt(TimeTag(SegmentIndex() - 1))
            Case Else
                reply = Lookup(key)
        End Select
        Return Encoding.ASCII.GetBytes(reply)
    End Function

    ''' <summary>
    ''' ":WAV:DATA?" sends the whole record of the waveform source, ":WAV:DATA? start,count" that
    ''' many points from point start (numbered from 1). WORD: a definite-length block of int16 codes
    ''' (volts = code * YINC + YOR) in the :WAV:BYT order; ASC: the same volts as a comma list.
    ''' </summary>
    Private Function WaveData(args() As String) As Byte()
        Dim total As Integer = RecordLength()
        Dim first As Integer = 0
        Dim count As Integer = total
        If args.Length >= 1 Then first = CInt(Double.Parse(args(0), Inv)) - 1
        If args.Length >= 2 Then count = CInt(Double.Parse(args(1), Inv))
        first = Math.Max(0, Math.Min(first, total))
        count = Math.Max(0, Math.Min(count, total - first))

        ' Point n lies at the trigger of its segment + TIM:POS + (n Mod points) / SRAT.
        Dim source As Recording = If(settings("WAV:SOUR").StartsWith("FUNC"), det, rf)
        Dim perSegment As Integer = Math.Max(1, Points())
        Dim bySegment As Boolean = Segmented()
        Dim allSegments As Boolean = settings("WAV:SEGM:ALL") = "1"
        Dim oneSegment As Integer = SegmentIndex() - 1
        Dim position As Double = Num("TIM:POS")
        Dim xInc As Double = XIncrement()
        Dim yInc As Double = YIncrement()
        Dim yOrg As Double = YOrigin()
        Dim codes(count - 1) As Short
        For j As Integer = 0 To count - 1
            Dim n As Integer = first + j
            Dim trigger As Double = 0
            If bySegment Then trigger = TriggerTime(If(allSegments, n \ perSegment, oneSegment))
            Dim volts As Double = If(source Is Nothing, 0, source.ValueAt(trigger + position + (n Mod perSegment) * xInc))
            codes(j) = CShort(Math.Max(-32767, Math.Min(32767, Math.Round((volts - yOrg) / yInc))))
        Next

        If settings("WAV:FORM") = "ASC" Then
            Return Encoding.ASCII.GetBytes(String.Join(",", codes.Select(Function(c) Fmt(c * yInc + yOrg))))
        End If

        Dim bigEndian As Boolean = settings("WAV:BYT") = "MSBF"
        Dim length As String = (2 * count).ToString(Inv)
        Dim header() As Byte = Encoding.ASCII.GetBytes("#" & length.Length.ToString(Inv) & length)
        Dim block(header.Length + 2 * count - 1) As Byte
        header.CopyTo(block, 0)
        For j As Integer = 0 To count - 1
            Dim low As Byte = CByte(codes(j) And &HFF)
            Dim high As Byte = CByte((CInt(codes(j)) >> 8) And &HFF)
            block(header.Length + 2 * j) = If(bigEndian, high, low)
            block(header.Length + 2 * j + 1) = If(bigEndian, low, high)
        Next
        Return block
    End Function

    ''' <summary>Points served by ":WAV:DATA?": one segment, or all of them with :WAV:SEGM:ALL ON.</summary>
    Private Function RecordLength() As Integer
        If Segmented() AndAlso settings("WAV:SEGM:ALL") = "1" Then Return Points() * SegmentCount()
        Return Points()
    End Function

    ''' <summary>
    ''' Segment k (from 0) is triggered by pulse k of the recording. Past the last pulse the recording
    ''' is replayed from its start, so the same pulses come again one recording length later.
    ''' </summary>
    Private Function TriggerTime(k As Integer) As Double
        Return triggers(k Mod triggers.Count)
    End Function

    ''' <summary>Time of segment k's trigger after segment 1's.</summary>
    Private Function TimeTag(k As Integer) As Double
        Return TriggerTime(k) + (k \ triggers.Count) * rf.Duration - triggers(0)
    End Function

    Private Function Segmented() As Boolean
        Return settings("ACQ:MODE") = "SEGM"
    End Function

    Private Function SegmentCount() As Integer
        Return Math.Max(1, CInt(Num("ACQ:SEGM:COUN")))
    End Function

    Private Function SegmentIndex() As Integer
        Return Math.Max(1, Math.Min(SegmentCount(), CInt(Num("ACQ:SEGM:IND"))))
    End Function

    Private Function Points() As Integer
        Return Math.Max(0, CInt(Num("ACQ:POIN")))
    End Function

    ''' <summary>1 / sample rate; at the recording's own rate, exactly its sample interval.</summary>
    Private Function XIncrement() As Double
        Dim rate As Double = Num("ACQ:SRAT")
        If Math.Abs(rate * rf.Interval - 1) < 0.000000000001 Then Return rf.Interval
        Return 1 / rate
    End Function

    ''' <summary>
    ''' Code TopCode is the top of the range of the channel behind the source (for a detector, the
    ''' channel its |CHANn| function takes), so a voltage beyond the range reads as over range.
    ''' </summary>
    Private Function YIncrement() As Double
        Return Num(ScaleChannel() & ":RANG") / (2 * TopCode)
    End Function

    Private Function YOrigin() As Double
        Return Num(ScaleChannel() & ":OFFS")
    End Function

    ''' <summary>The channel a source comes from: CHANn itself, or the operand chain of FUNCn.</summary>
    Private Function ScaleChannel() As String
        Dim source As String = settings("WAV:SOUR")
        For hop As Integer = 1 To 4
            If source.StartsWith("CHAN") Then Return source
            Dim operand As String = Nothing
            If Not settings.TryGetValue(source & ":ABS", operand) AndAlso Not settings.TryGetValue(source & ":LOWP", operand) Then Exit For
            source = operand.Split(","c)(0)
        Next
        Return "CHAN1"
    End Function

    ''' <summary>
    ''' Whether an acquisition triggers: always in AUTO sweep (and on a source other than a channel);
    ''' in triggered sweep when the recording crosses the source's level on the edge slope.
    ''' </summary>
    Private Function Triggered() As Boolean
        Dim source As String = settings("TRIG:EDGE:SOUR")
        If settings("TRIG:SWE") = "AUTO" OrElse Not source.StartsWith("CHAN") Then Return True
        Dim level As Double = Num("TRIG:LEV:" & source)
        Dim rising As Boolean = settings("TRIG:EDGE:SLOP") <> "NEG"
        For i As Integer = 1 To rf.Volts.Length - 1
            Dim before As Double = rf.Volts(i - 1), after As Double = rf.Volts(i)
            If If(rising, before < level AndAlso after >= level, before > level AndAlso after <= level) Then Return True
        Next
        Return False
    End Function

    ''' <summary>AUTOSCALE: each displayed channel's range is set so the recording's peak fills 80% of it.</summary>
    Private Sub Autoscale()
        Dim peak As Double = rf.PeakAbs()
        If peak = 0 Then Return
        For n As Integer = 1 To 4
            If settings("CHAN" & n & ":DISP") = "1" Then
                settings("CHAN" & n & ":RANG") = Fmt(2 * peak / 0.8)
                settings("CHAN" & n & ":OFFS") = "0"
            End If
        Next
    End Sub

    ''' <summary>The value kept for a setting; a query nothing has set (or that is not known) answers "0", so the caller is never left waiting.</summary>
    Private Function Lookup(key As String) As String
        Dim value As String = Nothing
        If settings.TryGetValue(key, value) Then Return value
        Return "0"
    End Function

    Private Function Num(key As String) As Double
        Return Double.Parse(Lookup(key), NumberStyles.Float, Inv)
    End Function

    ''' <summary>Numbers in replies: invariant, 15 significant digits (1 / 1e-9 reads 1000000000).</summary>
    Private Shared Function Fmt(value As Double) As String
        Return value.ToString("G15", Inv)
    End Function

    ''' <summary>Numbers in invariant form, ON/OFF as 1/0, keywords in short form.</summary>
    Private Shared Function NormalizeArg(arg As String) As String
        Dim value As Double
        If Double.TryParse(arg, NumberStyles.Float, Inv, value) Then Return Fmt(value)
        Dim word As String = arg.ToUpperInvariant()
        If word = "ON" Then Return "1"
        If word = "OFF" Then Return "0"
        Return Shorten(word)
    End Function

    ''' <summary>
    ''' SCPI short form of a keyword: its first four letters, or three when the fourth is a vowel,
    ''' keeping a numeric suffix ("CHANnel1" -> "CHAN1", "ACQuire" -> "ACQ", "SEGMented" -> "SEGM").
    ''' </summary>
    Private Shared Function Shorten(word As String) As String
        Dim upper As String = word.ToUpperInvariant()
        Dim stemLength As Integer = upper.Length
        While stemLength > 0 AndAlso Char.IsDigit(upper(stemLength - 1))
            stemLength -= 1
        End While
        Dim stem As String = upper.Substring(0, stemLength)
        If stem.Length > 4 Then
            stem = stem.Substring(0, 4)
            If "AEIOU".IndexOf(stem(3)) >= 0 Then stem = stem.Substring(0, 3)
        End If
        Return stem & upper.Substring(stemLength)
    End Function
End Class
