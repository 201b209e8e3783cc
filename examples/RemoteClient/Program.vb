' Example remote host: the host's part and no more. Connects to the running program's remote
' interface and calls the IRemoteApp members named on the command line, printing what comes back.
'   RemoteClient.exe [<port>] <Member> [<argument> ...] [<Member> [<argument> ...] ...]
' Each member takes as many arguments as it has parameters; port 8085 if left out.
' Example: RemoteClient.exe 8085 IDNReply RunningStatus MeasurementSet 2 MeasurementRead
Imports System.Globalization
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote

Module Program
    Function Main(args As String()) As Integer
        Dim port As Integer = 8085
        Dim i As Integer = 0
        If args.Length > 0 AndAlso Integer.TryParse(args(0), port) Then i = 1 Else port = 8085
        If i >= args.Length Then
            Console.Error.WriteLine("usage: RemoteClient.exe [<port>] <Member> [<argument> ...] ...")
            Return 2
        End If

        ChannelServices.RegisterChannel(New TcpClientChannel(), False)
        Dim app = CType(Activator.GetObject(GetType(IRemoteApp), "tcp://127.0.0.1:" & port & "/RemoteApp"), IRemoteApp)

        While i < args.Length
            Dim member = GetType(IRemoteApp).GetMethod(args(i))
            If member Is Nothing Then
                Console.Error.WriteLine(args(i) & ": no such IRemoteApp member")
                Return 2
            End If
            Dim parameters = member.GetParameters()
            If parameters.Length > args.Length - i - 1 Then
                Console.Error.WriteLine(member.Name & ": needs " & parameters.Length & " argument(s)")
                Return 2
            End If
            Dim values(parameters.Length - 1) As Object
            For p = 0 To parameters.Length - 1
                values(p) = Convert.ChangeType(args(i + 1 + p), parameters(p).ParameterType, CultureInfo.InvariantCulture)
            Next
            Dim result = member.Invoke(app, values)
            Console.WriteLine(member.Name & " " & String.Join(" ", args, i + 1, parameters.Length) & " -> " & Show(result, member.ReturnType))
            i += 1 + parameters.Length
        End While
        Return 0
    End Function

    Private Function Show(result As Object, type As Type) As String
        If type Is GetType(Void) Then Return "done"
        If TypeOf result Is Double() Then Return String.Join(" ", CType(result, Double()).Select(Function(d) Convert.ToString(d, CultureInfo.InvariantCulture)))
        Return Convert.ToString(result, CultureInfo.InvariantCulture)
    End Function
End Module
