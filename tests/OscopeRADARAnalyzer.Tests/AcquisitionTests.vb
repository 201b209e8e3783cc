' Acquisition from the oscilloscope, behind the licence check: the stand-in serves the run's
' recording (Signals: a 100 MHz carrier at 0.5 V in 1 us pulses every 4 us from 1 us, 1 GSa/s),
' and the main window's own controls drive the program against it.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tests that drive the main window's own controls through Ui.Run, then check the model
''' (ORA.IMain), Globals and the instrument's settings read back with Query. OnScope wraps each
''' acquisition test so it ends stopped, idle and in continuous display, whatever the test left
''' behind. Each test that changes the display selection or the average count puts it back itself.
''' Volts recomputes the expected sample from Signals, so captured data is compared against the
''' formula rather than a stored copy. The simulation-mode test runs outside OnScope, on a loopback
''' port that nothing listens on.
''' </summary>
Public Class AcquisitionTests

    ''' <summary>
    ''' Behind the licence check (Licence.Behind). Afterwards the acquisition is stopped and the
    ''' window back in continuous sweep.
    ''' </summary>
    Private Shared Sub OnScope(test As Action(Of ORA))
        ' The Finally runs even when an assertion inside test fails, so a failed test still leaves
        ' the acquisition stopped for the next one.
        Licence.Behind(
            Sub(f)
                Try
                    test(f)
                Finally
                    ' Stop is clicked even when the test has already stopped. The wait then only
                    ' confirms Idle, and continuous display is set last.
                    Ui.Run(Sub() f.StopBtn.PerformClick())
                    Assert.True(Ui.WaitFor(AddressOf Idle), "still acquiring")
                    Ui.Run(Sub() f.ContDisplay.Checked = True)
                End Try
            End Sub)
    End Sub

    ''' <summary>Stopped, and none of the window's or the model's background workers busy.</summary>
    Private Shared Function Idle() As Boolean
        ' Reflection reads the non-public instance fields of the model and of the window. TryCast
        ' gives Nothing for every field that is not a BackgroundWorker.
        Dim workers = New Object() {ORA.IMain, MainWindow.Open()}.SelectMany(
            Function(o) o.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(x) TryCast(x.GetValue(o), System.ComponentModel.BackgroundWorker)))
        ' An Idle status alone is not enough. A busy worker on either object also counts as not
        ' idle, and the Nothing entries from other fields are skipped.
        Return Globals.Status = StatusValues.Idle AndAlso Not workers.Any(Function(w) w IsNot Nothing AndAlso w.IsBusy)
    End Function

    ''' <summary>Start, then waits until the acquisition has ended with the status line's text.</summary>
    Private Shared Sub StartAndWait(f As ORA, statusText As String)
        Ui.Run(Sub() f.StartBtn.PerformClick())
        ' Both the text and the Idle status must hold at the same poll. The failure message shows
        ' the status text the wait ended on.
        Assert.True(Ui.WaitFor(Function() f.StatusDisplay.Text = statusText AndAlso Globals.Status = StatusValues.Idle), f.StatusDisplay.Text)
    End Sub

    ''' <summary>The recording's volts at sample i (1 ns each).</summary>
    Private Shared Function Volts(i As Integer) As Double
        ' Sample 1002 is t = 1.002 us, inside the first pulse (1 to 2 us), so it gives 0.5 sin(2π
        ' · 100.2) = 0.5 sin(0.4π) ≈ 0.476 V. Sample 500 is t = 0.5 us, before any pulse, so it
        ' gives 0.
        Dim t = i * Signals.SampleInterval
        Return If(Signals.InPulse(t), Signals.Amplitude * Math.Sin(2 * Math.PI * Signals.Carrier * t), 0)
    End Function

    ''' <summary>Deep capture of 5 segments of 2 us, the time window typed in.</summary>
    Private Shared Sub TwoMicrosecondSegments(f As ORA)
        Ui.Run(Sub() f.DeepCapture.Checked = True)
        Ui.Run(Sub() f.SegmentBox.Text = "5")
        ' With index 2 of the time term list, the value 2 stands for 2 us. At 1 GSa/s that is the
        ' 2000 points later queried.
        Ui.Run(Sub() f.TimeSetTerm.SelectedIndex = 2)
        Ui.Run(Sub() f.TimeWindVal.Value = 2)
        ' The typed value is taken only when Enter reaches the control's key-down handler.
        Ui.Run(Sub() KeyDown(f.TimeWindVal, Keys.Enter))
    End Sub

    ''' <summary>A click on a link label; returns the time setup it opens.</summary>
    Private Shared Function LinkClick(l As LinkLabel) As TimeSetup
        ' OnLinkClicked is protected, so it is invoked by reflection with the label's first link,
        ' as a mouse click would raise it.
        Ui.Run(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {New LinkLabelLinkClickedEventArgs(l.Links(0))}))
        ' Single fails the test unless exactly one TimeSetup form is open.
        Return Ui.Run(Function() Application.OpenForms.OfType(Of TimeSetup)().Single())
    End Function

    ''' <summary>A key press on a control, as the keyboard gives it.</summary>
    Private Shared Sub KeyDown(c As Control, key As Keys)
        ' OnKeyDown is protected and is called directly. Only the KeyDown handlers run; no
        ' KeyPress or KeyUp follows.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    <Fact>
    Public Sub SingleAcquisitionReadsTheRecording()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.SingDisplay.Checked = True)
                ' Index 2 of DisplaySelect is the frequency vs time display, which the frequency
                ' and pulse results below rely on.
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
                StartAndWait(f, "Single Acquisition Complete")
                Ui.Run(
                    Sub()
                        ' 100,000 points at 1 GSa/s: the recording's 20 us, then 0 V.
                        Dim y = ORA.IMain.dChannel1RFDataY
                        Assert.Equal(100000, y.Length)
                        For i = 0 To 19999 Step 7
                            Assert.Equal(Volts(i), y(i), 4)
                        Next
                        ' X is in microseconds: the last of 100,000 points at 1 ns each is (100000
                        ' − 1) × 0.001 = 99.999 us.
                        Assert.Equal(99.999, ORA.IMain.dChannel1RFDataX.Last(), 9)
                        ' The detector: five pulses of 1 us.
                        Assert.Equal(5000, ORA.IMain.dChannel1DetectedDataY.Count(Function(v) v > 0.25))
                        Assert.Equal("100.000 MHz", f.PAvFreqResult.Text)
                        ' The 20 us recording holds pulses starting at 1, 5, 9, 13 and 17 us,
                        ' hence five.
                        Assert.Equal(5, ORA.IMain.iNumberOfPulsesAcquired)
                        Dim x = ORA.IMain.dFrequencyVsTimeData1X
                        ' X is in microseconds and InPulse takes seconds, hence the factor 1e-6.
                        Assert.All(x, Sub(t) Assert.True(Signals.InPulse(t * 0.000001), t & " us"))
                        ' For pulse k, starting at 1 + 4k us, the last frequency point falls 0.8
                        ' to 1 us after its start. For k = 2 that is between 9.8 and 10 us.
                        Assert.All(Enumerable.Range(0, 5), Sub(k) Assert.InRange(x.Where(Function(t) t >= 1 + 4 * k AndAlso t < 2 + 4 * k).Max() - (1 + 4 * k), 0.8, 1))
                        ' With 4 averages one Start runs the captures and averages them.
                        f.IncAvgBtn.PerformClick()
                        f.StartBtn.PerformClick()
                    End Sub)
                Assert.True(Ui.WaitFor(Function() f.FTavgDisplay.Text = "4" AndAlso Idle()), f.FTavgDisplay.Text)
                ' Eight averaged points after the first two are checked, each at the 100 MHz
                ' carrier to three decimals.
                Ui.Run(Sub() Assert.All(ORA.IMain.dFrequencyVsTimeData1YAvg.Skip(2).Take(8), Sub(v) Assert.Equal(100, v, 3)))
                ' OnScope does not restore the display selection, so the test puts index 0 back
                ' itself.
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousSweepsRepeatAndAverage()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
                Ui.Run(Sub() f.IncAvgBtn.PerformClick())
                ' Continuous display is the mode OnScope leaves, so this Start sweeps repeatedly
                ' until Stop.
                Ui.Run(Sub() f.StartBtn.PerformClick())
                ' Each sweep adds one frequency trace to the running average of 4.
                Assert.True(Ui.WaitFor(Function() f.FTavgDisplay.Text = "4"), f.FTavgDisplay.Text)
                Ui.Run(
                    Sub()
                        Assert.True(Globals.bContinuousSweep)
                        Assert.All(ORA.IMain.dFrequencyVsTimeData1YAvg.Skip(2).Take(8), Sub(v) Assert.Equal(100, v, 3))
                        f.StopBtn.PerformClick()
                    End Sub)
                ' The sweep flag must clear as well as the status, or the next test could start
                ' into a running sweep.
                Assert.True(Ui.WaitFor(Function() Not Globals.bContinuousSweep AndAlso Globals.Status = StatusValues.Idle))
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
                ' This undoes the IncAvgBtn click above, returning the average count for later
                ' tests.
                Ui.Run(Sub() f.DecAvgBtn.PerformClick())
            End Sub)
    End Sub

    <Fact>
    Public Sub SegmentedCaptureShowsOneSegmentPerPulseWithItsTimeTag()
        OnScope(
            Sub(f)
                TwoMicrosecondSegments(f)
                ' Query reads the instrument itself, so this proves the 2 us window reached the
                ' scope before Start.
                Assert.Equal("2000", Query(":ACQ:POIN?"))
                StartAndWait(f, "Segmented Acquisition Complete")
                Ui.Run(
                    Sub()
                        Dim x = ORA.IMain.dChannel1RFDataX, y = ORA.IMain.dChannel1RFDataY
                        ' Five segments of 2000 points each give 10,000.
                        Assert.Equal(10000, y.Length)
                        For k = 0 To 4
                            ' Segment k is triggered by pulse k: 4 us after segment 1 by its tag.
                            Assert.Equal(4 * k, x(2000 * k), 6)
                            For j = 0 To 1999 Step 13
                                ' Sample j of every segment equals recording sample 1000 + j, the
                                ' first pulse from its leading edge at 1 us. Pulses repeat every 4
                                ' us, which is 400 whole carrier cycles, so each pulse's samples
                                ' match the first.
                                Assert.Equal(Volts(1000 + j), y(2000 * k + j), 4)
                            Next
                        Next
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub SegmentedCaptureAveragesInSegmentedMode()
        OnScope(
            Sub(f)
                TwoMicrosecondSegments(f)
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
                Ui.Run(Sub() f.IncAvgBtn.PerformClick())
                Ui.Run(Sub() f.StartBtn.PerformClick())
                Assert.True(Ui.WaitFor(Function() f.FTavgDisplay.Text = "4" AndAlso Idle()), f.FTavgDisplay.Text)
                ' After the averaged sweeps the scope is still in segmented mode with five
                ' segments.
                Assert.Equal({"SEGM", "5"}, {Query(":ACQ:MODE?"), Query(":ACQ:SEGM:COUN?")})
                Ui.Run(Sub() Assert.Equal({"100.000 MHz", "5"}, {f.PAvFreqResult.Text, CStr(ORA.IMain.iNumberOfPulsesAcquired)}))
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
            End Sub)
    End Sub

    <Fact>
    Public Sub CWCaptureGivesFrequencyVersusTime()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.LongFT.Checked = True)
                StartAndWait(f, "System Ready")
                Ui.Run(
                    Sub()
                        Dim x = ORA.IMain.dFrequencyVsTimeData1X, y = ORA.IMain.dFrequencyVsTimeData1Y
                        Assert.All(x, Sub(t) Assert.True(Signals.InPulse(t * 0.000001), t & " us"))
                        ' The carrier in all five pulses; only the block at a pulse's end takes in the gap.
                        Assert.Equal(5, x.Select(Function(t) Math.Floor((t - 1) / 4)).Distinct().Count())
                        Assert.InRange(y.Count(Function(v) Math.Abs(v - 100) < 0.001), y.Length - 5, y.Length)
                        f.LongFT.Checked = False
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsPanelChangesReachTheScopeAndAreReadBack()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.SettingsBtn.PerformClick())
                Dim c = Globals.myControls
                Ui.Run(
                    Sub()
                        c.RangeDown.PerformClick()
                        c.TrigSlopeSel.SelectedIndex = 1
                        c.TrigLevSet.Value = 0.1D
                        c.HoldoffNumBtn.Value = 2
                        c.DET1BWBtn.SelectedIndex = 1
                        c.TimeOutSetCtl.Value = 2
                    End Sub)
                ' RangeDown gives 4 on the scope while RangeBox shows 2.000, half of it. A holdoff
                ' of 2 is sent as 2E-06 s, and detector bandwidth index 1 as a 5 MHz low-pass on
                ' FUNC1.
                Assert.Equal({"4", "NEG", "0.1", "2E-06", "FUNC1,5000000"},
                             {Query(":CHAN1:RANG?"), Query(":TRIG:EDGE:SLOP?"), Query(":TRIG:LEV? CHAN1"), Query(":TRIG:HOLD?"), Query(":FUNC2:LOWP?")})
                Ui.Run(
                    Sub()
                        Assert.Equal({"2.000", "NEG"}, {c.RangeBox.Text, ORA.IMain.sTriggerSlope})
                        Assert.Equal({0.1, 0.000002, 2}, {ORA.IMain.dTriggerLevel, ORA.IMain.dTriggerHoldoff, ORA.IMain.dTimeOut})
                        ' Differential mode turns detector 2 on, on channel 2.
                        c.ShowRF2Btn.Checked = True
                        c.DiffCheckBox.Checked = True
                    End Sub)
                ' Differential mode shows channel 2, shows FUNC4, and feeds FUNC3's absolute value
                ' from channel 2.
                Assert.Equal({"1", "1", "CHAN2"}, {Query(":CHAN2:DISP?"), Query(":FUNC4:DISP?"), Query(":FUNC3:ABS?")})
                Ui.Run(
                    Sub()
                        Assert.True(ORA.IMain.bDifferentialMode AndAlso ORA.IMain.bEnableDT2)
                        ' The settings panel is closed here because OnScope does not close it.
                        c.Close()
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub TimebaseDoublesHalvesAndTakesTheTimeSetupsRateAndPoints()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.UpTBtn.PerformClick())
                ' One doubling of the 100,000 default points gives 200,000.
                Assert.Equal("200000", Query(":ACQ:POIN?"))
                Ui.Run(Sub() f.DnTBtn.PerformClick())
                Ui.Run(Sub() f.DnTBtn.PerformClick())
                ' Two halvings of 200,000 give 50,000, which is 50 us at 1 GSa/s.
                Assert.Equal("50000", Query(":ACQ:POIN?"))
                Ui.Run(Sub() Assert.Equal({"50000", "50.000 uS"}, {f.sPoints.Text, f.TimeWindow2.Text}))
                ' Time setup: 500 MSa/s keeps the 50 us in 25,000 points.
                Dim t = LinkClick(f.sPoints)
                Ui.Run(Sub() t.SRateBox.SelectedIndex = 8)
                ' 50 us at 500 MSa/s is 25,000 points, filled in before anything is applied.
                Ui.Run(Sub() Assert.Equal("25000", t.SetPtsBox.Text))
                Ui.Run(Sub() t.SetTimeParms.PerformClick())
                ' The points and rate reach the scope only when SetTimeParms is clicked.
                Assert.Equal({"25000", "500000000"}, {Query(":ACQ:POIN?"), Query(":ACQ:SRAT?")})
                Ui.Run(Sub() Assert.Equal({"25000", "50.000 uS", "500 MSa/s"}, {f.sPoints.Text, f.TimeWindow2.Text, f.SampFreqBox.Text}))
                ' Opened again, the time setup starts from the rate in use.
                t = LinkClick(f.SampFreqBox)
                Ui.Run(Sub() Assert.Equal("500 MSa/s", t.SRateBox.Text))
                Ui.Run(Sub() t.Close())
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangesWhileStoppedInContinuousModeReachTheScopeAtOnce()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.SingDisplay.Checked = True)
                ' Going to single and back leaves the window stopped in continuous display.
                Ui.Run(Sub() f.ContDisplay.Checked = True)
                Ui.Run(Sub() f.UpTBtn.PerformClick())
                ' While the window is stopped in continuous display, the timebase change is sent
                ' at once, with no Start: 100,000 doubled to 200,000.
                Assert.Equal("200000", Query(":ACQ:POIN?"))
            End Sub)
    End Sub

    <Fact>
    Public Sub PresetPutsTheScopeAndTheWindowBack()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.UpTBtn.PerformClick())
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 2)
                Ui.Run(Sub() f.SingDisplay.Checked = True)
                Assert.Equal("200000", Query(":ACQ:POIN?"))
                Ui.Run(Sub() f.PresetBtn.PerformClick())
                ' The preset scope sweeps continuously again.
                Assert.True(Ui.WaitFor(Function() Globals.bContinuousSweep))
                Ui.Run(Sub() f.StopBtn.PerformClick())
                Assert.True(Ui.WaitFor(AddressOf Idle))
                ' After the preset the scope is back to 100,000 points, a range of 1 and AUTO
                ' sweep.
                Assert.Equal({"100000", "1", "AUTO"}, {Query(":ACQ:POIN?"), Query(":CHAN1:RANG?"), Query(":TRIG:SWE?")})
                Ui.Run(
                    Sub()
                        Assert.Equal(0, f.DisplaySelect.SelectedIndex)
                        Assert.True(f.ContDisplay.Checked)
                        Assert.Equal("100000", f.sPoints.Text)
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoRangeSetsTheRangeFromTheScopesAutoscale()
        OnScope(
            Sub(f)
                ' The settings offer Auto Range on the Volts display only.
                Ui.Run(Sub() f.DisplaySelect.SelectedIndex = 0)
                ' The settings panel is opened only once the measurement has switched to volts vs
                ' time.
                Assert.True(Ui.WaitFor(Function() Globals.Measurement = Measurements.VoltsVersusTime))
                Ui.Run(Sub() f.SettingsBtn.PerformClick())
                Ui.Run(Sub() Globals.myControls.AutoRangeBtn.PerformClick())
                ' Then the continuous sweep goes on.
                Assert.True(Ui.WaitFor(Function() Globals.bContinuousSweep))
                Ui.Run(Sub() f.StopBtn.PerformClick())
                Assert.True(Ui.WaitFor(AddressOf Idle))
                ' Autoscale puts the 0.5 V peak at 80 % of the range: 0.625 V, so the table's 0.4 V.
                Assert.Equal("0.8", Query(":CHAN1:RANG?"))
                Ui.Run(
                    Sub()
                        ' As with RangeDown, the box shows half the scope's range: 0.8 on the
                        ' scope reads 0.400.
                        Assert.Equal("0.400", Globals.myControls.RangeBox.Text)
                        Globals.myControls.Close()
                    End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub NoOscilloscopeAtTheAddressMeansSimulationMode()
        MainWindow.Open()
        ' Globals is saved first, and restore, run in the Finally, puts back the fields this test
        ' overwrites.
        Dim restore = Keep(GetType(Globals), Nothing)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        ' Port 0 lets the system pick a free loopback port. Stopping the listener leaves nothing
        ' listening there, so the connection is refused.
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Try
            Ui.Run(
                Sub()
                    Globals.sScopeVisa = "TCPIP0::127.0.0.1::" & port & "::SOCKET"
                    ' A refused connection makes ResourceManagerClass.Open throw a COMException,
                    ' from which the program falls back to simulation.
                    Globals.rm = New VisaComLib.ResourceManagerClass
                    Globals.oSC = New VisaComLib.FormattedIO488Class
                    Dim present = True
                    ' present starts True, so the False checked next can only come from this call.
                    ORA.IMain.InitialHardwareSetup(present, Globals.SerialNumber, Globals.OptionID)
                    Assert.False(present)
                    Assert.False(Globals.bScopeInitialized)
                End Sub)
            Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Unable to connect") AndAlso m.EndsWith("Software will run in Simulation Mode."))
        Finally
            Ui.Run(Sub() restore())
        End Try
    End Sub

    <Fact>
    Public Sub NoTriggerEndsInASignalTimeout()
        OnScope(
            Sub(f)
                Ui.Run(Sub() f.SettingsBtn.PerformClick())
                ' Triggered sweep at 1 V: the 0.5 V pulses never reach it.
                Ui.Run(
                    Sub()
                        ' The hardware trigger switches the sweep to TRIG mode, and the level of 1
                        ' V is above the 0.5 V peak.
                        Globals.myControls.HWTrigBtn.Checked = True
                        Globals.myControls.TrigLevSet.Value = 1
                        Globals.myControls.Close()
                    End Sub)
                Assert.Equal({"TRIG", "1"}, {Query(":TRIG:SWE?"), Query(":TRIG:LEV? CHAN1")})
                Ui.Run(Sub() f.SingDisplay.Checked = True)
                ' Without a trigger the single acquisition still ends with the same status text,
                ' and the failure shows only in the alert and dataValid.
                StartAndWait(f, "Single Acquisition Complete")
                Assert.Equal("Signal Timeout...Check Trigger", Ui.Run(Function() ORA.IMain.AlertMessage))
                Assert.False(Globals.dataValid)
            End Sub)
    End Sub
End Class
