' Test helper: one UI thread for the whole run. Every form of the program is made and driven on it,
' and the dialogs the program opens there are answered as a user would answer them.
Imports System.Threading
Imports System.Windows.Forms

Friend Module Ui
    Private ReadOnly started As New ManualResetEvent(False)
    Private pump As Control
    Private ReadOnly answers As New Queue(Of String)
    ''' <summary>The texts of the message boxes the program showed, oldest first.</summary>
    Friend ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' What a modal window of the program's own gets instead of an answer, by its type: the test works
    ''' it itself (ticks its boxes, clicks its button), or does nothing to leave it open.
    ''' </summary>
    Friend ReadOnly Drivers As New Dictionary(Of Type, Action(Of Form))

    Private Sub EnsureStarted()
        If pump IsNot Nothing Then Return
        Dim t As New Thread(
            Sub()
                ' Mono's double buffer now and then fails inside a paint (Region.Exclude, GDI+
                ' InvalidParameter); unhandled, that closes every form of the thread. The run notes it
                ' and goes on, as the window repaints at its next paint.
                AddHandler Application.ThreadException, Sub(sender, e) Console.Error.WriteLine("UI thread: " & e.Exception.Message)
                pump = New Control()
                pump.CreateControl()
                Dim handle = pump.Handle
                ' Mono posts the callbacks of every UI synchronization context (BackgroundWorker
                ' completions among them) to one control, made by the thread that made the first
                ' control of the process. A test method that reads Globals directly makes Globals'
                ' forms on the test thread when it is compiled, and that thread runs no messages:
                ' the callbacks go to this thread's control instead.
                GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, pump)
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 150}
                AddHandler timer.Tick, AddressOf AnswerOpenDialogs
                timer.Start()
                started.Set()
                Try
                    Application.Run()
                Catch ex As ThreadAbortException
                    ' The runner ends this thread when the run is over.
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        started.WaitOne()
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it; its exception is rethrown here.</summary>
    Friend Sub Run(action As Action)
        Run(Of Object)(Function()
                           action()
                           Return Nothing
                       End Function)
    End Sub

    Friend Function Run(Of T)(f As Func(Of T)) As T
        EnsureStarted()
        Dim result As T
        Dim failure As Exception = Nothing
        pump.Invoke(CType(Sub()
                              Try
                                  result = f()
                              Catch ex As Exception
                                  failure = ex
                              End Try
                          End Sub, MethodInvoker))
        If failure IsNot Nothing Then Throw New Exception("On the UI thread: " & failure.Message, failure)
        Return result
    End Function

    ''' <summary>Waits until the condition, read on the UI thread, holds.</summary>
    Friend Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 20) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            If Run(condition) Then Return True
            Thread.Sleep(100)
        Loop While DateTime.Now < until
        Return False
    End Function

    ''' <summary>
    ''' Queues what the user answers to the next dialogs, in order: a button's text for a message box
    ''' ("OK", "Yes", "No", "Cancel"), the text typed into an input box, or the path typed into a file
    ''' dialog. "Cancel" cancels any dialog. A dialog with no queued answer gets OK.
    ''' </summary>
    Friend Sub Answer(ParamArray texts As String())
        SyncLock answers
            For Each s In texts
                answers.Enqueue(s)
            Next
        End SyncLock
    End Sub

    Private Function NextAnswer() As String
        SyncLock answers
            If answers.Count = 0 Then Return Nothing
            Return answers.Dequeue()
        End SyncLock
    End Function

    Private Sub AnswerOpenDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            Dim driver As Action(Of Form) = Nothing
            SyncLock Drivers
                If Not Drivers.TryGetValue(f.GetType(), driver) Then driver = Nothing
            End SyncLock
            If driver IsNot Nothing Then driver(f) : Continue For
            Dim answer = NextAnswer()
            Dim isMessage = f.GetType().Name = "MessageBoxForm"
            Dim buttons = AllControls(f).OfType(Of Button)().Where(Function(b) b.Visible).ToList()
            If isMessage Then
                SyncLock Messages
                    Messages.Add(MessageText(f))
                End SyncLock
            ElseIf answer IsNot Nothing AndAlso answer <> "Cancel" Then
                ' An input box or a file dialog: the answer is typed into its editable entry field.
                Dim entry = AllControls(f).FirstOrDefault(Function(c) c.Visible AndAlso (TypeOf c Is TextBox OrElse (c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)))
                If entry IsNot Nothing Then entry.Text = answer Else AnswerFolder(f, answer)
            End If
            Dim wanted = If(isMessage OrElse answer = "Cancel", answer, Nothing)
            Dim button = buttons.FirstOrDefault(Function(b) wanted IsNot Nothing AndAlso Plain(b.Text) = wanted)
            If button Is Nothing Then button = buttons.FirstOrDefault(Function(b) Array.IndexOf({"OK", "Open", "Save", "Yes"}, Plain(b.Text)) >= 0)
            If button IsNot Nothing Then button.PerformClick() Else f.DialogResult = DialogResult.OK
        Next
    End Sub

    ''' <summary>A folder dialog has no entry field: the path answered becomes its selected folder.</summary>
    Private Sub AnswerFolder(f As Form, path As String)
        Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim dialog = TryCast(owner?.GetValue(f), FolderBrowserDialog)
        If dialog IsNot Nothing Then dialog.SelectedPath = path
    End Sub

    Private Function Plain(text As String) As String
        Return text.Replace("&", "").Trim()
    End Function

    Private Function MessageText(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return f.Text
    End Function

    Private Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each child In AllControls(c)
                Yield child
            Next
        Next
    End Function
End Module
