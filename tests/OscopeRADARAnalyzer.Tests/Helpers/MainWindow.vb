' Test helper: the program's own start, once per test run, as the README starts it: the oscilloscope
' stand-in first, serving a recording made for it, then ORA, the main form, on the test UI thread.
' The shipped configuration files are copied to a folder of the run's own with free ports and a data
' folder of its own put in, so that runs side by side do not meet. ORA_Load configures remoting and
' opens the scope, which can only happen once in a process, so every test of the main window shares it.
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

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
