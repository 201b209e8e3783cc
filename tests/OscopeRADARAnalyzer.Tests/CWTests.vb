' Tests of the CW analysis: Utilities > CW Analyzer on the frequency vs time of a recording made for
' it, the analyzer window (OSACWAnalyzer) with its table, graphs, parameters, saves, plots and search,
' and the IF sub-sampling panel (CWControl). The CW Analyzer menu is enabled only in CW capture mode,
' which needs the oscilloscope, so it is reached with the menus a licensed CW capture session has.
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Public Class CWTests
    Private Shared recording As String
    Private Shared before As Object()

    ''' <summary>
    ''' The carrier: 100 MHz, a step to 125 MHz at 10 us, a drop to 75 MHz at 20 us and a ramp of
    ''' 1 MHz/us to 85 MHz at 30 us, then 100 MHz to 40 us.
    ''' </summary>
    Private Shared Function CarrierMHz(us As Double) As Double
        If us < 10 Then Return 100
        If us < 20 Then Return 125
        If us < 30 Then Return 75 + (us - 20)
        Return 100
    End Function

    Private Shared Function MakeRecording() As String
        Dim path = IO.Path.Combine(MainWindow.RunFolder, "cw", "steps.bin")
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Dim rf(39999) As Double, det(39999) As Double, phase = 0.0
        For i = 0 To rf.Length - 1
            rf(i) = Signals.Amplitude * Math.Sin(phase)
            det(i) = Signals.Amplitude
            phase += 2 * Math.PI * CarrierMHz(i * 0.001) * 1000000.0 * Signals.SampleInterval
        Next
        Signals.WriteBin(path, rf)
        Signals.WriteBin(path.Replace(".bin", "DET.bin"), det)
        Return path
    End Function

    ''' <summary>
    ''' File > Recall > Recording > Single Record and Frequency vs Time, then Utilities > CW Analyzer >
    ''' RF1 with a slope threshold of 1e7 MHz/s, between the ramp's 1e6 and the steps, and a 10 % margin;
    ''' then the test on the analyzer window, then everything put back. Both menus are enabled as in a
    ''' licensed CW capture session (simulation mode disables Utilities; GetCurrentStatus enables CW
    ''' Analyzer in CW capture mode).
    ''' </summary>
    Private Shared Sub WithAnalyzer(test As Action(Of OSACWAnalyzer))
        Dim f = MainWindow.Open()
        If recording Is Nothing Then recording = MakeRecording()
        before = Ui.Run(Function() New Object() {f.UtilitiesToolStripMenuItem.Enabled, f.CWAnalyzerToolStripMenuItem.Enabled, f.DisplaySelect.SelectedIndex, Globals.DataInput})
        Try
            Ui.Answer(recording)
            Ui.Run(Sub() f.SingleRecordToolStripMenuItem.PerformClick())
            Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
            Assert.True(Ui.WaitFor(Function() ORA.IMain.dFrequencyVsTimeData1Y IsNot Nothing AndAlso ORA.IMain.dFrequencyVsTimeData1Y.Max() > 124))
            ORA.IMain.iCWThresholdAnalysis = 10000000
            ORA.IMain.CWMarginFactor = 0.1
            test(Ui.Run(Function()
                f.UtilitiesToolStripMenuItem.Enabled = True
                f.CWAnalyzerToolStripMenuItem.Enabled = True
                f.CWAnalyzerToolStripMenuItem.PerformClick()
                f.RF1ToolStripMenuItem4.PerformClick()
                Return Application.OpenForms.OfType(Of OSACWAnalyzer)().Single()
            End Function))
        Finally
            Ui.Run(Sub()
                For Each w In Application.OpenForms.OfType(Of Form)().Where(Function(x) TypeOf x Is OSACWAnalyzer OrElse TypeOf x Is PostProcessPlot OrElse TypeOf x Is SearchControlsCW).ToList()
                    w.Close()
                Next
                f.UtilitiesToolStripMenuItem.Enabled = CBool(before(0))
                f.CWAnalyzerToolStripMenuItem.Enabled = CBool(before(1))
                f.DisplaySelect.SelectedIndex = CInt(before(2))
                Globals.DataInput = CType(before(3), DataInputSource)
            End Sub)
            ORA.IMain.iCWThresholdAnalysis = 20000 : ORA.IMain.CWMarginFactor = 0.01 : ORA.IMain.CWSmoothingFactor = 1
            ORA.IMain.CWModulationThreshold = 0.5 : ORA.IMain.bPlotCWAnalysisData = True
            Globals.iCWThresholdValue = 20000 : Globals.iCWSupplementalSmoothing = 1 : Globals.iCWStartStopMargin = 1
            Globals.dCWModulationThreshold = 0.5 : Globals.bShowCWGraphs = True
        End Try
    End Sub

    ''' <summary>The rows of a result column.</summary>
    Private Shared Function Column(box As Control) As String()
        Return box.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The numbers of a result column, e.g. "9.920 us" gives 9.92.</summary>
    Private Shared Function Numbers(box As Control) As Double()
        Return Column(box).Select(Function(s) Double.Parse(s.Split(" "c)(0), Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    Private Shared Sub Near(expected As Double(), actual As IEnumerable(Of Double), tolerance As Double)
        Dim got = actual.ToArray()
        Assert.True(expected.Length = got.Length AndAlso expected.Zip(got, Function(e, a) Math.Abs(e - a) <= tolerance).All(Function(ok) ok),
        "expected " & String.Join(", ", expected) & " got " & String.Join(", ", got))
    End Sub

    Private Shared Function PlotWindows() As List(Of PostProcessPlot)
        Return Application.OpenForms.OfType(Of PostProcessPlot)().Where(Function(p) p.Visible).ToList()
    End Function

    ''' <summary>The fields of the data rows of a saved table, trimmed, from the row of entry 1.</summary>
    Private Shared Function Rows(csv As String) As String()()
        Dim lines = File.ReadAllLines(csv).Select(Function(l) l.Split(","c).Select(Function(x) x.Trim()).ToArray()).ToList()
        Return lines.Skip(lines.FindIndex(Function(r) r(0) = "1")).ToArray()
    End Function

    Private Shared Function Field(rows As String()(), i As Integer, Optional scale As Double = 1) As Double()
        Return rows.Select(Function(r) scale * Double.Parse(r(i), Globalization.CultureInfo.InvariantCulture)).ToArray()
    End Function

    ''' <summary>The plot data the analyzer last put in the global plot slots.</summary>
    Private Shared Function LastPlotData() As PlotData
        Dim slot = If(Globals.oPlotCurrent = 1, 20, Globals.oPlotCurrent - 1)
        Return CType(GetType(ORA).Assembly.GetType("Oscope_RADAR_Analyzer.Globals").GetField("oPlotData" & slot).GetValue(Nothing), PlotData)
    End Function

    <Fact>
    Public Sub CWAnalyzerMenuTablesTheSegmentsOfTheRecording()
        WithAnalyzer(Sub(a) Ui.Run(Sub()
            Assert.Equal("4", a.PulseCountLbl.Text)
            Assert.Equal("1", a.ChannelLbl.Text)
            ' Default columns: duration, start and end frequency inside the margin, mean, modulation.
            Near({10, 10, 10, 10}, Numbers(a.Res1Box), 0.1)
            Near({100, 125, 76, 100}, Numbers(a.Res2Box), 0.05)
            Near({100, 125, 84, 100}, Numbers(a.Res3Box), 0.05)
            Assert.Equal({"Fixed", "Fixed", "Increasing", "Fixed"}, Column(a.Res5Box))
            ' From entry 3 the table holds the last two entries.
            a.FirstPulseControl.Value = 3
            Assert.Equal({"Increasing", "Fixed"}, Column(a.Res5Box))
            Assert.Equal("", a.StatusDisplay.Text)
            ' RF4 has no frequency vs time data.
            MainWindow.Open().RF4ToolStripMenuItem.PerformClick()
            Assert.Equal("No Valid FT Data on Channel 4", MainWindow.Open().StatusDisplay.Text)
        End Sub))
    End Sub

    <Fact>
    Public Sub TablePresetsAndUserSettingsPickTheColumns()
        WithAnalyzer(Sub(a)
            Dim boxes = Function() {a.MeasSelectBox1, a.MeasSelectBox2, a.MeasSelectBox3, a.MeasSelectBox4, a.MeasSelectBox5}.Select(Function(b) b.SelectedIndex).ToArray()
            Ui.Run(Sub()
                a.FreqSelectBtn.Checked = True
                Assert.Equal({4, 5, 6, 7, 8}, boxes())
                a.ModSelectBtn.Checked = True
                Assert.Equal({1, 8, 12, 13, 14}, boxes())
                a.StatSelectBtn.Checked = True
                Assert.Equal({1, 8, 9, 10, 11}, boxes())
                Near({100, 125, 80, 100}, Numbers(a.Res2Box), 0.5)
                a.TimingSelectBtn.Checked = True
                Assert.Equal({1, 2, 3, 4, 6}, boxes())
                ' Start and end times; the first start is the first sample, 5 ns.
                Assert.Equal("5.000 ns", Column(a.Res1Box)(0))
                Near({10, 20, 30}, Numbers(a.Res1Box).Skip(1), 0.15)
                Near({10, 20, 30, 40}, Numbers(a.Res2Box), 0.2)
                ' The user's own choice, kept by File > Assign User Settings in UserCWMap.csv.
                a.MeasSelectBox1.SelectedIndex = 0 : a.MeasSelectBox2.SelectedIndex = 8
                a.ToolStripMenuItem3.PerformClick()
                a.FreqSelectBtn.Checked = True
                a.UserSelectBtn.Checked = True
                Assert.Equal({0, 8, 3, 4, 6}, boxes())
                Assert.Equal({"1", "2", "3", "4"}, Column(a.Res1Box))
            End Sub)
            Assert.Equal({"0,", "8,", "3,", "4,", "6,"}, File.ReadAllLines(Path.Combine(Globals.sPathConfig, "UserCWMap.csv")))
        End Sub)
    End Sub

    <Fact>
    Public Sub ShowGraphsPlotsTheSmoothedFrequencyAndTheSlopeWithItsThreshold()
        WithAnalyzer(Sub(a) Ui.Run(Sub()
            Dim slope = PlotWindows().Single(Function(p) p.ThresholdSet.Visible)
            Assert.Equal(2, PlotWindows().Count)
            Assert.Equal(CInt(Math.Round(ORA.IMain.dCWSlopeAnalysisDataY.Max())), slope.ThresholdSet.Maximum)
            ' Smoothing 1: the smoothed trace is the frequency vs time, bar its last point.
            Dim n = ORA.IMain.dFrequencyVsTimeData1Y.Length - 1
            Assert.Equal(ORA.IMain.dFrequencyVsTimeData1Y.Take(n), ORA.IMain.dCWSmoothedAnalysisDataY)
            Near(ORA.IMain.dFrequencyVsTimeData1X.Take(n).ToArray(), ORA.IMain.dCWSmoothedAnalysisDataX, 0.000000001)
            ' Show Graphs off: Process CW Signal makes no new plot windows.
            a.CWGraphsShowBox.Checked = False
            Dim windows = Application.OpenForms.OfType(Of PostProcessPlot)().Count()
            a.PASProcess.PerformClick()
            Assert.Equal(windows, Application.OpenForms.OfType(Of PostProcessPlot)().Count())
        End Sub))
    End Sub

    <Fact>
    Public Sub ProcessCWSignalRerunsWithTheParametersForTheCheckedChannel()
        WithAnalyzer(Sub(a) Ui.Run(Sub()
            ' A 20 % margin reads the ramp 2 us inside its ends: 77 and 83 MHz.
            a.MarginAdjust.Value = 20
            a.PASProcess.PerformClick()
            Assert.Equal(0.2, ORA.IMain.CWMarginFactor)
            Near({100, 125, 77, 100}, Numbers(a.Res2Box), 0.05)
            Near({100, 125, 83, 100}, Numbers(a.Res3Box), 0.05)
            a.RF4Btn.Checked = True
            a.PASProcess.PerformClick()
            Assert.Equal("No Valid FT Data on Channel 4", a.StatusDisplay.Text)
            Assert.Equal("", a.Res1Box.Text)
            Assert.True(a.PASProcess.Enabled)
        End Sub))
    End Sub

    <Fact>
    Public Sub ParametersShowTheSettingsAndTheTimerRerunsOnAThresholdFromTheSlopeGraph()
        WithAnalyzer(Sub(a)
            Ui.Run(Sub()
                a.ParameterBox.Visible = False
                a.ConfirmYToolStripMenuItem.PerformClick()
                Assert.True(a.ParameterBox.Visible)
                Assert.Equal({1D, 10D, 0.5D, 10000000D}, {a.SmoothAdjust.Value, a.MarginAdjust.Value, a.ModThreshAdj.Value, a.CWThresholdSet.Value})
                ' The slope graph's threshold, applied there, reaches the analyzer on its 250 ms timer.
                Dim slope = PlotWindows().Single(Function(p) p.ThresholdSet.Visible)
                slope.ThresholdSet.Value = 500000
                slope.ThreshSetBtn.PerformClick()
            End Sub)
            ' Below the ramp's slope the ramp joins the last step: three segments, the last 20 us.
            Assert.True(Ui.WaitFor(Function() a.PulseCountLbl.Text = "3", 5))
            Ui.Run(Sub()
                Assert.Equal(500000, ORA.IMain.iCWThresholdAnalysis)
                Assert.False(a.CWGraphsShowBox.Checked)
                Near({10, 10, 20}, Numbers(a.Res1Box), 0.1)
                Assert.Equal({"Fixed", "Fixed", "Increasing"}, Column(a.Res5Box))
            End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveTableDataWritesEverySegment()
        WithAnalyzer(Sub(a)
            Dim csv = Path.Combine(MainWindow.RunFolder, "cw", "table.csv")
            Ui.Answer(csv)
            Ui.Run(Sub() a.TableDataToolStripMenuItem.PerformClick())
            Assert.StartsWith("RF1 CW Table Data", File.ReadAllLines(csv)(0))
            Assert.Contains("Entries: 4,", File.ReadAllLines(csv))
            Dim r = Rows(csv)
            Near({10, 20, 30, 40}, Field(r, 2, 1000000.0), 0.2)
            Near({10, 10, 10, 10}, Field(r, 3, 1000000.0), 0.1)
            ' Frequencies as the analysis holds them, in MHz: margin start and end, centre.
            Near({100, 125, 76, 100}, Field(r, 5), 0.05)
            Near({100, 125, 84, 100}, Field(r, 7), 0.05)
            Near({100, 125, 80, 100}, Field(r, 8), 0.5)
            Assert.Equal({"Fixed", "Fixed", "Increasing", "Fixed"}, r.Select(Function(x) x(14)))
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveMultipleParametersWritesTheTickedColumns()
        Ui.Drivers(GetType(SaveCWMenu)) = Sub(m)
            Dim d = CType(m, SaveCWMenu)
            d.StopBox.Checked = True : d.FreqCentBox.Checked = True : d.FreqModBox.Checked = True
            d.SelectSaveBtn.PerformClick()
        End Sub
        Try
            WithAnalyzer(Sub(a)
                Dim csv = Path.Combine(MainWindow.RunFolder, "cw", "multiple.csv")
                Ui.Answer(csv)
                Ui.Run(Sub() a.MultiplePulseParametersToolStripMenuItem.PerformClick())
                ' The column dialog ends and leaves the analyzer usable.
                Assert.True(Ui.Run(Function() a.Enabled))
                Assert.Contains("Entry,CW Start Time (S),CW Stop Time (S), Center Frequency (Hz),  Frequency Modulation,", File.ReadAllLines(csv))
                Dim r = Rows(csv)
                Near({10, 20, 30, 40}, Field(r, 2, 1000000.0), 0.2)
                Near({100, 125, 80, 100}, Field(r, 3), 0.5)
                Assert.Equal({"Fixed", "Fixed", "Increasing", "Fixed"}, r.Select(Function(x) x(4)))
            End Sub)
        Finally
            Ui.Drivers.Remove(GetType(SaveCWMenu))
        End Try
    End Sub

    <Fact>
    Public Sub SaveIndividualParametersWritesOneValuePerSegment()
        WithAnalyzer(Sub(a)
            Dim duration = Path.Combine(MainWindow.RunFolder, "cw", "duration.csv")
            Dim modulation = Path.Combine(MainWindow.RunFolder, "cw", "modulation.csv")
            Ui.Answer(duration, modulation)
            Ui.Run(Sub() a.ToolStripMenuItem1.PerformClick())
            Ui.Run(Sub() a.FrequencyModulationToolStripMenuItem.PerformClick())
            Assert.Contains("CW Segment Duration (S) for channel: ,1,", File.ReadAllLines(duration))
            Near({10, 10, 10, 10}, Field(Rows(duration), 1, 1000000.0), 0.1)
            ' The modulation as its number: Fixed 0, Increasing 1.
            Assert.Equal({0.0, 0, 1, 0}, Field(Rows(modulation), 1))
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveScreenWritesTheWindowImage()
        WithAnalyzer(Sub(a)
            Ui.Answer(Path.Combine(MainWindow.RunFolder, "cw", "screen.png"))
            Ui.Run(Sub() a.ScreenToolStripMenuItem.PerformClick())
            ' Saved as a .bmp, then converted beside it, named by the format.
            Using image = Drawing.Image.FromFile(Path.Combine(MainWindow.RunFolder, "cw", "screen.Png"))
                Assert.Equal(Drawing.Imaging.ImageFormat.Png.Guid, image.RawFormat.Guid)
                Assert.Equal(Ui.Run(Function() a.ClientSize), image.Size)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PlotTraceAndHistogramOpenPlotWindowsOfTheSegments()
        WithAnalyzer(Sub(a)
            Dim windows = Ui.Run(Function() PlotWindows().Count)
            Ui.Run(Sub() a.FrequencyAverageVsTimeToolStripMenuItem.PerformClick())
            Assert.True(Ui.WaitFor(Function() PlotWindows().Count = windows + 1, 5))
            ' Centre frequency (MHz) against start time (us).
            Near({100, 125, 80, 100}, LastPlotData().dYData, 0.5)
            Near({0, 10, 20, 30}, LastPlotData().dXData, 0.15)
            ' A 10 MHz bin resolution over 80..125 MHz gives four bins.
            Ui.Answer("10")
            Ui.Run(Sub() a.FrequencyAvgHistogramToolStripMenuItem.PerformClick())
            Assert.True(Ui.WaitFor(Function() PlotWindows().Count = windows + 2, 5))
            Assert.Equal({1.0, 2, 0, 1}, LastPlotData().dYData)
            Assert.Equal("Count", LastPlotData().sYAxisTitle)
        End Sub)
    End Sub

    <Fact>
    Public Sub SearchResultsKeepTheSegmentsThatMeetEveryCriterion()
        WithAnalyzer(Sub(a)
            Ui.Run(Sub()
                a.SearchResultsToolStripMenuItem.PerformClick()
                Dim search = Application.OpenForms.OfType(Of SearchControlsCW)().Single()
                ' Centre above 90 MHz, and start at or after 5 us.
                search.Criteria1.Checked = True
                search.Parameter1.SelectedIndex = 8
                search.Val1A.Text = "90"
                search.Criteria2.Checked = True
                search.Parameter2.SelectedIndex = 1
                search.SelectVal2.SelectedIndex = 2
                search.Val2A.Text = "5"
                search.SearchBtn.PerformClick()
                Assert.Equal("2", a.ResCntLbl.Text)
                Near({125, 100}, Numbers(a.Res2Box), 0.05)
                ' A limit that is no number stops the search with a message.
                search.Val1A.Text = "ninety"
                search.SearchBtn.PerformClick()
                Assert.Equal("2", a.ResCntLbl.Text)
            End Sub)
            Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Search Criteria Set Error.  Check Parameters"), 5))
        End Sub)
    End Sub

    <Fact>
    Public Sub ClosePlotsClearAllAndExitCloseTheirWindows()
        WithAnalyzer(Sub(a)
            Assert.Equal(2, Ui.Run(Function() PlotWindows().Count))
            Ui.Run(Sub() a.FrequencyAverageVsTimeToolStripMenuItem.PerformClick())
            Assert.True(Ui.WaitFor(Function() PlotWindows().Count = 3, 5))
            Ui.Run(Sub() a.ClosePlotsBtn.PerformClick())
            Assert.Empty(Ui.Run(Function() PlotWindows()))
            Ui.Run(Sub() a.FrequencyAverageVsTimeToolStripMenuItem.PerformClick())
            Assert.True(Ui.WaitFor(Function() PlotWindows().Count = 1, 5))
            Ui.Run(Sub() a.ConfirmToolStripMenuItem.PerformClick())
            Assert.Empty(Ui.Run(Function() PlotWindows()))
            ' Exit with Show Graphs off; the next analyzer from the menu shows its graphs again.
            Ui.Run(Sub()
                a.CWGraphsShowBox.Checked = False
                a.ExitToolStripMenuItem.PerformClick()
                Assert.True(a.IsDisposed)
                MainWindow.Open().RF1ToolStripMenuItem4.PerformClick()
                Assert.Equal(2, PlotWindows().Count)
            End Sub)
        End Sub)
    End Sub

    <Fact>
    Public Sub IFSubSamplingPanelGivesTheNyquistBandOfTheEnteredFrequencies()
        ' A click on the check box (it has no PerformClick) ticks it and raises Click.
        Dim click = Sub(f As ORA) GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.IfSubSampleBox, {EventArgs.Empty})
        Licence.Behind(Sub(f)
        Try
            Ui.Run(Sub()
                click(f)
                Dim c = Application.OpenForms.OfType(Of CWControl)().Single()
                Dim band = Function() {c.NyqMin.Text, c.NyqCenter.Text, c.NyqMax.Text, c.ZoneNumBox.Text, c.ZonePolarityBox.Text, c.AliasSRBox.Text}
                Assert.True(ORA.IMain.bIFSubSamplingEnabled)
                ' Centre and span of the model's 100..150 MHz: 200 MSa/s, lower half of zone 1 (100..200 MHz).
                Assert.Equal({125D, 50D}, {c.NyqMinSet.Value, c.NyqMaxSet.Value})
                c.CalcNyquist.PerformClick()
                Assert.Equal({"100", "150", "200", "1", "Lower", "200"}, band())
                ' Start and stop 310..340 MHz: 100 MSa/s, upper half of zone 3 (300..350 MHz), the
                ' new rate requested as a timing change.
                c.StartStopBtn.Checked = True
                Assert.Equal({100D, 150D}, {c.NyqMinSet.Value, c.NyqMaxSet.Value})
                c.NyqMinSet.Value = 310 : c.NyqMaxSet.Value = 340
                c.CalcNyquist.PerformClick()
                Assert.Equal({"300", "325", "350", "3", "Upper", "100"}, band())
                Assert.Equal(100000000.0, Globals.sampleFrequencySet)
                Assert.Equal(ChangeValues.Timing, Globals.Changes)
                ' A stop below the start is refused.
                c.NyqMinSet.Value = 340 : c.NyqMaxSet.Value = 310
                c.CalcNyquist.PerformClick()
                Assert.Equal(310000000.0, ORA.IMain.dIFSubSamplingMinFrequency)
                c.PointAverages.Value = 32
                Assert.Equal(32, ORA.IMain.iSmoothingFactor)
            End Sub)
            Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Max Frequency must be greater than Min Frequency"), 5))
        Finally
            Ui.Run(Sub()
                If f.IfSubSampleBox.Checked Then click(f)
                For Each w In Application.OpenForms.OfType(Of CWControl)().ToList()
                    w.Close()
                Next
            End Sub)
        End Try
        End Sub)
    End Sub
End Class
