' Tests of the remote job: a host's IRemoteApp calls reach RemotingModel in the running main window over
' the real TCP channel that ORA_Load configures (tcp://127.0.0.1:<RemotePort>/RemoteApp), as the
' example client connects. The answers are the program's own.
' RemotingModel runs each call on a remoting thread and its window handlers touch the controls from
' there; the calls are made while the UI thread waits in Ui.Run, so that it paints nothing meanwhile.
Imports System.IO
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports Xunit

Public Class RemoteTests
    Private Shared Function Remote() As IRemoteApp
        MainWindow.Open()
        Return CType(Activator.GetObject(GetType(IRemoteApp), "tcp://127.0.0.1:" & MainWindow.RemotePort & "/RemoteApp"), IRemoteApp)
    End Function

    <Fact>
    Public Sub ReadsIdentityAndRunningStatus()
        Dim app = Remote()
        Dim f = MainWindow.Open()
        Dim status = Globals.Status
        Try
            Globals.Status = StatusValues.Idle
            Ui.Run(Sub()
                       ' The program's version, then the oscilloscope's *IDN? reply read at the start.
                       Assert.StartsWith("OSA:02.01.0058,STANDIN,SCOPE,SN0000001,", app.IDNReply())
                       Assert.Equal(CStr(CInt(StatusValues.Idle)), app.RunningStatus())
                       Assert.Equal("Remote Message", f.StatusDisplay.Text)
                   End Sub)
        Finally
            Globals.Status = status
        End Try
    End Sub

    <Fact>
    Public Sub SetsModeAndMeasurementAndTheMainWindowFollows()
        Dim app = Remote()
        Dim segments = Globals.nbrSegments, measurement = Globals.Measurement
        Licence.Behind(Sub(f)
                           Try
                               Ui.Run(Sub()
                                          app.ModeSet(0, 1)
                                          Assert.Equal("SingleSweep", app.ModeRead())
                                          Assert.True(f.SingDisplay.Checked)
                                          app.MeasurementSet(2)
                                          Assert.Equal("FrequencyVersusTime", app.MeasurementRead())
                                          Assert.Equal(2, f.DisplaySelect.SelectedIndex)
                                          Assert.True(f.FreqTimeBox.Visible)
                                      End Sub)
                           Finally
                               Ui.Run(Sub()
                                          app.ModeSet(1, segments)
                                          app.MeasurementSet(measurement)
                                      End Sub)
                           End Try
                       End Sub)
        Assert.True(Ui.Run(Function() MainWindow.Open().ContDisplay.Checked))
    End Sub

    <Fact>
    Public Sub SavesTheStateToAFileAndRecallsIt()
        Dim app = Remote()
        Dim f = MainWindow.Open()
        Dim measurement = Globals.Measurement
        Dim file = Path.Combine(Signals.TempFolder("remote-state"), "state.xml")
        Try
            Ui.Run(Sub()
                       app.MeasurementSet(3)
                       app.SaveState(file)
                       Assert.Contains("<Measurement>4</Measurement>", IO.File.ReadAllText(file))
                       app.MeasurementSet(1)
                       Assert.Equal("PowerVersusTime", app.MeasurementRead())
                       app.RecallState(file)
                       Assert.Equal("PhaseVersusTime", app.MeasurementRead())
                       Assert.Equal(3, f.DisplaySelect.SelectedIndex)
                   End Sub)
        Finally
            Ui.Run(Sub()
                       app.MeasurementSet(measurement)
                       f.FreezeScale.Checked = False
                   End Sub)
        End Try
    End Sub

    ''' <summary>Pulses as Signals makes them, each on its own carrier: 100 MHz, then 20 MHz more per pulse.</summary>
    Private Shared Function SteppedCarrier(folder As String) As String
        Dim rf(Signals.Samples - 1) As Double, det(Signals.Samples - 1) As Double
        For i = 0 To Signals.Samples - 1
            Dim t = i * Signals.SampleInterval
            If Signals.InPulse(t) Then
                Dim pulse = Math.Floor((t - 0.000001) / Signals.PulseRepetition)
                rf(i) = Signals.Amplitude * Math.Sin(2 * Math.PI * (Signals.Carrier + pulse * 20000000.0) * t)
                det(i) = Signals.Amplitude
            End If
        Next
        Signals.WriteBin(Path.Combine(folder, "cw.bin"), rf)
        Signals.WriteBin(Path.Combine(folder, "cwDET.bin"), det)
        Return Path.Combine(folder, "cw.bin")
    End Function

    <Fact>
    Public Sub RunsCWAnalysisOnTheCurrentFrequencyDataAndReadsItsNumbers()
        Dim app = Remote()
        Dim measurement = Globals.Measurement, input = Globals.DataInput
        Dim folder = Signals.TempFolder("remote-cw")
        Dim rf = SteppedCarrier(folder)
        Try
            Ui.Run(Sub()
                       ' The host picks frequency vs time; the recording recalled then gives the current frequency data.
                       app.MeasurementSet(2)
                       ORA.IMain.RecallRecordingFile(rf, Path.Combine(folder, "cwDET.bin"))
                       app.RunCWAnalysis(1)
                       Assert.Equal(1, app.CheckOpComplete())
                       ' A channel beyond the four completes too.
                       app.RunCWAnalysis(5)
                       Assert.Equal(1, app.CheckOpComplete())
                       ' Column 0 numbers the CW segments; in Hz, 4 is a segment's start frequency, 6 its end, 11 its maximum.
                       Dim entries = app.GetCWNumberDataAll(1, 0)
                       Assert.Equal(Enumerable.Range(1, entries.Length).Select(Function(n) CDbl(n)), entries)
                       Assert.InRange(app.GetCWNumberDataAll(1, 4)(0), 99000000.0, 101000000.0)
                       Assert.InRange(app.GetCWNumberDataIndex(1, 6, entries.Length), 179000000.0, 181000000.0)
                       Dim maxima = app.GetCWNumberDataAll(1, 11)
                       Assert.InRange(maxima.Max(), 179000000.0, 181000000.0)
                       ' A filter on the maximum (in MHz): only the segments reaching above 150 MHz.
                       Assert.Equal(maxima.Where(Function(hz) hz > 150000000.0), app.GetCWNumberData(1, 11, 11, ">", 150, 0))
                       ' No such segment: the answer is 0 and the error waits for CheckErrorStatus until cleared.
                       Assert.Equal(0.0, app.GetCWNumberDataIndex(1, 8, entries.Length + 5))
                       Assert.NotEqual("", app.CheckErrorStatus())
                       app.ClearErrorStatus()
                       Assert.Equal("", app.CheckErrorStatus())
                   End Sub)
        Finally
            Ui.Run(Sub() app.MeasurementSet(measurement))
            Globals.DataInput = input
        End Try
    End Sub

    ''' <summary>
    ''' Pulses: six segments of 100 MHz at 0.5 V, 1 us and 2 us wide alternately (SegmentFolder). CW: a
    ''' carrier of 10 us each at 100 MHz, 130 MHz, a ramp of +1 MHz/us from 70 MHz and one of -1 MHz/us
    ''' from 110 MHz, analysed with a 20 % margin and the graphs on.
    ''' </summary>
    <Fact>
    Public Sub PulseAndCWAnswersComeInTheWindowsUnitsAndTheCWSettingsReachTheAnalysis()
        Dim app = Remote()
        Dim measurement = Globals.Measurement
        Dim restore = {Keep(GetType(Globals), Nothing), Keep(ORA.IMain.GetType(), ORA.IMain)}
        Dim cwd = Environment.CurrentDirectory
        Dim folder = Signals.TempFolder("remote-ramps")
        Dim rf(39999) As Double, det(39999) As Double, phase = 0.0
        For i = 0 To rf.Length - 1
            Dim us = i / 1000.0
            rf(i) = Signals.Amplitude * Math.Sin(phase)
            det(i) = Signals.Amplitude
            phase += 2 * Math.PI * {100, 130, 50 + us, 140 - us}(CInt(Math.Floor(us / 10))) * 1000000.0 * Signals.SampleInterval
        Next
        Signals.WriteBin(Path.Combine(folder, "ramps.bin"), rf)
        Signals.WriteBin(Path.Combine(folder, "rampsDET.bin"), det)
        Globals.sPulseCurrentAnalysisPath = SegmentFolder.Write(6, False)
        Try
            Ui.Run(Sub()
                       app.RunPulseAnalysis(1)
                       Assert.Equal(0.000002, app.GetPulseNumberDataIndex(1, 2, 2), 9)
                       ' The detector peak in dBm, as the analyzer window shows it: 0.5 V against 0.195 V.
                       Assert.Equal(20 * Math.Log10(0.5 / 0.195), app.GetPulseNumberDataIndex(1, 10, 3), 2)
                       app.ShowCWGraphs(False)
                       Assert.False(ORA.IMain.bPlotCWAnalysisData)
                       app.ShowCWGraphs(True)
                       Assert.True(ORA.IMain.bPlotCWAnalysisData)
                       app.CWThreshold(10000000)
                       app.StartStopMargin(20)
                       app.MeasurementSet(2)
                       ORA.IMain.RecallRecordingFile(Path.Combine(folder, "ramps.bin"), Path.Combine(folder, "rampsDET.bin"))
                       app.RunCWAnalysis(1)
                       Assert.Equal({0.0, 0, 1, -1}, app.GetCWNumberDataAll(1, 14))
                       Assert.All(app.GetCWNumberDataAll(1, 3), Sub(s) Assert.InRange(s, 0.000009, 0.000011))
                       ' The rising ramp 20 % in: 72 MHz.
                       Assert.InRange(app.GetCWNumberDataAll(1, 5)(2), 71500000.0, 72500000.0)
                   End Sub)
        Finally
            Ui.Run(Sub() app.MeasurementSet(measurement))
            For Each r In restore
                r()
            Next
            Environment.CurrentDirectory = cwd
        End Try
    End Sub
End Class
