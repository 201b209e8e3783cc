' Test helper: the program's own start, once per test run, as the README starts it: the oscilloscope
' stand-in first (at the configuration's address, serving a recording made for it), then ORA, the
' main form, on the test UI thread. ORA_Load configures remoting and opens the scope, which can only
' happen once in a process, so every test of the main window shares this one.
Imports System.Diagnostics
Imports System.IO

Friend Module MainWindow
    Private window As ORA
    Friend ScopeStandIn As Process
    Friend ScopeRecording As String

    Friend Function Open() As ORA
        If window IsNot Nothing Then Return window
        Dim bin = Path.GetDirectoryName(GetType(ORA).Assembly.Location)
        ScopeRecording = Signals.PulsedRecording(Path.Combine(Signals.TempFolder("scope"), "scope.bin"))
        ScopeStandIn = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(bin, "ScopeStandIn.exe") & """ 5025 """ & ScopeRecording & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ScopeStandIn.StandardOutput.ReadLine()   ' "listening on 127.0.0.1:5025"
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not ScopeStandIn.HasExited Then ScopeStandIn.Kill()
        ' ORA_Load reads <AssemblyName>.exe.config from the working directory, as the README starts it.
        Environment.CurrentDirectory = bin
        window = Ui.Run(Function()
                            Dim f As New ORA()
                            f.Show()
                            Return f
                        End Function)
        Environment.CurrentDirectory = bin
        Return window
    End Function
End Module
