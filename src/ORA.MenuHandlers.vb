' Menu, button and label handlers of the main form pass user commands to the model object IMain
' and to shared form fields. Export handlers check that the relevant waveform array holds more
' than one sample. They then either pass a channel number, a FormattedResults kind and a label to
' FormattedSave, which asks for a .csv path and calls IMain.SaveFormattedDataToFile, or call the
' recording savers. Recall handlers set RecordModeInUse, stop a running continuous sweep, clear
' the traces and hand a chosen file or folder to the model or to a segment analyzer dialog,
' switching the input source to recordings. Status, alert and error reports set the StatusDisplay
' text and the StatusInd LED colour, and the averaging steps map a combo box index to an average
' count that is pushed to IMain before its averages are reset.
Imports System.IO

Partial Public Class ORA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a save dialog for one result set, makes sure the results folder exists and, once the
    ''' user picks a file, passes the path with the channel, result kind and label to the model's
    ''' SaveFormattedDataToFile. For example FName "RF1 Volts vs Time" with 4096 points gives the
    ''' filter "OSA RF1 Volts vs Time (*.csv)|*.csv" and the suggested name "Formatted Result of
    ''' 4096 points". DataLength is used only in that suggested name.
    ''' </summary>
    Public Sub FormattedSave(ByVal Chan As Int32, ByVal oData As FormattedResults, ByVal DataLength As Int32, ByVal FName As String)
        Try
            Dim tempstring As String = ""
            SaveFileDialogResults.Filter = "OSA " & FName & " (*.csv)|*.csv"
            SaveFileDialogResults.FileName = "Formatted Result of " & DataLength & " points"
            ' sPathFormattedResults is both the folder created below and the dialog's starting
            ' folder.
            Dim DirectoryPath As String = sPathFormattedResults
            Dim createdirectory As Boolean = False
            'look to see if this exists. If not, create it.
            Try
                ' A failure to create the folder is only shown on the status line; the dialog
                ' still opens, and the path the user picks decides where the file goes.
                If System.IO.Directory.Exists(DirectoryPath) Then
                Else
                    System.IO.Directory.CreateDirectory(DirectoryPath)
                End If
            Catch exx As Exception
                StatusDisplay.Text = "Error creating directory"
            End Try

            SaveFileDialogResults.InitialDirectory = DirectoryPath
            ' Cancel leaves the method without touching the status line or calling the model.
            If SaveFileDialogResults.ShowDialog() = DialogResult.OK Then
                tempstring = SaveFileDialogResults.FileName
                ' Adds ".csv" only when the last four characters are not ".csv" in any case, e.g.
                ' "run1" becomes "run1.csv". A name shorter than four characters throws here and
                ' is reported by the outer Catch.
                Dim tempExtension As String = tempstring.Substring(tempstring.Length - 4, 4)
                If Not tempExtension.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then tempstring = tempstring + ".csv"
                ' The final path is shown and the form repainted before the save call starts, so
                ' the name is visible while that call runs on this thread.
                StatusDisplay.Text = tempstring
                Me.Update()
                IMain.SaveFormattedDataToFile(Chan, tempstring, oData, FName)
            Else : Exit Sub
            End If
        Catch ex As Exception
            ' Any exception from the extension check or the save call ends here, shown with its
            ' own message after the fixed prefix.
            DisplayError("Recording file error. " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the model's current AlertMessage through DisplayAlert, so it gets the same yellow LED,
    ''' beep and pause.
    ''' </summary>
    Public Sub DisplayAlertStatusFromModel()
        DisplayAlert(IMain.AlertMessage)
    End Sub

    ''' <summary>
    ''' Alert style is a yellow LED and a beep. Update forces the repaint before Sleep blocks the
    ''' calling thread for 1.5 seconds, so the text is on screen during the pause; without it the
    ''' form could stay unpainted until the pause ends.
    ''' </summary>
    Public Sub DisplayAlert(ByVal AlertMessage As String)
        StatusDisplay.Text = AlertMessage
        StatusInd.ActiveLedColor = Color.Yellow
        Beep()
        Me.Update()
        System.Threading.Thread.Sleep(1500)

    End Sub

    Public Sub DisplayErrorStatusFromModel()
        DisplayError(IMain.ErrorStatusMessage)
    End Sub

    ''' <summary>
    ''' Same sequence as DisplayAlert but with a red LED. FormattedSave and the recall methods use
    ''' it to report caught exceptions, and each call blocks the calling thread for 1.5 seconds.
    ''' </summary>
    Public Sub DisplayError(ByVal ErrorMessage As String)
        StatusDisplay.Text = ErrorMessage
        StatusInd.ActiveLedColor = Color.Red
        Beep()
        Me.Update()

        System.Threading.Thread.Sleep(1500)

    End Sub

    ''' <summary>
    ''' The exact text "Waiting For Trigger..." only turns the LED yellow and leaves the status text
    ''' as it was; any other model message goes through DisplayStatus with a green LED.
    ''' </summary>
    Public Sub DisplayStatusFromModel()
        If IMain.StatusMessage = "Waiting For Trigger..." Then
            StatusInd.ActiveLedColor = Color.Yellow
        Else
            DisplayStatus(IMain.StatusMessage)
        End If
    End Sub
    ''' <summary>
    ''' Plain status is a green LED with no beep and no pause; Update repaints at once so the text
    ''' shows even if the UI thread stays busy afterwards.
    ''' </summary>
    Public Sub DisplayStatus(ByVal StatusMessage As String)
        StatusDisplay.Text = StatusMessage
        StatusInd.ActiveLedColor = Color.LimeGreen
        Me.Update()
    End Sub
    ''' <summary>
    ''' Loads a saved single recording. A running continuous sweep is stopped first, and the traces
    ''' are cleared and the LED set green before the dialog opens, so cancelling still leaves the
    ''' display empty.
    ''' </summary>
    Public Sub RecallRecording()
        If OperatingMode = OperatingModes.ContinuousSweep And Status = StatusValues.Running Then IMain.StopAcquisition()
        ClearDisplayTraces()

        StatusInd.ActiveLedColor = Color.LimeGreen

        Dim RecordingPresent As Boolean = False
        Dim HeaderFile As String = ""
        Dim DataFile As Boolean = False

        Try
            OpenFileDialogRecording.Filter = "OSA Recording File (*.bin)|*.bin"
            Dim sLocation As String = sPathRecordings
            ' The recordings folder is created if missing so the dialog can open in it.
            If System.IO.Directory.Exists(sLocation) = False Then System.IO.Directory.CreateDirectory(sLocation)
            OpenFileDialogRecording.InitialDirectory = sLocation
            If OpenFileDialogRecording.ShowDialog() = DialogResult.OK Then
                Dim RecordingFile As String = OpenFileDialogRecording.FileName
                Dim sFName As String = RecordingFile
                ' Update paints the loading message before the model call below takes over this
                ' thread.
                StatusDisplay.Text = RecordingFile & " loading.."
                Me.Update()

                ' The header name is the path without its extension plus "DET.bin", e.g.
                ' "C:\Rec\pulse.bin" gives "C:\Rec\pulseDET.bin", as the recording's writer names it.
                HeaderFile = System.IO.Path.ChangeExtension(RecordingFile, Nothing) & "DET.bin"

                ' Both paths are stored on the form before the model call, so they hold the chosen
                ' files even if that call throws.
                sRFRecording = RecordingFile
                sDETRecording = HeaderFile
                IMain.RecallRecordingFile(RecordingFile, HeaderFile)


            Else
                Exit Sub
            End If


        Catch ex As Exception
            ' On any failure, including one raised inside the model's recall, dataValid is cleared
            ' and a red error is shown.
            dataValid = False
            DisplayError("File Error - Unable to read file")

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder of segment files and opens ORASegmentAnalyzer on it as a modal
    ''' dialog. The analyzer calls run in a fixed order: initialize, set path and its text box, set
    ''' the directory, process the files, then show. The input source is switched to recordings
    ''' before the dialog appears.
    ''' </summary>
    Private Sub RecallSegmentCaptures()
        Try
            If OperatingMode = OperatingModes.ContinuousSweep And Status = StatusValues.Running Then IMain.StopAcquisition()
            ClearDisplayTraces()

            StatusInd.ActiveLedColor = Color.LimeGreen

            ' The default folder is the captures path plus "Segmented\", so sPathCaptures must end
            ' with a separator: "C:\Cap\" gives "C:\Cap\Segmented\", while "C:\Cap" would give
            ' "C:\CapSegmented\".
            Dim ChannelPath As String = sPathCaptures & "Segmented\"
            Dim sFilePath As String = ""

            'create directory if it doesn't exist yet
            If System.IO.Directory.Exists(ChannelPath) = False Then System.IO.Directory.CreateDirectory(ChannelPath)

            Dim ChannelDirectory As String = ""

            FolderBrowserDialogSignal.Description = "Select Folder to Recall Previously Captured Segment Files"
            FolderBrowserDialogSignal.SelectedPath = ChannelPath
            ' Cancelling exits before any analyzer is created, leaving the traces cleared and the
            ' source label unchanged.
            If FolderBrowserDialogSignal.ShowDialog() = DialogResult.OK Then
                ChannelDirectory = FolderBrowserDialogSignal.SelectedPath
                Me.Update()
            Else : Exit Sub
            End If

            sFilePath = ChannelDirectory


            ' A new analyzer is created for each recall and disposed below, so no analyzer state
            ' carries over between recalls.
            Dim Analyzer As New ORASegmentAnalyzer
            Analyzer.SegmentAnalyzerInitialize()
            Analyzer.path = sFilePath
            Analyzer.FilePathBox.Text = sFilePath
            Analyzer.SetAnalyzerDirectory()
            Analyzer.ProcessPASSegmentFiles()
            DisableHWInput()
            ' ShowDialog blocks until the analyzer closes; Dispose then frees it, since a form
            ' shown modally is not disposed when it closes.
            Analyzer.ShowDialog()
            Analyzer.Dispose()



        Catch ex As Exception

            ' Every exception in this method, from stopping acquisition through folder creation to
            ' the analyzer's file processing, is reported as "Invalid Path".
            DisplayError("Invalid Path")

        End Try
    End Sub

    ''' <summary>
    ''' Recalls a folder of continuous capture files. After the same stop and clear steps as the
    ''' other recall methods, the chosen folder is stored in RecordingPathAndFile and passed to the
    ''' model's RecallContinuousCaptureRecordingFile, called on this thread.
    ''' </summary>
    Private Sub RecallContCapture()
        Try
            If OperatingMode = OperatingModes.ContinuousSweep And Status = StatusValues.Running Then IMain.StopAcquisition()
            ClearDisplayTraces()

            StatusInd.ActiveLedColor = Color.LimeGreen

            Dim ChannelPath As String = sPathCaptures & "Continuous\"
            Dim sFilePath As String = ""

            'create directory if it doesn't exist yet
            If System.IO.Directory.Exists(ChannelPath) = False Then System.IO.Directory.CreateDirectory(ChannelPath)

            Dim ChannelDirectory As String = ""

            FolderBrowserDialogSignal.SelectedPath = ChannelPath
            FolderBrowserDialogSignal.Description = "Select Folder to Recall Previously Captured Continuous Files"
            FolderBrowserDialogSignal.SelectedPath = ChannelPath
            If FolderBrowserDialogSignal.ShowDialog() = DialogResult.OK Then
                ChannelDirectory = FolderBrowserDialogSignal.SelectedPath
                Me.Update()
            Else : Exit Sub
            End If

            sFilePath = ChannelDirectory


            ' Source and label are switched to recordings before the model call; DisableHWInput
            ' below repeats the source change and also disables StartBtn.
            DataInput = DataInputSource.Recording
            SourceLabel.Text = "Data Source: REC"

            ' RecordingPathAndFile is shared with oBWPlayer_DoWork, which reads it for the same
            ' recall.
            RecordingPathAndFile = sFilePath

            DisableHWInput()


            IMain.RecallContinuousCaptureRecordingFile(RecordingPathAndFile)

        Catch ex As Exception

            DisplayError("Invalid Path")

        End Try

    End Sub


    ''' <summary>
    ''' Each save handler below requires more than one sample in its channel array, so an empty or
    ''' single-point array only raises an alert. The channel 1 binary save goes through
    ''' SaveRecording(1).
    ''' </summary>
    Private Sub AsBinaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsBinaryToolStripMenuItem.Click
        If CH1Data.Length > 1 Then
            SaveRecording(1)
        Else
            DisplayAlert("No CH1 Data to Record")
        End If
    End Sub

    ''' <summary>
    ''' This channel 1 handler calls SaveRecordingFilesAsSDF.
    ''' </summary>
    Private Sub AsSDFToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsSDFToolStripMenuItem1.Click
        If CH1Data.Length > 1 Then
            SaveRecordingFilesAsSDF(1)
        Else
            DisplayAlert("No CH1 Data to Record")
        End If
    End Sub

    ''' <summary>
    ''' This channel 1 handler calls SaveRecordingCSV, not an SDF saver.
    ''' </summary>
    Private Sub AsSDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsSDFToolStripMenuItem.Click
        If CH1Data.Length > 1 Then
            SaveRecordingCSV(1)
        Else
            DisplayAlert("No CH1 Data to Record")
        End If
    End Sub

    ''' <summary>
    ''' Channel 2 uses the same three savers with argument 2; its CSV save is the single-line
    ''' handler below.
    ''' </summary>
    Private Sub AsBinaryToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsBinaryToolStripMenuItem2.Click
        If CH2Data.Length > 1 Then
            SaveRecording(2)
        Else
            DisplayAlert("No CH2 Data to Record")
        End If
    End Sub

    Private Sub AsSDFToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsSDFToolStripMenuItem2.Click
        If CH2Data.Length > 1 Then
            SaveRecordingFilesAsSDF(2)
        Else
            DisplayAlert("No CH2 Data to Record")
        End If
    End Sub

    Private Sub AsCSVToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsCSVToolStripMenuItem1.Click
        If CH2Data.Length > 1 Then SaveRecordingCSV(2) Else DisplayAlert("No CH2 Data to Record")
    End Sub

    ''' <summary>
    ''' Channel 3 handlers follow the same pattern with argument 3.
    ''' </summary>
    Private Sub AsBinaryToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsBinaryToolStripMenuItem1.Click
        If CH3Data.Length > 1 Then
            SaveRecording(3)
        Else
            DisplayAlert("No CH3 Data to Record")
        End If
    End Sub

    Private Sub AsSDFToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsSDFToolStripMenuItem3.Click
        If CH3Data.Length > 1 Then
            SaveRecordingFilesAsSDF(3)
        Else
            DisplayAlert("No CH3 Data to Record")
        End If
    End Sub

    Private Sub AsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsCSVToolStripMenuItem.Click
        If CH3Data.Length > 1 Then SaveRecordingCSV(3) Else DisplayAlert("No CH3 Data to Record")
    End Sub

    ''' <summary>
    ''' Channel 4 handlers follow the same pattern with argument 4.
    ''' </summary>
    Private Sub AsBinaryToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsBinaryToolStripMenuItem3.Click
        If CH4Data.Length > 1 Then
            SaveRecording(4)
        Else
            DisplayAlert("No CH4 Data to Record")
        End If
    End Sub

    Private Sub AsSDFToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsSDFToolStripMenuItem4.Click
        If CH4Data.Length > 1 Then
            SaveRecordingFilesAsSDF(4)
        Else
            DisplayAlert("No CH4 Data to Record")
        End If
    End Sub

    Private Sub AsCSVToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsCSVToolStripMenuItem2.Click
        If CH4Data.Length > 1 Then SaveRecordingCSV(4) Else DisplayAlert("No CH4 Data to Record")
    End Sub

    Private Sub RecordingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordingToolStripMenuItem.Click

    End Sub


    ''' <summary>
    ''' Starts acquisition only when not already running, then moves focus to StopBtn in either
    ''' case.
    ''' </summary>
    Private Sub StartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartToolStripMenuItem.Click
        If Status <> StatusValues.Running Then IMain.StartAcquisition()
        StopBtn.Select()

    End Sub

    ''' <summary>
    ''' Any state other than Idle, including a pending change request, sends a stop to the model.
    ''' </summary>
    Private Sub StopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click
        If Status <> StatusValues.Idle Then IMain.StopAcquisition()
    End Sub
    Private Sub HWInputSelectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HWInputSelectToolStripMenuItem.Click
        EnableHWInput()
    End Sub
    Private Sub LocalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalToolStripMenuItem.Click
        SetLocalMode()
    End Sub
    ''' <summary>
    ''' Sets the model's bShowCWControlPanelGUI flag; this handler does not clear it.
    ''' </summary>
    Private Sub SetLocalMode()
        IMain.bShowCWControlPanelGUI = True
    End Sub
    ''' <summary>
    ''' HWLicensed chooses the source: live hardware with StartBtn enabled, or simulation, where
    ''' StartBtn keeps whatever enabled state it had, for example disabled after a recall. Traces
    ''' are cleared in both cases.
    ''' </summary>
    Public Sub EnableHWInput()
        If HWLicensed = True Then
            SourceLabel.Text = "Data Source:HW"
            DataInput = DataInputSource.Hardware
            StartBtn.Enabled = True
            ClearDisplayTraces()
        Else
            SourceLabel.Text = "Simulation Mode"
            DataInput = DataInputSource.Simulated
            ClearDisplayTraces()
        End If
    End Sub
    ''' <summary>
    ''' Marks the input as recorded data and disables StartBtn, so that button cannot start
    ''' acquisition while a recording is the source; EnableHWInput re-enables it for licensed
    ''' hardware.
    ''' </summary>
    Public Sub DisableHWInput()
        SourceLabel.Text = "Data Source:Rec"
        DataInput = DataInputSource.Recording
        StartBtn.Enabled = False
    End Sub

    ''' <summary>
    ''' Reference clock selection goes straight to the model with no state kept on the form.
    ''' </summary>
    Private Sub ExtClkMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtClkMenu.Click
        IMain.SetReferenceExternal()
    End Sub
    Private Sub InternalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InternalToolStripMenuItem.Click
        IMain.SetReferenceInternal()
    End Sub
    Private Sub ShowSystemInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The about form gets its version text before ShowDialog and is disposed once closed.
    ''' </summary>
    Private Sub AboutAgilentPulseAnalyzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAgilentPulseAnalyzerToolStripMenuItem.Click
        Dim AboutForm As New HelpAboutForm
        AboutForm.myVer = "02.01.0058"
        AboutForm.ShowDialog()
        AboutForm.Dispose()
    End Sub
    Private Sub HelpOnRFPulseAnalyzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpOnRFPulseAnalyzerToolStripMenuItem.Click
        Try
            ' Process.Start opens the guide with the shell's handler for .pdf; any exception, not
            ' only a missing file, shows the same message box.
            System.Diagnostics.Process.Start(sPathHelp & "OSA User's Guide.pdf")
        Catch ex As Exception
            MsgBox("Help File Not Found", MsgBoxStyle.Exclamation, "Help Error")

        End Try
    End Sub


    ''' <summary>
    ''' Assigning TCalculator to myCalc hooks its ApplyCalculation event to ApplyCalculatorSettings
    ''' through the Handles clause. Show is modeless, so the main form stays usable while the
    ''' calculator is open.
    ''' </summary>
    Private Sub ADCParameterCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADCParameterCalculatorToolStripMenuItem.Click
        myCalc = TCalculator
        TCalculator.Show()
    End Sub

    ''' <summary>
    ''' On Apply the calculated timeout goes to the model and the points and sample rate to the
    ''' oscilloscope as a timing change; closing without Apply changes nothing.
    ''' </summary>
    Private Sub ApplyCalculatorSettings() Handles myCalc.ApplyCalculation
        If myCalc.ApplyChange Then
            IMain.dTimeOut = myCalc.TimeOutValueNew
            samplePointsSet = myCalc.MemoryValueNew
            ' For example SampleRateMHz 250 gives sampleFrequencySet 2.5E8 Hz and
            ' sampleIntervalSet 4E-9 s.
            sampleFrequencySet = myCalc.SampleRateMHz * 10 ^ 6
            sampleIntervalSet = 1 / sampleFrequencySet
            ' Changes and Status are set before RequestChangeToModel is called, so both hold the
            ' timing request during that call.
            Changes = ChangeValues.Timing
            Status = StatusValues.RequestChange
            IMain.RequestChangeToModel()
        End If
    End Sub


    ''' <summary>
    ''' Each export handler passes the channel number, the FormattedResults kind, the array length
    ''' for the suggested file name, and a label used in the dialog filter.
    ''' </summary>
    Private Sub RF1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1ToolStripMenuItem.Click
        If CH1Data.Length > 1 Then
            FormattedSave(1, FormattedResults.VoltsVsTime, CH1Data.Length, "RF1 Volts vs Time")
        Else
            DisplayAlert("No Valid CH1 Data")
        End If
    End Sub

    Private Sub RF2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2ToolStripMenuItem.Click
        If CH2Data.Length > 1 Then
            FormattedSave(2, FormattedResults.VoltsVsTime, CH2Data.Length, "RF2 Volts vs Time")
        Else
            DisplayAlert("No Valid CH2 Data")
        End If
    End Sub

    ''' <summary>
    ''' This handler exports channel 3 with the label "RF3 Volts vs Time"; the next one exports
    ''' channel 4 the same way.
    ''' </summary>
    Private Sub DT1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT1ToolStripMenuItem.Click
        If CH3Data.Length > 1 Then
            FormattedSave(3, FormattedResults.VoltsVsTime, CH3Data.Length, "RF3 Volts vs Time")
        Else
            DisplayAlert("No Valid CH3 Data")
        End If
    End Sub

    Private Sub DT2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT2ToolStripMenuItem.Click
        If CH4Data.Length > 1 Then
            FormattedSave(4, FormattedResults.VoltsVsTime, CH4Data.Length, "RF4 Volts vs Time")
        Else
            DisplayAlert("No Valid CH4 Data")
        End If
    End Sub

    ''' <summary>
    ''' These handlers wrap the check in Try, so an array that is Nothing, whose Length access
    ''' throws, gives the same alert as an empty one; FormattedSave reports its own errors.
    ''' </summary>
    Private Sub RF1ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1ToolStripMenuItem1.Click
        Try
            If DT1Data.Length > 1 Then
                FormattedSave(1, FormattedResults.PowerVsTime, DT1Data.Length, "DT1 Power vs Time")
            Else
                DisplayAlert("No Valid DT1 Power Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Power Data")
        End Try
    End Sub

    Private Sub RF2ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2ToolStripMenuItem1.Click
        Try
            If DT2Data.Length > 1 Then
                FormattedSave(2, FormattedResults.PowerVsTime, DT2Data.Length, "DT2 Power vs Time")
            Else
                DisplayAlert("No Valid DT2 Power Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT2 Power Data")
        End Try
    End Sub

    Private Sub RF1ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1ToolStripMenuItem2.Click
        Try
            If wfmFT1.Length > 1 Then
                FormattedSave(1, FormattedResults.FrequencyVsTime, wfmFT1.Length, "DT1 Frequency vs Time")
            Else
                DisplayAlert("No Valid DT1 Frequency Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Frequency Data")
        End Try
    End Sub

    Private Sub RF2ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2ToolStripMenuItem2.Click
        Try
            If wfmFT2.Length > 1 Then
                FormattedSave(2, FormattedResults.FrequencyVsTime, wfmFT2.Length, "DT2 Frequency vs Time")
            Else
                DisplayAlert("No Valid DT2 Frequency Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT2 Frequency Data")
        End Try
    End Sub

    Private Sub RF1AveragToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1AveragToolStripMenuItem.Click
        Try
            If wfmFTAvg.Length > 1 Then
                ' With FTAverages 64 the label reads "DT1 Averaged Frequency vs Time with, 64 ,
                ' Averages".
                FormattedSave(1, FormattedResults.FrequencyVsTimeAveraged, wfmFTAvg.Length, "DT1 Averaged Frequency vs Time with, " & FTAverages & " , Averages")
            Else
                DisplayAlert("No Valid DT1 Averaged Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Averaged Data")
        End Try
    End Sub

    Private Sub RF2AverageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2AverageToolStripMenuItem.Click
        Try
            If wfmFTAvg2.Length > 1 Then
                FormattedSave(2, FormattedResults.FrequencyVsTimeAveraged, wfmFTAvg2.Length, "DT2 Averaged Frequency vs Timewith, " & FTAverages & " , Averages")
            Else
                DisplayAlert("No Valid DT2 Averaged Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT2 Averaged Data")
        End Try
    End Sub

    Private Sub RF1ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1ToolStripMenuItem3.Click
        Try
            If wfmPT1.Length > 1 Then
                FormattedSave(1, FormattedResults.PhaseVsTime, wfmPT1.Length, "DT1 Phase vs Time")
            Else
                DisplayAlert("No Valid DT1 Phase Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Phase Data")
        End Try
    End Sub

    Private Sub RF2ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2ToolStripMenuItem3.Click
        Try
            If wfmPT2.Length > 1 Then
                FormattedSave(2, FormattedResults.PhaseVsTime, wfmPT2.Length, "DT2 Phase vs Time")
            Else
                DisplayAlert("No Valid DT2 Phase Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT2 Phase Data")
        End Try
    End Sub

    Private Sub RF1AverageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1AverageToolStripMenuItem.Click
        Try
            If wfmPTAvg.Length > 1 Then
                FormattedSave(1, FormattedResults.PhaseVsTimeAveraged, wfmPTAvg.Length, "DT1 Averaged Phase vs Time with, " & FTAverages & " , Averages")
            Else
                DisplayAlert("No Valid DT1 Averaged Phase Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Averaged Phase Data")
        End Try
    End Sub

    Private Sub RF2AverageToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2AverageToolStripMenuItem1.Click
        Try
            If wfmPTAvg2.Length > 1 Then
                FormattedSave(2, FormattedResults.PhaseVsTimeAveraged, wfmPTAvg2.Length, "DT2 Averaged Phase vs Time with, " & FTAverages & " , Averages")
            Else
                DisplayAlert("No Valid DT2 Averaged Phase Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT2 Averaged Phase Data")
        End Try
    End Sub

    Private Sub IncAvgLED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncAvgLED.Click
        IncreaseAverages()

    End Sub
    ''' <summary>
    ''' Steps the averages combo box up one entry and pushes the matching count to the model; a set
    ''' bHoldExecute blocks it entirely. Index 0 means off (count 0), indexes 1 to 9 give 4 doubling
    ''' up to 1024, and any higher index gives 2048. For example index 3 becomes 4, which sets 32
    ''' averages with averaging enabled.
    ''' </summary>
    Public Sub IncreaseAverages()
        If bHoldExecute Then Exit Sub
        Dim SelectedAvgIndex As Int32 = FTAveragesBox.SelectedIndex
        Try  'fails when averages selected = 4096
            ' Past the last entry the assignment throws ArgumentOutOfRangeException and the old
            ' index is put back, so the top entry stays selected.
            FTAveragesBox.SelectedIndex = SelectedAvgIndex + 1
        Catch ex As Exception
            FTAveragesBox.SelectedIndex = SelectedAvgIndex
        End Try

        Dim AvgFactor As Int32 = 0
        Select Case FTAveragesBox.SelectedIndex
            Case 0
                AvgFactor = 0
            Case 1
                AvgFactor = 4
            Case 2
                AvgFactor = 8
            Case 3
                AvgFactor = 16
            Case 4
                AvgFactor = 32
            Case 5
                AvgFactor = 64
            Case 6
                AvgFactor = 128
            Case 7
                AvgFactor = 256
            Case 8
                AvgFactor = 512
            Case 9
                AvgFactor = 1024
            Case Else
                AvgFactor = 2048
        End Select
        IMain.iNumberOfSelectedAverages = AvgFactor
        ' A count of 0 turns averaging off; any other count turns it on.
        If AvgFactor <> 0 Then IMain.bAveragingEnable = True Else IMain.bAveragingEnable = False
        ' Averages restart after every step, even when the index could not move.
        IMain.ResetAverages()
    End Sub
    ''' <summary>
    ''' Mirror of IncreaseAverages one entry down, using the same index-to-count table.
    ''' </summary>
    Public Sub DecreaseAverages()
        If bHoldExecute Then Exit Sub
        Dim SelectedAvgIndex As Int32 = FTAveragesBox.SelectedIndex
        Try
            ' From index 0 this sets -1, which the combo box accepts as no selection; the next
            ' line brings it back to 0, so averaging stays off.
            FTAveragesBox.SelectedIndex = SelectedAvgIndex - 1
            If FTAveragesBox.SelectedIndex <= 0 Then FTAveragesBox.SelectedIndex = 0
        Catch ex As Exception
            FTAveragesBox.SelectedIndex = SelectedAvgIndex
        End Try

        Dim AvgFactor As Int32 = 0
        Select Case FTAveragesBox.SelectedIndex
            Case 0
                AvgFactor = 0
            Case 1
                AvgFactor = 4
            Case 2
                AvgFactor = 8
            Case 3
                AvgFactor = 16
            Case 4
                AvgFactor = 32
            Case 5
                AvgFactor = 64
            Case 6
                AvgFactor = 128
            Case 7
                AvgFactor = 256
            Case 8
                AvgFactor = 512
            Case 9
                AvgFactor = 1024
            Case Else
                AvgFactor = 2048
        End Select
        IMain.iNumberOfSelectedAverages = AvgFactor
        If AvgFactor <> 0 Then IMain.bAveragingEnable = True Else IMain.bAveragingEnable = False
        IMain.ResetAverages()

    End Sub
    Private Sub IncAvgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncAvgBtn.Click
        IncreaseAverages()

    End Sub

    Private Sub DecAvgLED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecAvgLED.Click
        DecreaseAverages()
    End Sub

    Private Sub DecAvgBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecAvgBtn.Click
        DecreaseAverages()
    End Sub

    Private Sub FTavgSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTavgSet.Click
        ClearAveraging()
    End Sub
    ''' <summary>
    ''' Drops straight to index 0 and disables averaging; unlike the step methods it does not check
    ''' bHoldExecute.
    ''' </summary>
    Private Sub ClearAveraging()
        FTAveragesBox.SelectedIndex = 0
        IMain.iNumberOfSelectedAverages = 0
        IMain.bAveragingEnable = False
        IMain.ResetAverages()

    End Sub

    Private Sub FTavgSet_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTavgSet.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The hand cursor while over FTavgSet, and the default cursor on leaving, mark it as
    ''' clickable.
    ''' </summary>
    Private Sub FTavgSet_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FTavgSet.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub
    ''' <summary>
    ''' Clicking the form background clears the status text and sets the LED green.
    ''' </summary>
    Private Sub ORA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        DisplayStatus("")

    End Sub

    ''' <summary>
    ''' RecordModeInUse is set before each recall so it already names the mode when the recall runs.
    ''' </summary>
    Private Sub SingleRecordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleRecordToolStripMenuItem.Click
        RecordModeInUse = RecordingMode.SingleRecord
        RecallRecording()
    End Sub

    ''' <summary>
    ''' Clicking the source label switches back to hardware or simulation through EnableHWInput.
    ''' </summary>
    Private Sub SourceLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceLabel.Click
        EnableHWInput()
    End Sub

    Private Sub SourceLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceLabel.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SourceLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SourceLabel.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub MultipleRecordsContinuousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultipleRecordsContinuousToolStripMenuItem.Click
        RecordModeInUse = RecordingMode.ContinuousCapture
        RecallContCapture()
    End Sub

    ''' <summary>
    ''' PlotTimer is enabled before the segment recall and stays enabled even if the folder dialog
    ''' is cancelled.
    ''' </summary>
    Private Sub SegmentedRecordsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SegmentedRecordsToolStripMenuItem.Click
        PlotTimer.Enabled = True
        RecordModeInUse = RecordingMode.SegmentedCapture
        RecallSegmentCaptures()
    End Sub

    ''' <summary>
    ''' Runs on a BackgroundWorker thread and reads RecordingPathAndFile, set by RecallContCapture,
    ''' to do the same continuous recall off the UI thread.
    ''' </summary>
    Private Sub oBWPlayer_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWPlayer.DoWork
        IMain.RecallContinuousCaptureRecordingFile(RecordingPathAndFile)
    End Sub

    ''' <summary>
    ''' Differential exports always pass channel 1, each with its own FormattedResults kind.
    ''' </summary>
    Private Sub RawToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RawToolStripMenuItem.Click
        Try
            If wfmFTDiff.Length > 1 Then
                FormattedSave(1, FormattedResults.DifferentialFrequency, wfmFTDiff.Length, "Differential Frequency vs Time")
            Else
                DisplayAlert("No Valid Frequency Difference Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid Frequency Difference Data")
        End Try
    End Sub

    Private Sub AveragedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AveragedToolStripMenuItem.Click
        Try
            If wfmFTDiffAvg.Length > 1 Then
                FormattedSave(1, FormattedResults.DifferentialFrequencyAveraged, wfmFTDiffAvg.Length, "Differential Frequency vs Time of " & FTAverages & " Averages")
            Else
                DisplayAlert("No Valid Frequency Difference Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid Frequency Difference Data")
        End Try
    End Sub

    Private Sub RawToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RawToolStripMenuItem1.Click
        Try
            If wfmPTDiff.Length > 1 Then
                FormattedSave(1, FormattedResults.DifferentialPhase, wfmPTDiff.Length, "Differential Phase vs Time")
            Else
                DisplayAlert("No Valid Phase Difference Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid Phase Difference Data")
        End Try
    End Sub

    Private Sub AveragedToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AveragedToolStripMenuItem1.Click
        Try
            If wfmPTDiffAvg.Length > 1 Then
                FormattedSave(1, FormattedResults.DifferentialPhaseAveraged, wfmPTDiffAvg.Length, "Differential Phase vs Time of " & FTAverages & " Averages")
            Else
                DisplayAlert("No Valid Phase Difference Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid Phase Difference Data")
        End Try
    End Sub

    ''' <summary>
    ''' Requires both more than one DT1 sample and averaging enabled; VB's And evaluates both sides,
    ''' and the Try catches a DT1Data that is Nothing.
    ''' </summary>
    Private Sub DT1AverageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT1AverageToolStripMenuItem.Click
        Try
            If DT1Data.Length > 1 And IMain.bAveragingEnable = True Then
                FormattedSave(1, FormattedResults.PowerVsTimeAveraged, DT1Data.Length, "DT1 Power vs Time of " & FTAverages & " Averages")
            Else
                DisplayAlert("No Valid DT1 Averaged Power Data")
            End If
        Catch ex As Exception
            DisplayAlert("No Valid DT1 Averaged Power Data")
        End Try
    End Sub
End Class
