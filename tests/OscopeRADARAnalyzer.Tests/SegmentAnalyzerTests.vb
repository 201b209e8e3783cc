' Tests of the segment analyzer (ORASegmentAnalyzer) and the windows it opens, on a segmented capture
' folder written for the purpose (SegmentFolder below).
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms
Imports Arction.LightningChartUltimate
Imports Xunit

''' <summary>
''' Writes a segmented capture folder as StrAcquireSegmented stores it: per segment RFAData, DETAData,
''' RFBData and DETBData files of five doubles (y increment, y origin, x increment, x origin, time
''' tag), an Int32 count and that many Int16 samples (volts = count * y increment + y origin).
''' One pulse per segment (or as many as asked, 10 us apart), 0.5 us into it; the segments' time tags
''' are 10 us apart. Channel A: 100 MHz, 0.5 V, 1 us wide in odd segments and 2 us in even ones.
''' Channel B: 200 MHz, 0.25 V, 0.5 us / 0.25 us wide, its detector sampled at half the rate. The
''' detector rises and falls over ten samples (9 of them between 10 % and 90 %, 7 between 20 % and
''' 80 %) from a 5 mV floor.
''' </summary>
Friend Module SegmentFolder
    ''' <summary>
    ''' Each RF sample is one Interval apart, so sample index i sits at i ns: the 500-sample lead
    ''' puts a pulse 0.5 us into its segment, and 1000 samples make 1 us. Channel B's detector files
    ''' use twice this step.
    ''' </summary>
    Private Const Interval As Double = 0.000000001       ' 1 GSa/s
    ''' <summary>
    ''' At this step 0.5 V is 25000 counts and 0.25 V is 12500, both inside the Int16 range of
    ''' ±32767; the 5 mV detector floor is 250 counts.
    ''' </summary>
    Private Const YInc As Double = 0.00002               ' 20 uV per count

    ''' <summary>
    ''' Writes segments 1 to count. Channel A is always written and channel B only when withB is
    ''' set. Each segment's width alternates with its number, so a 40-segment folder holds 20 pulses
    ''' of each width. A count of 0 writes no file and still returns the folder.
    ''' </summary>
    Friend Function Write(count As Integer, withB As Boolean, Optional pulses As Integer = 1) As String
        Dim folder = Signals.TempFolder("segments")
        For n = 1 To count
            ' An odd segment (n Mod 2 = 1) gets 1000 samples, which is 1 us; an even one gets 2000
            ' samples, 2 us. The RF step is 1 and channel A's detector step is also 1.
            WriteChannel(folder, "A", n, If(n Mod 2 = 1, 1000, 2000), 100000000.0, 0.5, 1, pulses)
            ' Channel B gets 500 or 250 samples (0.5 us or 0.25 us). With detStep 2 its detector
            ' file has half as many samples, each 2 ns apart.
            If withB Then WriteChannel(folder, "B", n, If(n Mod 2 = 1, 500, 250), 200000000.0, 0.25, 2, pulses)
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Builds one segment of one channel: an RF record of width-sample sine bursts and a detector
    ''' envelope. It then writes both records through WriteFile, which fixes their headers from n
    ''' and detStep.
    ''' </summary>
    Private Sub WriteChannel(folder As String, ch As String, n As Integer, width As Integer, carrier As Double, volts As Double, detStep As Integer, pulses As Integer)
        ' One pulse needs 4000 samples (4 us). Each extra pulse adds 10000. For two pulses the
        ' second starts at 10500 and the record is 14000 samples long, so even a 2 us second pulse
        ' ends 1500 samples before the record's end.
        Dim length = 4000 + (pulses - 1) * 10000
        ' The detector array is length \ detStep long: 4000 samples for A and 2000 for B. level
        ' holds the envelope in the range 0 to 1 and starts at 0 everywhere, which is the floor.
        Dim rf(length - 1) As Short, det(length \ detStep - 1) As Short, level(det.Length - 1) As Double
        For p = 0 To pulses - 1
            ' Pulse p starts at sample 500 + p * 10000: 500, 10500, 20500, and so on. This is the
            ' 10 us spacing within a segment.
            Dim first = 500 + p * 10000
            ' Only width samples are set, so outside each burst the RF record stays at count 0 (0
            ' V).
            For i = first To first + width - 1
                ' A phase of pi/10 puts a sample on every crest and none on a zero crossing.
                rf(i) = CShort(Math.Round(volts * Math.Sin(2 * Math.PI * carrier * (i - first) * Interval + Math.PI / 10) / YInc))
            Next
            ' The RF edges in detector samples, found by integer division. For channel B with
            ' detStep 2, first 500 and width 500 give start 250 and stop 500, both in 2 ns
            ' samples.
            Dim start = first \ detStep, [stop] = (first + width) \ detStep
            For j = 0 To det.Length - 1
                ' rise is 0 at or before start - 5.5 and 1 from start + 4.5. Samples start - 5 to
                ' start + 4 therefore climb 0.05, 0.15, …, 0.95. fall mirrors this: samples stop -
                ' 5 to stop + 4 drop from 0.95 to 0.05. Their minimum is a trapezoid with
                ' ten-sample slopes.
                Dim rise = Math.Min(Math.Max((j - start + 5.5) / 10, 0), 1), fall = Math.Min(Math.Max(([stop] - j + 4.5) / 10, 0), 1)
                ' Taking the maximum with the earlier value keeps every pulse's envelope when a
                ' segment holds several. Their trapezoids are 10 us apart and never overlap, so
                ' each keeps its own shape.
                level(j) = Math.Max(level(j), Math.Min(rise, fall))
            Next
        Next
        For j = 0 To det.Length - 1
            ' The envelope maps to volts as floor + (peak - floor) * level, so level 1 gives
            ' exactly the peak. For channel A that is 0.005 + 0.495 * 1 = 0.5 V, or 25000 counts.
            ' Level 0 gives 0.005 V, 250 counts.
            det(j) = CShort(Math.Round((0.005 + (volts - 0.005) * level(j)) / YInc))
        Next
        ' The segment number goes both into the file name (RFAData1.bin, RFBData2.bin, …) and into
        ' the header's time tag.
        WriteFile(Path.Combine(folder, "RF" & ch & "Data" & n & ".bin"), n, rf, 1)
        WriteFile(Path.Combine(folder, "DET" & ch & "Data" & n & ".bin"), n, det, detStep)
    End Sub

    ''' <summary>
    ''' The step becomes the x increment, so the detector's sample spacing in time matches the RF
    ''' record even when it has fewer samples.
    ''' </summary>
    Private Sub WriteFile(file As String, n As Integer, samples As Short(), [step] As Integer)
        ' The Using block closes the writer and its file stream before the analyzer reads the
        ' file.
        Using w As New BinaryWriter(IO.File.Create(file))
            ' The time tag is (n - 1) * 10 us. Segment 3 is tagged 20 us, and adding the 0.5 us
            ' lead gives the 20.5 us start the tests expect for pulse 3.
            w.Write(YInc) : w.Write(0.0) : w.Write([step] * Interval) : w.Write(0.0) : w.Write((n - 1) * 0.00001)
            ' samples.Length is an Integer, so BinaryWriter writes the Int32 count that precedes
            ' the samples.
            w.Write(samples.Length)
            For Each s In samples
                w.Write(s)
            Next
        End Using
    End Sub
End Module

''' <summary>
''' xUnit builds a new instance for every test and disposes it afterwards. The fields therefore
''' capture the main window's state before each test, and Dispose puts it back.
''' </summary>
Public Class SegmentAnalyzerTests
    Implements IDisposable

    ''' <summary>
    ''' The 40-segment, two-channel folder is written once, on first use, and shared by every test.
    ''' Tests only read it, since saves go to their own folder. Tests needing other captures write
    ''' fresh folders through SegmentFolder.Write.
    ''' </summary>
    Private Shared ReadOnly Folder As New Lazy(Of String)(Function() SegmentFolder.Write(40, True))
    Private ReadOnly main As ORA = MainWindow.Open()
    Private ReadOnly cwd As String = Environment.CurrentDirectory
    ''' <summary>
    ''' Read on the UI thread, like every control access here. Dispose sets the timer back to this
    ''' value.
    ''' </summary>
    Private ReadOnly timerWasOn As Boolean = Ui.Run(Function() main.PlotTimer.Enabled)
    Private ReadOnly validBefore As Boolean = Globals.dataValid       ' the filter sets it
    ''' <summary>
    ''' CSV and PNG files saved by the tests go here. The launch test also uses it as the base of a
    ''' capture path that is never created.
    ''' </summary>
    Private ReadOnly saves As String = Signals.TempFolder("segment-saves")
    ''' <summary>
    ''' Stays Nothing until Launch or the recall test finds the analyzer. Dispose closes it only
    ''' when it is set and not yet disposed.
    ''' </summary>
    Private a As ORASegmentAnalyzer

    ''' <summary>Main window, Launch Segment Analyzer on the folder (or the captures given); waits for the table.</summary>
    Private Sub Launch(Optional captures As String = Nothing)
        ' The folder is given as the answer before the click, so it is waiting when the menu item
        ' asks for a capture folder.
        Ui.Answer(If(captures, Folder.Value))
        Ui.Run(Sub() main.LaunchSegmentAnalyzerToolStripMenuItem.PerformClick())
        ' Takes the last analyzer listed among the open forms once the click has returned.
        a = Ui.Run(Function() Application.OpenForms.OfType(Of ORASegmentAnalyzer)().Last())
        Processed()
    End Sub

    Private Sub Processed()
        ' Both conditions must hold at once: the status line reads Files Processed and the process
        ' button is enabled again. If WaitFor reports False, the assertion fails the test.
        Assert.True(Ui.WaitFor(Function() a.StatusDisplay.Text = "Files Processed" AndAlso a.PASProcess.Enabled))
    End Sub

    ''' <summary>The lines a table column shows.</summary>
    Private Function Rows(box As TextBoxBase) As String()
        ' Blank lines are dropped, so a trailing newline adds no row. The first table column shows
        ' 30 entries here even though 40 pulses were found.
        Return Ui.Run(Function() box.Lines.Where(Function(l) l <> "").ToArray())
    End Function

    ''' <summary>A click on a control that has no PerformClick (check box, LED, chart).</summary>
    Private Shared Sub Press(c As Control)
        ' Reflection reaches the protected OnClick, which raises Click as a mouse click would.
        ' This is used for controls that have no public PerformClick.
        c.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub PressLink(link As LinkLabel)
        ' Raises LinkClicked with event data whose link is Nothing, so handlers can only tell that
        ' the label was clicked.
        link.GetType().GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ''' <summary>Does the action on the UI thread and returns the window of type T it has opened.</summary>
    Private Function Opens(Of T As Form)(action As Action) As T
        ' Windows of type T already open are noted first, so an older plot window is never taken
        ' for the new one.
        Dim before = Ui.Run(Function() Application.OpenForms.OfType(Of T)().ToList())
        Ui.Run(action)
        Dim opened As T = Nothing
        Assert.True(Ui.WaitFor(Function()
                                   ' opened is a captured local, so the window found by the poll
                                   ' that succeeds is the one returned. A hidden window, or one
                                   ' open before the action, never counts.
                                   opened = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible AndAlso Not before.Contains(f))
                                   Return opened IsNot Nothing
                               End Function))
        Return opened
    End Function

    Private Shared Function Window(Of T As Form)() As T
        ' There is no waiting here. The window must already be open when the click that opens it
        ' has returned, or Last throws because the list is empty.
        Return Ui.Run(Function() Application.OpenForms.OfType(Of T)().Last())
    End Function

    Private Shared Function Chart(f As Form) As LightningChartUltimate
        ' Any form that is not a PostProcessPlot is cast to ComparePlot, so only those two window
        ' types may be passed.
        Dim panel = If(TypeOf f Is PostProcessPlot, CType(f, PostProcessPlot).PanelChartP, CType(f, ComparePlot).PanelChartC)
        Return panel.Controls.OfType(Of LightningChartUltimate)().First()
    End Function

    ''' <summary>The plot slot the analyzer filled last (Globals oPlotData1..20).</summary>
    Private Shared Function LastPlotData() As PlotData
        ' The analyzer's counter points one past the slot it filled: a counter of 3 reads
        ' oPlotData2. The field is found by its name.
        Return CType(GetType(Globals).GetField("oPlotData" & (Globals.oPlotCurrent - 1)).GetValue(Nothing), PlotData)
    End Function

    ''' <summary>Saves through the item, answering the file dialog; returns the file's lines split at commas.</summary>
    Private Function Saved(item As ToolStripItem, name As String) As String()()
        ' Each save gets its own name.csv in the saves folder, so files from earlier saves are not
        ' read.
        Dim file = Path.Combine(saves, name & ".csv")
        Ui.Answer(file)
        Ui.Run(Sub() item.PerformClick())
        ' The file is read right after the click returns, so the save must be finished by then.
        ' Every field is trimmed, and a line ending in a comma yields an empty last field.
        Return IO.File.ReadAllLines(file).Select(Function(l) l.Split(","c).Select(Function(s) s.Trim()).ToArray()).ToArray()
    End Function

    Private Shared Function Num(s As String) As Double
        ' Parsed with the culture in effect for the run, so numbers must be written with that
        ' culture's decimal separator.
        Return Double.Parse(s, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>Asserts that actual is within tolerance of expected.</summary>
    Private Shared Sub Near(expected As Double, actual As Double, tolerance As Double)
        ' Both bounds are inclusive, so a value exactly at expected ± tolerance passes.
        Assert.InRange(actual, expected - tolerance, expected + tolerance)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clicking ClosePlotBtn before closing the analyzer also closes the plot windows a test
        ' opened. The timer and dataValid are restored here because later tests share the same
        ' main window and globals.
        Ui.Run(Sub()
                   If a IsNot Nothing AndAlso Not a.IsDisposed Then
                       a.ClosePlotBtn.PerformClick()
                       a.Close()
                   End If
                   main.PlotTimer.Enabled = timerWasOn
                   Globals.dataValid = validBefore
               End Sub)
        ' The current directory is process-wide, so it is reset for the tests that follow.
        Environment.CurrentDirectory = cwd
    End Sub

    <Fact>
    Public Sub RecallSegmentedRecordsTabulatesTheFolder()
        ' The recall switches the main window to recorded input, as asserted below. These values
        ' and the button and label states are restored in the Finally block.
        Dim source = Globals.DataInput, mode = Globals.RecordModeInUse
        Dim start = Ui.Run(Function() main.StartBtn.Enabled), label = Ui.Run(Function() main.SourceLabel.Text)
        SyncLock Ui.Drivers
            Ui.Drivers(GetType(ORASegmentAnalyzer)) = Sub(f) Return   ' the analyzer is shown modally: left open
        End SyncLock
        Try
            Ui.Answer(Folder.Value)
            ' BeginInvoke queues the click and returns at once. A direct PerformClick would block
            ' in the modal dialog until it closed, so Ui.Run would never return.
            Ui.Run(Sub() main.BeginInvoke(New MethodInvoker(Sub() main.SegmentedRecordsToolStripMenuItem.PerformClick())))
            ' Only the analyzer shown modally by this menu item has Modal set; analyzers opened
            ' through Launch are not modal.
            Assert.True(Ui.WaitFor(Function() Application.OpenForms.OfType(Of ORASegmentAnalyzer)().Any(Function(f) f.Modal)))
            a = Window(Of ORASegmentAnalyzer)()
            Processed()
            ' Forty segments with one pulse each give 40 pulses.
            Assert.Equal("40", Ui.Run(Function() a.PulseCountLbl.Text))
            ' Start time, PW, PRI, average frequency and frequency deviation, the first 30 pulses.
            Assert.Equal(Enumerable.Range(1, 30).Select(Function(n) CStr(n)), Rows(a.ResBox0))
            ' Start time = segment tag + 0.5 us lead: 0 + 0.5, 10 + 0.5, 20 + 0.5.
            Assert.Equal({"500.000 ns", "10.500 us", "20.500 us"}, Rows(a.Res1Box).Take(3))
            ' Pulse widths alternate because odd segments are 1 us wide and even ones 2 us.
            Assert.Equal({"1.000 us", "2.000 us", "1.000 us", "2.000 us"}, Rows(a.Res2Box).Take(4))
            ' Every PRI shown is 10 us, the spacing of the segment time tags.
            Assert.All(Rows(a.Res3Box), Sub(r) Assert.Equal("10.000 us", r))
            Assert.All(Rows(a.Res4Box), Sub(r) Assert.Equal("100.000 MHz", r))
            Assert.Equal(DataInputSource.Recording, Globals.DataInput)
        Finally
            SyncLock Ui.Drivers
                ' The driver is removed so later analyzers are not left open by this test's
                ' handling.
                Ui.Drivers.Remove(GetType(ORASegmentAnalyzer))
            End SyncLock
            Ui.Run(Sub()
                       Globals.DataInput = source
                       Globals.RecordModeInUse = mode
                       main.StartBtn.Enabled = start
                       main.SourceLabel.Text = label
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub DT2AndNewCaptureDirectoryReprocess()
        Launch()
        ' Choosing channel B reprocesses the folder, so the table is awaited again.
        Ui.Run(Sub() a.CH2Button.PerformClick())
        Processed()
        Assert.Equal("40", Ui.Run(Function() a.PulseCountLbl.Text))
        ' Channel B's widths are 500 and 250 samples at 1 ns: 0.5 us in odd segments and 0.25 us
        ' in even ones.
        Assert.Equal({"500.000 ns", "250.000 ns", "500.000 ns"}, Rows(a.Res2Box).Take(3))
        ' Only the number before the unit is parsed, and it must lie near the 200 MHz carrier.
        Assert.All(Rows(a.Res4Box), Sub(r) Assert.InRange(Num(r.Split(" "c)(0)), 199.9, 200.2))
        ' Single pulse 2 of DT2, its RF samples alone: 0.25 us.
        Ui.Run(Sub() a.PulsePlotBtn.PerformClick())
        Dim pick = Window(Of PulseSelect)()
        Opens(Of PostProcessPlot)(Sub()
                                      ' Zero edge points plots the pulse's RF samples alone. A
                                      ' 0.25 us pulse is 250 samples at 1 ns, and the plot holds
                                      ' 251 points.
                                      pick.PulseNumber.Value = 2 : pick.EdgePointCtl.Value = 0
                                      pick.PlotBtn.PerformClick()
                                  End Sub)
        Assert.Equal(251, LastPlotData().dYData.Length)
        ' At 200 MHz and 1 GSa/s a period is 5 samples, and with the pi/10 phase one sample per
        ' period lands exactly on the crest. So the peak is the full 0.25 V, or 12500 counts.
        Near(0.25, LastPlotData().dYData.Max(), 0.0001)
        ' File > Select New Capture Directory: three segments of channel A only.
        Ui.Answer(SegmentFolder.Write(3, False))
        Ui.Run(Sub() a.ToolStripMenuItem5.PerformClick())
        Processed()
        Assert.Equal("3", Ui.Run(Function() a.PulseCountLbl.Text))
        Assert.True(Ui.Run(Function() a.CH1Button.Checked AndAlso Not a.CH2Button.Enabled))
        Assert.Equal({"1.000 us", "2.000 us", "1.000 us"}, Rows(a.Res2Box))
        ' Reprocessing the same three segments gives the same three entries.
        Ui.Run(Sub() a.PASProcess.PerformClick())
        Processed()
        Assert.Equal({"1", "2", "3"}, Rows(a.ResBox0))
        ' A capture of a single pulse is tabulated too.
        Ui.Answer(SegmentFolder.Write(1, False))
        Ui.Run(Sub() a.ToolStripMenuItem5.PerformClick())
        Processed()
        Assert.Equal({"1.000 us"}, Rows(a.Res2Box))
    End Sub

    <Fact>
    Public Sub LaunchWorksBeforeAnyCaptureFolderExists()
        ' The capture path is a global; it is restored in the Finally block.
        Dim captures = Globals.sPathCaptures
        ' A folder under saves that is never created, ending in a backslash as a directory path.
        Globals.sPathCaptures = Path.Combine(saves, "none", "Streaming Captures") & "\"
        Try
            Launch()
            Assert.Equal("40", Ui.Run(Function() a.PulseCountLbl.Text))
        Finally
            Globals.sPathCaptures = captures
        End Try
    End Sub

    <Fact>
    Public Sub PresetsAndFirstPulseChooseTheColumns()
        Launch()
        ' Each preset button refills the table's columns; the frequency preset puts frequency
        ' start in the second column.
        Ui.Run(Sub() a.FreqSelectBtn.PerformClick())
        Assert.Equal("100.000 MHz", Rows(a.Res2Box)(0))           ' frequency start
        Ui.Run(Sub() a.AmplitudeSelectBtn.PerformClick())
        Assert.Equal("8.179 dBm", Rows(a.Res2Box)(0))             ' detector peak: 0.5 V against 0.195 V
        ' Zero droop: the detector stays at full level across the whole top of the pulse.
        Assert.Equal("0.000 dB", Rows(a.Res5Box)(0))              ' droop
        Ui.Run(Sub() a.TimingSelectBtn.PerformClick())
        ' PRF is 1 / PRI = 1 / 10 us = 100 kHz.
        Assert.Equal("100.000 KHz", Rows(a.Res4Box)(0))           ' PRF
        Assert.Equal("9.000 ns", Rows(a.Res5Box)(0))              ' 10 % to 90 % rise
        Ui.Run(Sub() a.FirstPulseControl.Value = 10)             ' the last of 40 - 30 first pulses
        Assert.Equal({"10", "11"}, Rows(a.ResBox0).Take(2))
        Assert.Equal("40", Rows(a.ResBox0).Last())
    End Sub

    <Fact>
    Public Sub UserSettingsAreSavedAndRecalled()
        Launch()
        ' The file that stores the user's column choices.
        Dim map = Path.Combine(Globals.sPathConfig, "UserSegmentMap.csv")
        Ui.Run(Sub()
                   ' The five column choices are set and saved. The frequency preset then
                   ' overwrites them, and the user preset must reload them from the file.
                   a.MeasSelectBox1.SelectedIndex = 0 : a.MeasSelectBox2.SelectedIndex = 14 : a.MeasSelectBox3.SelectedIndex = 15
                   a.MeasSelectBox4.SelectedIndex = 2 : a.MeasSelectBox5.SelectedIndex = 3
                   a.ToolStripMenuItem3.PerformClick()
                   a.FreqSelectBtn.PerformClick()
                   a.UserSelctBtn.PerformClick()
               End Sub)
        ' Each saved index is on its own line, followed by a comma.
        Assert.Equal({"0,", "14,", "15,", "2,", "3,"}, IO.File.ReadAllLines(map))
        Assert.Equal({0, 14, 15, 2, 3}, Ui.Run(Function() {a.MeasSelectBox1, a.MeasSelectBox2, a.MeasSelectBox3, a.MeasSelectBox4, a.MeasSelectBox5}.Select(Function(b) b.SelectedIndex)))
        ' The fall slope mirrors the rise over ten samples, so the fall time matches the 9 ns
        ' rise.
        Assert.Equal("9.000 ns", Rows(a.Res3Box)(0))              ' fall time
    End Sub

    <Fact>
    Public Sub ParametersAreAppliedToTheNextProcessing()
        Launch()
        Ui.Run(Sub()
                   a.ShowParameterAdjustmentsToolStripMenuItem.PerformClick()
                   Assert.True(a.ParameterBox.Visible)
                   ' The new settings take effect only after Apply and a fresh processing run,
                   ' which both follow.
                   a.RiseFallTimeSet.SelectedIndex = 1                  ' 20 % / 80 %
                   ' With calibration off, detector values are reported in volts instead of dBm.
                   a.CalEnableCheckBox.Checked = False
                   a.ApplyBtn.PerformClick()
                   a.PASProcess.PerformClick()
               End Sub)
        Processed()
        Ui.Run(Sub() a.FreqSelectBtn.PerformClick())
        ' The timing preset puts the rise time in the fifth column, as in the preset test above.
        ' It is now measured between 20 % and 80 %.
        Ui.Run(Sub() a.TimingSelectBtn.PerformClick())
        Assert.Equal("7.000 ns", Rows(a.Res5Box)(0))
        ' Without calibration the detected peak is saved in volts.
        Near(0.5, Num(Saved(a.PeakAmplitudeDetectedToolStripMenuItem, "det")(4)(1)), 0.001)
        ' A sensitivity above the 0.495 V swing finds no pulse.
        Ui.Run(Sub()
                   a.ShowParameterAdjustmentsToolStripMenuItem.PerformClick()
                   ' NumericUpDown.Value is a Decimal, hence the D suffix.
                   a.PulseSens.Value = 0.6D
                   a.ApplyBtn.PerformClick()
                   a.PASProcess.PerformClick()
               End Sub)
        Processed()
        Assert.Equal("0", Ui.Run(Function() a.PulseCountLbl.Text))
        ' With no pulse found, the start time column shows a message instead of values.
        Assert.Equal("No Pulses Found", Ui.Run(Function() a.Res1Box.Text))
    End Sub

    <Fact>
    Public Sub TableDataIsSavedAsCsv()
        Launch()
        ' The table file opens with a header: the entry count is on its fifth line and the column
        ' names on its sixth.
        Dim csv = Saved(a.TableDataToolStripMenuItem, "table")
        Assert.Equal("Entries: 40", csv(4)(0))
        Assert.Equal({"Entry", "Pulse Start(S)", "PW(S)", "PRI(S)", "PRF(Hz)", "Frequency Avg(Hz)"}, csv(5).Take(6))
        ' Pulse 2: start 10.5 us, 2 us wide, 10 us PRI, 100 kHz PRF, 100 MHz, RF peak -6.02 dBm, rise 9 ns.
        Dim row = csv(8).Take(16).Select(Function(s) Num(s)).ToArray()
        ' Rounding to 12 decimals removes floating-point noise. Expected values: entry 2, start
        ' 10.5 us, width 2 us, PRI 10 us, PRF 100 kHz.
        Assert.Equal({2, 0.0000105, 0.000002, 0.00001, 100000}, row.Take(5).Select(Function(v) Math.Round(v, 12)))
        Near(100000000.0, row(5), 1000)
        ' -6.0206 is 20 · log10(0.5), taken from the 0.5 V RF crest.
        Near(-6.0206, row(6), 0.001)
        Near(0.000000009, row(14), 0.000000000001)
        ' Entry 1 is on the eighth line, since entry 2 is on the ninth. Forty entries then end the
        ' file at 47 lines.
        Assert.Equal(47, csv.Length)
    End Sub

    <Fact>
    Public Sub MultiplePulseParametersSaveTheTickedColumns()
        Launch()
        SyncLock Ui.Drivers
            ' The driver fills the SaveMenu picker as soon as it opens. It ticks PW, frequency
            ' average and detected peak, then confirms. The file then holds Entry, Pulse Start and
            ' the ticked columns in that order.
            Ui.Drivers(GetType(SaveMenu)) = Sub(f)
                                                Dim m = CType(f, SaveMenu)
                                                m.PWBox.Checked = True : m.FAvgBox.Checked = True : m.APeakDetBox.Checked = True
                                                m.SelectSaveBtn.PerformClick()
                                            End Sub
        End SyncLock
        Try
            Dim csv = Saved(a.MultiplePulseParametersToolStripMenuItem, "multiple")
            ' The trailing empty field shows that every line ends with a comma.
            Assert.Equal({"Entry", "Pulse Start(S)", "PW(S)", "Frequency Avg(Hz)", "Amplitude Peak DET(dBm)", ""}, csv(5))
            Near(0.000002, Num(csv(7)(2)), 0.000000000001)
            Near(100000000.0, Num(csv(7)(3)), 1000)
            ' 8.1787 is 20 · log10(0.5 / 0.195), the 0.5 V detector peak against 0.195 V.
            Near(8.1787, Num(csv(7)(4)), 0.001)
            ' In this file pulse 2 is on the eighth line, so pulse 1 is on the seventh and 40
            ' pulses end it at 46 lines.
            Assert.Equal(46, csv.Length)
            Assert.True(Ui.Run(Function() a.Enabled AndAlso main.Enabled))     ' the picker has let go of the windows
        Finally
            SyncLock Ui.Drivers
                Ui.Drivers.Remove(GetType(SaveMenu))
            End SyncLock
        End Try
    End Sub

    <Fact>
    Public Sub EachIndividualPulseParameterIsSaved()
        Launch()
        ' Pulse 2 in the file each item saves, in menu order: PRI, PW, PRF, RF and detected peak (dBm), average,
        ' start and stop frequency, deviation, droop, excursion, rise and fall time.
        Dim expected = {0.00001, 0.000002, 100000.0, -6.0206, 8.1787, 100000000.0, 100000000.0, 100000000.0, 0, 0, 0, 0.000000009, 0.000000009}
        ' The first thirteen items of the Pulse Data menu are taken in order, matching the
        ' expected values above.
        Dim items = Ui.Run(Function() a.PulseDataToolStripMenuItem.DropDownItems.OfType(Of ToolStripItem)().ToArray())
        For i = 0 To 12
            Dim csv = Saved(items(i), "parameter" & i)
            ' The third line holds the entry count, with a trailing empty field.
            Assert.Equal({"Entries", "40", ""}, csv(2))
            Assert.Equal("2", csv(5)(0))
            ' A zero expected value gets an absolute tolerance of 0.001, since a relative
            ' tolerance would be zero. Other values are allowed 0.01 % of their size.
            Near(expected(i), Num(csv(5)(1)), If(expected(i) = 0, 0.001, Math.Abs(expected(i)) * 0.0001))
        Next
    End Sub

    <Fact>
    Public Sub ScreenIsSavedAsImage()
        Launch()
        Dim file = Path.Combine(saves, "screen.png")
        Ui.Answer(file)
        Ui.Run(Sub() a.ScreenToolStripMenuItem.PerformClick())
        Assert.Equal("Screen Saved to: " & file, Ui.Run(Function() a.StatusDisplay.Text))
        ' File paths on Windows ignore case, so this check finds the file whatever case its
        ' extension has.
        Assert.True(IO.File.Exists(Path.Combine(saves, "screen.Png")))
    End Sub

    <Fact>
    Public Sub TraceAndHistogramItemsOpenPlotsAndClosePlotsClosesThem()
        Launch()
        Dim plot = Opens(Of PostProcessPlot)(Sub() a.PWVsTimeToolStripMenuItem.PerformClick())
        Assert.Equal("PW vs Time", Ui.Run(Function() Chart(plot).Title.Text))
        Dim data = LastPlotData()
        ' X holds start times in microseconds: 0.5, 10.5 and 20.5 for the first three segments.
        Assert.Equal({0.5, 10.5, 20.5}, data.dXData.Take(3).Select(Function(x) Math.Round(x, 9)))  ' start times, us
        Assert.Equal({1.0, 2.0, 1.0}, data.dYData.Take(3).Select(Function(y) Math.Round(y, 9)))   ' PW, us
        Dim traces = Ui.Run(Function() a.TraceToolStripMenuItem.DropDownItems.OfType(Of ToolStripItem)().ToArray())
        Dim histograms = Ui.Run(Function() a.HistogramToolStripMenuItem.DropDownItems.OfType(Of ToolStripItem)().ToArray())
        For Each item In traces
            Opens(Of PostProcessPlot)(Sub() item.PerformClick())
            ' Each trace has one point per pulse, 40 in all.
            Assert.Equal(40, LastPlotData().dYData.Length)
        Next
        For Each item In histograms
            ' A bin width of 1 is answered before each histogram.
            Ui.Answer("1")
            Opens(Of PostProcessPlot)(Sub() item.PerformClick())
            ' The bin counts add up to the 40 pulses.
            Assert.Equal(40.0, LastPlotData().dYData.Sum())     ' every pulse counted
        Next
        Ui.Run(Sub() a.ClosePlotBtn.PerformClick())
        ' Afterwards no plot window is visible.
        Assert.Equal(0, Ui.Run(Function() Application.OpenForms.OfType(Of PostProcessPlot)().Count(Function(f) f.Visible)))
    End Sub

    <Fact>
    Public Sub PWHistogramCountsEveryPulseInItsBin()
        Launch()
        ' Bins of 0.5 us. The 1 and 2 us widths fall into two bins.
        Ui.Answer("0.5")
        Dim plot = Opens(Of PostProcessPlot)(Sub() a.PWHistogramToolStripMenuItem.PerformClick())
        Assert.Equal("Actual Histogram Bin Spacing: 0.500000", Ui.Run(Function() a.StatusDisplay.Text))
        ' Bins of 1 to 1.5 us and 1.5 to 2 us, 20 pulses each, as the plot window saves them.
        Dim csv = Saved(plot.SaveTraceDataToolStripMenuItem, "histogram")
        ' The second line gives the number of bins.
        Assert.Equal({"2", ""}, csv(1))
        ' Bins centred at 1.25 and 1.75 us hold the 20 odd and the 20 even pulses.
        Assert.Equal({({"1.25", "20"}), ({"1.75", "20"})}, csv.Skip(3))
        ' Clear All Plot Windows > Confirm closes it.
        Ui.Run(Sub() a.ConfirmToolStripMenuItem.PerformClick())
        Assert.False(Ui.Run(Function() plot.Visible))
    End Sub

    <Fact>
    Public Sub HistogramBinWidthThatIsEmptyOrNotANumberTakesTheDefault()
        Launch()
        ' Both an empty entry and one that is not a number fall back to 0.1 us bins.
        For Each entry In {"", "wide"}
            Ui.Answer(entry)
            Opens(Of PostProcessPlot)(Sub() a.PWHistogramToolStripMenuItem.PerformClick())
            Assert.Equal("Actual Histogram Bin Spacing: 0.100000", Ui.Run(Function() a.StatusDisplay.Text))
            ' The 1 to 2 us width span in 0.1 us bins is (2 - 1) / 0.1 = 10 bins.
            Assert.Equal(10, LastPlotData().dYData.Length)
        Next
    End Sub

    <Fact>
    Public Sub MultipleTracesShowThreeParametersInOneComparePlot()
        Launch()
        ' The first trace defaults to PW, and two more parameters are ticked in the picker.
        Ui.Run(Sub() a.ToolStripMenuItem7.PerformClick())
        Dim pick = Window(Of ParameterCompareSelect)()
        Dim plot = Opens(Of ComparePlot)(Sub()
                                              pick.Plot2CheckBox.Checked = True : pick.ParameterBox2.SelectedIndex = 1    ' PRI
                                              pick.Plot3CheckBox.Checked = True : pick.ParameterBox3.SelectedIndex = 3    ' frequency average
                                              pick.PlotBtn.PerformClick()
                                          End Sub)
        Assert.Equal({"PW", "PRI", "Frequency Avg"}, Ui.Run(Function() {plot.Trace1Btn, plot.Trace2Btn, plot.Trace3Btn}.Where(Function(b) b.Enabled).Select(Function(b) b.Text)))
        Assert.Equal("Pulse Width (PW) - Pulse Rep Intvl (PRI) - Frequency Average", Ui.Run(Function() Chart(plot).Title.Text))
        ' Save Trace Data writes the active trace: the last one drawn, then the one chosen.
        Dim csv = Saved(plot.SaveTraceDataToolStripMenuItem, "trace3")
        ' Save Trace Data writes the point count on the second line. The fifth line holds pulse 2,
        ' where the third trace gives 100 MHz.
        Assert.Equal("40", csv(1)(0))
        Near(100.0, Num(csv(4)(1)), 0.001)
        Ui.Run(Sub() plot.Trace2Btn.PerformClick())
        csv = Saved(plot.SaveTraceDataToolStripMenuItem, "trace2")
        Near(10.5, Num(csv(4)(0)), 0.000001)
        ' After choosing trace 2, the same line gives pulse 2's start at 10.5 us and its PRI of 10
        ' us.
        Near(10.0, Num(csv(4)(1)), 0.000001)
    End Sub

    <Fact>
    Public Sub SinglePulsePlotsOnePulsesSamples()
        Launch()
        Ui.Run(Sub() a.PulsePlotBtn.PerformClick())
        Dim pick = Window(Of PulseSelect)()
        ' The pulse picker's maximum equals the 40 pulses found.
        Assert.Equal(40D, Ui.Run(Function() pick.PulseNumber.Maximum))
        ' Pulse 2 in volts, 10 samples either side: 2 us of 0.5 V crests.
        Opens(Of PostProcessPlot)(Sub()
                                      pick.PulseNumber.Value = 2 : pick.EdgePointCtl.Value = 10
                                      pick.PlotBtn.PerformClick()
                                  End Sub)
        Dim volts = LastPlotData()
        Assert.Equal("Volts vs Time - Pulse: 2", volts.sTitle)
        ' 2000 samples plus 10 on each side is 2020 intervals of 1 ns, or 2021 points spanning
        ' 2.02 us.
        Assert.Equal(2021, volts.dYData.Length)
        Near(0.5, volts.dYData.Max(), 0.0001)
        Near(2.02, volts.dXData.Max() - volts.dXData.Min(), 0.0001)
        ' Its frequency, in MHz.
        Opens(Of PostProcessPlot)(Sub()
                                      pick.DisplaySelectPlot.SelectedIndex = 2
                                      pick.PlotBtn.PerformClick()
                                  End Sub)
        ' Every point of the frequency trace is within 0.05 MHz of the carrier.
        Assert.All(LastPlotData().dYData, Sub(f) Near(100.0, f, 0.05))
    End Sub

    <Fact>
    Public Sub SinglePulseLaterInItsSegmentStartsLikeTheFirst()
        ' Two pulses a segment, 10 us apart: pulse 2 is the second pulse of segment 1.
        Launch(SegmentFolder.Write(10, False, 2))
        Ui.Run(Sub() a.PulsePlotBtn.PerformClick())
        Dim pick = Window(Of PulseSelect)()
        ' The four indices choose volts, power, frequency and phase in turn.
        For Each measurement In {0, 1, 2, 3}
            Opens(Of PostProcessPlot)(Sub()
                                          pick.PulseNumber.Value = 2 : pick.EdgePointCtl.Value = 0 : pick.DisplaySelectPlot.SelectedIndex = measurement
                                          pick.PlotBtn.PerformClick()
                                      End Sub)
            ' Volts, power, frequency and phase, no edge points: the trace begins at the pulse, about -0.015 us.
            Assert.InRange(LastPlotData().dXData.Min(), -0.02, 0)
        Next
    End Sub

    <Fact>
    Public Sub MultiplePulsesShowThreeTracesInOneComparePlot()
        Launch()
        ' This button opens the pulse comparison picker, which takes up to three pulses, each with
        ' its own display.
        Ui.Run(Sub() a.Button1.PerformClick())
        Dim pick = Window(Of PulseCompare)()
        Dim plot = Opens(Of ComparePlot)(Sub()
                                              pick.Plot2CheckBox.Checked = True : pick.PulseNumber2.Value = 2 : pick.DisplaySelectPlot2.SelectedIndex = 1
                                              pick.Plot3CheckBox.Checked = True : pick.PulseNumber3.Value = 3 : pick.DisplaySelectPlot3.SelectedIndex = 2
                                              pick.PlotBtn.PerformClick()
                                          End Sub)
        Assert.Equal("OSA Plot: Volts (1) - Power(2) - Frequency(3)", Ui.Run(Function() Chart(plot).Title.Text))
        Assert.Equal({"Volts", "Power", "Frequency"}, Ui.Run(Function() {plot.Trace1Btn, plot.Trace2Btn, plot.Trace3Btn}.Where(Function(b) b.Enabled).Select(Function(b) b.Text)))
        ' The compare slots follow the same naming as LastPlotData: the counter points one past
        ' the slot filled last.
        Dim data = CType(GetType(Globals).GetField("oPlotDataC" & (Globals.oPlotCurrentCompare - 1)).GetValue(Nothing), PlotDataCompare)
        Near(0.5, data.dYData.Max(), 0.0001)                       ' pulse 1, volts
        Near(8.1787, data.dYData2.Max(), 0.001)                    ' pulse 2, dBm
        Assert.All(data.dYData3, Sub(f) Near(100.0, f, 0.05))      ' pulse 3, MHz
    End Sub

    <Fact>
    Public Sub FilterKeepsThePulsesThatMeetAllCriteria()
        Launch()
        Ui.Run(Sub() a.FilterResultsToolStripMenuItem.PerformClick())
        Dim filter = Window(Of SearchControls)()
        Ui.Run(Sub()
                   ' PW > 1.5 us, average frequency between 99.9 and 100.1 MHz, pulse number <= 10.
                   filter.Criteria1.Checked = True : filter.Parameter1.SelectedIndex = 2 : filter.Val1A.Text = "1.5"
                   ' Parameter2 is set twice, and only the later value, 5 (average frequency),
                   ' stays.
                   filter.Criteria2.Checked = True : filter.Parameter2.SelectedIndex = 2 : filter.Parameter2.SelectedIndex = 5
                   filter.SelectVal2.SelectedIndex = 4
                   filter.Val2A.Text = "99.9" : filter.Val2B.Text = "100.1"
                   filter.Criteria3.Checked = True : filter.Parameter3.SelectedIndex = 0 : filter.SelectVal3.SelectedIndex = 3
                   filter.Val3A.Text = "10"
                   filter.SearchBtn.PerformClick()
               End Sub)
        ' PW above 1.5 us keeps the even pulses; pulse number ≤ 10 keeps 2, 4, 6, 8 and 10, so
        ' five remain.
        Assert.Equal("5", Ui.Run(Function() a.ResCntLbl.Text))
        ' Every row left in the table has the 2 us width of an even segment.
        Assert.Equal({"2.000 us"}, Rows(a.Res2Box).Distinct())      ' the table's PW column
        ' Later saves and plots take the filtered pulses.
        Dim csv = Saved(a.PWToolStripMenuItem, "filtered")
        ' The filtered file counts 5 entries, and each of its data lines holds a 2 us width.
        Assert.Equal("5", csv(2)(1))
        Assert.All(csv.Skip(4), Sub(r) Near(0.000002, Num(r(1)), 0.000000000001))
        Opens(Of PostProcessPlot)(Sub() a.PRIVsTimeToolStripMenuItem.PerformClick())
        ' The PRI plot's x values are the start times of pulses 2, 4, 6, 8 and 10: 10.5 to 90.5
        ' us.
        Assert.Equal({10.5, 30.5, 50.5, 70.5, 90.5}, LastPlotData().dXData.Select(Function(x) Math.Round(x, 6)))
        ' A search that matches no pulse leaves the plots nothing to show: no window opens.
        Ui.Run(Sub()
                   ' No pulse is wider than 100 us, so this search keeps none.
                   filter.Val1A.Text = "100"
                   filter.SearchBtn.PerformClick()
               End Sub)
        Dim plots = Ui.Run(Function() Application.OpenForms.OfType(Of PostProcessPlot)().Count(Function(p) p.Visible))
        Ui.Run(Sub() a.PWVsTimeToolStripMenuItem.PerformClick())
        ' A window that never appears cannot be awaited, so the test waits a fixed second before
        ' counting the windows.
        Threading.Thread.Sleep(1000)
        Assert.Equal(plots, Ui.Run(Function() Application.OpenForms.OfType(Of PostProcessPlot)().Count(Function(p) p.Visible)))
    End Sub

    <Fact>
    Public Sub FilterCriterionWithoutValueIsRefused()
        Launch()
        Ui.Run(Sub() a.FilterResultsToolStripMenuItem.PerformClick())
        Dim filter = Window(Of SearchControls)()
        ' Messages shown before the search are skipped, and exactly one new message must follow
        ' it.
        Dim before = Ui.Messages.Count
        Ui.Run(Sub()
                   filter.Criteria1.Checked = True : filter.Parameter1.SelectedIndex = 2 : filter.Val1A.Text = ""
                   filter.SearchBtn.PerformClick()
               End Sub)
        Assert.Equal("Search Criteria Set Error.  Check Parameters", Ui.Messages.Skip(before).Single())
        ' The refused search leaves the count label hidden and the table at its 30 unfiltered
        ' rows.
        Assert.False(Ui.Run(Function() a.ResCntLbl.Visible))
        Assert.Equal(30, Rows(a.Res2Box).Length)
    End Sub

    <Fact>
    Public Sub SearchResultsFindTheMinimumMaximumAndMeanPulse()
        Launch()
        Ui.Run(Sub() a.SearchResultsToolStripMenuItem1.PerformClick())
        Dim search = Window(Of SearchSegments)()
        Ui.Run(Sub()
                   ' The maximum PW is 2 us, first reached by pulse 2. The row shows pulse 2's
                   ' start, frequency, PRI and detected peak.
                   search.Parameter1.SelectedIndex = 2 : search.Criteria1.SelectedIndex = 1      ' PW, max
                   search.SearchBtn.PerformClick()
               End Sub)
        Assert.Equal({"2", "2.000000 us", "10.500000 us", "100.000000 MHz", "10.000000 us", "8.178708 dBm"},
                     Ui.Run(Function() {search.BoxPNum, search.BoxPulseWidth, search.BoxStart, search.BoxFreqAvg, search.BoxPRI, search.BoxAmpPk}.Select(Function(b) b.Text)))
        Ui.Run(Sub()
                   search.Criteria1.SelectedIndex = 0                                              ' min
                   search.SearchBtn.PerformClick()
               End Sub)
        ' The minimum PW first occurs at pulse 1.
        Assert.Equal("1", Ui.Run(Function() search.BoxPNum.Text))
        Ui.Run(Sub()
                   search.Parameter1.SelectedIndex = 0 : search.Criteria1.SelectedIndex = 2      ' pulse number, mean
                   search.SearchBtn.PerformClick()
               End Sub)
        ' The mean pulse number over 1 to 40 is (1 + 40) / 2 = 20.5.
        Assert.Equal("20.500000", Ui.Run(Function() search.BoxStat.Text))
    End Sub

    <Fact>
    Public Sub PlotWindowZoomsScrollsAndSetsThePerDivisionScale()
        Launch()
        Dim plot = Opens(Of PostProcessPlot)(Sub() a.PWVsTimeToolStripMenuItem.PerformClick())
        Dim c = Chart(plot)
        ' Axis limits are rounded to 6 decimals so float noise cannot fail the comparison.
        Dim view = Function() Ui.Run(Function() {c.ViewXY.XAxis.Minimum, c.ViewXY.XAxis.Maximum, c.ViewXY.YAxes(0).Minimum, c.ViewXY.YAxes(0).Maximum}.Select(Function(v) Math.Round(v, 6)).ToArray())
        Dim perDiv = Function() Ui.Run(Function() plot.XPerDivA.Text & " / " & plot.YPerDivA.Text)
        ' Auto scaled: start times 0.5 to 390.5 us over 10 divisions of 50 us, PW 1 to 2 us over 0.2 us.
        Assert.Equal({-54.5, 445.5, 0.5, 2.5}, view())
        Assert.Equal("50.000 us / 200.000 ns", perDiv())
        Ui.Run(Sub() plot.ScaleRndVoltsUpBtn.PerformClick())
        Assert.Equal("100.000 us / 200.000 ns", perDiv())
        Ui.Run(Sub() Press(plot.ShapeLed8))
        Ui.Run(Sub() plot.YAxisUp.PerformClick())
        ' The Y scale doubles around its centre: 1.5 ± 2 gives -0.5 to 3.5, which is 10 divisions
        ' of 0.4 us.
        Assert.Equal({-54.5, 445.5, -0.5, 3.5}, view())
        Assert.Equal("50.000 us / 400.000 ns", perDiv())
        ' Scrolling moves a division at a time.
        Ui.Run(Sub()
                   plot.ScrollControl.Checked = True
                   Press(plot.ShapeLed7)
                   plot.YAxisDown.PerformClick()
                   plot.ScrollControl.Checked = False
               End Sub)
        ' X moves one 50 us division right, from -54.5 to -4.5. Y moves one 0.4 us division down,
        ' from -0.5 to -0.9.
        Assert.Equal({-4.5, 495.5, -0.9, 3.1}, view())
        ' The per-division links take a typed value around the centre.
        Ui.Answer("5")
        Ui.Run(Sub() PressLink(plot.XPerDivA))
        Ui.Answer("0.5")
        Ui.Run(Sub() PressLink(plot.YPerDivA))
        ' X becomes 245.5 ± 25 at 5 us per division. Y becomes 1.1 ± 2.5 at 0.5 us per division.
        Assert.Equal({220.5, 270.5, -1.4, 3.6}, view())
        Assert.Equal("5.000 us / 500.000 ns", perDiv())
        Ui.Run(Sub() plot.AutoScaleBtn.PerformClick())
        ' Auto scale returns to the first view.
        Assert.Equal({-54.5, 445.5, 0.5, 2.5}, view())
    End Sub

    <Fact>
    Public Sub PlotWindowMarkersLinesPointsAndTraceSave()
        Launch()
        Dim plot = Opens(Of PostProcessPlot)(Sub() a.PWVsTimeToolStripMenuItem.PerformClick())
        Dim series = Chart(plot).ViewXY.PointLineSeries(0)
        Ui.Run(Sub()
                   Press(plot.MkrBox)
                   Assert.True(plot.MPanel.Visible AndAlso plot.CursorXSet.Visible)
                   ' Marker 1 to the top right corner, marker 2 to the left edge.
                   plot.CursorXSet.Value = plot.CursorXSet.Maximum
                   plot.CursorYSet.Value = plot.CursorYSet.Maximum
                   plot.MarkerAdvancebtn.PerformClick()
                   ' After the advance, the cursor moves marker 2 to the left edge.
                   plot.CursorXSet.Value = 0
               End Sub)
        ' Marker 1 reads the 445.5 us right edge and 2.5 us top. Marker 2 reads the -54.5 us left
        ' edge, a 500 us span.
        Assert.Equal({"445.5 us", "2.5 us", "-54.5 us", "500 us"}, Ui.Run(Function() {plot.VMkr1X, plot.VMkr1Y, plot.VMkr2X, plot.VMkrXDelta}.Select(Function(l) l.Text)))
        Ui.Run(Sub()
                   Press(plot.MkrBox)
                   Assert.False(plot.MPanel.Visible OrElse plot.CursorXSet.Visible)
                   Press(plot.PointsBox)
                   Press(plot.LinesBox)
               End Sub)
        Assert.Equal({True, False}, Ui.Run(Function() {series.PointsVisible, series.LineVisible}))
        Dim csv = Saved(plot.SaveTraceDataToolStripMenuItem, "trace")
        Assert.Equal("40", csv(1)(0))
        ' The fifth line holds pulse 2's start (10.5 us) and width (2 us).
        Assert.Equal({10.5, 2.0}, csv(4).Select(Function(v) Math.Round(Num(v), 6)))
    End Sub

    <Fact>
    Public Sub ComparePlotActiveTraceScalingMarkersAndChartClicks()
        Launch()
        Ui.Run(Sub() a.ToolStripMenuItem7.PerformClick())
        Dim pick = Window(Of ParameterCompareSelect)()
        Dim plot = Opens(Of ComparePlot)(Sub()
                                              pick.Plot2CheckBox.Checked = True : pick.ParameterBox2.SelectedIndex = 1    ' PRI, 10 us
                                              pick.Plot3CheckBox.Checked = True : pick.ParameterBox3.SelectedIndex = 12   ' rise time, 9 ns
                                              pick.PlotBtn.PerformClick()
                                          End Sub)
        Dim c = Chart(plot)
        ' Each Y axis is listed by its limits, with an asterisk when visible. Only the active
        ' trace's axis is expected to show.
        Dim axes = Function() Ui.Run(Function() c.ViewXY.YAxes.Select(Function(y) Math.Round(y.Minimum, 6) & ".." & Math.Round(y.Maximum, 6) & If(y.Visible, "*", "")).ToArray())
        Ui.Run(Sub()
                   plot.Trace1Btn.PerformClick()
                   plot.AutoScaleBtn.PerformClick()
               End Sub)
        ' Auto scale fits PW's 1 to 2 us into 0.5 to 2.5, or 200 ns per division.
        Assert.Equal("0.5..2.5*", axes()(0))                       ' PW, the active trace's axis
        Assert.Equal("200.000 ns", Ui.Run(Function() plot.YPerDivA.Text))
        Ui.Run(Sub() Press(plot.MatchScaleBtn))
        ' Match Scale copies the active axis's limits onto the other traces' axes and leaves them
        ' hidden.
        Assert.Equal({"0.5..2.5*", "0.5..2.5", "0.5..2.5"}, axes())
        Ui.Run(Sub()
                   plot.YAxisUp.PerformClick()
                   plot.ScaleRndVoltsUpBtn.PerformClick()
               End Sub)
        Assert.Equal("100.000 us / 400.000 ns", Ui.Run(Function() plot.XPerDivA.Text & " / " & plot.YPerDivA.Text))
        ' The chart's own zoom changes the axes; a click on the chart reads the scale again.
        Ui.Run(Sub()
                   ' The axis limits are set directly, as the chart's own zoom does. The
                   ' per-division text only follows after the click.
                   c.ViewXY.XAxis.Minimum = 0 : c.ViewXY.XAxis.Maximum = 100
                   Press(c)
               End Sub)
        ' A 0 to 100 us span over 10 divisions is 10 us per division.
        Assert.Equal("10.000 us", Ui.Run(Function() plot.XPerDivA.Text))
        Ui.Run(Sub()
                   Press(plot.MkrBox)
                   plot.CursorXSet.Value = plot.CursorXSet.Maximum
                   Press(plot.PointsBox)
                   Press(plot.LinesBox)
               End Sub)
        ' With the cursor at its maximum, marker 1 sits on the new 100 us right edge.
        Assert.Equal("100 us", Ui.Run(Function() plot.VMkr1X.Text))
        Assert.Equal({True, False}, Ui.Run(Function() {c.ViewXY.PointLineSeries(0).PointsVisible, c.ViewXY.PointLineSeries(0).LineVisible}))
    End Sub
End Class
