' Front-panel handlers, marker readouts and the save, print and state-file routines of the ORA
' form, most of which pass work to IMain. Control changes are gated by shared flags such as
' bHoldExecute and bScopeInitialized, so programmatic updates and early events do nothing.
' Segmented acquisition runs in oBWSegmentedAcq: Acquire runs on a worker thread, then the
' completion handler either plots or reports a timeout, and finally resets CaptureComplete and
' ProcessFlag. Screen saving takes a BitBlt copy of the client area, writes it as a .bmp, and
' converts that file to another format if one was chosen. The signal and state save routines stop
' a running continuous sweep, make sure the target folder exists, show a dialog, force the
' extension and then call IMain.
Option Strict Off
Option Explicit On

#Region "Imports"

Imports System.Drawing
Imports System.Drawing.Printing
Imports Arction.LightningChartUltimate
Imports System.Threading

#End Region

Partial Public Class ORA
    Inherits System.Windows.Forms.Form


#Region "Globals"

#End Region


#Region "Properties"
    'Form Level Holder
#End Region

#Region "EventHandlers"
    ''' <summary>
    ''' Pushes a new frequency bias into IMain and redraws. The control value is scaled by
    ''' 1,000,000, so a value of 2.5 becomes 2500000 in dFrequencySetValueForPhase, and it is
    ''' applied to the phase only when RemoveFreqBox is checked.
    ''' </summary>
    Private Sub FBiasControl_ValueChanged(ByVal sender As Object,
                                          ByVal e As System.EventArgs) _
    Handles FBiasControl.ValueChanged
        ' Both guards return before any IMain call: bHoldExecute while the form sets controls
        ' itself, and bScopeInitialized before the scope is ready.
        If bHoldExecute = True Then Exit Sub
        If bScopeInitialized = False Then Exit Sub
        If RemoveFreqBox.Checked = True Then
            IMain.dFrequencySetValueForPhase = _
                Convert.ToDouble(FBiasControl.Value * 1000000)
            IMain.ApplyFrequencyToPhase()
        End If
        ' Outside continuous sweep the data already held is reprocessed, so the plot shows the new
        ' bias without a new acquisition.
        If bContinuousSweep = False Then
            IMain.ReProcessDataForPlotting()
        End If
        'REALTIME Recording Processing
        If DataInput = DataInputSource.Recording Then
            ' For recorded input the recording files are read back again with the new bias. Record
            ' modes other than the two handled here do nothing.
            Select Case RecordModeInUse
                Case RecordingMode.SingleRecord
                    IMain.RecallRecordingFile(sRFRecording, sDETRecording)
                Case RecordingMode.ContinuousCapture
                    IMain.UpdateContinuousCaptureRecordingFile(sRFRecording, sDETRecording)
            End Select
        End If
        'If the freqency bias changes...then reseting the avgerages will occur
        'to keep the screen from being saturated with data over time
        If IMain.bAveragingEnable = True Then
            IMain.ResetAverages()
        End If
    End Sub
    ''' <summary>
    ''' The hand cursor over FTavgDisplay and AvgLabel marks them as clickable, and MouseLeave puts
    ''' the default cursor back.
    ''' </summary>
    Private Sub FTavgDisplay_MouseMove(ByVal sender As Object,
                                       ByVal e As MouseEventArgs) _
    Handles FTavgDisplay.MouseMove
    Cursor.Current = Cursors.Hand
    End Sub
    Private Sub FTavgDisplay_MouseLeave(ByVal sender As Object,
                                       ByVal e As EventArgs) _
    Handles FTavgDisplay.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AvgLabel_MouseMove(ByVal sender As Object,
                                       ByVal e As MouseEventArgs) _
        Handles AvgLabel.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub
    Private Sub AvgLabel_MouseLeave(ByVal sender As Object,
                                       ByVal e As EventArgs) _
        Handles AvgLabel.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A click restarts averaging, but only while averaging is enabled. Otherwise the click is
    ''' ignored.
    ''' </summary>
    Private Sub FTavgDisplay_Click(ByVal sender As Object,
                                   ByVal e As System.EventArgs) _
        Handles FTavgDisplay.Click
        If IMain.bAveragingEnable = True Then IMain.ResetAverages()
    End Sub

    ''' <summary>
    ''' Only the Enter key applies the typed time setting. bRefreshDisplayScale is set before
    ''' TimeManSet so that the call also rescales the display.
    ''' </summary>
    Private Sub TimeSetVal_KeyDown(ByVal sender As Object,
                                   ByVal e As System.Windows.Forms.KeyEventArgs)
        If bHoldExecute = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            'display scale changes allowed with input live now
            bRefreshDisplayScale = True
            TimeManSet()
        End If
    End Sub
    Private Sub TimeSetTerm_SelectedIndexChanged(ByVal sender As System.Object,
                                                 ByVal e As System.EventArgs) _
        Handles TimeSetTerm.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Each LED button does one of two things, chosen by bPerDivisionControl: it steps the
    ''' per-division scale or it scrolls the view. ShapeLed4 and ShapeLed5 act on Y, and ShapeLed7
    ''' and ShapeLed8 act on X.
    ''' </summary>
    Private Sub ShapeLed4_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
    Handles ShapeLed4.Click
        If bPerDivisionControl = True Then
            ScaleZoomVoltRndUpY()
        Else
            ScrollYUp()
        End If
    End Sub

    Private Sub ShapeLed5_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
    Handles ShapeLed5.Click
        If bPerDivisionControl = True Then
            ScaleZoomVoltRndDnY()
        Else
            ScrollYDn()
        End If
    End Sub

    Private Sub ShapeLed7_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
    Handles ShapeLed7.Click
        If bPerDivisionControl = True Then
            ScaleZoomVoltRndUp()
        Else
            ScrollXUp()
        End If
    End Sub

    Private Sub ShapeLed8_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) _
    Handles ShapeLed8.Click
        If bPerDivisionControl = True Then
            ScaleZoomVoltRndDn()
        Else
            ScrollXDn()
        End If
    End Sub


#End Region

#Region "Routines"


    ''' <summary>
    ''' The marker readouts refresh on every timer tick while bCursorActive is set. ShowMkrs sets
    ''' that flag.
    ''' </summary>
    Private Sub CursorTimer_Tick(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles CursorTimer.Tick

        If bCursorActive = True Then
            UpdateMarkerPanel()
        End If

    End Sub
    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so Acquire can block until data or a timeout without
    ''' freezing the UI. Code here must not touch form controls.
    ''' </summary>
    Private Sub oBWSegmentedAcq_DoWork(ByVal sender As System.Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles oBWSegmentedAcq.DoWork

        myAcqSegmented.Acquire()


    End Sub
    ''' <summary>
    ''' Runs on the UI thread after Acquire returns. bReadData chooses between plotting the capture
    ''' and showing the timeout message.
    ''' </summary>
    Private Sub oBWSegmentedAcq_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles oBWSegmentedAcq.RunWorkerCompleted

        'Worker process to acquire data on background thread is complete
        'We are back on UI thread
        If bReadData = True Then

            PlotData()

        Else 'If there is an error or timeout
            ' On a timeout the status LED turns yellow and a hint about the trigger is shown,
            ' followed by a 750 ms pause.
            StatusInd.ActiveLedColor = Color.Yellow

            StatusDisplay.Text = "Signal Timeout...Check Trigger"
            Thread.Sleep(750)
        End If


        'Track trigger 
        TrigLed.Checked = False
        'update flags for possible rapid button pressing
        CaptureComplete = True

        ' CaptureComplete and ProcessFlag are reset on both the data path and the timeout path, so
        ' another capture can start.
        ProcessFlag = False
    End Sub
    ''' <summary>
    ''' Takes the segment count from SegmentBox and checks it against the display point limit. The
    ''' check is samplePoints times the segments in use against
    ''' iNumberOfDisplayPointsLimitSegmented.
    ''' </summary>
    Private Sub SegmentBox_TextChanged(ByVal sender As Object,
                                       ByVal e As System.EventArgs) _
    Handles SegmentBox.TextChanged
        Dim SegtoUse As Int32
        Dim maxseg As Int32
        Dim pointsPerSegment As Int32
        If bHoldExecute = True Then Exit Sub
        Try
            nbrSegments = CType(SegmentBox.Text, Int32)

            SegtoUse = 1
            ' Only the two capture modes use the typed count, and only they pass it to IMain.
            ' Every other mode checks the limit with one segment.
            If OperatingMode = OperatingModes.CaptureDisplay _
                Or OperatingMode = OperatingModes.CaptureToFile Then
                SegtoUse = nbrSegments
                IMain.iSegmentCount = nbrSegments
            End If
            If (samplePoints * SegtoUse) <= iNumberOfDisplayPointsLimitSegmented _
            Then
            Else
                ' The reduced count comes from IMain.iSamplePoints. For example, a limit of 100000
                ' with 10000 points per segment gives 100000 \ 10000 - 1 = 9 segments.
                pointsPerSegment = IMain.iSamplePoints
                maxseg = (iNumberOfDisplayPointsLimitSegmented \ pointsPerSegment) - 1
                StatusDisplay.Text = _
                    "Desired Number of Points and Segments Exceeds Limit of " _
                    & iNumberOfDisplayPointsLimitSegmented.ToString _
                    & " points.  Segment count was adjusted to: " _
                    & maxseg.ToString
                Thread.Sleep(1500)
                nbrSegments = maxseg
                ' Writing SegmentBox.Text raises TextChanged again, so this handler runs once more
                ' with the reduced count.
                SegmentBox.Text = nbrSegments.ToString
            End If

        Catch ex As Exception
            'Bad entry protection
            nbrSegments = 3
            ' Text that CType cannot turn into an Int32, such as an empty box, letters or an
            ' overflowing number, resets the count to 3.
            SegmentBox.Text = "3"

        End Try

        'Force mem alloc on segments 
        FirstRun = True
        ' Both FirstRun flags are raised on every path, so the next run sizes its segment buffers
        ' to the new count.
        FirstRunY = True

    End Sub
    ''' <summary>
    ''' Shows all four vertical and horizontal markers at the centre of the current axis ranges. For
    ''' example, an X axis from 0 to 2.5 puts every vertical marker at 1.25. Marker tracking is
    ''' switched on at the end.
    ''' </summary>
    Private Sub ShowMkrs()
        MkrPanel.Visible = True
        MkrPanel.Show()
        ' BeginUpdate and EndUpdate batch the visibility and position changes into one chart
        ' redraw.
        chart.BeginUpdate()
        lsc1.Visible = True
        lsc2.Visible = True
        lsc3.Visible = True
        lsc4.Visible = True
        cl4.Visible = True
        cl3.Visible = True
        cl2.Visible = True
        cl1.Visible = True
        Dim XaxisMarkerPosition As Double =
            chart.ViewXY.XAxis.Minimum + ((chart.ViewXY.XAxis.Maximum - _
                                           chart.ViewXY.XAxis.Minimum) / 2)
        Dim YaxisMarkerPosition As Double =
            chart.ViewXY.YAxes(0).Minimum + ((chart.ViewXY.YAxes(0).Maximum _
                                              - chart.ViewXY.YAxes(0).Minimum) / 2)
        lsc1.ValueAtXAxis = XaxisMarkerPosition
        lsc2.ValueAtXAxis = XaxisMarkerPosition
        lsc3.ValueAtXAxis = XaxisMarkerPosition
        lsc4.ValueAtXAxis = XaxisMarkerPosition
        cl1.Value = YaxisMarkerPosition
        cl2.Value = YaxisMarkerPosition
        cl3.Value = YaxisMarkerPosition
        cl4.Value = YaxisMarkerPosition
        chart.EndUpdate()
        ' Runs after EndUpdate so the readouts use the new centred positions.
        UpdateMarkers()
        MkrPanelBottom.Visible = True
        MkrPanelTop.Visible = True
        SetMkrCursorInitControl()
        bCursorActive = True
        UpdateMarkerPanel()
    End Sub
    ''' <summary>
    ''' Hides the marker lines and the marker panel. bCursorActive is left unchanged here.
    ''' </summary>
    Private Sub HideMkrs()
        chart.BeginUpdate()
        lsc1.Visible = False
        lsc2.Visible = False
        lsc3.Visible = False
        lsc4.Visible = False
        cl1.Visible = False
        cl2.Visible = False
        cl3.Visible = False
        cl4.Visible = False
        chart.EndUpdate()

        MkrPanel.Visible = False
        MkrPanel.Hide()
    End Sub

    ''' <summary>
    ''' Fills the marker readouts: four absolute positions and two deltas. Markers 1 and 2 form one
    ''' pair, and markers 3 and 4 form the other.
    ''' </summary>
    Private Sub UpdateMarkers()

        Dim UnitsYToDisplay As String = sBaseUnitsY
        Dim UnitsYMkrsToDisplay As String = sBaseUnitsYMkr

        VMkr1X.Text = RoundAndFormat(lsc1.ValueAtXAxis, sTimeUnits)
        VMkr2X.Text = RoundAndFormat(lsc2.ValueAtXAxis, sTimeUnits)
        VMkr1Xb.Text = RoundAndFormat(lsc3.ValueAtXAxis, sTimeUnits)
        VMkr2Xb.Text = RoundAndFormat(lsc4.ValueAtXAxis, sTimeUnits)

        'Attempt to adjust for display sacling issues
        If sBaseUnitsY = "Hz" Then UnitsYToDisplay = "MHz"
        If sBaseUnitsYMkr = "Hz" Then UnitsYMkrsToDisplay = "MHz"
        ' A difference between two dBm readings is shown in dB, so only the delta label uses the
        ' dB unit.
        If sBaseUnitsYMkr = "dBm" Then UnitsYMkrsToDisplay = "dB"

        VMkr1Y.Text = RoundAndFormat(cl1.Value, UnitsYToDisplay)
        VMkr2Y.Text = RoundAndFormat(cl2.Value, UnitsYToDisplay)
        VMkr1Yb.Text = RoundAndFormat(cl3.Value, UnitsYToDisplay)
        VMkr2Yb.Text = RoundAndFormat(cl4.Value, UnitsYToDisplay)
        ' The deltas are absolute, so their order does not matter. For example, markers at 1.0 and
        ' 1.75 give 0.75 in sTimeUnits.
        VMkrXDelta.Text = RoundAndFormat(Math.Abs(lsc1.ValueAtXAxis - lsc2.ValueAtXAxis), sTimeUnits)
        VMkrDXB.Text = RoundAndFormat(Math.Abs(lsc3.ValueAtXAxis - lsc4.ValueAtXAxis), sTimeUnits)
        VMkrYDelta.Text = RoundAndFormat(Math.Abs(cl1.Value - cl2.Value), UnitsYMkrsToDisplay)
        VMkrDYB.Text = RoundAndFormat(Math.Abs(cl3.Value - cl4.Value), UnitsYMkrsToDisplay)

    End Sub
    ''' <summary>
    ''' Rounds by formatting the value with sNumFormat, parsing the text back to a Double, and
    ''' converting it to text again. That drops the padding zeros of the format. If sNumFormat were
    ''' "0.000", 1.5 would become "1.500", then 1.5, then "1.5 s".
    ''' </summary>
    Private Function RoundAndFormat(ByVal NumIn As Double,
                                    ByVal sUnit As String) As String
        Dim sNumStr As String = ""
        Dim dTmp As Double = CType(Format(NumIn, sNumFormat), Double)
        sNumStr = dTmp.ToString & " " & sUnit
        Return sNumStr
    End Function

    Private Sub PresetBtn_Click(ByVal sender As Object,
                                ByVal e As System.EventArgs) _
    Handles PresetBtn.Click
        LocPreset()
    End Sub
    ''' <summary>
    ''' A preset runs only with licensed hardware. Otherwise the button does nothing.
    ''' </summary>
    Private Sub LocPreset()
        If HWLicensed = True Then
            IMain.Preset()
        End If
    End Sub
    ''' <summary>
    ''' Returns the form to its default look: start, stop and preset are disabled, the trace is
    ''' drawn with lines and no points, both selectors go to their first entry, plotting stops, and
    ''' the X range is 0 to 2.5.
    ''' </summary>
    Private Sub PresetForm()
        StartBtn.Enabled = False
        StopBtn.Enabled = False
        PresetBtn.Enabled = False
        LineBox.Checked = True
        PointBox.Checked = False
        ShowLines()
        HidePoints()
        DisplaySelect.SelectedIndex = 0
        UnitsBox.SelectedIndex = 0
        PlotTimer.Enabled = False
        CloseOpenPlotWindows()
        XMaxValue = 2.5
        XMinValue = 0
    End Sub

    ''' <summary>
    ''' Sets the same timeout value on the normal and the segmented acquirers, so both wait the same
    ''' length of time.
    ''' </summary>
    Public Sub ChangeTimeoutValue()
        myAcquire.TimeOutSet = 1500
        myAcqSegmented.TimeOutSetAcq = 1500
    End Sub
    Private Sub StateToolStripMenuItem1_Click(ByVal sender As Object,
                                              ByVal e As System.EventArgs) _
    Handles StateToolStripMenuItem1.Click
        SaveState()
    End Sub

    Private Sub StateToolStripMenuItem_Click(ByVal sender As Object,
                                             ByVal e As System.EventArgs) _
    Handles StateToolStripMenuItem.Click
        RecallState()
    End Sub


    Private Sub PresetTC890ToolStripMenuItem_Click _
        (ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles PresetTC890ToolStripMenuItem.Click

        ' EnableHWInput runs before the licence check. LocPreset then checks HWLicensed a second
        ' time.
        EnableHWInput()
        If HWLicensed = True Then
            LocPreset()
        Else : Exit Sub
        End If
    End Sub
    Private Sub ConfirmYToolStripMenuItem_Click(ByVal sender As System.Object,
                                            ByVal e As System.EventArgs) Handles ConfirmYToolStripMenuItem.Click
        IMain.ExitApplication()
    End Sub

    Private Sub PrintScreenToolStripMenuItem_Click(ByVal sender As System.Object,
                                               ByVal e As System.EventArgs) Handles PrintScreenToolStripMenuItem.Click
        SaveScreen()
    End Sub
    ''' <summary>
    ''' The form image is captured before the save dialog opens, so the dialog is not in the saved
    ''' picture.
    ''' </summary>
    Public Sub SaveScreen()
        Dim bmp As Bitmap
        Dim sScrnImageToSave As String
        Dim sFileName As String
        Dim sPath As String
        Dim bSuccess As Boolean
        Me.Update()

        NormalScreenVideo()
        bmp = GetFormImage()
        StatusInd.ActiveLedColor = Color.LimeGreen

        Try
            SaveFileDialogbmp.Filter = _
                "Image File (*.bmp)|*.bmp|JPEG(*.jpg)|*.jpg|GIF (*.gif)" & _
                "|*.gif|Windows MetaFile (*.wmf)|*.wmf|" & _
                "Portable Network Graphics (*.png)|*.png|TIFF Format (*.tif)|*.tif"

            SaveFileDialogbmp.FileName = "OSA Screen Image"

            sPath = "C:\"
            SaveFileDialogbmp.InitialDirectory = sPath


            'If user selects a file
            If SaveFileDialogbmp.ShowDialog() = _
            DialogResult.OK Then
                ' The format is taken from the last three characters of the chosen name. The match
                ' is case-sensitive, so "png" is handled but "PNG" is not.
                Dim sFileExt As String = _
                         SaveFileDialogbmp.FileName.Substring(SaveFileDialogbmp.FileName.Length - 3, 3)

                Dim sFileExtEval As String = ""

                'This is default in case conversion fails
                sFileName = SaveFileDialogbmp.FileName.Substring(0, SaveFileDialogbmp.FileName.Length - 3) & "bmp"

                ScreenFileName = sFileName
                sScrnImageToSave = _
                IO.Path.GetFileNameWithoutExtension(ScreenFileName)


                bmp.Save(ScreenFileName)

                bSuccess = False

                ' Other formats are made by ConvertBMP from the .bmp just written, and the .bmp is
                ' kept. An extension with no matching case leaves bSuccess False, so "File Write
                ' Error" is shown even though the .bmp exists.
                Select Case sFileExt

                    Case "bmp"

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".bmp"

                        bSuccess = True
                    Case "gif"
                        bSuccess = ConvertBMP(ScreenFileName, Imaging.ImageFormat.Gif)

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".gif"

                    Case "jpg"
                        bSuccess = ConvertBMP(ScreenFileName, Imaging.ImageFormat.Jpeg)

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".jpg"


                    Case "wmf"
                        bSuccess = ConvertBMP(ScreenFileName, Imaging.ImageFormat.Wmf)

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".wmf"

                    Case "png"
                        bSuccess = ConvertBMP(ScreenFileName, Imaging.ImageFormat.Png)

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".png"


                    Case "tif"
                        bSuccess = ConvertBMP(ScreenFileName, Imaging.ImageFormat.Tiff)

                        sFileExtEval = ScreenFileName.Substring(0, ScreenFileName.Length - 3) & ".tif"

                End Select
                If bSuccess = True Then
                    StatusDisplay.Text = "Screen Saved to: " & sFileExtEval
                    StatusInd.ActiveLedColor = Color.LimeGreen
                    Me.Update()
                    Thread.Sleep(500)
                Else
                    StatusDisplay.Text = "File Write Error"
                    StatusInd.ActiveLedColor = Color.Red
                    Me.Update()
                    Thread.Sleep(500)
                End If
            Else
                NormalScreenVideo()
                Exit Sub
            End If

            NormalScreenVideo()

        Catch ex As Exception
            ' Any exception, including a name shorter than three characters, ends up here. The
            ' error is shown, and no partial status is left.
            DisplayError("Image file write error: " & ex.Message)
            NormalScreenVideo()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the image from BMPFullPath and saves it next to that file. The file keeps the base
    ''' name and takes imgFormat.ToString as its extension. Any exception during the load or the
    ''' save returns False.
    ''' </summary>
    Public Function ConvertBMP _
        (ByVal BMPFullPath As String, _
        ByVal imgFormat As Imaging.ImageFormat) As Boolean
        Try
            Dim bmp As New Bitmap(BMPFullPath)
            Dim SavePath As String = IO.Path.GetDirectoryName(BMPFullPath)
            SavePath = SavePath & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(BMPFullPath)
            SavePath = SavePath & "." & imgFormat.ToString

            bmp.Save(SavePath, imgFormat)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the pixels now drawn in the form's client area into a new bitmap of the same size.
    ''' Callers run Me.Update first so that pending painting is done before the copy.
    ''' </summary>
    Private Function GetFormImage() As Bitmap

        ' Make a Bitmap the size of our form's client area.
        Dim tmpg As Graphics = Me.CreateGraphics()
        Dim FormImage As Bitmap = New Bitmap _
        (Me.ClientSize.Width, Me.ClientSize.Height, tmpg)


        ' Get a Graphics to draw on the Bitmap.
        Dim myGraphics As Graphics = Graphics.FromImage(FormImage)


        ' Get HDCs (Handles to Device Contexts) for both our
        ' bitmap's canvas and the form that we want to copy.
        Dim FormCanvasHdc As IntPtr = myGraphics.GetHdc()
        ' Both device contexts stay locked until ReleaseHdc. Neither Graphics object can be used
        ' for drawing until then.
        Dim ScreenHdc As IntPtr = tmpg.GetHdc()


        ' Now call Windows and ask it to perform a BitBlt style
        ' copy of the form onto our bitmap.
        BitBlt(FormCanvasHdc, 0, 0, Me.ClientSize.Width, _
        Me.ClientSize.Height, _
        ScreenHdc, 0, 0, SRCCOPY)

        ' Release our device contexts so that they can be garbage-collected.
        tmpg.ReleaseHdc(ScreenHdc)
        myGraphics.ReleaseHdc(FormCanvasHdc)

        Return FormImage

    End Function
    Private Sub PrintScreen()
        ' obtain the graphical version
        ' of the screen (bitmap).
        Me.Update()

        ' m_PrintBitmap must be set before Print, because the PrintPage handler draws from it.
        m_PrintBitmap = GetFormImage()

        'set the printdocument instance and print
        m_PrintDocument = New System.Drawing.Printing.PrintDocument()
        ' Because m_PrintDocument is hooked up through Handles, assigning a new instance also
        ' attaches m_PrintDocument_PrintPage to it. Print then raises PrintPage for each page.
        m_PrintDocument.Print()
    End Sub
    ''' <summary>
    ''' Centres the captured bitmap inside the page margins. For example, a margin X of 100, a
    ''' margin width of 650 and a bitmap width of 450 give x = 100 + 200 \ 2 = 200. A bitmap wider
    ''' than the margins gives a smaller x than the margin edge.
    ''' </summary>
    Private Sub m_PrintDocument_PrintPage _
        (ByVal sender As Object,
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
        Handles m_PrintDocument.PrintPage

        ' get the x and y coordinate to center
        ' the screen (bitmap) on the page.
        Dim x As Integer = e.MarginBounds.X +
            ((e.MarginBounds.Width -
            m_PrintBitmap.Width) \ 2)
        Dim y As Integer = e.MarginBounds.Y +
            ((e.MarginBounds.Height -
            m_PrintBitmap.Height) \ 2)

        ' draw the image onto the page.
        e.Graphics.DrawImage(m_PrintBitmap, x, y)

        ' set HasMorePages to false so the 
        ' the PrintPage event doesn't fire again 
        ' for another page.
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Both video helpers only force a repaint with Me.Update. SaveScreen calls NormalScreenVideo
    ''' around the capture and on every exit path.
    ''' </summary>
    Private Sub ReverseScreenVideo()
        Me.Update()
    End Sub

    Private Sub NormalScreenVideo()
        Me.Update()
    End Sub


    ''' <summary>
    ''' Saves one channel's signal as a .bin file through IMain.SaveSignalToFile. The first
    ''' CreateDirectory is outside any Try, so a failure there goes to the caller.
    ''' </summary>
    Public Sub SaveRecording(ByVal Channel As Int32)
        Dim sPathFilename As String
        Dim sFileName As String
        Dim sPath As String = sPathRecordings
        Dim bSuccess As Boolean
        sFileName = ""

        If (System.IO.Directory.Exists(sPath) = False) Then
            System.IO.Directory.CreateDirectory(sPath)
        End If

        ' A running continuous sweep is stopped before the dialog, so the data being saved is not
        ' changed by new sweeps. Both conditions are always evaluated because And does not
        ' short-circuit.
        If OperatingMode = OperatingModes.ContinuousSweep _
            And Status = StatusValues.Running Then

            IMain.StopAcquisition()
        End If
        'Create the directory if it doesn't exist
        Try
            If IO.Directory.Exists(sPath) Then
            Else
                IO.Directory.CreateDirectory(sPath)
            End If
        Catch ex As Exception
            DisplayAlert("Error creating directory")
        End Try

        Try
            SaveFileDialogSignal.Filter = _
                "Oscilloscope Signal Analyzer Signal File (*.bin)|*.bin"
            SaveFileDialogSignal.FileName = "OSA Signal"

            sPath = sPathRecordings

            SaveFileDialogSignal.InitialDirectory = _
                sPath

            'Show the dialog box and allow execute if a file is selected
            If SaveFileDialogSignal.ShowDialog() = _
                DialogResult.OK Then
                sPathFilename = SaveFileDialogSignal.FileName
                ' The last four characters are checked as the extension. A name without ".bin",
                ' such as "run1", becomes "run1.bin". A name shorter than four characters throws,
                ' and the Catch handles it.
                Dim sFileExt As String = _
                    sPathFilename.Substring(sPathFilename.Length - 4, 4)

                ' The check ignores case, so "x.BIN" is kept as chosen.
                If Not sFileExt.Equals(".bin", StringComparison.OrdinalIgnoreCase) Then
                    sPathFilename = sPathFilename & ".bin"
                End If

                sFileName = sPathFilename
                StatusDisplay.Text = "Saving... " & sFileName
                Me.Update()

                IMain.SaveSignalToFile(sPathFilename, Channel)

                StatusDisplay.Text = _
                          "Signal Saved: " & sPathFilename
            Else
                ' Cancelling the dialog returns without a status message.
                Exit Sub
            End If
        Catch ex As Exception
            DisplayError("Signal recording file path or write error")

        End Try

    End Sub
    ''' <summary>
    ''' Same flow as SaveRecording, but the file is .sdf. Here IMain.SaveSignalToFileAsSDF takes the
    ''' channel first and the path second, which is the reverse of SaveSignalToFile.
    ''' </summary>
    Private Sub SaveRecordingFilesAsSDF(ByVal Chan As Integer)
        Dim sPathFilename As String
        Dim sFileName As String
        Dim sPath As String = sPathRecordings
        Dim bSuccess As Boolean
        Dim iNumberOfRecords As Int32
        sFileName = ""

        If OperatingMode = OperatingModes.ContinuousSweep _
            And Status = StatusValues.Running Then

            IMain.StopAcquisition()
        End If
        'Create the directory if it doesn't exist
        Try
            If IO.Directory.Exists(sPath) Then
            Else
                IO.Directory.CreateDirectory(sPath)
            End If
        Catch ex As Exception
            DisplayAlert("Error creating directory")
        End Try

        Try
            SaveFileDialogSignal.Filter = _
                "OSA Signal File for VSA (*.sdf)|*.sdf"

            SaveFileDialogSignal.FileName = "OSA SDF Signal"

            sPath = sPathRecordings

            SaveFileDialogSignal.InitialDirectory = _
                sPath

            'Show the dialog box and allow execute if a file is selected
            If SaveFileDialogSignal.ShowDialog() = _
                DialogResult.OK Then
                sPathFilename = SaveFileDialogSignal.FileName
                Dim sFileExt As String = _
                    sPathFilename.Substring(sPathFilename.Length - 4, 4)

                If Not sFileExt.Equals(".sdf", StringComparison.OrdinalIgnoreCase) Then
                    sPathFilename = sPathFilename & ".sdf"
                End If

                sFileName = sPathFilename
                StatusDisplay.Text = "Saving... " & sFileName
                Me.Update()
                iNumberOfRecords = 0
                ' iNumberOfRecords is reset, but this call does not receive it.
                IMain.SaveSignalToFileAsSDF(Chan, sPathFilename)

                StatusDisplay.Text = _
                          "Signal Saved as SDF: " & sPathFilename
            Else
                Exit Sub
            End If
        Catch ex As Exception
            DisplayError("Signal recording file path or write error")

        End Try

    End Sub
    ''' <summary>
    ''' Same flow as SaveRecording, but the file is .csv. The channel is passed before the path here
    ''' as well.
    ''' </summary>
    Public Sub SaveRecordingCSV(ByVal Channel As Int32)
        Dim sPathFilename As String
        Dim sFileName As String
        Dim sPath As String = sPathRecordings
        Dim bSuccess As Boolean
        sFileName = ""

        If OperatingMode = OperatingModes.ContinuousSweep _
            And Status = StatusValues.Running Then

            IMain.StopAcquisition()
        End If
        'Create the directory if it doesn't exist
        Try
            If IO.Directory.Exists(sPath) Then
            Else
                IO.Directory.CreateDirectory(sPath)
            End If
        Catch ex As Exception
            DisplayAlert("Error creating directory")
        End Try

        Try
            SaveFileDialogSignal.Filter = _
                "OSA Signal Text File (*.csv)|*.csv"

            SaveFileDialogSignal.FileName = "OSA Signal"

            sPath = sPathRecordings

            SaveFileDialogSignal.InitialDirectory = _
                sPath

            'Show the dialog box and allow execute if a file is selected
            If SaveFileDialogSignal.ShowDialog() = _
                DialogResult.OK Then
                sPathFilename = SaveFileDialogSignal.FileName
                Dim sFileExt As String = _
                    sPathFilename.Substring(sPathFilename.Length - 4, 4)

                If Not sFileExt.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    sPathFilename = sPathFilename & ".csv"
                End If

                sFileName = sPathFilename
                StatusDisplay.Text = "Saving... " & sFileName
                Me.Update()

                IMain.SaveSignalToFileAsCSV(Channel, sPathFilename)

                StatusDisplay.Text = _
                         "Signal Saved: " & sPathFilename
            Else
                Exit Sub
            End If
        Catch ex As Exception
            DisplayError("Signal recording file path or write error")

        End Try

    End Sub

    ''' <summary>
    ''' Saves the form's state to an .xml file chosen in the dialog. The current axis limits and
    ''' marker positions are copied into IMain first, so the file matches the view on screen.
    ''' </summary>
    Private Sub SaveState()
        Dim sPathFilename As String
        Dim sFileName As String
        Dim sPath As String = Globals.sPathStates
        Dim bSuccess As Boolean
        sFileName = ""

        If (IO.Directory.Exists(sPath) = False) Then
            IO.Directory.CreateDirectory(sPath)
        End If

        If OperatingMode = OperatingModes.ContinuousSweep _
            And Status = StatusValues.Running Then

            IMain.StopAcquisition()
        End If
        'Create the directory if it doesn't exist
        Try
            If IO.Directory.Exists(sPath) Then
            Else
                IO.Directory.CreateDirectory(sPath)
            End If
        Catch ex As Exception
            DisplayAlert("Error creating directory")
        End Try

        Try
            SaveFileDialogState.Filter = _
                "Oscilloscope Signal Analyzer State File (*.xml)|*.xml"
            SaveFileDialogState.FileName = "OSA Default State"

            sPath = sPathStates

            SaveFileDialogState.InitialDirectory = _
                sPath

            'Show the dialog box and allow execute if a file is selected
            If SaveFileDialogState.ShowDialog() = _
                DialogResult.OK Then
                sPathFilename = SaveFileDialogState.FileName
                Dim sFileExt As String = _
                    sPathFilename.Substring(sPathFilename.Length - 4, 4)

                If Not sFileExt.Equals(".xml", StringComparison.OrdinalIgnoreCase) Then
                    sPathFilename = sPathFilename & ".xml"
                End If
                sFileName = sPathFilename
                StatusDisplay.Text = "Loading... " & sFileName
                Me.Update()

                IMain.sFileNameForStorage = sPathFilename
                'Need to refresh config values
                IMain.dXMaxScaleValue = chart.ViewXY.XAxis.Maximum
                IMain.dXMinScaleValue = chart.ViewXY.XAxis.Minimum
                IMain.dYMaxScaleValue = chart.ViewXY.YAxes(0).Maximum
                IMain.dYMinScaleValue = chart.ViewXY.YAxes(0).Minimum
                IMain.dCursor1XValue = lsc1.ValueAtXAxis
                IMain.dCursor1YValue = cl1.Value
                IMain.dCursor2XValue = lsc2.ValueAtXAxis
                IMain.dCursor2YValue = cl2.Value
                IMain.dCursor3XValue = lsc3.ValueAtXAxis
                IMain.dCursor3YValue = cl3.Value
                IMain.dCursor4XValue = lsc4.ValueAtXAxis
                IMain.dCursor4YValue = cl4.Value
                ' Uses the same path that was just stored in sFileNameForStorage.
                IMain.SaveConfigurationToFile(sPathFilename)

                StatusDisplay.Text = _
                    "State Saved: " & sPathFilename
            Else
                Exit Sub
            End If
        Catch ex As Exception
            DisplayError("State file path or write error")

        End Try

    End Sub
    ''' <summary>
    ''' Reloads a saved .xml state. A running sweep is stopped, and the form is reinitialized and
    ''' its traces cleared before the dialog opens, so a cancelled dialog still leaves the form
    ''' reset.
    ''' </summary>
    Private Sub RecallState()
        Dim sPathFilename As String
        Dim sFileName As String

        If OperatingMode = OperatingModes.ContinuousSweep _
            And Status = StatusValues.Running Then

            IMain.StopAcquisition()
        End If

        InitializeMainForm()
        ClearDisplayTraces() 'See if this clear solves occassion issue

        StatusInd.ActiveLedColor = Color.LimeGreen

        Dim sPath As String = sPathStates

        sFileName = ""
        'Create the directory if it doesn't exist
        If (IO.Directory.Exists(sPath) = False) Then

            IO.Directory.CreateDirectory(sPath)

        End If

        Try
            OpenFileDialogState.Filter = _
                "OSA State File (*.xml)|*.xml"

            OpenFileDialogState.InitialDirectory = _
                sPath

            'Show the dialog box and allow execute if a file is selected
            If OpenFileDialogState.ShowDialog() = _
                DialogResult.OK Then
                sPathFilename = OpenFileDialogState.FileName

                StatusDisplay.Text = sPathFilename & " loading.."
                Me.Update()

                ' sFileNameForStorage is set before the recall, so IMain already holds the path
                ' while the file is read.
                IMain.sFileNameForStorage = sPathFilename
                'Recall here
                IMain.RecallConfigurationFile(sPathFilename)

            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed load shows the exception text and returns, so the "State Loaded" message
            ' appears only after a load that succeeded.
            DisplayError("File Load Error " & ex.Message)
            Exit Sub
        End Try
        'Allow recalled time scale to take effect
        IMain.StopAcquisition()

        ' StopAcquisition runs after every load that succeeds, whatever the operating mode, as the
        ' comment above says.
        StatusDisplay.Text = _
             "State Loaded: " & sPathFilename

    End Sub

#End Region

End Class
