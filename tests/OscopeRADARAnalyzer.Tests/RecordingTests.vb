' The main window on a recording: File > Recall > Recording > Single Record, every measurement and
' the display controls, driven as a user drives them. The recording is a 100 MHz carrier in 1 us
' pulses every 4 us at 0.5 V (Signals), its detector 0.5 V in a pulse and 5 mV between pulses.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class RecordingTests
    ''' <summary>
    ''' Used both when writing the detector file and when computing the expected dBm between pulses,
    ''' so that expectation always follows the level actually written.
    ''' </summary>
    Private Const Floor As Double = 0.005

    ''' <summary>Writes the recording; pulse 2 (5 to 6 us) carries secondCarrier.</summary>
    Private Shared Function Recording(Optional secondCarrier As Double = Signals.Carrier) As String
        Dim path = IO.Path.Combine(Signals.TempFolder("rec"), "pulse.bin")
        Dim rf(Signals.Samples - 1) As Double, det(Signals.Samples - 1) As Double
        For i = 0 To Signals.Samples - 1
            Dim t = i * Signals.SampleInterval
            ' The window [5 us, 9 us) takes in only pulse 2. With pulses of 1 us starting at 1, 5,
            ' 9 us, pulse 3 begins exactly at 9 us, which the strict < leaves out. Samples in the
            ' gaps fall in the window too, but they are written as 0 anyway.
            Dim f = If(t >= 0.000005 AndAlso t < 0.000009, secondCarrier, Signals.Carrier)
            ' The sine uses absolute time t rather than time since the pulse began. With one
            ' carrier the phase therefore runs on continuously from pulse to pulse, which the
            ' phase test relies on when it adds up cycles from the first pulse to the last.
            rf(i) = If(Signals.InPulse(t), Signals.Amplitude * Math.Sin(2 * Math.PI * f * t), 0)
            det(i) = If(Signals.InPulse(t), Signals.Amplitude, Floor)
        Next
        Signals.WriteBin(path, rf)
        ' The detector file sits beside the RF file, with DET inserted before the extension.
        ' Deleting it is how the unreadable-recording test leaves the program with RF only.
        Signals.WriteBin(path.Replace(".bin", "DET.bin"), det)
        Return path
    End Function

    ''' <summary>File > Recall > Recording > Single Record, answering the file dialog with path.</summary>
    Private Shared Function Recall(path As String) As ORA
        Dim f = MainWindow.Open()
        ' The answer is registered before the click, so it is waiting when the menu item opens the
        ' file dialog.
        Ui.Answer(path)
        Ui.Run(Sub() f.SingleRecordToolStripMenuItem.PerformClick())
        ' Pumps the messages the recall left queued, so its handlers have run before the caller
        ' asserts.
        Ui.Run(Sub() Application.DoEvents())
        Return f
    End Function

    ''' <summary>
    ''' Recalls a recording (behind the licence check when licensed), chooses the measurement of
    ''' that index and puts Volts vs Time back afterwards.
    ''' </summary>
    Private Shared Sub OnRecording(measurement As Integer, test As Action(Of ORA), Optional path As String = Nothing, Optional licensed As Boolean = False)
        If licensed Then
            ' Recurses with licensed False inside the licence check, so the recall below runs
            ' there. The window Behind passes in is ignored, because Recall opens the main window
            ' itself.
            Licence.Behind(Sub(w) OnRecording(measurement, test, path))
            Return
        End If
        ' A new recording is written only when no path is given. Tests that recall the same file
        ' several times pass it in.
        Dim f = Recall(If(path, Recording()))
        Try
            ' Index as used in these tests: 0 Volts vs Time, 1 power, 2 frequency vs time, 3
            ' phase, 4 and 5 the two-channel differences.
            Ui.Run(Sub() f.DisplaySelect.SelectedIndex = measurement)
            Ui.Run(Sub() Application.DoEvents())
            test(f)
        Finally
            ' Reset in Finally so that a failed assertion still leaves the next test starting in
            ' Volts vs Time.
            Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
        End Try
    End Sub

    ''' <summary>A mouse click on a control: its Click event; a check box also toggles.</summary>
    Private Shared Sub Click(c As Control)
        ' OnClick is protected, so reflection is used. It also serves labels and LEDs, which have
        ' no PerformClick.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Asserts the chart's limits: X min, X max, Y min, Y max.</summary>
    Private Shared Sub AssertAxes(ParamArray expected As Double())
        Dim v = Globals.chart.ViewXY
        Dim actual = {v.XAxis.Minimum, v.XAxis.Maximum, v.YAxes(0).Minimum, v.YAxes(0).Maximum}
        For i = 0 To 3
            ' Compared to 9 decimal places, so the tiny float error of derived limits such as
            ' -15.0005 still passes. Fewer than four expected values throws.
            Assert.Equal(expected(i), actual(i), 9)
        Next
    End Sub

    <Fact>
    Public Sub RecallShowsTheRecordingInVolts()
        Dim path = Recording()
        Dim f = Recall(path)
        Ui.Run(
            Sub()
                Assert.Equal("Recording File Loaded: " & path, f.StatusDisplay.Text)
                Assert.True(Globals.ls1.Visible AndAlso Globals.lsdt1.Visible)
                ' 20000 samples 1 ns apart, in us; the carrier's peak sample is 0.5 V * sin(72 deg).
                Assert.Equal(19.999, ORA.IMain.dChannel1RFDataX.Last(), 6)
                Assert.Equal(0.5 * Math.Sin(0.4 * Math.PI), ORA.IMain.dChannel1RFDataY.Max(), 6)
                ' A 50 us span centred on the data: (0 + 19.999) / 2 = 9.9995, and 9.9995 - 25 =
                ' -15.0005.
                AssertAxes(-15.0005, 34.9995, -1, 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableRecordingsAreReported()
        Dim bad = IO.Path.Combine(Signals.TempFolder("bad"), "bad.bin")
        ' Three bytes hold no valid sample data, so the RF read fails.
        File.WriteAllBytes(bad, {1, 2, 3})
        Dim f = Recall(bad)
        Ui.Run(Sub() Assert.Equal("Error Processing Recording File RF", f.StatusDisplay.Text))
        ' Without its DET file only RF1 in Volts vs Time is available, whatever is chosen.
        Dim path = Recording()
        File.Delete(path.Replace(".bin", "DET.bin"))
        OnRecording(1,
            Sub(w)
                Assert.Equal(Measurements.VoltsVersusTime, Globals.Measurement)
                Assert.Equal(0, w.DisplaySelect.SelectedIndex)
                ' All 20000 RF samples are still loaded even though the measurement fell back.
                Assert.Equal(20000, ORA.IMain.dChannel1RFDataY.Length)
            End Sub, path)
    End Sub

    <Fact>
    Public Sub PowerShowsThePulsesAtTheLevelOfTheirAmplitude()
        OnRecording(1,
            Sub(f)
                ' 20 log10(V / RFCalFactor 0.195): 0.5 V in the pulses, 5 mV between them.
                Dim y = ORA.IMain.dChannel1DetectedPowerDataY
                ' Index 1500 is 1.5 us, inside the first pulse (1 to 2 us); index 3000 is 3 us, in
                ' the gap. 20 log10(0.5 / 0.195) = 8.179, the figure the result box shows.
                Assert.Equal(20 * Math.Log10(0.5 / 0.195), y(1500), 9)
                Assert.Equal(20 * Math.Log10(Floor / 0.195), y(3000), 9)
                Assert.Equal("8.179 dBm", f.PAvFreqResult.Text)
                Assert.Equal("dBm", Globals.chart.ViewXY.YAxes(0).Units.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub FrequencyVsTimeGivesTheCarrierInThePulses()
        OnRecording(2,
            Sub(f)
                Assert.Equal("100.000 MHz", f.PAvFreqResult.Text)
                Dim x = ORA.IMain.dFrequencyVsTimeData1X, y = ORA.IMain.dFrequencyVsTimeData1Y
                ' Times are in us and scaled to seconds for InPulse. Every frequency point must
                ' come from inside a pulse.
                Assert.All(x, Sub(t) Assert.True(Signals.InPulse(t * 0.000001), t & " us"))
                ' Only the averages of 16 crossings that take in a gap fall below 100 MHz.
                Assert.InRange(y.Count(Function(v) Math.Abs(v - 100) < 0.001), y.Length - 5, y.Length)
            End Sub)
        ' A detector that only spikes once, for 5 ns, holds no pulse: nothing to measure, and no error.
        Dim spikes = IO.Path.Combine(Signals.TempFolder("spikes"), "spikes.bin")
        Dim rf(Signals.Samples - 1) As Double, det(Signals.Samples - 1) As Double
        For i = 0 To Signals.Samples - 1
            rf(i) = Signals.Amplitude * Math.Sin(2 * Math.PI * Signals.Carrier * i * Signals.SampleInterval)
            ' Samples 10000 to 10004 are 5 ns at 10 us, with the RF carrier running through the
            ' whole record.
            det(i) = If(i >= 10000 AndAlso i < 10005, Signals.Amplitude, Floor)
        Next
        Signals.WriteBin(spikes, rf)
        Signals.WriteBin(spikes.Replace(".bin", "DET.bin"), det)
        ' Only the absence of an FT/PT message is checked; the data is not.
        OnRecording(2, Sub(f) Assert.DoesNotContain("FT/PT", ORA.IMain.ErrorStatusMessage), spikes)
    End Sub

    ''' <summary>
    ''' 17 us × 100 MHz = 1700 cycles, × 360 = 612000 degrees, accepted within 1 %.
    ''' </summary>
    <Fact>
    Public Sub PhaseVsTimeAddsUpTheCarrier()
        ' 360 degrees per cycle of 100 MHz from the first crossing (1 us) to the last (18 us).
        OnRecording(3, Sub(f) Assert.InRange(ORA.IMain.dPhaseVsTimeData1Y.Max(), 612000 * 0.99, 612000 * 1.01))
    End Sub

    <Fact>
    Public Sub AveragesCountUpToTheChosenNumberAndReset()
        Dim path = Recording()
        OnRecording(2,
            Sub(f)
                ' Turns averaging on before the five recalls of the same file.
                Ui.Run(Sub() Click(f.IncAvgLED))
                For i = 1 To 5
                    Recall(path)
                Next
                Ui.Run(
                    Sub()
                        ' Five recalls, yet both the setting and the count read 4: the count stops
                        ' at the chosen number.
                        Assert.Equal({"4", "4"}, {f.FTavgSet.Text, f.FTavgDisplay.Text})
                        Dim avg = ORA.IMain.dFrequencyVsTimeData1YAvg
                        ' All recalls are identical, so the running average matches the latest
                        ' data exactly.
                        Assert.All(ORA.IMain.dFrequencyVsTimeData1Y.Zip(avg, Function(a, b) a - b), Sub(d) Assert.Equal(0, d, 9))
                        ' A click on the label restarts the count at 1.
                        Click(f.AvgLabel)
                        Assert.Equal("1", f.FTavgDisplay.Text)
                        f.IncAvgBtn.PerformClick()
                        Click(f.DecAvgLED)
                        ' After an increment, the decrement LED brings the setting back to 4.
                        Assert.Equal("4", f.FTavgSet.Text)
                        f.DecAvgBtn.PerformClick()
                        ' One step down from 4 with the button turns averaging OFF.
                        Assert.Equal("OFF", f.FTavgSet.Text)
                        f.IncAvgBtn.PerformClick()
                        Click(f.FTavgSet)
                        ' A click on the setting box selects entry 0, which also clears the
                        ' averaging flag.
                        Assert.Equal(0, f.FTAveragesBox.SelectedIndex)
                        Assert.False(ORA.IMain.bAveragingEnable)
                    End Sub)
            End Sub, path)
    End Sub

    <Fact>
    Public Sub ArrowLedsZoomAndScrollAndAutoScaleRestores()
        Dim f = Recall(Recording())
        Ui.Run(
            Sub()
                Click(f.ShapeLed4)
                ' Y span doubles from -1..1 to -2..2 while X is untouched.
                AssertAxes(-15.0005, 34.9995, -2, 2)
                Click(f.ShapeLed5)
                Click(f.ShapeLed7)
                ' Net effect of the two LEDs: Y back to -1..1 and X set to 0..100.
                AssertAxes(0, 100, -1, 1)
                Click(f.ShapeLed8)
                ' X span halves to 0..50 with the minimum kept.
                AssertAxes(0, 50, -1, 1)
                ' With per-division control off, the same LEDs scroll instead of zoom. It is
                ' restored in Finally so later tests zoom again.
                Globals.bPerDivisionControl = False
                Try
                    Click(f.ShapeLed4)
                    Click(f.ShapeLed8)
                Finally
                    Globals.bPerDivisionControl = True
                End Try
                ' Each scroll moved an axis by a tenth of its span: Y up 0.2 (-0.8..1.2) and X
                ' down 5 (-5..45).
                AssertAxes(-5, 45, -0.8, 1.2)
                f.AutoScaleBtn.PerformClick()
            End Sub)
        ' Checked in a separate call so the auto scale has been handled first; it restores the
        ' limits the recall gave.
        Ui.Run(Sub() AssertAxes(-15.0005, 34.9995, -1, 1))
    End Sub

    <Fact>
    Public Sub SetScaleAppliesTheLimitsTyped()
        Dim f = Recall(Recording())
        ' The driver runs when a ManScaling dialog opens, keyed by its type.
        Ui.Drivers(GetType(ManScaling)) =
            Sub(d)
                Dim m = CType(d, ManScaling)
                ' An emptied box: Apply waits for a number.
                m.XMinBox.Text = ""
                ' With an empty box, Apply must not close the dialog, or the second set of values
                ' would never be typed.
                m.ManTimeSet.PerformClick()
                m.XMinBox.Text = "2" : m.XMaxBox.Text = "12" : m.YMinBox.Text = "-0.25" : m.YMaxBox.Text = "0.75"
                m.ManTimeSet.PerformClick()
            End Sub
        Try
            Ui.Run(Sub() f.SetScaleBtn.PerformClick())
        Finally
            ' Removed in Finally so no later ManScaling dialog is driven by this test.
            Ui.Drivers.Remove(GetType(ManScaling))
        End Try
        Ui.Run(
            Sub()
                AssertAxes(2, 12, -0.25, 0.75)
                ' Ten divisions per axis: 10 us of X gives 1 us per division, and 1 V of Y gives
                ' 100 mV.
                Assert.Equal({"1.000 us", "100.000 mV"}, {f.XPerDivA.Text, f.YPerDivA.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub LegendLinesAndPointsToggle()
        Dim f = Recall(Recording())
        Ui.Run(
            Sub()
                f.LegendBtn.PerformClick()
                Assert.True(Globals.chart.ViewXY.LegendBox.Visible)
                f.LegendBtn.PerformClick()
                Assert.False(Globals.chart.ViewXY.LegendBox.Visible)
                Click(f.PointBox)
                ' Points added to lines gives mode 3; lines removed leaves points only, mode 1;
                ' lines back and points off gives mode 2.
                Assert.True(Globals.ls1.PointsVisible AndAlso Globals.lsdt1.PointsVisible)
                Assert.Equal(3, ORA.IMain.iPointLineMode)
                Click(f.LineBox)
                Assert.False(Globals.ls1.LineVisible OrElse Globals.lsdt1.LineVisible)
                Assert.Equal(1, ORA.IMain.iPointLineMode)
                Click(f.LineBox)
                Click(f.PointBox)
                Assert.True(Globals.ls1.LineVisible AndAlso Not Globals.ls1.PointsVisible)
                Assert.Equal(2, ORA.IMain.iPointLineMode)
            End Sub)
    End Sub

    <Fact>
    Public Sub MarkersReadTheirPositions()
        Dim f = Recall(Recording())
        Try
            Ui.Run(
                Sub()
                    ' Shows the markers and changes the button to Hide Markers.
                    f.CentMkrBtn.PerformClick()
                    ' All four start in the middle of the axes, -15.0005..34.9995 us and -1..1 V.
                    Assert.Equal({"Hide Markers", "10 us", "0 V"}, {f.CentMkrBtn.Text, f.VMkr1X.Text, f.VMkr1Y.Text})
                    ' The sliders run over the axes: a quarter of X (-2.5005 us), three quarters of Y.
                    f.CursorXSet.Value = f.CursorXSet.Maximum \ 4
                    ' Three quarters of -1..1 is -1 + 0.75 × 2 = 0.5 V.
                    f.CursorYSet.Value = f.CursorYSet.Maximum * 3 \ 4
                    ' After the advance the X slider moves the second marker: -15.0005 + 37.5 =
                    ' 22.4995, shown as 22.5 us, which is 25 us from the first.
                    f.MarkerAdvancebtn.PerformClick()
                    f.CursorXSet.Value = f.CursorXSet.Maximum * 3 \ 4
                End Sub)
            ' The readouts stay what the markers read (nothing starts CursorTimer; the sliders' handlers set them).
            Threading.Thread.Sleep(700)
            Ui.Run(
                Sub()
                    Assert.Equal({"-2.501 us", "0.5 V", "22.5 us", "25 us", "0 V"}, {f.VMkr1X.Text, f.VMkr1Y.Text, f.VMkr2X.Text, f.VMkrXDelta.Text, f.VMkrYDelta.Text})
                    ' A click on the chart refreshes the readouts from the markers as well.
                    GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Globals.chart, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                    Assert.StartsWith("-2.501", f.VMkr1X.Text)
                    Assert.StartsWith("22.5", f.VMkr2X.Text)
                    f.CentMkrBtn.PerformClick()
                    Assert.False(f.MkrPanel.Visible)
                End Sub)
        Finally
            ' Hidden only if still shown, since the button toggles.
            Ui.Run(Sub() If f.MkrPanel.Visible Then f.CentMkrBtn.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub PhaseWithTheCarrierRemovedIsFlat()
        OnRecording(3,
            Sub(f)
                Ui.Run(Sub() f.RemoveFreqBox.Checked = True)
                Try
                    Ui.Run(
                        Sub()
                            ' With the carrier removed, the bias starts at the recording's 100
                            ' MHz, leaving phase within 0.1 degree of 0.
                            Assert.Equal(100D, Math.Round(f.FBiasControl.Value, 3))
                            Assert.InRange(ORA.IMain.dPhaseVsTimeData1Y.Select(Function(p) Math.Abs(p)).Max(), 0, 0.1)
                            ' 100 kHz off the carrier: -36 degrees over each 1 us pulse.
                            f.FBiasControl.Value = 100.1D
                            ' 100 kHz × 1 us × 360 = 36 degrees. The range down to -33 allows the
                            ' measured part of a pulse to be a little shorter than 1 us.
                            Assert.InRange(ORA.IMain.dPhaseVsTimeData1Y.Min(), -36, -33)
                        End Sub)
                Finally
                    Ui.Run(Sub() f.RemoveFreqBox.Checked = False)
                End Try
            End Sub, licensed:=True)
    End Sub

    <Fact>
    Public Sub PulseForAverageAndPointAverages()
        ' Pulse 2 carries 110 MHz and the others 100 MHz.
        Dim path = Recording(110000000.0)
        OnRecording(2,
            Sub(f)
                ' Point count with the default of 16 crossings per average.
                Dim n16 = Ui.Run(Function() ORA.IMain.dFrequencyVsTimeData1Y.Length)
                Try
                    ' Averaging over pulse 2 instead of pulse 1 gives 110 MHz.
                    Ui.Run(Sub() f.PulseSetForFreq.Value = 2)
                    ' A quarter of the crossings per average gives four times the points, with up
                    ' to 3 more from a partial remainder.
                    Ui.Run(Sub() f.PointAverages.Value = 4)
                    ' Recalled again so the new settings are applied to the data.
                    Recall(path)
                    Ui.Run(Sub() Assert.Equal(110, CDbl(f.PAvFreqResult.Text.Split(" "c)(0)), 2))
                    Assert.InRange(Ui.Run(Function() ORA.IMain.dFrequencyVsTimeData1Y.Length), 4 * n16, 4 * n16 + 3)
                Finally
                    ' Set back to 1 and 16, the values n16 was measured with.
                    Ui.Run(Sub() f.PulseSetForFreq.Value = 1)
                    Ui.Run(Sub() f.PointAverages.Value = 16)
                End Try
            End Sub, path, licensed:=True)
    End Sub

    <Fact>
    Public Sub DetectorChannelButtonsKeepOneOn()
        OnRecording(2,
            Sub(f)
                Ui.Run(
                    Sub()
                        f.CH1FreqPhaseBtn.Checked = False
                        ' Unchecking the only checked channel is refused.
                        Assert.True(f.CH1FreqPhaseBtn.Checked)
                        f.CH2FreqPhaseBtn.Checked = True
                        f.CH1FreqPhaseBtn.Checked = False
                        ' Once channel 2 is on, channel 1 can go off, and its processed results
                        ' and trace are hidden.
                        Assert.False(ORA.IMain.bDisplayDetector1ProcessedResults OrElse Globals.lsdt1.Visible)
                        Assert.True(ORA.IMain.bDisplayDetector2ProcessedResults)
                        f.CH1FreqPhaseBtn.Checked = True
                        f.CH2FreqPhaseBtn.Checked = False
                        Assert.True(ORA.IMain.bDisplayDetector1ProcessedResults)
                        Assert.False(ORA.IMain.bDisplayDetector2ProcessedResults)
                    End Sub)
            End Sub, licensed:=True)
    End Sub

    <Fact>
    Public Sub TimeUnitsScaleTheTimeAxis()
        Dim path = Recording()
        Licence.Behind(
            Sub(f)
                ' The first recall stops the scope's continuous sweep, which would take the change.
                Recall(path)
                Ui.Run(Sub() f.MsToolStripMenuItem.PerformClick())
                Try
                    ' Recalled again so the data is rebuilt in ms: 19.999 us becomes 0.019999 ms.
                    Recall(path)
                    Ui.Run(
                        Sub()
                            Assert.Equal(1, f.UnitsBox.SelectedIndex)
                            Assert.Equal("ms", Globals.chart.ViewXY.XAxis.Units.Text)
                            Assert.Equal(0.019999, ORA.IMain.dChannel1RFDataX.Last(), 9)
                        End Sub)
                Finally
                    ' Back to us in Finally for the later tests.
                    Ui.Run(Sub() f.UsToolStripMenuItem.PerformClick())
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseAllOpenPlotWindows()
        Licence.Behind(
            Sub(f)
                ' A plot window as the analyzers hand it to the main window's PlotTimer.
                Ui.Run(
                    Sub()
                        Globals.oPlotData1 = New PlotData With {.sTitle = "Plot", .dXData = {0, 1, 2}, .dYData = {1, 3, 2}}
                        Globals.oPlotCurrent = 2
                        Globals.bPlotNew = True
                        ' The timer turns the flagged data into a plot window.
                        f.PlotTimer.Enabled = True
                    End Sub)
                Try
                    ' Polled, since the window appears only on a later timer tick.
                    Assert.True(Ui.WaitFor(Function() Globals.oPlot1 IsNot Nothing AndAlso Globals.oPlot1.Visible))
                    Ui.Run(Sub() f.CloseAllOpenPlotWindowsToolStripMenuItem.PerformClick())
                    Ui.Run(Sub() Assert.True(Globals.oPlot1.IsDisposed))
                Finally
                    Ui.Run(Sub() f.PlotTimer.Enabled = False)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub DifferentialFrequencyAndPhaseOfTwoChannels()
        ' A recording holds one channel: the two come from the stand-in, which serves the recording
        ' on every channel, so both the frequency and the phase differences are 0.
        Licence.Behind(
            Sub(f)
                Ui.Run(
                    Sub()
                        Click(f.SourceLabel)
                        f.SettingsBtn.PerformClick()
                        ' The differential option is set in the settings window, then that window
                        ' is closed.
                        Globals.myControls.DiffCheckBox.Checked = True
                        Globals.myControls.Close()
                        f.DisplaySelect.SelectedIndex = 4
                        f.SingDisplay.Checked = True
                        ' A single acquisition, so the status settles on completion.
                        f.StartBtn.PerformClick()
                    End Sub)
                Try
                    Assert.True(Ui.WaitFor(Function() f.StatusDisplay.Text = "Single Acquisition Complete"))
                    Ui.Run(
                        Sub()
                            Assert.Equal({"100.000 MHz", "Hz"}, {f.PAvFreqResult.Text, Globals.chart.ViewXY.YAxes(0).Units.Text})
                            Assert.All(ORA.IMain.dFrequencyVsTimeDifferentialY, Sub(d) Assert.Equal(0, d))
                            ' The measurement changes here, and the next call asserts after it has
                            ' been handled.
                            f.DisplaySelect.SelectedIndex = 5
                        End Sub)
                    Ui.Run(
                        Sub()
                            Assert.Equal("deg", Globals.chart.ViewXY.YAxes(0).Units.Text)
                            Assert.All(ORA.IMain.dPhaseVsTimeDataDifferentialY, Sub(d) Assert.Equal(0, d))
                        End Sub)
                Finally
                    Ui.Run(
                        Sub()
                            f.SettingsBtn.PerformClick()
                            Globals.myControls.DiffCheckBox.Checked = False
                            Globals.myControls.Close()
                            ' Differential off and Volts vs Time again, even after a failure.
                            f.DisplaySelect.SelectedIndex = 0
                        End Sub)
                End Try
            End Sub)
    End Sub
End Class
