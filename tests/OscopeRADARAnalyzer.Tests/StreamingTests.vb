' Capture to file (StreamingADC): the Stream mode of the main window, behind the licence check,
' against the stand-in serving the run's recording (Signals: a 100 MHz carrier at 0.5 V in 1 us
' pulses every 4 us from 1 us, 1 GSa/s); and Convert Files to VSA on files made here.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Every test here goes through Streaming, so each one starts in the capture window with its
''' storage folder already chosen, and hands the main window, the current directory and the analyzer
''' driver back in their starting state.
''' </summary>
Public Class StreamingTests

    ''' <summary>
    ''' Behind the licence check (Licence.Behind), then Stream: the test gets the capture window,
    ''' storing under a folder of its own (Select Storage Directory). Afterwards the window is left and
    ''' disposed.
    ''' </summary>
    Private Shared Sub Streaming(test As Action(Of StreamingADC, String))
        ' The working directory is saved before anything runs and put back in the Finally, so that
        ' whatever the capture window does to it cannot carry over into later tests.
        Dim cwd = Environment.CurrentDirectory
        Dim store = Signals.TempFolder("captures")
        Licence.Behind(Sub(f)
                           Try
                               Ui.Run(Sub() f.StreamBtn.PerformClick())
                               ' The answer is queued before the click that opens the folder
                               ' dialog; the dialog then takes it as the chosen folder, which the
                               ' folder test confirms through Globals.sPathCaptures.
                               Ui.Answer(store)
                               Ui.Run(Sub() f.oStream.ChoosePathBtn.PerformClick())
                               test(f.oStream, store)
                           Finally
                               ' Ui.Drivers is only ever changed under its own lock in this class.
                               ' Removing the analyzer driver here stops a test's handler from
                               ' closing analyzers that a later test opens.
                               SyncLock Ui.Drivers
                                   Ui.Drivers.Remove(GetType(ORASegmentAnalyzer))
                               End SyncLock
                               ' Teardown hides the control panel, leaves stream mode through Exit
                               ' if the window is still shown, and then disposes the window. The
                               ' ?. guards against oStream never having been created. Checking
                               ' ContDisplay puts the main window back in continuous display.
                               Ui.Run(Sub()
                                          Globals.myControls.Hide()
                                          If f.oStream IsNot Nothing AndAlso f.oStream.Visible Then f.oStream.ExitStreamBtn.PerformClick()
                                          f.oStream?.Dispose()
                                          f.ContDisplay.Checked = True
                                      End Sub)
                               Environment.CurrentDirectory = cwd
                           End Try
                       End Sub)
    End Sub

    ''' <summary>Types a time window per segment (unit index: 0 s, 1 ms, 2 us, 3 ns) and applies it.</summary>
    Private Shared Sub SetWindow(s As StreamingADC, value As Decimal, unit As Integer)
        ' Value, unit and Apply all run in one UI call, so the apply step always sees both new
        ' settings. For example, SetWindow(s, 2, 2) means 2 us, which is 2000 points at 1 ns per
        ' sample.
        Ui.Run(Sub()
                   s.StrTimeWindVal.Value = value
                   s.StrTimeSetTerm.SelectedIndex = unit
                   s.ManTimeSetBtn.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Start Capture, then waits for the status line; returns the capture's folder.</summary>
    Private Shared Function Capture(s As StreamingADC, status As String) As String
        Ui.Run(Sub() s.SingleBtn.PerformClick())
        ' If the wait times out, the assertion's message is the status text as it stood at that
        ' moment. The capture folder is read from Globals.newpath only after the expected status
        ' has appeared.
        Assert.True(Ui.WaitFor(Function() s.StrStatusDisplay.Text = status), Ui.Run(Function() s.StrStatusDisplay.Text))
        Return Ui.Run(Function() Globals.newpath)
    End Function

    ''' <summary>A segment or chunk file: 5 doubles (the fifth a time tag or full scale), Int32 count, Int16 samples.</summary>
    Private Shared Function ReadChunk(path As String, ByRef head As Double()) As Short()
        ' In the header, head(0) is the volts per count and head(1) the offset, so volts = count *
        ' head(0) + head(1). head(2) is the sample interval. For example, WriteChunk writes 0.001
        ' and 0, so a count of 250 reads as 0.25 V.
        Using r As New BinaryReader(File.OpenRead(path.Replace("\", "/")))
            head = Enumerable.Range(0, 5).Select(Function(i) r.ReadDouble()).ToArray()
            Return Enumerable.Range(0, r.ReadInt32()).Select(Function(i) r.ReadInt16()).ToArray()
        End Using
    End Function

    ''' <summary>The recording's RF volts at sample i (1 ns each).</summary>
    Private Shared Function Volts(i As Integer) As Double
        ' Sample i lies at i nanoseconds. Sample 1000, for instance, is t = 1 us, the start of the
        ' first pulse; any time outside a pulse gives 0 V.
        Dim t = i * Signals.SampleInterval
        Return If(Signals.InPulse(t), Signals.Amplitude * Math.Sin(2 * Math.PI * Signals.Carrier * t), 0)
    End Function

    ''' <summary>An SDF file as the SDF stand-in writes it (stubs/AgtSdf/SdfFile.vb): header lines, then scans.</summary>
    Private Shared Function ReadSdf(path As String, header As Dictionary(Of String, String)) As List(Of Short())
        Dim bytes = File.ReadAllBytes(path)
        ' Code page 28591 maps every byte to exactly one character, so an index into the text is
        ' also an offset into the bytes. Adding 6, the length of LF DATA LF, lands on the first
        ' data byte.
        Dim text = System.Text.Encoding.GetEncoding(28591).GetString(bytes)
        Dim data = text.IndexOf(vbLf & "DATA" & vbLf) + 6
        ' Only lines holding "=" before the data are read. The key is the text before the first
        ' "=", and the value keeps any later "=". A repeated key overwrites the earlier one.
        For Each line In text.Substring(0, data).Split(ChrW(10)).Where(Function(l) l.Contains("="))
            header(line.Split("="c)(0)) = line.Substring(line.IndexOf("="c) + 1)
        Next
        Dim scans As New List(Of Short())
        Using r As New BinaryReader(New MemoryStream(bytes, data, bytes.Length - data))
            While r.BaseStream.Position < r.BaseStream.Length
                ' Each scan is its index as an Int32, then a count, then that many Int16 samples.
                ' Checking the index against scans.Count requires the scans to run 0, 1, 2 and so
                ' on with none missing.
                Assert.Equal(scans.Count, r.ReadInt32())
                scans.Add(Enumerable.Range(0, r.ReadInt32()).Select(Function(i) r.ReadInt16()).ToArray())
            End While
        End Using
        Return scans
    End Function

    <Fact>
    Public Sub ExitFileCaptureModeShowsTheMainWindowAgain()
        ' Entering stream mode hides the main window, turns on segmented mode and puts the scope's
        ' acquisition mode to SEGM. Exit then brings back the main window in single display.
        Streaming(Sub(s, store)
                      Dim f = MainWindow.Open()
                      Ui.Run(Sub()
                                 Assert.False(f.Visible)
                                 Assert.True(s.Visible AndAlso s.bSegmentedMode)
                                 Assert.Equal("Streaming Capture Mode Enabled", s.StrStatusDisplay.Text)
                             End Sub)
                      Assert.Equal("SEGM", Query(":ACQ:MODE?"))
                      Ui.Run(Sub() s.ExitStreamBtn.PerformClick())
                      Ui.Run(Sub()
                                 Assert.True(f.Visible AndAlso f.SingDisplay.Checked)
                                 Assert.False(s.Visible OrElse Globals.bStreamPanelEnabled)
                             End Sub)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SelectStorageDirectorySetsTheCaptureFolder()
        Streaming(Sub(s, store)
                      ' The chosen folder is stored with a trailing backslash. A Cancel answer
                      ' leaves it as it was, while a new folder updates both the global and the
                      ' path box.
                      Ui.Run(Sub() Assert.Equal(store & "\", Globals.sPathCaptures))
                      Ui.Answer("Cancel")
                      Ui.Run(Sub() s.ChoosePathBtn.PerformClick())
                      Ui.Run(Sub() Assert.Equal(store & "\", Globals.sPathCaptures))
                      Dim other = Signals.TempFolder("other")
                      Ui.Answer(other)
                      Ui.Run(Sub() s.ChoosePathBtn.PerformClick())
                      Ui.Run(Sub() Assert.Equal(other & "\", Globals.sPathCaptures))
                      Ui.Run(Sub() Assert.Equal(other & "\", s.FilePathBox.Text))
                  End Sub)
    End Sub

    <Fact>
    Public Sub TimeWindowControlsSetThePointsPerSegment()
        Streaming(Sub(s, store)
                      ' 2 us gives 2000 points. Up then takes it to 4000 and Down back to 2000,
                      ' each change read back from the scope.
                      SetWindow(s, 2, 2)
                      Assert.Equal("2000", Query(":ACQ:POIN?"))
                      Ui.Run(Sub() Assert.Equal("2000 2.000 uS", s.StrSPoints.Text & " " & s.StrTimeWindow2.Text))
                      Ui.Run(Sub() s.StrUpTBtn.PerformClick())
                      Assert.Equal("4000", Query(":ACQ:POIN?"))
                      Ui.Run(Sub() s.StrDnTBtn.PerformClick())
                      Assert.Equal("2000", Query(":ACQ:POIN?"))
                      ' 20 ns is under the 30 ns the scope can be set to: refused, the points stay.
                      SetWindow(s, 20, 3)
                      Assert.Equal("2000", Query(":ACQ:POIN?"))
                      ' The timeout control's value reaches ORA.IMain.dTimeOut as a Double, so
                      ' setting 3 reads back as 3.0.
                      Ui.Run(Sub() s.TimeOutSetCtlStr.Value = 3)
                      Assert.Equal(3.0, Ui.Run(Function() ORA.IMain.dTimeOut))
                  End Sub)
    End Sub

    <Fact>
    Public Sub SegmentedCaptureWritesAnRfAndADetectorFilePerSegment()
        Streaming(Sub(s, store)
                      Ui.Run(Sub()
                                 ' Automatic analysis is turned off so that no segment analyzer
                                 ' opens after the capture. The auto-analyze test leaves it on for
                                 ' exactly that reason.
                                 s.AnalyzeSegmentBox.Checked = False
                                 s.CapturesBox.Value = 5
                             End Sub)
                      SetWindow(s, 2, 2)
                      Dim folder = Capture(s, "Data Readout Complete")
                      ' The capture folder is named under store\Segmented\ by six numeric groups
                      ' joined with underscores, the third group having four digits.
                      Assert.Matches("^" & store.Replace("\", "\\") & "\\Segmented\\\d+_\d+_\d{4}_\d+_\d+_\d+$", folder)
                      ' Ten files means one RF file and one detector file for each of the five
                      ' segments.
                      Assert.Equal(10, Directory.GetFiles(folder.Replace("\", "/")).Length)
                      Dim head As Double() = Nothing
                      For k = 1 To 5
                          ' Segment k is triggered by pulse k, which starts at 1 + 4 (k - 1) us.
                          Dim rf = ReadChunk(folder & "\RFAData" & k & ".bin", head)
                          Assert.Equal(2000, rf.Length)
                          Assert.Equal(Signals.SampleInterval, head(2))
                          ' Each segment's time tag counts from the first segment, 4 us per pulse.
                          ' Segment 3, for instance, is tagged 8e-6 s.
                          Assert.Equal(0.000004 * (k - 1), head(4), 12)
                          For i = 0 To 1999
                              ' A segment starts at its triggering pulse. For k = 2 and i = 0 that
                              ' is sample 1000 + 4000 = 5000, the 5 us start of pulse 2.
                              Assert.Equal(Volts(1000 + 4000 * (k - 1) + i), rf(i) * head(0) + head(1), 4)
                          Next
                          Dim det = ReadChunk(folder & "\DETAData" & k & ".bin", head)
                          ' The 1 us pulse fills half of the 2 us window, so exactly 1000 of the
                          ' 2000 detector samples rise above half the amplitude.
                          Assert.Equal(1000, det.Count(Function(c) c * head(0) + head(1) > Signals.Amplitude / 2))
                      Next
                      ' The start, end and readout times are parsed in the current culture. They
                      ' must come in that order and none may be later than now.
                      Dim times = Ui.Run(Function() {s.StartBox.Text, s.EndBox.Text, s.ADCReadBox.Text}.Select(AddressOf DateTime.Parse).ToArray())
                      Assert.True(times(0) <= times(1) AndAlso times(1) <= times(2) AndAlso times(2) <= DateTime.Now)
                  End Sub)
    End Sub

    <Fact>
    Public Sub StopEndsTheCaptureBeforeItsLastSegment()
        Streaming(Sub(s, store)
                      Ui.Run(Sub()
                                 s.AnalyzeSegmentBox.Checked = False
                                 ' With 2000 captures requested, the run cannot finish before
                                 ' Stop. Waiting for DETAData3 ensures at least three segments
                                 ' were written first.
                                 s.CapturesBox.Value = 2000
                             End Sub)
                      SetWindow(s, 2, 2)
                      Ui.Run(Sub() s.SingleBtn.PerformClick())
                      Dim folder = Ui.Run(Function() Globals.newpath).Replace("\", "/")
                      Assert.True(Ui.WaitFor(Function() File.Exists(folder & "/DETAData3.bin")))
                      Ui.Run(Sub() s.StopBtn.PerformClick())
                      ' The RF files are counted once right after Stop and again 500 ms later. The
                      ' counts must match, so no segment is written after Stop, and the range
                      ' check shows the run ended before segment 2000.
                      Dim written = Directory.GetFiles(folder, "RFAData*").Length
                      Threading.Thread.Sleep(500)
                      Assert.InRange(Directory.GetFiles(folder, "RFAData*").Length, 3, 1999)
                      Assert.Equal(written, Directory.GetFiles(folder, "RFAData*").Length)
                      Ui.Run(Sub() Assert.Equal("Acquisition Stopped By User", s.StrStatusDisplay.Text))
                      ' The readout time stays empty because the readout never completed, and
                      ' Start Capture is enabled again.
                      Ui.Run(Sub() Assert.True(s.SingleBtn.Enabled AndAlso s.ADCReadBox.Text = ""))
                  End Sub)
    End Sub

    <Fact>
    Public Sub AutoAnalyzeSegmentsOpensTheSegmentAnalyzerOnTheCapture()
        Streaming(Sub(s, store)
                      Dim seen As String = Nothing
                      SyncLock Ui.Drivers
                          ' The handler returns without closing while the pulse count is still
                          ' empty. Only a filled-in analyzer is recorded and then closed.
                          Ui.Drivers(GetType(ORASegmentAnalyzer)) =
                              Sub(a)
                                  Dim sa = CType(a, ORASegmentAnalyzer)
                                  If sa.PulseCountLbl.Text = "" Then Return
                                  seen = sa.FilePathBox.Text & " " & sa.PulseCountLbl.Text
                                  a.Close()
                              End Sub
                      End SyncLock
                      Ui.Run(Sub() s.CapturesBox.Value = 5)
                      SetWindow(s, 2, 2)
                      Dim folder = Capture(s, "Data Readout Complete")
                      Assert.True(Ui.WaitFor(Function() seen IsNot Nothing))
                      Assert.Equal(folder & " 5", seen)
                  End Sub)
    End Sub

    <Fact>
    Public Sub PathLabelOpensTheSegmentAnalyzerWithTheRecordingsPulses()
        Streaming(Sub(s, store)
                      Ui.Run(Sub()
                                 s.AnalyzeSegmentBox.Checked = False
                                 s.CapturesBox.Value = 5
                             End Sub)
                      SetWindow(s, 2, 2)
                      Dim folder = Capture(s, "Data Readout Complete")
                      Dim table As String() = Nothing
                      SyncLock Ui.Drivers
                          Ui.Drivers(GetType(ORASegmentAnalyzer)) =
                              Sub(a)
                                  Dim sa = CType(a, ORASegmentAnalyzer)
                                  ' Each result box's non-blank lines are joined with ";". Fewer
                                  ' than five entries means that box is still missing results, so
                                  ' the handler waits.
                                  Dim rows = {sa.Res2Box, sa.Res3Box, sa.Res4Box}.Select(Function(b) String.Join(";", b.Lines.Where(Function(l) l.Trim() <> ""))).ToArray()
                                  If rows.Any(Function(r) r.Split(";"c).Length < 5) Then Return
                                  table = {sa.FilePathBox.Text, sa.PulseCountLbl.Text}.Concat(rows).ToArray()
                                  a.Close()
                              End Sub
                      End SyncLock
                      ' OnClick is a protected member of Control, so it is called through
                      ' reflection to raise the path box's Click the way a user's click would.
                      Dim click = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                      ' Answering Cancel to the folder prompt opens no analyzer, so the table
                      ' stays Nothing.
                      Ui.Answer("Cancel")
                      Ui.Run(Sub() click.Invoke(s.FilePathBox, {EventArgs.Empty}))
                      Assert.Null(table)
                      Ui.Answer(folder)
                      Ui.Run(Sub() click.Invoke(s.FilePathBox, {EventArgs.Empty}))
                      ' Width 1 us, repetition 4 us and carrier 100 MHz, as the recording was made.
                      Assert.Equal({folder, "5", "1.000 us;1.000 us;1.000 us;1.000 us;1.000 us", "4.000 us;4.000 us;4.000 us;4.000 us;4.000 us",
                                    "100.000 MHz;100.000 MHz;100.000 MHz;100.000 MHz;100.000 MHz"}, table)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ControlPanelSettingsReachTheScopeAndTheCapturePanel()
        Streaming(Sub(s, store)
                      ' Range Down on channel 1 makes the scope report a range of 4. Showing RF2
                      ' turns on channel 2's display and lights the capture panel's CH2 LED.
                      Ui.Run(Sub() s.ShowInputBtn.PerformClick())
                      Ui.Run(Sub()
                                 Assert.True(Globals.myControls.Visible)
                                 Assert.False(s.StrCH2LED.Checked)
                                 Globals.myControls.RangeDown.PerformClick()
                                 Globals.myControls.ShowRF2Btn.Checked = True
                             End Sub)
                      Assert.Equal({"4", "1"}, {Query(":CHAN1:RANG?"), Query(":CHAN2:DISP?")})
                      Ui.Run(Sub() Assert.True(s.StrCH2LED.Checked))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousCaptureWritesItsChunksAndTheirSdf()
        Streaming(Sub(s, store)
                      Ui.Run(Sub()
                                 ' The configuration's StreamPointFactor: points per chunk read.
                                 Globals.iMAXSAMPLESCONTSTREAM = 1500
                                 ' Leaving segmented mode switches the scope to RTIM. The VSA
                                 ' conversion option makes the capture end with the conversion
                                 ' status that Capture waits for.
                                 s.SegmentedCaptureBox.Checked = False
                                 s.AcqConvBtn.Checked = True
                                 ' The detector's 0.5 V is the top of the stand-in's range: 2 V full scale instead.
                                 s.ShowInputBtn.PerformClick()
                                 Globals.myControls.RangeDown.PerformClick()
                             End Sub)
                      Assert.Equal("RTIM", Query(":ACQ:MODE?"))
                      ' 4 us is 4000 points, read in chunks of 1500: 1500, 1500 and then 1000.
                      ' That is why lastScanPoints is 1000.
                      SetWindow(s, 4, 2)
                      Dim folder = Capture(s, "VSA File Conversion Complete")
                      Assert.StartsWith(store & "\Continuous\", folder)
                      Dim head As Double() = Nothing
                      Dim header As New Dictionary(Of String, String)
                      Dim scans = ReadSdf(folder.Replace("\", "/") & "/OSA_Capture_Chan1.sdf", header)
                      Assert.Equal({"1E-09", "1000"}, {header("abscissa_deltaX"), header("lastScanPoints")})
                      Assert.Equal({1500, 1500, 1000}, scans.Select(Function(c) c.Length))
                      For n = 1 To 3
                          Dim rf = ReadChunk(folder & "\RF1Data" & n & ".bin", head)
                          Dim det = ReadChunk(folder & "\DT1_1Data" & n & ".bin", head)
                          Assert.Equal(rf.Length, det.Length)
                          For i = 0 To rf.Length - 1
                              ' Chunks follow each other without gaps, so sample i of chunk n is
                              ' recording sample 1500 (n - 1) + i. The SDF counts times
                              ' channelScale give volts to three decimals.
                              Assert.Equal(Volts(1500 * (n - 1) + i), scans(n - 1)(i) * CDbl(header("channelScale")), 3)
                          Next
                      Next
                      Ui.Run(Sub() Assert.NotEqual("", s.FileConvBox.Text))
                  End Sub)
    End Sub

    ''' <summary>A chunk file of channel 1 as a continuous capture writes it: counts of 1 mV, full scale 1 V.</summary>
    Private Shared Sub WriteChunk(path As String, first As Integer, count As Integer)
        ' Header: 0.001 V per count, offset 0, the run's sample interval, time tag 0 and full
        ' scale 1 V, followed by the count and a ramp of samples.
        Using w As New BinaryWriter(File.Create(path))
            w.Write(0.001) : w.Write(0.0) : w.Write(Signals.SampleInterval) : w.Write(0.0) : w.Write(1.0)
            w.Write(count)
            For k = 0 To count - 1
                w.Write(CShort(first + k))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ConvertFilesToVsaWritesTheFolderAsSdfBesideIt()
        Streaming(Sub(s, store)
                      Dim folder = Signals.TempFolder("convert")
                      For n = 0 To 2
                          ' The three RF files hold counts 0 to 99, 100 to 199 and 200 to 259,
                          ' which together form a single ramp.
                          WriteChunk(Path.Combine(folder, "RF1Data" & n + 1 & ".bin"), 100 * n, If(n = 2, 60, 100))
                      Next
                      WriteChunk(Path.Combine(folder, "DT1_1Data1.bin"), 0, 100)
                      ' A folder in it is no channel file.
                      Directory.CreateDirectory(Path.Combine(folder, "earlier"))
                      Ui.Run(Sub() s.SegmentedCaptureBox.Checked = False)
                      Ui.Answer(folder)
                      Ui.Run(Sub() s.ManConvert.PerformClick())
                      Assert.True(Ui.WaitFor(Function() s.StrStatusDisplay.Text = "ADC Files Converted" AndAlso s.ManConvert.Enabled))
                      Dim header As New Dictionary(Of String, String)
                      Dim scans = ReadSdf(Path.Combine(folder, "OSA_Capture_Chan1.sdf"), header)
                      Assert.Equal({100, 100, 60}, scans.Select(Function(c) c.Length))
                      ' Counts of full scale in 32767ths: 1 mV x (100 n + k) of 1 V.
                      For n = 0 To 2
                          For k = 0 To scans(n).Length - 1
                              ' For example, n = 2 and k = 59 is count 259, which must come back
                              ' as 0.259 V.
                              Assert.Equal(0.001 * (100 * n + k), scans(n)(k) * CDbl(header("channelScale")), 4)
                          Next
                      Next
                      ' Five files: the three RF chunks, the detector chunk and the new SDF.
                      ' GetFiles leaves out the subfolder.
                      Assert.Equal(5, Directory.GetFiles(folder).Length)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ConvertFilesToVsaRefusesFoldersWithoutChannelFiles()
        Streaming(Sub(s, store)
                      Ui.Run(Sub() s.SegmentedCaptureBox.Checked = False)
                      Dim detectorOnly = Signals.TempFolder("convert")
                      WriteChunk(Path.Combine(detectorOnly, "DT1_1Data1.bin"), 0, 100)
                      ' Each case is a folder and its expected status joined by "|". A folder with
                      ' only a detector file and an empty folder each get their own message, and
                      ' neither gets an SDF.
                      For Each c In {detectorOnly & "|No Valid Files Present in Directory", Signals.TempFolder("empty") & "|No Files Present in Directory"}
                          Ui.Answer(c.Split("|"c)(0))
                          Ui.Run(Sub() s.ManConvert.PerformClick())
                          ' The wait also requires the conversion's background worker to have
                          ' finished, so the SDF check that follows cannot race it.
                          Assert.True(Ui.WaitFor(Function() s.StrStatusDisplay.Text = c.Split("|"c)(1) AndAlso Not s.oBWManConvert.IsBusy))
                          Assert.Empty(Directory.GetFiles(c.Split("|"c)(0), "*.sdf"))
                      Next
                      ' Cancelling the folder prompt starts no conversion: the status stays empty
                      ' and the button stays enabled.
                      Ui.Answer("Cancel")
                      Ui.Run(Sub() s.ManConvert.PerformClick())
                      Ui.Run(Sub() Assert.True(s.StrStatusDisplay.Text = "" AndAlso s.ManConvert.Enabled))
                  End Sub)
    End Sub
End Class
