' Tests of the main window's menu items, scale buttons and per-division links as their Handles
' clauses join them, and of the Pulsed RF Settings Calculator that Help > ADC Parameter Calculator
' opens. Jobs that need the oscilloscope run behind the licence check (Licence.Behind).
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Arction.LightningChartUltimate.Axes
Imports CenterSpace.NMath.Core
Imports Xunit

Public Class MenuTests
    Private Const ExitChild As String = "ORA_TESTS_CONFIRM_EXIT"

    Private Shared Function Scope(query As String) As String
        Globals.oSC.WriteString(query)
        Return Globals.oSC.ReadString().Trim()
    End Function

    ''' <summary>
    ''' Runs action on the UI thread with the chart's X axis at 0..20 (2 per division) and its Y axis at
    ''' -1..1 (0.25 per division), in per-division or scroll mode; puts the axes and the mode back.
    ''' </summary>
    Private Shared Sub OnAxes(perDivision As Boolean, action As Action(Of AxisBase, AxisBase))
        Ui.Run(Sub()
                   Dim x = Globals.chart.ViewXY.XAxis, y = Globals.chart.ViewXY.YAxes(0)
                   Dim kept = {x.Minimum, x.Maximum, x.MajorDiv, y.Minimum, y.Maximum, y.MajorDiv}
                   Try
                       Globals.bPerDivisionControl = perDivision
                       x.Minimum = 0 : x.Maximum = 20 : x.MajorDiv = 2
                       y.Minimum = -1 : y.Maximum = 1 : y.MajorDiv = 0.25
                       action(x, y)
                   Finally
                       Globals.bPerDivisionControl = True
                       x.Minimum = kept(0) : x.Maximum = kept(1) : x.MajorDiv = kept(2)
                       y.Minimum = kept(3) : y.Maximum = kept(4) : y.MajorDiv = kept(5)
                   End Try
               End Sub)
    End Sub

    Private Shared Sub Near(expected As Double(), ParamArray actual As Double())
        For i = 0 To expected.Length - 1
            Assert.Equal(expected(i), actual(i), 9)
        Next
    End Sub

    Private Shared Sub ClickLink(link As LinkLabel)
        ' A LinkLabel has no PerformClick: raise LinkClicked as a click on its link does, when the
        ' user can reach it.
        Assert.True(link.CanSelect)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(link, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    <Fact>
    Public Sub ControlStartAndStopRunAndIdleTheAcquisition()
        Dim f = MainWindow.Open()
        Licence.Behind(Sub(w)
                        Ui.Run(Sub() f.StartToolStripMenuItem.PerformClick())
                        Try
                            Assert.Equal(StatusValues.Running, Globals.Status)
                            ' The sweeps read the stand-in's recording: the highest sample of the
                            ' 100 MHz carrier at 1 GSa/s lies 72 degrees into its cycle.
                            Assert.True(Ui.WaitFor(Function() Globals.CH1Data.Length > 1))
                            Assert.Equal(Signals.Amplitude * Math.Sin(0.4 * Math.PI), Globals.CH1Data.Max(), 3)
                        Finally
                            Ui.Run(Sub() f.StopToolStripMenuItem.PerformClick())
                            Threading.Thread.Sleep(1000)   ' the sweep in flight ends
                        End Try
                        Assert.Equal(StatusValues.Idle, Globals.Status)
                        Assert.False(Globals.bContinuousSweep)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ControlHWInputSelectAndLocalTakeTheHardwareBack()
        Dim f = MainWindow.Open()
        Licence.Behind(Sub(w)
                        Ui.Run(Sub()
                                   f.DisableHWInput()   ' as a recalled recording leaves it
                                   ORA.IMain.bShowCWControlPanelGUI = False
                                   f.HWInputSelectToolStripMenuItem.PerformClick()
                                   f.LocalToolStripMenuItem.PerformClick()
                                   Assert.Equal("Data Source:HW", f.SourceLabel.Text)
                                   Assert.Equal(DataInputSource.Hardware, Globals.DataInput)
                                   Assert.True(f.StartBtn.Enabled)
                                   Assert.True(ORA.IMain.bShowCWControlPanelGUI)
                               End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub ReferenceClockItemsSetTheScopesReference()
        Dim f = MainWindow.Open()
        Licence.Behind(Sub(w)
                        Ui.Run(Sub()
                                   f.ExtClkMenu.PerformClick()
                                   Assert.Equal("1", Scope(":TIM:REFC?"))
                                   f.InternalToolStripMenuItem.PerformClick()
                                   Assert.Equal("0", Scope(":TIM:REFC?"))
                               End Sub)
                    End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Dim f = MainWindow.Open()
        Dim shown As String = Nothing
        Ui.Drivers(GetType(HelpAboutForm)) = Sub(d)
                                                 shown = CType(d, HelpAboutForm).HelpVerlbl.Text
                                                 d.DialogResult = DialogResult.OK
                                             End Sub
        Try
            Ui.Run(Sub() f.AboutAgilentPulseAnalyzerToolStripMenuItem.PerformClick())
        Finally
            Ui.Drivers.Remove(GetType(HelpAboutForm))
        End Try
        Assert.Equal("02.01.0058", shown)
    End Sub

    <Fact>
    Public Sub HelpSaysWhenTheGuideCannotBeOpened()
        ' The program folder ships no Help\OSA User's Guide.pdf (and this machine has no viewer).
        Dim f = MainWindow.Open()
        Dim before = Ui.Messages.Count
        Ui.Run(Sub() f.HelpOnRFPulseAnalyzerToolStripMenuItem.PerformClick())
        Assert.Equal("Help File Not Found", Ui.Messages.Skip(before).Single())
    End Sub

    ''' <summary>
    ''' Confirm ends the process (ExitApplication ends with End), so the test runs a second copy of
    ''' itself under the same runner: that run starts the program as MainWindow does and clicks
    ''' Confirm. Seen from here the run ends in the middle of the test with exit code 0 (End), before
    ''' the runner can finish, where a run left going would fail the test after 20 s.
    ''' </summary>
    <Fact>
    Public Sub ConfirmExitsTheApplication()
        If Environment.GetEnvironmentVariable(ExitChild) = "1" Then
            Dim child = MainWindow.Open()
            Ui.Run(Sub() child.ConfirmYToolStripMenuItem.PerformClick())
            Threading.Thread.Sleep(20000)
            Assert.Fail("Exit > Confirm left the program running")
        End If
        Dim args = String.Format("""{0}"" ""{1}"" -method ""{2}.{3}"" -parallel none -appdomains denied",
                                 Reflection.Assembly.GetEntryAssembly().Location, GetType(MenuTests).Assembly.Location,
                                 GetType(MenuTests).FullName, NameOf(ConfirmExitsTheApplication))
        Dim start As New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables(ExitChild) = "1"
        Using run = Process.Start(start)
            Dim output = run.StandardOutput.ReadToEndAsync()
            If Not run.WaitForExit(90000) Then run.Kill()
            Assert.Contains("Starting:", output.Result)
            Assert.DoesNotContain("Finished:", output.Result)
            Assert.Equal(0, run.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub PrintScreenWritesTheWindowAsBmpAndThePickedFormat()
        Dim f = MainWindow.Open()
        Dim folder = Signals.TempFolder("screen")
        Ui.Answer(Path.Combine(folder, "shot.png"))
        Ui.Run(Sub() f.PrintScreenToolStripMenuItem.PerformClick())
        Dim size = Ui.Run(Function() f.ClientSize)
        ' ConvertBMP names the converted file after the ImageFormat: "Png".
        Using bmp As New Bitmap(Path.Combine(folder, "shot.bmp")), png = Image.FromFile(Path.Combine(folder, "shot.Png"))
            Assert.Equal(size, bmp.Size)
            Assert.Equal(size, png.Size)
            Assert.Equal(Imaging.ImageFormat.Png.Guid, png.RawFormat.Guid)
        End Using
        Assert.StartsWith("Screen Saved to: ", Ui.Run(Function() f.StatusDisplay.Text))
    End Sub

    <Fact>
    Public Sub AveragedPhaseItemsSaveEachDetectorsAverage()
        Dim f = MainWindow.Open()
        Dim folder = Signals.TempFolder("phase")
        Dim kept = {Globals.wfmPTXAxis, Globals.wfmPTAvg, Globals.wfmPTAvgFinal, Globals.wfmPTAvg2, Globals.wfmPTAvgFinal2}
        Try
            ' Phase against time (us) across one pulse, averaged: DT1 ramps, DT2 is its negative.
            Globals.wfmPTXAxis = New DoubleVector({1.0, 1.5, 2.0})
            Globals.wfmPTAvg = New DoubleVector({10.0, 20.0, 30.0})
            Globals.wfmPTAvgFinal = Globals.wfmPTAvg
            Globals.wfmPTAvg2 = New DoubleVector({-10.0, -20.0, -30.0})
            Globals.wfmPTAvgFinal2 = Globals.wfmPTAvg2
            Ui.Answer(Path.Combine(folder, "dt1"), Path.Combine(folder, "dt2"))
            Ui.Run(Sub()
                       f.RF1AverageToolStripMenuItem.PerformClick()
                       f.RF2AverageToolStripMenuItem1.PerformClick()
                   End Sub)
            Dim dt1 = File.ReadAllLines(Path.Combine(folder, "dt1.csv"))
            Assert.StartsWith("DT1 Averaged Phase vs Time with, " & Globals.FTAverages & " , Averages", dt1(0))
            Assert.Equal({"3,", "XY Data ,", "1,10", "1.5,20", "2,30"}, dt1.Skip(1))
            Assert.Equal({"1,-10", "1.5,-20", "2,-30"}, File.ReadAllLines(Path.Combine(folder, "dt2.csv")).Skip(3))
        Finally
            Globals.wfmPTXAxis = kept(0) : Globals.wfmPTAvg = kept(1) : Globals.wfmPTAvgFinal = kept(2)
            Globals.wfmPTAvg2 = kept(3) : Globals.wfmPTAvgFinal2 = kept(4)
        End Try
    End Sub

    <Fact>
    Public Sub ScaleButtonsStepThePerDivisionOneRung()
        Dim f = MainWindow.Open()
        OnAxes(True, Sub(x, y)
                         f.YAxisUp.PerformClick()             ' 0.25 -> 0.4 per division about the centre
                         Near({-2.0, 2.0, 0.4}, y.Minimum, y.Maximum, y.MajorDiv)
                         f.YAxisDown.PerformClick()
                         Near({-1.0, 1.0, 0.2}, y.Minimum, y.Maximum, y.MajorDiv)
                         f.ScaleRndVoltsUpBtn.PerformClick()  ' 2 -> 5 per division from 0
                         Near({0.0, 50.0, 5.0}, x.Minimum, x.Maximum, x.MajorDiv)
                         f.ScaleRndVoltsDnBtn.PerformClick()
                         Near({0.0, 20.0, 2.0}, x.Minimum, x.Maximum, x.MajorDiv)
                     End Sub)
    End Sub

    <Fact>
    Public Sub InScrollModeTheScaleButtonsShiftTheAxesOneDivision()
        Dim f = MainWindow.Open()
        OnAxes(False, Sub(x, y)
                          f.YAxisUp.PerformClick()
                          f.ScaleRndVoltsDnBtn.PerformClick()
                          Near({-0.75, 1.25, -2.0, 18.0}, y.Minimum, y.Maximum, x.Minimum, x.Maximum)
                          f.YAxisDown.PerformClick()
                          f.ScaleRndVoltsUpBtn.PerformClick()
                          Near({-1.0, 1.0, 0.0, 20.0}, y.Minimum, y.Maximum, x.Minimum, x.Maximum)
                      End Sub)
    End Sub

    <Fact>
    Public Sub PerDivisionLinksSetTheAxisFromTheEnteredValue()
        Dim f = MainWindow.Open()
        Assert.Equal(0, Ui.Run(Function() f.UnitsBox.SelectedIndex))   ' us: the entry is taken as it is
        Ui.Answer("0.5", "5", "volts")
        OnAxes(True, Sub(x, y)
                         ClickLink(f.YPerDivA)   ' 0.5 per division about the centre 0
                         ClickLink(f.XPerDivA)   ' 5 per division from the minimum
                         Near({-2.5, 2.5, 0.0, 50.0}, y.Minimum, y.Maximum, x.Minimum, x.Maximum)
                         ClickLink(f.YPerDivA)   ' not a number: refused, the axis stays
                         Near({-2.5, 2.5}, y.Minimum, y.Maximum)
                         Assert.Equal("Enter a valid number", f.StatusDisplay.Text)
                         ' In ms the entry offered is the present 5 ms per division in us (5000): taken as offered, the axis stays.
                         Globals.bHoldExecute = True
                         f.UnitsBox.SelectedIndex = 1
                         Try
                             ClickLink(f.XPerDivA)
                             Near({0.0, 50.0}, x.Minimum, x.Maximum)
                         Finally
                             f.UnitsBox.SelectedIndex = 0
                             Globals.bHoldExecute = False
                         End Try
                     End Sub)
    End Sub

    <Fact>
    Public Sub FreezeScaleFreezesTheModelsAutoscaling()
        Dim f = MainWindow.Open()
        Ui.Run(Sub()
                   Try
                       f.FreezeScale.Checked = True
                       Assert.True(ORA.IMain.bFreezeAutoscaling)
                   Finally
                       f.FreezeScale.Checked = False
                   End Try
                   Assert.False(ORA.IMain.bFreezeAutoscaling)
               End Sub)
    End Sub

    <Fact>
    Public Sub ADCParameterCalculatorOpensTheCalculatorThatComputesFromItsFields()
        Dim f = MainWindow.Open()
        ' Simulation mode disables the item; a licensed program leaves it enabled.
        Licence.Behind(Sub(w)
                           ORA.IMain.dTimeOut = 7
                           Dim horizontal = Function() {Scope(":ACQ:POIN?"), Scope(":ACQ:SRAT?"), CStr(ORA.IMain.dTimeOut)}
                           Ui.Run(Sub()
                                      Dim before = horizontal()
                                      f.ADCParameterCalculatorToolStripMenuItem.PerformClick()
                                      Dim calc = Application.OpenForms.OfType(Of TCalculator)().Single()
                                      Try
                                          Assert.Equal("Pulsed RF Settings Calculator", calc.Text)
                                          ' Empty fields: the PRI falls back to 10 us x 100 pulses, the RF to 1000 MHz.
                                          calc.PRIBox.Text = "" : calc.SampFreqBox.Text = ""
                                          calc.CalcButton.PerformClick()
                                          Assert.Equal({"10.0", "100", "1000"}, {calc.PRIBox.Text, calc.NumPulsesBox.Text, calc.SampFreqBox.Text})
                                          Assert.Equal({"0.5", "2000", "2000000"}, {calc.TimeOutResult.Text, calc.SRateValResult.Text, calc.MemValResult.Text})
                                          ' Letters for the RF fall back to 1000 MHz too.
                                          calc.SampFreqBox.Text = "abc"
                                          calc.CalcButton.PerformClick()
                                          Assert.Equal("1000", calc.SampFreqBox.Text)
                                      Finally
                                          calc.Close()
                                      End Try
                                      ' Closed without Apply: the scope and the timeout stay as they were.
                                      Assert.Equal(before, horizontal())
                                      f.ADCParameterCalculatorToolStripMenuItem.PerformClick()
                                      calc = Application.OpenForms.OfType(Of TCalculator)().Single()
                                      ' The recording's pulses: every 4 us, five of them, on 100 MHz.
                                      calc.PRIBox.Text = "4" : calc.NumPulsesBox.Text = "5" : calc.SampFreqBox.Text = "100"
                                      calc.CalcButton.PerformClick()
                                      ' 20 us of capture: the 0.5 s least timeout, 2 x 100 MHz -> 200 MSa/s, 4000 points.
                                      Assert.Equal({"0.5", "200", "4000"}, {calc.TimeOutResult.Text, calc.SRateValResult.Text, calc.MemValResult.Text})
                                      ' Apply: the points and rate go to the scope, the timeout to the model.
                                      calc.ApplyButton.PerformClick()
                                      Assert.Equal({"4000", "200000000", "0.5"}, horizontal())
                                  End Sub)
                       End Sub)
    End Sub
End Class
