' Test helper: the program's own start, once per test run, as the README starts it: the oscilloscope
' stand-in first, serving a recording made for it, then ORA, the main form, on the test UI thread.
' The shipped configuration files are copied to a folder of the run's own with free ports and a data
' folder of its own put in, so that runs side by side do not meet. ORA_Load configures remoting and
' opens the scope, which can only happen once in a process, so every test of the main window shares it.
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms

Friend Module MainWindow
    Private window As ORA
    Friend ScopeStandIn As Process
    Friend ScopePort As Integer
    Friend RemotePort As Integer
    Friend RunFolder As String
    ''' <summary>Where the start left the data input: the model's choice after the licence check.</summary>
    Friend StartInput As DataInputSource

    Friend Function Open() As ORA
        If window IsNot Nothing Then Return window
        Dim bin = Path.GetDirectoryName(GetType(ORA).Assembly.Location)
        RunFolder = Signals.TempFolder("run")
        ScopePort = FreePort()
        RemotePort = FreePort()
        Dim recording = Signals.PulsedRecording(Path.Combine(RunFolder, "scope", "scope.bin"))
        ScopeStandIn = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(bin, "ScopeStandIn.exe") & """ " & ScopePort & " """ & recording & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ScopeStandIn.StandardOutput.ReadLine()
        ScopeStandIn.StandardOutput.ReadLine()   ' "listening on 127.0.0.1:<port>"
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not ScopeStandIn.HasExited Then ScopeStandIn.Kill()

        Dim config = File.ReadAllText(Path.Combine(bin, "Config", "OSA Configuration File.xml"))
        config = config.Replace("::5025::", "::" & ScopePort & "::").Replace("/var/tmp/OscopeRADARAnalyzer/", RunFolder & "/")
        Directory.CreateDirectory(Path.Combine(RunFolder, "Config"))
        File.WriteAllText(Path.Combine(RunFolder, "Config", "OSA Configuration File.xml"), config)
        ' Globals makes its forms when first touched: on the UI thread, so that they and the
        ' background workers' completions (posted to the first control's thread) belong to it.
        Ui.Run(Sub() Globals.sPathConfig = RunFolder & "/Config/")
        ' ORA_Load reads <AssemblyName>.exe.config from the working directory, as the README starts it.
        Dim remoting = File.ReadAllText(Path.Combine(bin, "OscopeRADARAnalyzer.exe.config")).Replace("port=""8085""", "port=""" & RemotePort & """")
        File.WriteAllText(Path.Combine(RunFolder, "OscopeRADARAnalyzer.exe.config"), remoting)
        Environment.CurrentDirectory = RunFolder
        window = Ui.Run(Function()
                            ' ORA's default instance, as MyApplication.OnCreateMainForm makes it: the
                            ' program reaches its main window through it (ORA.Show(), ORA.oStream).
                            Dim f = Global.Oscope_RADAR_Analyzer.My.MyProject.Forms.ORA
                            f.Show()
                            Return f
                        End Function)
        StartInput = Globals.DataInput
        Environment.CurrentDirectory = RunFolder
        Return window
    End Function

    Private Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function
End Module

Friend Module State
    ''' <summary>Keeps the fields of a type (its Shared ones when target is Nothing); returns what puts them back.</summary>
    Friend Function Keep(type As Type, target As Object) As Action
        Dim flags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or If(target Is Nothing, Reflection.BindingFlags.Static, Reflection.BindingFlags.Instance)
        Dim fields = type.GetFields(flags).Where(Function(x) Not x.IsInitOnly AndAlso Not x.IsLiteral).ToArray()
        Dim values = fields.Select(Function(x) x.GetValue(target)).ToArray()
        Return Sub()
                   For i = 0 To fields.Length - 1
                       fields(i).SetValue(target, values(i))
                   Next
               End Sub
    End Function
End Module

Friend Module Licence
    ''' <summary>
    ''' Runs test as a passed licence check leaves the program (MainModel.InitializeORA): the session to
    ''' the stand-in opened and set up (reset) by InitialHardwareSetup, HWLicensed, the hardware input
    ''' (EnableHWInput, as ORA_Load), the window's controls that simulation mode turns off turned on, and
    ''' the acquisition stopped. Afterwards the session is closed, the Globals and the model's fields put
    ''' back, and the window in simulation mode again with Start as it was, as the start left them.
    ''' </summary>
    Friend Sub Behind(test As Action(Of ORA))
        Dim f = MainWindow.Open()
        Dim restore = {Keep(GetType(Globals), Nothing), Keep(ORA.IMain.GetType(), ORA.IMain)}
        Dim startEnabled = Ui.Run(Function() f.StartBtn.Enabled)
        Ui.Run(Sub()
                   Globals.rm = New VisaComLib.ResourceManagerClass
                   Globals.oSC = New VisaComLib.FormattedIO488Class
                   ORA.IMain.InitialHardwareSetup(Globals.HardwarePresent, Globals.SerialNumber, Globals.OptionID)
                   Globals.HWLicensed = True
                   f.EnableHWInput()
                   f.MainGroup.Enabled = True : f.AcqGroup.Enabled = True : f.TimeGroup.Enabled = True
                   f.SettingsBtn.Visible = True : f.SettingsBtn.Enabled = True
                   f.CH1FreqPhaseBtn.Visible = True : f.CH2FreqPhaseBtn.Visible = True
                   For Each m In {f.PresetToolStripMenuItem, f.StateToolStripMenuItem, f.StateToolStripMenuItem1, f.SaveSignalToolStripMenuItem, f.SignalRF2ToolStripMenuItem,
                                  f.SignalRF3ToolStripMenuItem, f.SignalRF4ToolStripMenuItem, f.ControlToolStripMenuItem, f.UtilitiesToolStripMenuItem, f.ADCParameterCalculatorToolStripMenuItem}
                       m.Enabled = True
                   Next
                   f.StopBtn.PerformClick()
               End Sub)
        Try
            test(f)
        Finally
            Ui.Run(Sub()
                       Application.DoEvents()
                       Globals.oSC.IO.Close()
                       For Each r In restore
                           r()
                       Next
                       f.SetSimulationMode()
                       f.StartBtn.Enabled = startEnabled
                   End Sub)
        End Try
    End Sub

    ''' <summary>Asks the stand-in over the program's own session, from the test thread.</summary>
    Friend Function Query(q As String) As String
        Return Ui.Run(Function()
                          Globals.oSC.WriteString(q)
                          Return Globals.oSC.ReadString().Trim()
                      End Function)
    End Function
End Module
