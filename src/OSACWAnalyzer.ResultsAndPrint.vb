' Turns CW measurement records into text or numbers selected by a measurement index, runs the CW
' analysis for each checked RF channel, and lets the user capture, save or print the form or write
' the results table to CSV. A Process click calls PASProcessResults, which starts a fresh CWList
' and calls IMain.RunCWAnalyzer for each checked channel that has data. The five measurement
' selectors, the first-pulse control and the preset buttons all lead back to PlotTabularData, but
' only once bDataValid is set. Screen images come from GetFormImage; SaveScreen writes them to
' file, and PrintScreen keeps one in m_PrintBitmap for the PrintPage handler to draw.
Imports System.Math
Imports System.IO

Partial Public Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Declared WithEvents so the Handles clause on m_PrintDocument_PrintPage attaches to each new
    ''' PrintDocument that PrintScreen assigns here.
    ''' </summary>
    Private WithEvents m_PrintDocument As Printing.PrintDocument


    ''' <summary>
    ''' Maps measurement index 0 to 14 onto display text that ends in vbCr, reading the form-level
    ''' myCW record and the shared strUnit buffer that UnitConverter fills. Indices 4 to 13 are
    ''' multiplied by 10^6 before conversion with the "Hz" unit, so a stored 1.5 is passed on as
    ''' 1,500,000 Hz. An index outside 0 to 14 leaves ResStr as the caller passed it.
    ''' </summary>
    Private Sub BoxResult(ByVal cnt As Integer, ByVal MeasIndex As Integer, ByVal myPulse As CW, ByRef ResStr As String)
        Select Case MeasIndex
            Case 0
                ResStr = CStr(myCW.iCWEntry) & vbCr
            Case 1
                UnitConverter("s", 1, myCW.dStartTime, strUnit)
                ResStr = strUnit & vbCr
            Case 2
                UnitConverter("s", 1, myCW.dEndTime, strUnit)
                ResStr = strUnit & vbCr
            Case 3
                UnitConverter("s", 1, myCW.dDurationCW, strUnit)
                ResStr = strUnit & vbCr
            Case 4
                UnitConverter("Hz", 1, (myCW.dFreqStart * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 5
                UnitConverter("Hz", 1, (myCW.dFreqStartMargin * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 6
                UnitConverter("Hz", 1, (myCW.dFreqEnd * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 7
                UnitConverter("Hz", 1, (myCW.dFreqEndMargin * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 8
                UnitConverter("Hz", 1, (myCW.dFreqCenter * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 9
                UnitConverter("Hz", 1, (myCW.dFreqMean * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 10
                UnitConverter("Hz", 1, (myCW.dFreqMin * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 11
                UnitConverter("Hz", 1, (myCW.dFreqMax * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 12
                UnitConverter("Hz", 1, (myCW.dFreqDeviation * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 13
                UnitConverter("Hz", 1, (myCW.dFreqDeviationMargin * 10 ^ 6), strUnit)
                ResStr = strUnit & vbCr
            Case 14
                ResStr = myCW.eFreqModulation.ToString & vbCr
        End Select

    End Sub

    ''' <summary>
    ''' Numeric counterpart of BoxResult with the same index order, reading from the myLocCW
    ''' argument; frequencies are scaled by 10^6 in the same way. An index outside 0 to 14 leaves
    ''' RtnValue unchanged.
    ''' </summary>
    Private Sub NumberResult(ByVal cnt As Integer, ByVal MeasIndex As Integer, ByVal myLocCW As CW, ByRef RtnValue As Double)
        ' If the frequency modulation is not INCREASING, DECREASING or FIXED then
        ' we return 0.
        Dim ModType As String
        Select Case MeasIndex
            Case 0
                RtnValue = myLocCW.iCWEntry
            Case 1
                RtnValue = myLocCW.dStartTime
            Case 2
                RtnValue = myLocCW.dEndTime
            Case 3
                RtnValue = myLocCW.dDurationCW
            Case 4
                RtnValue = myLocCW.dFreqStart * 10 ^ 6
            Case 5
                RtnValue = myLocCW.dFreqStartMargin * 10 ^ 6
            Case 6
                RtnValue = myLocCW.dFreqEnd * 10 ^ 6
            Case 7
                RtnValue = myLocCW.dFreqEndMargin * 10 ^ 6
            Case 8
                RtnValue = myLocCW.dFreqCenter * 10 ^ 6
            Case 9
                RtnValue = myLocCW.dFreqMean * 10 ^ 6
            Case 10
                RtnValue = myLocCW.dFreqMin * 10 ^ 6
            Case 11
                RtnValue = myLocCW.dFreqMax * 10 ^ 6
            Case 12
                RtnValue = myLocCW.dFreqDeviation * 10 ^ 6
            Case 13
                RtnValue = myLocCW.dFreqDeviationMargin * 10 ^ 6
            Case 14
                ModType = ""
                ModType = UCase(myLocCW.eFreqModulation.ToString)
                Select Case ModType
                    ' The enum's ToString text is compared in upper case.
                    Case UCase("INCREASING")
                        RtnValue = 1
                    Case UCase("DECREASING")
                        RtnValue = -1
                    Case UCase("FIXED")
                        RtnValue = 0
                    Case Else
                        RtnValue = 0
                End Select
        End Select

    End Sub

    Private Sub PASProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PASProcess.Click
        PASProcessResults()
    End Sub


    ''' <summary>
    ''' Runs channels 1 to 4 in order, each only if its button is checked. An exception on any
    ''' channel shows a message, clears the result boxes, re-enables the button and returns, so
    ''' later channels are not analysed. A Nothing data array also ends up here, because reading its
    ''' Length throws.
    ''' </summary>
    Private Sub PASProcessResults()
        ' The button stays disabled until the run ends or fails, so a second click cannot start an
        ' overlapping run.
        PASProcess.Enabled = False
        bUseSubCWList = False
        'Initializes pulse measurement
        ResLbl.Visible = False
        ResCntLbl.Visible = False
        AcceptParamSettings()
        StatusDisplay.Text = ""
        PulseCountLbl.Text = ""
        Res1Box.Text = "Processing Segment File Data..."
        StatusDisplay.Text = "CW Signal Data"
        ' Forces a repaint so the status texts appear before the analysis blocks the UI thread.
        Me.Update()

        ' A new list replaces the previous run's records before any channel is analysed.
        CWList = New ArrayList
        If RF1Btn.Checked = True Then
            Try
                ' A trace with zero or one point is skipped without any message.
                If IMain.dFrequencyVsTimeData1Y.Length > 1 Then
                    IMain.RunCWAnalyzer(1)
                End If
            Catch ex As Exception
                StatusDisplay.Text = "No Valid FT Data on Channel 1"
                PASProcess.Enabled = True

                Res1Box.Text = ""
                Res2Box.Text = ""
                Res3Box.Text = ""
                Res4Box.Text = ""
                Res5Box.Text = ""
                ResBox0.Text = ""
                Exit Sub
            End Try
        End If
        If RF2Btn.Checked = True Then
            Try
                If IMain.dFrequencyVsTimeData2Y.Length > 1 Then
                    IMain.RunCWAnalyzer(2)
                End If
            Catch ex As Exception
                StatusDisplay.Text = "No Valid FT Data on Channel 2"
                PASProcess.Enabled = True

                Res1Box.Text = ""
                Res2Box.Text = ""
                Res3Box.Text = ""
                Res4Box.Text = ""
                Res5Box.Text = ""
                ResBox0.Text = ""
                Exit Sub
            End Try
        End If
        If RF3Btn.Checked = True Then
            Try
                If IMain.dFrequencyVsTimeData3Y.Length > 1 Then
                    IMain.RunCWAnalyzer(3)
                End If
            Catch ex As Exception
                StatusDisplay.Text = "No Valid FT Data on Channel 3"
                PASProcess.Enabled = True

                Res1Box.Text = ""
                Res2Box.Text = ""
                Res3Box.Text = ""
                Res4Box.Text = ""
                Res5Box.Text = ""
                ResBox0.Text = ""
                Exit Sub
            End Try
        End If
        If RF4Btn.Checked = True Then
            Try
                If IMain.dFrequencyVsTimeData4Y.Length > 1 Then
                    IMain.RunCWAnalyzer(4)
                End If
            Catch ex As Exception
                StatusDisplay.Text = "No Valid FT Data on Channel 4"
                PASProcess.Enabled = True
                Res1Box.Text = ""
                Res2Box.Text = ""
                Res3Box.Text = ""
                Res4Box.Text = ""
                Res5Box.Text = ""
                ResBox0.Text = ""
                Exit Sub
            End Try
        End If
        ' Reached only when every checked channel finished without an exception.
        PASProcess.Enabled = True

    End Sub

    ''' <summary>
    ''' The five selector handlers share one pattern: they do nothing before data is valid, then
    ''' redraw the table and move focus back to FirstPulseControl.
    ''' </summary>
    Private Sub MeasSelectBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox1.SelectedIndexChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox2.SelectedIndexChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox3.SelectedIndexChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox4.SelectedIndexChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox5.SelectedIndexChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
        FirstPulseControl.Select()
    End Sub


    ''' <summary>
    ''' Moving the first displayed pulse redraws the table for the current selections.
    ''' </summary>
    Private Sub FirstPulseControl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstPulseControl.ValueChanged
        If Not bDataValid Then Exit Sub
        PlotTabularData()
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared; the Checked test ignores that case.
    ''' Each assignment below that actually changes an index fires that selector's
    ''' SelectedIndexChanged handler, so one preset can redraw the table up to five times.
    ''' </summary>
    Private Sub TimingSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimingSelectBtn.CheckedChanged
        If Not bDataValid Then Exit Sub
        If TimingSelectBtn.Checked = True Then
            MeasSelectBox1.SelectedIndex = 1        'Start time
            MeasSelectBox2.SelectedIndex = 2        'End time
            MeasSelectBox3.SelectedIndex = 3        'Duration CW
            MeasSelectBox4.SelectedIndex = 4        'Start Freq
            MeasSelectBox5.SelectedIndex = 6        'End freq
        End If

    End Sub

    Private Sub FreqSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqSelectBtn.CheckedChanged
        If Not bDataValid Then Exit Sub
        If FreqSelectBtn.Checked = True Then
            MeasSelectBox1.SelectedIndex = 4        'Start Freq
            MeasSelectBox2.SelectedIndex = 5        'Start Freq Marg
            MeasSelectBox3.SelectedIndex = 6        'End Freq
            MeasSelectBox4.SelectedIndex = 7        'End Freq Marg
            MeasSelectBox5.SelectedIndex = 8        'Center Freq

        End If
    End Sub

    ''' <summary>
    ''' Index 14 shows the modulation text, which NumberResult maps to 1, -1 or 0.
    ''' </summary>
    Private Sub ModSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModSelectBtn.CheckedChanged
        If Not bDataValid Then Exit Sub
        If ModSelectBtn.Checked = True Then
            MeasSelectBox1.SelectedIndex = 1        'Start time
            MeasSelectBox2.SelectedIndex = 8        'Center Freq
            MeasSelectBox3.SelectedIndex = 12       'Freq Deviation
            MeasSelectBox4.SelectedIndex = 13       'Freq Deviation Margin
            MeasSelectBox5.SelectedIndex = 14       'Freq Modulation

        End If
    End Sub

    Private Sub StatSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatSelectBtn.CheckedChanged
        If Not bDataValid Then Exit Sub
        If StatSelectBtn.Checked = True Then
            MeasSelectBox1.SelectedIndex = 1        'Start time
            MeasSelectBox2.SelectedIndex = 8        'Center Freq
            MeasSelectBox3.SelectedIndex = 9        'Mean Freq
            MeasSelectBox4.SelectedIndex = 10       'Min Freq
            MeasSelectBox5.SelectedIndex = 11       'Max Freq
        End If

    End Sub

    Private Sub ScreenCapBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenCapBtn.Click
        SaveScreen()
    End Sub

    ''' <summary>
    ''' The image is taken before the save dialog opens, so the dialog is not in the capture. A BMP
    ''' is always written first under the chosen base name, and the other formats are made from that
    ''' file by ConvertBMP. For example, "cap.png" gives the extension "png", writes "cap.bmp", then
    ''' converts it to PNG.
    ''' </summary>
    Sub SaveScreen()
        ' GetFormImage copies what the window currently shows, so it is repainted first.
        Me.Refresh()
        Dim bmp16 As Bitmap
        bmp16 = GetFormImage()        ' Give the user a chance to change the directory or file name;

        Try
            StatusDisplay.Text = ""
            SaveFileDialogbmp.Filter = "Image File (*.bmp)|*.bmp|JPEG(*.jpg)|*.jpg|GIF (*.gif)|*.gif|Windows MetaFile (*.wmf)|*.wmf|Portable Network Graphics (*.png)|*.png|TIFF Format (*.tif)|*.tif"

            SaveFileDialogbmp.FileName = "OSA CW Screen Capture"
            Dim path As String = "C:\"
            SaveFileDialogbmp.InitialDirectory = path    'Sets up the initial path for the file URL find

            If SaveFileDialogbmp.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Takes the last three characters of the chosen name. The Select below is
                ' case-sensitive, so "PNG" or a four-letter extension such as "jpeg" (giving
                ' "peg") matches no case, blnSaverResult stays False and "File Write Error" is
                ' shown, although the BMP has already been written.
                Dim strFileExt As String = SaveFileDialogbmp.FileName.Substring(SaveFileDialogbmp.FileName.Length - 3, 3) 'extract file extension
                Dim finalFileName As String = ""


                Dim strBmpFile As String = SaveFileDialogbmp.FileName.Substring(0, SaveFileDialogbmp.FileName.Length - 3) + "bmp"
                Dim ImageFullPath As String = strBmpFile
                Dim blnSaverResult As Boolean

                Dim strShortFileName As String = System.IO.Path.GetFileNameWithoutExtension(ImageFullPath)


                bmp16.Save(ImageFullPath)
                blnSaverResult = False
                Select Case strFileExt
                    Case "bmp"

                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".bmp"

                        blnSaverResult = True
                    Case "gif"

                        blnSaverResult = ConvertBMP(ImageFullPath, Imaging.ImageFormat.Gif)
                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".gif"

                    Case "jpg"
                        blnSaverResult = ConvertBMP(ImageFullPath, Imaging.ImageFormat.Jpeg)
                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".jpg"
                    Case "wmf"
                        blnSaverResult = ConvertBMP(ImageFullPath, Imaging.ImageFormat.Wmf)
                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".wmf"
                    Case "png"
                        blnSaverResult = ConvertBMP(ImageFullPath, Imaging.ImageFormat.Png)
                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".png"
                    Case "tif"
                        blnSaverResult = ConvertBMP(ImageFullPath, Imaging.ImageFormat.Tiff)
                        finalFileName = ImageFullPath.Substring(0, ImageFullPath.Length - 3) + ".tif"
                End Select


                If blnSaverResult = True Then
                    StatusDisplay.Text = "Screen Saved to: " & finalFileName
                    Me.Update()
                    ' Pauses the UI thread so the message can be read before control returns.
                    System.Threading.Thread.Sleep(500)

                Else
                    StatusDisplay.Text = "File Write Error"
                    Me.Update()
                    System.Threading.Thread.Sleep(500)

                End If

            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' Covers failures such as the BMP save throwing; the 2.5 s pause blocks the UI thread.
            StatusDisplay.Text = "Image file write error"
            System.Threading.Thread.Sleep(2500)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the BMP from disk and saves it in imgFormat beside it, with the same base name and an
    ''' extension taken from the format's ToString text, not from the extension the user chose. Any
    ''' exception during load or save returns False instead of propagating.
    ''' </summary>
    Function ConvertBMP(ByVal BMPFullPath As String, ByVal imgFormat As Imaging.ImageFormat) As Boolean
        Try
            Dim Bmp As New Bitmap(BMPFullPath)
            Dim FileDirPath As String
            FileDirPath = Path.GetDirectoryName(BMPFullPath)
            FileDirPath = FileDirPath + Path.DirectorySeparatorChar + Path.GetFileNameWithoutExtension(BMPFullPath)
            FileDirPath = FileDirPath + "." + imgFormat.ToString
            Bmp.Save(FileDirPath, imgFormat)
            Return True
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a bitmap the size of the client area, compatible with the window's graphics, and
    ''' copies the window's on-screen pixels into it with BitBlt using SRCCOPY. Both device-context
    ''' handles are released before the bitmap is returned, since the Graphics objects cannot be
    ''' used while their HDCs are held.
    ''' </summary>
    Private Function GetFormImage() As Bitmap

        Dim ApplicationGraphics As Graphics = Me.CreateGraphics()
        Dim FormImage As New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, ApplicationGraphics)
        Dim FormGraphics As Graphics = Graphics.FromImage(FormImage)
        Dim DeviceContextHandle As IntPtr = FormGraphics.GetHdc()
        Dim ControlDeviceContextHandle As IntPtr = ApplicationGraphics.GetHdc()

        BitBlt(DeviceContextHandle, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, ControlDeviceContextHandle, 0, 0, SRCCOPY)

        ApplicationGraphics.ReleaseHdc(ControlDeviceContextHandle)
        FormGraphics.ReleaseHdc(DeviceContextHandle)
        Return FormImage

    End Function

    ''' <summary>
    ''' The bitmap is kept in a field because Print raises PrintPage, and that handler reads
    ''' m_PrintBitmap. A new PrintDocument with default settings is created on each call, so output
    ''' goes to the default printer with no dialog.
    ''' </summary>
    Private Sub PrintScreen()

        Me.Refresh()
        m_PrintBitmap = GetFormImage()
        m_PrintDocument = New System.Drawing.Printing.PrintDocument()
        m_PrintDocument.Print()
    End Sub

    ''' <summary>
    ''' Centres the capture inside the margins using integer division. For example, MarginBounds X
    ''' 100 and width 650 with a 450-pixel bitmap give x = 100 + (200 \ 2) = 200. A bitmap wider
    ''' than the margins gives a negative offset and starts left of the margin. Always a single
    ''' page.
    ''' </summary>
    Private Sub m_PrintDocument_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles m_PrintDocument.PrintPage
        Dim x As Integer
        Dim y As Integer
        x = e.MarginBounds.X + (e.MarginBounds.Width - m_PrintBitmap.Width) \ 2
        y = e.MarginBounds.Y + (e.MarginBounds.Height - m_PrintBitmap.Height) \ 2
        e.Graphics.DrawImage(m_PrintBitmap, x, y)
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Returns with a 2 s message when CWList is empty, so no dialog is shown. Otherwise it asks
    ''' for a file name under sPathCaptures and passes the path and the current iChannel to
    ''' StoreTabularData. Any exception, including one from StoreTabularData, only shows "CW File
    ''' write error".
    ''' </summary>
    Sub FileStoreTabData()
        Try

            Dim NumPulses As Integer = CWList.Count
            If NumPulses = 0 Then
                StatusDisplay.Text = "No Data Available to Store"
                Me.Update()
                System.Threading.Thread.Sleep(2000)

                Exit Sub
            End If

            SaveFileDialog1.Filter = "OSA CW Table Results (*.csv)|*.csv"

            SaveFileDialog1.FileName = "OSA CW Table"
            Dim Path As String = ""
            Dim ImageFullPath As String = ""
            Dim strCSVFile As String = ""
            Path = sPathCaptures
            SaveFileDialog1.InitialDirectory = Path    'Sets up the initial path for the file URL find
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ImageFullPath = SaveFileDialog1.FileName        'Set the image file path & name
                ' The check ignores case, so a name ending in ".CSV" is kept as chosen.
                Dim strFileExt As String = ImageFullPath.Substring(ImageFullPath.Length - 4, 4)
                If Not strFileExt.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    ImageFullPath = ImageFullPath + ".csv"
                End If

                strCSVFile = ImageFullPath

                StatusDisplay.Text = ImageFullPath
                ' Repaints so the target path is visible before the write starts.
                Me.Refresh()
                StoreTabularData(ImageFullPath, iChannel)
            Else

                Exit Sub
            End If
        Catch
            StatusDisplay.Text = "CW File write error"
        End Try

    End Sub


End Class
