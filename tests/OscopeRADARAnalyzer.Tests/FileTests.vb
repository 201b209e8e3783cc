' Tests of the main window's files: state, signal saves, formatted results, the continuous-capture
' player and Clear All Captured Files, each from a recording recalled through the menu.
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class FileTests

    ''' <summary>Recalls a pulsed carrier through File > Recall > Recording > Single Record.</summary>
    Private Shared Function Recalled(f As ORA) As String
        Dim rec = Signals.PulsedRecording(Path.Combine(Signals.TempFolder("files"), "pulse.bin"))
        Ui.Answer(rec)
        ' Builds the pulsed recording in its own temp folder and queues its path as the answer to
        ' the next file dialog. It then clicks the menu item on the UI thread, so that dialog
        ' receives the path, and returns the path for callers that reopen it.
        Ui.Run(Sub() f.SingleRecordToolStripMenuItem.PerformClick())
        Return rec
    End Function

    ''' <summary>Volts of the recording at sample k, as Signals writes it.</summary>
    Private Shared Function Volts(k As Integer) As Double
        ' Converts a sample index to a time: sample k lies k sample intervals after the start, so
        ' k = 1002 at the 1E-09 s interval that the CSV header reports gives 1.002e-6 s.
        Dim t = k * Signals.SampleInterval
        ' Computes the expected value separately from the application, as a carrier sine scaled by
        ' Amplitude inside a pulse and exactly zero between pulses, so saved samples can be
        ' checked against it.
        Return If(Signals.InPulse(t), Signals.Amplitude * Math.Sin(2 * Math.PI * Signals.Carrier * t), 0.0)
    End Function

    ''' <summary>
    ''' Runs the job behind the licence check (Licence.Behind); afterwards the markers are off and the
    ''' display is back on volts.
    ''' </summary>
    Private Shared Sub BehindLicence(f As ORA, job As Action)
        ' The Finally runs whether the job passes or an assertion throws, so a failed test still
        ' leaves the shared window with its markers hidden and its display on volts.
        Licence.Behind(Sub(w)
                           Try
                               job()
                           Finally
                               Ui.Run(Sub()
                                          ' CentMkrBtn toggles the marker panel, so it is clicked
                                          ' only while the panel is visible; an unconditional
                                          ' click would show the markers again.
                                          If f.MkrPanel.Visible Then f.CentMkrBtn.PerformClick()
                                          f.DisplaySelect.SelectedIndex = 0
                                      End Sub)
                           End Try
                       End Sub)
    End Sub

    <Fact>
    Public Sub StateSavedWithMovedAxesAndCursorsIsRecalled()
        Dim f = MainWindow.Open()
        Dim state = Path.Combine(Signals.TempFolder("state"), "moved.xml")
        BehindLicence(f, Sub()
                             Recalled(f)
                             Ui.Run(Sub()
                                        ' Show Markers (shown afresh, with the cursor controls) and move them and the axes.
                                        If f.MkrPanel.Visible Then f.CentMkrBtn.PerformClick()
                                        f.CentMkrBtn.PerformClick()
                                        ' These axis and cursor values all differ from the ones
                                        ' set after the save, so the recall below can only pass if
                                        ' it restores them.
                                        Globals.chart.ViewXY.XAxis.SetRange(2, 12)
                                        Globals.chart.ViewXY.YAxes(0).SetRange(-0.75, 0.75)
                                        Globals.lsc1.ValueAtXAxis = 3 : Globals.lsc2.ValueAtXAxis = 4 : Globals.lsc3.ValueAtXAxis = 5 : Globals.lsc4.ValueAtXAxis = 6
                                        Globals.cl1.Value = 0.1 : Globals.cl2.Value = 0.2 : Globals.cl3.Value = 0.3 : Globals.cl4.Value = 0.4
                                    End Sub)
                             Ui.Answer(state)
                             ' StateToolStripMenuItem1 writes the state file and
                             ' StateToolStripMenuItem reads it back, as the existence check and
                             ' the recall below show.
                             Ui.Run(Sub() f.StateToolStripMenuItem1.PerformClick())
                             Assert.True(File.Exists(state))
                             Ui.Run(Sub()
                                        ' Moves one axis, one line cursor and one level cursor
                                        ' after the save, so the recall has something to undo.
                                        Globals.chart.ViewXY.XAxis.SetRange(0, 20)
                                        Globals.lsc1.ValueAtXAxis = 10
                                        Globals.cl4.Value = 0
                                    End Sub)
                             Ui.Answer(state)
                             Ui.Run(Sub() f.StateToolStripMenuItem.PerformClick())
                             Ui.Run(Sub()
                                        Dim x = Globals.chart.ViewXY.XAxis, y = Globals.chart.ViewXY.YAxes(0)
                                        Assert.Equal({2.0, 12.0, -0.75, 0.75}, {x.Minimum, x.Maximum, y.Minimum, y.Maximum})
                                        Assert.Equal({3.0, 4.0, 5.0, 6.0}, {Globals.lsc1.ValueAtXAxis, Globals.lsc2.ValueAtXAxis, Globals.lsc3.ValueAtXAxis, Globals.lsc4.ValueAtXAxis})
                                        Assert.Equal({0.1, 0.2, 0.3, 0.4}, {Globals.cl1.Value, Globals.cl2.Value, Globals.cl3.Value, Globals.cl4.Value})
                                        ' The markers were shown when the state was saved, so the
                                        ' recall must leave the panel visible.
                                        Assert.True(f.MkrPanel.Visible)
                                    End Sub)
                             ' A folder that is not there: the save is reported as failed.
                             Ui.Answer(Path.Combine(state & ".missing", "moved.xml"))
                             Ui.Run(Sub() f.StateToolStripMenuItem1.PerformClick())
                             ' The status text belongs to the UI thread, so it is read through
                             ' Ui.Run.
                             Assert.Equal("State file path or write error", Ui.Run(Function() f.StatusDisplay.Text))
                         End Sub)
    End Sub

    <Fact>
    Public Sub SignalSavedAsBinaryRecallsTheSameTraceAndFrequency()
        Dim f = MainWindow.Open()
        ' A dot in the folder's name leaves the detector file beside the recording.
        Dim saved = Path.Combine(Signals.TempFolder("binary.v2"), "again.bin")
        BehindLicence(f, Sub()
                             Recalled(f)
                             ' Index 2 selects the frequency display, which fills
                             ' dFrequencyVsTimeData1Y from the recording before it is captured as
                             ' before.
                             Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
                             Dim before = Ui.Run(Function() ORA.IMain.dFrequencyVsTimeData1Y)
                             Ui.Answer(saved)
                             Ui.Run(Sub() f.AsBinaryToolStripMenuItem.PerformClick())
                             ' Replace changes every ".bin" in the path, and here that is only the
                             ' file's extension, giving againDET.bin.
                             Assert.True(File.Exists(saved.Replace(".bin", "DET.bin")))
                             ' Emptying the channel data means the length and sample checks below
                             ' can pass only if the recall really reloads the file.
                             Ui.Run(Sub() Globals.CH1Data = New Double() {})
                             Ui.Answer(saved)
                             Ui.Run(Sub() f.SingleRecordToolStripMenuItem.PerformClick())
                             Ui.Run(Sub()
                                        Assert.Equal(Signals.Samples, Globals.CH1Data.Length)
                                        ' Checks every seventh sample, which covers both pulses
                                        ' and gaps. The 12-decimal precision demands an
                                        ' essentially exact binary round trip.
                                        For k = 0 To Signals.Samples - 1 Step 7
                                            Assert.Equal(Volts(k), Globals.CH1Data(k), 12)
                                        Next
                                        Dim after = ORA.IMain.dFrequencyVsTimeData1Y
                                        ' The frequency trace recomputed from the recalled data
                                        ' must equal, element by element, the one taken before the
                                        ' save.
                                        Assert.Equal(before, after)
                                        Assert.InRange(after.Average(), 99.0, 101.0)
                                    End Sub)
                         End Sub)
    End Sub

    <Fact>
    Public Sub SignalSavedAsCsvHoldsTheSamples()
        Dim f = MainWindow.Open()
        Dim csv = Path.Combine(Signals.TempFolder("csv"), "signal.csv")
        BehindLicence(f, Sub()
                             Recalled(f)
                             Ui.Answer(csv)
                             ' Despite its name, AsSDFToolStripMenuItem writes the CSV file here,
                             ' and AsSDFToolStripMenuItem1 writes the SDF file in the next test.
                             Ui.Run(Sub() f.AsSDFToolStripMenuItem.PerformClick())
                         End Sub)
        Dim lines = File.ReadAllLines(csv)
        Assert.Equal({"File for Channel: 1,", "Sample Interval, 1E-09", "First Sample Start Time, 0"}, lines.Take(3))
        Assert.Equal({"Number of Points, 20000", "Data Values,"}, lines.Skip(4).Take(2))
        Assert.Equal(6 + Signals.Samples, lines.Length)
        For k = 0 To Signals.Samples - 1 Step 7
            ' Each sample line ends with a comma, which is trimmed before parsing.
            Assert.Equal(Volts(k), CDbl(lines(6 + k).TrimEnd(","c)), 12)
        Next
    End Sub

    <Fact>
    Public Sub SignalSavedAsSdfHoldsTheSamples()
        Dim f = MainWindow.Open()
        ' With the recording's own full scale, then with one below its peaks: the samples beyond it
        ' are saved at its limits.
        For Each fullScale In {Double.PositiveInfinity, 0.25}
            Dim sdf = Path.Combine(Signals.TempFolder("sdf"), "signal.sdf")
            BehindLicence(f, Sub()
                                 Recalled(f)
                                 ' Set after the recall, so 0.25 is the full scale in force when
                                 ' the file is written.
                                 If fullScale < Double.PositiveInfinity Then Globals.fullScale1 = fullScale
                                 Ui.Answer(sdf)
                                 Ui.Run(Sub() f.AsSDFToolStripMenuItem1.PerformClick())
                             End Sub)
            ' The stand-in's layout (stubs/AgtSdf/SdfFile.vb): text header, "DATA", then scan, count, Int16s.
            Dim bytes = File.ReadAllBytes(sdf)
            Dim txt = Text.Encoding.UTF8.GetString(bytes)
            ' IndexOf finds the newline before DATA, and adding 6, the length of LF + "DATA" + LF,
            ' moves to the first binary byte; a marker at 100 gives data = 106.
            Dim data = txt.IndexOf(vbLf & "DATA" & vbLf) + 6
            Dim header = txt.Substring(0, data).Split(ChrW(10))
            ' Substring(13) skips the 13 characters of "channelScale=". Parsing with the invariant
            ' culture reads a dot decimal on any machine.
            Dim scale = Double.Parse(header.First(Function(l) l.StartsWith("channelScale=")).Substring(13), Globalization.CultureInfo.InvariantCulture)
            Assert.Contains("abscissa_deltaX=1E-09", header)
            Using r As New BinaryReader(New MemoryStream(bytes, data, bytes.Length - data))
                ' The binary part opens with the scan index, which must be 0, then the sample
                ' count.
                Assert.Equal(0, r.ReadInt32())
                Assert.Equal(Signals.Samples, r.ReadInt32())
                For k = 0 To Signals.Samples - 1
                    ' Each Int16 times channelScale must give the volts clamped to ±fullScale,
                    ' within 4 decimals to allow for quantisation; with 0.25, a peak above 0.25
                    ' reads back as 0.25.
                    Assert.Equal(Math.Max(-fullScale, Math.Min(fullScale, Volts(k))), r.ReadInt16() * scale, 4)
                Next
            End Using
        Next
    End Sub

    <Fact>
    Public Sub FormattedResultsHoldTheShownData()
        Dim f = MainWindow.Open()
        Dim dir = Signals.TempFolder("formatted")
        Recalled(f)
        Try
            ' Each measurement that a recording gives, its menu item, and the x,y that the chart shows.
            Dim jobs = {Tuple.Create(0, f.RF1ToolStripMenuItem, New Func(Of Double()())(Function() {ORA.IMain.dChannel1RFDataX, ORA.IMain.dChannel1RFDataY})),
                        Tuple.Create(1, f.RF1ToolStripMenuItem1, New Func(Of Double()())(Function() {ORA.IMain.dChannel1DetectedPowerDataX, ORA.IMain.dChannel1DetectedPowerDataY})),
                        Tuple.Create(2, f.RF1ToolStripMenuItem2, New Func(Of Double()())(Function() {ORA.IMain.dFrequencyVsTimeData1X, ORA.IMain.dFrequencyVsTimeData1Y})),
                        Tuple.Create(3, f.RF1ToolStripMenuItem3, New Func(Of Double()())(Function() {ORA.IMain.dPhaseVsTimeData1X, ORA.IMain.dPhaseVsTimeData1Y}))}
            For Each job In jobs
                Dim file = Path.Combine(dir, job.Item1 & ".csv")
                ' Selecting the display first makes the chart hold the measurement that the menu
                ' item then saves.
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = job.Item1)
                Ui.Answer(file)
                Ui.Run(Sub() job.Item2.PerformClick())
                Dim shown = Ui.Run(job.Item3)
                Dim lines = IO.File.ReadAllLines(file)
                Assert.Equal(shown(1).Length & ",", lines(1))
                Assert.Equal(3 + shown(1).Length, lines.Length)
                For k = 0 To shown(1).Length - 1
                    Dim xy = lines(3 + k).Split(","c)
                    Assert.Equal(shown(0)(k), CDbl(xy(0)), 9)
                    Assert.Equal(shown(1)(k), CDbl(xy(1)), 9)
                Next
                ' Numbers the recording was made with: its volts against microseconds, its carrier in MHz.
                If job.Item1 = 0 Then Assert.Equal({1.002, Math.Round(Volts(1002), 9)}, lines(3 + 1002).Split(","c).Select(Function(v) Math.Round(CDbl(v), 9)))
                If job.Item1 = 2 Then Assert.InRange(shown(1).Average(), 99.0, 101.0)
            Next
        Finally
            ' This test does not run behind BehindLicence, so it resets the display itself.
            Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
        End Try
    End Sub

    ''' <summary>Writes a continuous-capture chunk (5 doubles, Int32 count, Int16 counts of 0.1 mV).</summary>
    Private Shared Sub Chunk(file As String, counts As Func(Of Integer, Short))
        Using w As New BinaryWriter(IO.File.Create(file))
            ' The first double, 0.0001, is the volts per count that gives 0.1 mV counts; the third
            ' is the sample interval and the fifth the amplitude.
            w.Write(0.0001) : w.Write(0.0) : w.Write(Signals.SampleInterval) : w.Write(0.0) : w.Write(Signals.Amplitude)
            w.Write(Signals.Samples)
            For k = 0 To Signals.Samples - 1
                w.Write(counts(k))
            Next
        End Using
    End Sub

    ''' <summary>A capture folder whose chunk n (RF and detector files) has pulses of n * 0.1 V.</summary>
    Private Shared Function Capture(ParamArray detectors As String()) As String
        Dim dir = Path.Combine(Globals.sPathCaptures & "Continuous", Path.GetFileName(Signals.TempFolder("cap")))
        Directory.CreateDirectory(dir)
        For n = 1 To 3
            ' A level of 1000·n counts at 0.1 mV per count is n × 0.1 V, so chunk 2 has 2000
            ' counts, or 0.2 V.
            Dim level = CShort(1000 * n)
            ' The RF sine is scaled so that its peak, Amplitude, maps to level counts.
            Chunk(Path.Combine(dir, "RF1Data" & n & ".bin"), Function(k) CShort(Volts(k) / Signals.Amplitude * level))
            For Each d In detectors
                ' Detector chunks hold a flat level inside pulses and zero outside; with no
                ' detector names, none are written.
                Chunk(Path.Combine(dir, d & n & ".bin"), Function(k) If(Signals.InPulse(k * Signals.SampleInterval), level, 0S))
            Next
        Next
        Return dir
    End Function

    ''' <summary>The chunk the main window shows: its RF trace's and its detector's pulse level in 0.1 V.</summary>
    Private Shared Function Shown() As String
        ' Gives the RF and detector pulse levels as whole numbers joined by a comma; detector
        ' volts divided by 0.1 give the chunk number, so chunk 2 reads "2,2".
        Return Math.Round(ORA.IMain.dChannel1RFDataY.Max() / 0.0951) & "," & Math.Round(ORA.IMain.dChannel1DetectedDataY.Max() / 0.1)
    End Function

    Private Shared Sub Click(c As Control)
        ' Raises Click through the protected OnClick, which every Control has; PerformClick exists
        ' only on buttons and menu items.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ContinuousCapturePlayerStepsThroughTheFiles()
        Dim f = MainWindow.Open()
        Recalled(f)
        Ui.Answer(Capture("DT1_1Data"))
        Ui.Run(Sub() f.MultipleRecordsContinuousToolStripMenuItem.PerformClick())
        ' The player window opened by the menu item is taken from Globals so its controls can be
        ' driven.
        Dim p = Globals.myPlayer
        Try
            Assert.Equal("1,1", Ui.Run(Function() Shown()))
            Assert.Equal("3", Ui.Run(Function() p.MaxFileCountLbl.Text))
            ' Each pair is a control and the chunk expected after clicking it. NextFileBtn and
            ' NextFileLedBtn both advance, a further Next at chunk 3 stays at 3, and
            ' PrevFileLEDBtn goes back to 2.
            Dim steps = {Tuple.Create(CType(p.NextFileBtn, Control), "2"), Tuple.Create(CType(p.NextFileLedBtn, Control), "3"),
                         Tuple.Create(CType(p.NextFileBtn, Control), "3"), Tuple.Create(CType(p.PrevFileLEDBtn, Control), "2")}
            For Each s In steps
                Ui.Run(Sub() Click(s.Item1))
                Assert.Equal(s.Item2 & "," & s.Item2, Ui.Run(Function() Shown()))
                Assert.Equal(s.Item2, Ui.Run(Function() p.CurrentFileCountBox.Text))
            Next
            ' Setting SubFileSelect jumps straight to a chunk.
            Ui.Run(Sub() p.SubFileSelect.Value = 3)
            Assert.Equal("3,3", Ui.Run(Function() Shown()))
            ' Auto-play steps once a second and wraps from the last file to the first.
            Ui.Run(Sub() Click(p.AutoPlayBtn))
            ' Auto-play starts from chunk 3, so the first step must wrap to 1 and the next go to
            ' 2; WaitFor polls until the text matches.
            Assert.True(Ui.WaitFor(Function() p.CurrentFileCountBox.Text = "1"))
            Assert.True(Ui.WaitFor(Function() p.CurrentFileCountBox.Text = "2"))
            Ui.Run(Sub() Click(p.AutoStopBtn))
            ' Once stopped, the window keeps the chunk it reached.
            Assert.Equal("2,2", Ui.Run(Function() Shown()))
        Finally
            ' Closed in Finally so that a failed assertion does not leave the player open.
            Ui.Run(Sub() p.Close())
        End Try
    End Sub

    <Fact>
    Public Sub ContinuousRecallAsksWhichDetectorAndRefusesFoldersWithoutOne()
        Dim f = MainWindow.Open()
        Recalled(f)
        Dim both = Capture("DT1_1Data", "DT2_1Data")
        For Each n In Directory.GetFiles(both, "DT2_*")
            ' Overwrites the DT2 chunks with 4000 counts (0.4 V) inside pulses, so the second
            ' detector reads 4 in Shown whatever the chunk.
            Chunk(n, Function(k) If(Signals.InPulse(k * Signals.SampleInterval), 4000S, 0S))
        Next
        ' Two answers are queued: the folder for the dialog, then "2" for the question of which
        ' detector to use.
        Ui.Answer(both, "2")
        Ui.Run(Sub() f.MultipleRecordsContinuousToolStripMenuItem.PerformClick())
        Try
            ' "1,4" is chunk 1's RF level with the second detector's level, which shows DT2 was
            ' chosen.
            Assert.Equal("1,4", Ui.Run(Function() Shown()))
        Finally
            Ui.Run(Sub() Globals.myPlayer.Close())
        End Try
        ' The closed player is kept so the next step can show that a folder without detector files
        ' opens no new one.
        Dim player = Globals.myPlayer
        Ui.Answer(Capture())
        Ui.Run(Sub() f.MultipleRecordsContinuousToolStripMenuItem.PerformClick())
        Assert.Same(player, Globals.myPlayer)
        Assert.Equal("No detector data is present, please select a different directory", Ui.Run(Function() f.StatusDisplay.Text))
    End Sub

    <Fact>
    Public Sub ClearAllCapturedFilesAfterYes()
        Dim f = MainWindow.Open()
        Dim cont = Capture("DT1_1Data")
        Dim seg = Path.Combine(Globals.sPathCaptures & "Segmented", "seg1")
        Directory.CreateDirectory(seg)
        Dim loose = Path.Combine(Globals.sPathCaptures & "Continuous", "loose.bin")
        ' A file placed directly in Continuous, next to the capture folders.
        File.WriteAllText(loose, "")
        BehindLicence(f, Sub()
                             Ui.Answer("no")
                             Ui.Run(Sub() f.ClearAllCapturedFilesToolStripMenuItem.PerformClick())
                             ' After the answer "no", both folders must still exist.
                             Assert.True(Directory.Exists(cont) And Directory.Exists(seg))
                             Ui.Answer("yes")
                             Ui.Run(Sub() f.ClearAllCapturedFilesToolStripMenuItem.PerformClick())
                         End Sub)
        ' After "yes", the capture folders under Continuous and Segmented are gone, yet the file
        ' directly in Continuous remains.
        Assert.False(Directory.Exists(cont) Or Directory.Exists(seg))
        Assert.True(File.Exists(loose))
    End Sub

    <Fact>
    Public Sub CancelledDialogsAndMissingDataWriteNothing()
        Dim f = MainWindow.Open()
        Dim folders = {Globals.sPathStates, Globals.sPathRecordings, Globals.sPathFormattedResults, Environment.CurrentDirectory}
        ' Counts the files in each output folder and in the working directory beforehand; a folder
        ' that does not exist yet counts as 0.
        Dim before = folders.Select(Function(d) If(Directory.Exists(d), Directory.GetFiles(d).Length, 0)).ToList()
        BehindLicence(f, Sub()
                             Recalled(f)
                             For Each item In {f.StateToolStripMenuItem1, f.AsBinaryToolStripMenuItem, f.AsSDFToolStripMenuItem, f.AsSDFToolStripMenuItem1, f.RF1ToolStripMenuItem}
                                 ' The answer "Cancel" dismisses each save dialog without writing
                                 ' anything.
                                 Ui.Answer("Cancel")
                                 Ui.Run(Sub() item.PerformClick())
                             Next
                             ' Without a second channel (a recording has none) its saves say so and open no dialog.
                             Dim said As New List(Of String)
                             ' The handler collects every status message, so the first message is
                             ' seen even though the second replaces it.
                             Dim record As EventHandler = Sub() said.Add(f.StatusDisplay.Text)
                             Ui.Run(Sub()
                                        Globals.CH2Data = New Double() {}
                                        Globals.DT2Data = New Double() {}
                                        AddHandler f.StatusDisplay.TextChanged, record
                                        f.AsCSVToolStripMenuItem1.PerformClick()
                                        f.RF2ToolStripMenuItem1.PerformClick()
                                        ' The handler is removed in the same UI call, so later
                                        ' status changes are not recorded.
                                        RemoveHandler f.StatusDisplay.TextChanged, record
                                    End Sub)
                             Assert.Equal({"No CH2 Data to Record", "No Valid DT2 Power Data"}, said)
                         End Sub)
        ' The file counts must match those taken beforehand, showing that neither the cancelled
        ' dialogs nor the channel 2 saves wrote anything.
        Assert.Equal(before, folders.Select(Function(d) Directory.GetFiles(d).Length).ToList())
    End Sub
End Class
