''' <summary>
''' Steps through paired RF and DET recording lists one pair at a time, handing the selected pair to
''' the main model's continuous-capture recording update. Callers set both file arrays,
''' LocActiveFile and LocFileMax before the form loads. Load then plays the starting pair and sets
''' bFormReady, which gates the selector, auto-play, stop and timer handlers. The previous, next and
''' selector controls stop auto-play first, and the timer advances one pair per tick while auto-play
''' runs. LocActiveFile is 1-based, so position 3 reads element 2 of each array.
''' </summary>
Public Class RecordMultiListPlayer

    Private Shared IRMain As IMainModel

    Private RFFiles() As String
    Private DETFiles() As String
    ''' <summary>
    ''' This is the 1-based position of the pair being played, and every array lookup subtracts one
    ''' from it.
    ''' </summary>
    Public LocActiveFile As Integer
    Public LocFileMax As Integer
    Public Event PlotSignalData()
    Public bFormReady As Boolean = False

    Public WriteOnly Property RFFilesToProcess() As String()
        Set(ByVal RFProcess As String())
            RFFiles = RFProcess
        End Set
    End Property

    Public WriteOnly Property DETFilesToProcess() As String()
        Set(ByVal DETProcess As String())
            DETFiles = DETProcess
        End Set
    End Property

    Private Sub NextFileBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextFileBtn.Click
        IncrementFile()
    End Sub

    Private Sub NextFileLedBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NextFileLedBtn.Click
        IncrementFile()
    End Sub

    Private Sub PrevFileBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrevFileBtn.Click
        DecrementFile()
    End Sub

    Private Sub PrevFileLEDBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrevFileLEDBtn.Click
        DecrementFile()
    End Sub

    ''' <summary>
    ''' The file arrays and LocActiveFile must already be set, because the first pair is played here
    ''' before bFormReady turns True.
    ''' </summary>
    Private Sub RecordMultiListPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        IRMain = ORA.IMain

        FirstRun = True
        FirstRunY = True

        PlaySignalFile(RFFiles(LocActiveFile - 1), DETFiles(LocActiveFile - 1))

        AutoPlayBtn.Checked = False
        AutoStopBtn.Checked = False
        bAutoRunning = False
        bOutForPlot = False
        bDataPlotReady = False
        bFormReady = True

    End Sub

    ''' <summary>
    ''' This moves forward but stops at LocFileMax: with LocFileMax 5 and position 5, it replays
    ''' pair 5 instead of wrapping.
    ''' </summary>
    Private Sub IncrementFile()
        StopAutoPlay()
        LocActiveFile += 1
        If LocActiveFile > LocFileMax Then
            LocActiveFile = LocFileMax
        End If
        CurrentFileCountBox.Text = LocActiveFile
        PlaySignalFile(RFFiles(LocActiveFile - 1), DETFiles(LocActiveFile - 1))
    End Sub

    ''' <summary>
    ''' This stops at 1 instead of wrapping, so pressing previous at the first pair replays it.
    ''' </summary>
    Private Sub DecrementFile()
        StopAutoPlay()
        LocActiveFile -= 1
        If LocActiveFile < 1 Then
            LocActiveFile = 1
        End If
        CurrentFileCountBox.Text = LocActiveFile
        PlaySignalFile(RFFiles(LocActiveFile - 1), DETFiles(LocActiveFile - 1))
    End Sub

    ''' <summary>
    ''' This stores the pair in sRFRecording and sDETRecording and passes both paths to the main
    ''' model.
    ''' </summary>
    Public Sub PlaySignalFile(ByVal RFFile As String, ByVal DETFile As String)
        sRFRecording = RFFile
        sDETRecording = DETFile
        IRMain.UpdateContinuousCaptureRecordingFile(RFFile, DETFile)
    End Sub

    Private Sub SubFileSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubFileSelect.ValueChanged
        If bFormReady = False Then Exit Sub
        StopAutoPlay()
        ' The selector value becomes the 1-based position directly.
        LocActiveFile = SubFileSelect.Value
        CurrentFileCountBox.Text = LocActiveFile
        PlaySignalFile(RFFiles(LocActiveFile - 1), DETFiles(LocActiveFile - 1))
    End Sub

    Private Sub AutoPlayBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoPlayBtn.Click
        If bFormReady = False Then Exit Sub
        AutoPlayBtn.Checked = True
        AutoStopBtn.Checked = True
        ' TimerUpdateSet is in seconds, so a value of 2 gives a 2000 ms interval.
        Timer1.Interval = TimerUpdateSet.Value * 1000
        Timer1.Enabled = True
        bDataPlotReady = False
        bOutForPlot = False
        bAutoRunning = True
    End Sub

    Private Sub AutoStopBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoStopBtn.Click
        StopAutoPlay()
    End Sub

    Private Sub StopAutoPlay()
        If bFormReady = False Then Exit Sub
        Timer1.Enabled = False
        AutoPlayBtn.Checked = False
        AutoStopBtn.Checked = False
        bAutoRunning = False
        bOutForPlot = False
        bDataPlotReady = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If bFormReady = False Then Exit Sub

        If bAutoRunning = True Then
            ' A pair is advanced only while bOutForPlot is False, and this sets it True, so later
            ' ticks change nothing until that flag is cleared again.
            If bOutForPlot = False Then
                bOutForPlot = True
                LocActiveFile += 1
                ' Unlike IncrementFile, auto-play wraps around: after pair 5 of 5 it returns to
                ' pair 1.
                If LocActiveFile > LocFileMax Then
                    LocActiveFile = 1
                End If
                CurrentFileCountBox.Text = LocActiveFile
                PlaySignalFile(RFFiles(LocActiveFile - 1), DETFiles(LocActiveFile - 1))
                ' This repaints the form so the new count shows before the tick returns.
                Me.Update()
            End If
        End If
    End Sub

    Private Sub TimerUpdateSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUpdateSet.ValueChanged
        Timer1.Interval = Convert.ToInt32(TimerUpdateSet.Value * 1000)
    End Sub

End Class
