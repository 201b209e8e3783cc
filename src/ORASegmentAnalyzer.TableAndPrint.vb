' Formats per-pulse measurements for the tabular view, exports the pulse table to a CSV file, and
' captures the form's client area to an image file or a printed page. BoxResult and NumberResult
' map the same sixteen measurement indices to formatted text or raw numbers. FileStoreTabData and
' FileStoreMultData get a file name from the user, work out the channel from CH1Button and
' CH2Button, and pass both to the matching Store routine. Screen capture goes through
' GetFormImage; SaveScreen then writes a BMP and may convert it, while PrintScreen leaves the
' bitmap in m_PrintBitmap for the PrintPage handler to draw.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    ' Ready flag for initialization processes

    ' File information 

    ' Status Bar Items

    ' Calibrated data flags

    ' Image capture to buffer defined here
    Private WithEvents m_PrintDocument As Printing.PrintDocument

    ' Parses out results for display in tabular window
    Private Sub BoxResult(ByVal cnt As Integer, ByVal MeasIndex As Integer, ByVal myPulse As Pulse, ByRef ResStr As String)

        ' Index 8 computes a value here; other indices only pass a field through UnitConverter,
        ' which leaves its text in the shared strUnit field, read right after each call. Any
        ' MeasIndex outside 0 to 15 leaves ResStr unchanged, and every result ends with vbCr.
        Dim numtotal As Double
        Dim tmp As Integer

        Select Case MeasIndex
            Case 0
                ResStr = myPulse.iPulseNumber & vbCr
            Case 1
                UnitConverter("s", 1, myPulse.StartTime, strUnit)
                ResStr = strUnit & vbCr
            Case 2
                UnitConverter("s", 1, myPulse.PulseWidth, strUnit)
                ResStr = strUnit & vbCr
            Case 3
                UnitConverter("s", 1, myPulse.PulseRepInterval, strUnit)
                ResStr = strUnit & vbCr
            Case 4
                UnitConverter("Hz", 1, 1 / myPulse.PulseRepInterval, strUnit)
                ResStr = strUnit & vbCr
            Case 5
                UnitConverter("Hz", 1, myPulse.FrequencyMean, strUnit)
                ResStr = strUnit & vbCr
            Case 6
                UnitConverter("Hz", 1, myPulse.FrequencyStart, strUnit)
                ResStr = strUnit & vbCr
            Case 7
                UnitConverter("Hz", 1, myPulse.FrequencyEnd, strUnit)
                ResStr = strUnit & vbCr
            Case 8
                ' Example: FrequencyEnd minus FrequencyStart of 10,000,000 Hz and PulseWidth of
                ' 0.00001 s gives 10 / 0.00001 / 1,000,000 = 1. Scaling by 1000, rounding and
                ' dividing by 1000 keeps three decimals. tmp is an Integer, so the scaled value
                ' must fit in Int32 or the conversion throws.
                numtotal = (myPulse.FrequencyEnd - myPulse.FrequencyStart) / 1000000 / (myPulse.PulseWidth) / 1000000
                numtotal = numtotal * 1000
                tmp = Math.Round(numtotal)
                numtotal = tmp / 1000
                UnitConverter("", 1, numtotal, strUnit)
                ResStr = strUnit & vbCr
            Case 9
                UnitConverter("Hz", 1, (myPulse.FrequencyEnd - myPulse.FrequencyStart), strUnit)
                ResStr = strUnit & vbCr
            Case 10
                UnitConverter("dBm", 1, myPulse.AmplitudeDetDbm, strUnit)
                ResStr = strUnit & vbCr
            Case 11
                UnitConverter("dBm", 1, myPulse.AmplitudeInitDetDbm, strUnit)
                ResStr = strUnit & vbCr
            Case 12
                UnitConverter("dBm", 1, myPulse.AmplitudeEndDetDbm, strUnit)
                ResStr = strUnit & vbCr
            Case 13
                UnitConverter("dB", 1, myPulse.AmplitudeEndDetDbm - myPulse.AmplitudeInitDetDbm, strUnit)
                ResStr = strUnit & vbCr
            Case 14
                UnitConverter("s", 1, myPulse.RiseTime, strUnit)
                ResStr = strUnit & vbCr
            Case 15
                UnitConverter("s", 1, myPulse.FallTime, strUnit)
                ResStr = strUnit & vbCr
        End Select

    End Sub

    ' Parses out results for display in tabular window
    Private Sub NumberResult(ByVal cnt As Integer, ByVal MeasIndex As Integer, ByVal myPulse As Pulse, ByRef ResStr As Double)

        ' Uses the same index numbering as BoxResult but returns unformatted Doubles through the
        ' ByRef ResStr. Index 8 uses the same three-decimal rounding as BoxResult, so both views
        ' show the same value. Any other index leaves ResStr unchanged.
        Dim numtotal As Double
        Dim tmp As Integer

        Select Case MeasIndex
            Case 0
                ResStr = myPulse.iPulseNumber
            Case 1
                ResStr = myPulse.StartTime
            Case 2
                ResStr = myPulse.PulseWidth
            Case 3
                ResStr = myPulse.PulseRepInterval
            Case 4
                ResStr = 1 / myPulse.PulseRepInterval
            Case 5
                ResStr = myPulse.FrequencyMean
            Case 6
                ResStr = myPulse.FrequencyStart
            Case 7
                ResStr = myPulse.FrequencyEnd
            Case 8
                numtotal = (myPulse.FrequencyEnd - myPulse.FrequencyStart) / 1000000 / (myPulse.PulseWidth) / 1000000
                numtotal = numtotal * 1000
                tmp = Math.Round(numtotal)
                numtotal = tmp / 1000
                ResStr = numtotal
            Case 9
                ResStr = myPulse.FrequencyEnd - myPulse.FrequencyStart
            Case 10
                ResStr = myPulse.AmplitudeDetDbm
            Case 11
                ResStr = myPulse.AmplitudeInitDetDbm
            Case 12
                ResStr = myPulse.AmplitudeEndDetDbm
            Case 13
                ResStr = myPulse.AmplitudeEndDetDbm - myPulse.AmplitudeInitDetDbm
            Case 14
                ResStr = myPulse.RiseTime
            Case 15
                ResStr = myPulse.FallTime
        End Select

    End Sub


    ''' <summary>
    ''' The table is rebuilt whenever the user picks a different maximum table length.
    ''' </summary>
    Private Sub MaxTabularLength_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxTabularLength.SelectedIndexChanged

        PlotTabularData()

    End Sub

    ''' <summary>
    ''' Turns the OverallBarSet / OverallBarMax ratio into a whole percentage for the progress bar.
    ''' Example: 37 of 40 gives 92.5, and Math.Round uses banker's rounding, so the bar shows 92.
    ''' Values above 100 are capped.
    ''' </summary>
    Public Sub OverallBarUpdate()
        ' Update program status bar
        Dim cnt, divisor As Double
        Dim barres As Integer

        divisor = OverallBarMax / 100
        cnt = OverallBarSet / OverallBarMax * 100
        barres = Math.Round(cnt)
        If barres > 100 Then barres = 100
        OverallBar.Value = barres
        ' Repainting the bar and the form at once lets progress show while long work is still
        ' running on the UI thread.
        OverallBar.Update()
        Me.Update()

    End Sub

    Private Sub ScreenCapBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenCapBtn.Click

        SaveScreen()

    End Sub


    ''' <summary>
    ''' Always writes the capture as a .bmp first, because ConvertBMP reads that bitmap back from
    ''' disk to produce any other format.
    ''' </summary>
    Public Sub SaveScreen()
        ' Saves a bitmap image of the form on disk
        Dim ext, curname As String
        Dim fullname As String
        Dim basename As String
        Dim pathname As String
        Dim writestat As Boolean
        Dim shortname As String

        ' Repainting first makes sure the pixels copied by GetFormImage match the form's current
        ' state.
        Me.Refresh()
        Dim myBitmap As Bitmap = GetFormImage()

        Try
            StatusDisplay.Text = ""
            SaveFileDialogbmp.Filter = "Image File (*.bmp)|*.bmp|JPEG(*.jpg)|*.jpg|GIF (*.gif)|*.gif|Windows MetaFile (*.wmf)|*.wmf|Portable Network Graphics (*.png)|*.png|TIFF Format (*.tif)|*.tif"
            SaveFileDialogbmp.FileName = "OSA Screen Capture"
            pathname = "C:\"
            SaveFileDialogbmp.InitialDirectory = pathname

            If SaveFileDialogbmp.ShowDialog() = DialogResult.OK Then
                ' Takes the last three characters of the chosen name as the extension. The Select
                ' below compares them case-sensitively, so "BMP" or any unlisted extension leaves
                ' writestat False and shows the error text, even though the .bmp file has been
                ' written.
                ext = SaveFileDialogbmp.FileName.Substring(SaveFileDialogbmp.FileName.Length - 3, 3)
                shortname = ""

                ' Replaces those three characters with "bmp". Example: "C:\cap.png" becomes
                ' "C:\cap.bmp", and that file is saved before conversion.
                curname = (SaveFileDialogbmp.FileName.Substring(0, SaveFileDialogbmp.FileName.Length - 3)) + "bmp"
                fullname = curname
                basename = System.IO.Path.GetFileNameWithoutExtension(fullname)
                myBitmap.Save(fullname)
                writestat = False
                Select Case (ext)
                    Case "bmp"
                        shortname = fullname.Substring(0, fullname.Length - 3) + "bmp"
                        writestat = True
                    Case "gif"
                        writestat = Me.ConvertBMP(fullname, Imaging.ImageFormat.Gif)
                        shortname = fullname.Substring(0, fullname.Length - 3) + "gif"
                    Case "jpg"
                        writestat = Me.ConvertBMP(fullname, Imaging.ImageFormat.Jpeg)
                        shortname = fullname.Substring(0, fullname.Length - 3) + "jpg"
                    Case "wmf"
                        writestat = Me.ConvertBMP(fullname, Imaging.ImageFormat.Wmf)
                        shortname = fullname.Substring(0, fullname.Length - 3) + "wmf"
                    Case "png"
                        writestat = Me.ConvertBMP(fullname, Imaging.ImageFormat.Png)
                        shortname = fullname.Substring(0, fullname.Length - 3) + "png"
                    Case "tif"
                        writestat = Me.ConvertBMP(fullname, Imaging.ImageFormat.Tiff)
                        shortname = fullname.Substring(0, fullname.Length - 3) + "tif"
                End Select

                ' Update forces the status text to paint before the sleep blocks the UI thread.
                If writestat Then
                    ' Write Successful
                    StatusDisplay.Text = "Screen Saved to: " + shortname
                    Me.Update()
                    Threading.Thread.Sleep(500)
                Else
                    ' Write Fail
                    StatusDisplay.Text = "File Write Error"
                    Me.Update()
                    Threading.Thread.Sleep(500)
                End If
            Else
                ' If the dialog is cancelled, nothing is written and the status text stays empty.
                Exit Sub
            End If

        Catch ex As Exception
            StatusDisplay.Text = "Image file write error"
            Threading.Thread.Sleep(2500)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the bitmap from BMPFullPath and saves a copy beside it in imgFormat. Returns False
    ''' instead of throwing on any failure, so SaveScreen can report it.
    ''' </summary>
    Public Function ConvertBMP(ByVal BMPFullPath As String, ByVal imgFormat As System.Drawing.Imaging.ImageFormat) As Boolean
        Try
            Dim bm As New Bitmap(BMPFullPath)
            Dim newName As String
            ' Specify your new path below.
            newName = System.IO.Path.GetDirectoryName(BMPFullPath)
            newName &= System.IO.Path.DirectorySeparatorChar & System.IO.Path.GetFileNameWithoutExtension(BMPFullPath)
            ' The new extension is the format's ToString text, for example "Png" for
            ' ImageFormat.Png, not the three-letter extension the user typed.
            newName &= "." & imgFormat.ToString

            'Finally, save it in new format
            bm.Save(newName, imgFormat)
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds a bitmap sized to the client area and compatible with the form's Graphics. It then
    ''' uses BitBlt with SRCCOPY to copy the on-screen client pixels from the form's device context
    ''' into the bitmap's device context.
    ''' </summary>
    Private Function GetFormImage() As Bitmap
        Dim g As Graphics = Me.CreateGraphics
        GetFormImage = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, g)
        Dim gm As Graphics = Graphics.FromImage(GetFormImage)
        Dim hdc1 As IntPtr = gm.GetHdc
        Dim hdc2 As IntPtr = g.GetHdc
        BitBlt(hdc1, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, hdc2, 0, 0, SRCCOPY)
        ' Each HDC obtained with GetHdc must be released before its Graphics object can be used
        ' again.
        g.ReleaseHdc(hdc2)
        gm.ReleaseHdc(hdc1)
    End Function

    ''' <summary>
    ''' m_PrintBitmap must be set before Print, because Print raises PrintPage synchronously and
    ''' that handler draws from the field.
    ''' </summary>
    Private Sub PrintScreen()
        Me.Refresh()
        m_PrintBitmap = GetFormImage()
        ' Assigning to the WithEvents field is what attaches m_PrintDocument_PrintPage through its
        ' Handles clause.
        m_PrintDocument = New Printing.PrintDocument
        m_PrintDocument.Print()
    End Sub

    ''' <summary>
    ''' Centres the captured bitmap inside the page margins on a single page.
    ''' </summary>
    Private Sub m_PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_PrintDocument.PrintPage
        ' Example: a margin X of 100, a margin width of 650 and a bitmap width of 450 give 100 +
        ' (200 \ 2) = 200. A bitmap wider than the margins gives a negative offset and extends
        ' past the left margin.
        Dim ix As Integer = e.MarginBounds.X + _
           (e.MarginBounds.Width - m_PrintBitmap.Width) \ 2
        Dim iy As Integer = e.MarginBounds.Y + _
           (e.MarginBounds.Height - m_PrintBitmap.Height) \ 2
        e.Graphics.DrawImage(m_PrintBitmap, ix, iy)
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' bReady keeps startup code that sets the check state from starting processing. Reprocessing
    ''' runs only when this button becomes checked, not when it is cleared.
    ''' </summary>
    Private Sub CH1Button_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH1Button.CheckedChanged
        If bReady Then
            If CH1Button.Checked Then
                ProcessPASSegmentFiles()
            End If
        End If
    End Sub

    Private Sub CH2Button_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH2Button.CheckedChanged
        If bReady Then
            If CH2Button.Checked Then
                ProcessPASSegmentFiles()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks that PulseList has entries before asking for a file name. StoreTabularData chooses
    ''' PulseList or SubPulseList itself.
    ''' </summary>
    Public Sub FileStoreTabData()

        ' Stores the tabular data in csv format to a specified filename
        Dim total, selChan As Integer
        Dim newfile As String
        Dim textStr As String
        Dim shortname As String
        Dim fext As String

        Try
            total = PulseList.Count

            If total = 0 Then
                StatusDisplay.Text = ("No Data Available to Store")
                Me.Update()
                Threading.Thread.Sleep(2000)
                Exit Sub
            End If

            ' Configure save file dialog box
            SaveFileDialog1.Filter = "OSA Segment Table Results (*.csv)|*.csv"
            SaveFileDialog1.FileName = "OSA Segment Table"
            textStr = ""
            newfile = ""
            shortname = ""

            ' Determine the initial directory name of the current working file
            textStr = sPathCaptures
            SaveFileDialog1.InitialDirectory = textStr

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                newfile = SaveFileDialog1.FileName

                ' Compares the last four characters with ".csv", ignoring case, and appends ".csv"
                ' if they differ. A name shorter than four characters makes Substring throw, and
                ' the Catch shows the write-error text.
                fext = newfile.Substring((newfile.Length - 4), 4)

                If Not fext.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    newfile = newfile + ".csv"
                End If

                shortname = newfile
                StatusDisplay.Text = newfile
                Me.Refresh()

                ' CH2 wins if both buttons are checked, and the value stays 0 if neither is.
                ' StoreTabularData treats any value other than 1 as RF2 when writing its title
                ' line.
                selChan = 0
                If CH1Button.Checked = True Then
                    selChan = 1
                End If
                If CH2Button.Checked = True Then
                    selChan = 2
                End If

                StoreTabularData(newfile, selChan)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            StatusDisplay.Text = "Recording file write error"
        End Try

    End Sub

    ' Store tabular data to file
    Public Sub StoreTabularData(ByVal Fname As String, ByVal Chan As Integer)

        ' Writes one title line, a source line, a count line, a header row, and one row per pulse.
        ' Every row ends with a trailing comma, and columns are right-aligned by left-padding
        ' relative to total.
        Dim MeasIndex, index As Integer
        Dim bEng As Boolean
        Dim sw As StreamWriter
        Dim total As Integer
        Dim numEntries As Integer

        ' Strings for display variables
        Dim sEntry As String
        Dim sPulseStart As String
        Dim sPulseWidth As String
        Dim sPRI As String
        Dim sPRF As String
        Dim sFMean As String
        Dim sVAmp As String
        Dim sFDev As String
        Dim sFStart As String
        Dim sFEnd As String
        Dim sAmplDroop As String
        Dim sFExcursion As String
        Dim sAmplDbmStart As String
        Dim sAmplDbmEnd As String
        Dim sRiseTime As String
        Dim sFallTime As String
        Dim sStrLen As Integer

        ' Numeric data for vars
        Dim dPulseWidth As Double
        Dim dFExcursion As Double

        Try

            ' File.CreateText creates or truncates the file first, so the empty-list exit below
            ' leaves an empty file behind.
            sw = File.CreateText(Fname)

            ' mark display units
            If EngUnits.Checked Then
                ' total is 25 in both branches; the branch only decides whether values go through
                ' UnitConverter or are written as raw numbers.
                total = 25
                bEng = True
            Else
                total = 25
                bEng = False
            End If

            ' Determine the pulse list and show the number of entries
            If bUseSubPulseList = False Then
                ' bUseSubPulseList picks the source list for both the count and the loop below, so
                ' they always refer to the same list.
                index = PulseList.Count
                numEntries = PulseList.Count
            Else
                index = SubPulseList.Count
                numEntries = SubPulseList.Count
            End If
            If index = 0 Then
                StatusDisplay.Text = ("No Data Available to Store")
                Threading.Thread.Sleep(1000)
                sw.Close()
                Exit Sub
            End If


            ' will treat each entry independently
            MeasIndex = 0
            sEntry = "Entry"
            sPulseStart = "Pulse Start(S)"
            ' Header names are padded to 16 characters here and to 22 in the later columns.
            ' PadLeft leaves any longer text unchanged, so "Frequency Excursion(MHz/uS)", at 27
            ' characters, gets no padding.
            sPulseStart = sPulseStart.PadLeft(total - 9)
            sPulseWidth = "PW(S)"
            sPulseWidth = sPulseWidth.PadLeft(total - 9)
            sPRI = "PRI(S)"
            sPRI = sPRI.PadLeft(total - 9)
            sPRF = "PRF(Hz)"
            sPRF = sPRF.PadLeft(total - 9)
            sFMean = "Frequency Avg(Hz)"
            sFMean = sFMean.PadLeft(total - 3)
            sVAmp = "Amplitude Pk(V)"
            sVAmp = sVAmp.PadLeft(total - 3)
            sFDev = "Frequency Deviation(Hz)"
            sFDev = sFDev.PadLeft(total - 3)
            sFStart = "Frequency Start(Hz)"
            sFStart = sFStart.PadLeft(total - 3)
            sFEnd = "Frequency Stop(Hz)"
            sFEnd = sFEnd.PadLeft(total - 3)
            sAmplDroop = "Amplitude Droop(V)"
            sAmplDroop = sAmplDroop.PadLeft(total - 3)
            sFExcursion = "Frequency Excursion(MHz/uS)"
            sFExcursion = sFExcursion.PadLeft(total - 3)
            sAmplDbmStart = "Initial Amplitude (dBm)"
            sAmplDbmStart = sAmplDbmStart.PadLeft(total - 3)
            sAmplDbmEnd = "Final Amplitude (dBm)"
            sAmplDbmEnd = sAmplDbmEnd.PadLeft(total - 3)
            sRiseTime = "Rise Time (S)"
            sRiseTime = sRiseTime.PadLeft(total - 3)
            sFallTime = "Fall Time (S)"
            sFallTime = sFallTime.PadLeft(total - 3)

            If Chan = 1 Then
                ' The "/" in the custom date format is the current culture's date separator, not
                ' always a slash.
                sw.WriteLine("RF1 Segment Table Data : " + Now.ToString("MM/dd/yyyy HH:mm:ss.fff") + ",")
                sw.WriteLine()
            Else
                sw.WriteLine("RF2 Segment Table Data : " + Now.ToString("MM/dd/yyyy HH:mm:ss.fff") + ",")
                sw.WriteLine()
            End If

            ' Write data header
            sw.WriteLine("Data Source: " & path)
            sw.WriteLine()
            sw.WriteLine("Entries: " & numEntries & ",")
            ' The sixteen header columns are in the same order as the data row written at the end
            ' of the loop.
            sw.WriteLine(sEntry & "," & sPulseStart & "," & sPulseWidth & "," & sPRI & "," & sPRF & _
               "," & sFMean & "," & sVAmp & "," & sFDev & "," & sFStart & "," & sFEnd & "," & sAmplDroop & "," & sFExcursion & _
                "," & sAmplDbmStart & "," & sAmplDbmEnd & "," & sRiseTime & "," & sFallTime & ",")

            sw.WriteLine()

            ' Each pass replaces temppulse with the list item, so this first instance is not
            ' written to the file.
            Dim temppulse As New Pulse

            For index = 0 To numEntries - 1

                ' Parses each of the tabular data to a normalized string and
                ' Stores it to file
                If bUseSubPulseList = False Then
                    temppulse = PulseList.Item(index)
                Else
                    temppulse = SubPulseList.Item(index)
                End If

                ' Parse the acquisition from the functions and extract
                sEntry = temppulse.iPulseNumber
                sStrLen = sEntry.Length
                ' The width is 9 minus the entry text's length. Example: "12" is padded to width
                ' 7, giving five spaces then "12".
                sEntry = sEntry.PadLeft(total - 16 - sStrLen)

                ' Converts each type of data to string data
                If bEng Then
                    UnitConverter("s", 1, temppulse.StartTime, strUnit)
                    sPulseStart = strUnit
                    UnitConverter("s", 1, temppulse.PulseWidth, strUnit)
                    sPulseWidth = strUnit
                    UnitConverter("s", 1, temppulse.PulseRepInterval, strUnit)
                    sPRI = strUnit
                    UnitConverter("Hz", 1, 1 / temppulse.PulseRepInterval, strUnit)
                    sPRF = strUnit
                    UnitConverter("Hz", 1, temppulse.FrequencyMean, strUnit)
                    sFMean = strUnit
                    ' CalValid chooses between the RF amplitude in dBm and in volts. CalValidDet
                    ' chooses dB or volts for the droop, which is the end detector amplitude minus
                    ' the initial one.
                    If CalValid Then
                        UnitConverter("dBm", 1, temppulse.AmplitudeRFDbm, strUnit)
                        sVAmp = strUnit
                    Else
                        UnitConverter("V", 1, temppulse.AmplitudeRFVolts, strUnit)
                        sVAmp = strUnit
                    End If
                    UnitConverter("Hz", 1, temppulse.FrequencyEnd - temppulse.FrequencyStart, strUnit)
                    sFDev = strUnit
                    UnitConverter("Hz", 1, temppulse.FrequencyStart, strUnit)
                    sFStart = strUnit
                    UnitConverter("Hz", 1, temppulse.FrequencyEnd, strUnit)
                    sFEnd = strUnit
                    If CalValidDet Then
                        UnitConverter("dB", 1, temppulse.AmplitudeEndDetDbm - temppulse.AmplitudeInitDetDbm, strUnit)
                        sAmplDroop = strUnit
                    Else
                        UnitConverter("V", 1, temppulse.AmplitudeEndDetVolts - temppulse.AmplitudeInitDetVolts, strUnit)
                        sAmplDroop = strUnit
                    End If
                    ' Converts the width to microseconds and the frequency change to MHz, giving
                    ' MHz per microsecond. Example: 5 MHz over 2 µs is 2.5, rounded to three
                    ' decimals and written as "2.5MHz/uSec".
                    dPulseWidth = temppulse.PulseWidth * 1000000
                    dFExcursion = (temppulse.FrequencyEnd - temppulse.FrequencyStart) / 1000000
                    dFExcursion = Math.Round(dFExcursion / dPulseWidth * 1000) / 1000
                    sFExcursion = dFExcursion & "MHz/uSec"
                    UnitConverter("dBm", 1, temppulse.AmplitudeInitDetDbm, strUnit)
                    sAmplDbmStart = strUnit
                    UnitConverter("dBm", 1, temppulse.AmplitudeEndDetDbm, strUnit)
                    sAmplDbmEnd = strUnit
                    UnitConverter("s", 1, temppulse.RiseTime, strUnit)
                    sRiseTime = strUnit
                    UnitConverter("s", 1, temppulse.FallTime, strUnit)
                    sFallTime = strUnit
                Else

                    ' Without engineering units, Doubles convert implicitly to String in
                    ' current-culture format, and the excursion below is not rounded.
                    sPulseStart = temppulse.StartTime

                    sPulseWidth = temppulse.PulseWidth

                    sPRI = temppulse.PulseRepInterval

                    sPRF = (1 / temppulse.PulseRepInterval)

                    sFMean = temppulse.FrequencyMean

                    If CalValid Then
                        sVAmp = temppulse.AmplitudeRFDbm
                    Else
                        sVAmp = temppulse.AmplitudeRFVolts
                    End If
                    sFDev = temppulse.FrequencyEnd - temppulse.FrequencyStart
                    sFStart = temppulse.FrequencyStart
                    sFEnd = temppulse.FrequencyEnd
                    If CalValidDet Then
                        sAmplDroop = temppulse.AmplitudeEndDetDbm - temppulse.AmplitudeInitDetDbm
                    Else
                        sAmplDroop = temppulse.AmplitudeEndDetVolts - temppulse.AmplitudeInitDetVolts

                    End If
                    dPulseWidth = temppulse.PulseWidth * 1000000
                    dFExcursion = (temppulse.FrequencyEnd - temppulse.FrequencyStart) / 1000000 / dPulseWidth
                    sFExcursion = dFExcursion
                    sAmplDbmStart = temppulse.AmplitudeInitDetDbm
                    sAmplDbmEnd = temppulse.AmplitudeEndDetDbm

                    sRiseTime = temppulse.RiseTime

                    sFallTime = temppulse.FallTime

                End If

                ' A zero start time converts to "0", so it is widened to "0.000" before padding.
                If sPulseStart = "0" Then sPulseStart = "0.000"
                sStrLen = sPulseStart.Length
                ' Each width is total minus the text's own length, plus a fixed extra per column.
                ' Example: "0.001", 5 characters, gets PadLeft(20). Longer values therefore get
                ' narrower fields.
                sPulseStart = sPulseStart.PadLeft(total - sStrLen)
                sStrLen = sPulseWidth.Length
                sPulseWidth = sPulseWidth.PadLeft(total - sStrLen)
                sStrLen = sPRI.Length
                sPRI = sPRI.PadLeft(total - sStrLen)
                sStrLen = sPRF.Length
                sPRF = sPRF.PadLeft(total - sStrLen)
                sStrLen = sFMean.Length
                sFMean = sFMean.PadLeft(total - sStrLen + 3)
                sStrLen = sVAmp.Length
                sVAmp = sVAmp.PadLeft(total - sStrLen + 7)
                sStrLen = sFDev.Length
                sFDev = sFDev.PadLeft(total - sStrLen + 9)
                sStrLen = sFStart.Length
                sFStart = sFStart.PadLeft(total - sStrLen + 10)
                sStrLen = sFEnd.Length
                sFEnd = sFEnd.PadLeft(total - sStrLen + 10)
                sStrLen = sAmplDroop.Length
                sAmplDroop = sAmplDroop.PadLeft(total - sStrLen + 10)
                sStrLen = sFExcursion.Length
                sFExcursion = sFExcursion.PadLeft(total - sStrLen + 15)
                sStrLen = sAmplDbmStart.Length
                sAmplDbmStart = sAmplDbmStart.PadLeft(total - sStrLen + 15)
                sStrLen = sAmplDbmEnd.Length
                sAmplDbmEnd = sAmplDbmEnd.PadLeft(total - sStrLen + 15)
                sStrLen = sRiseTime.Length
                sRiseTime = sRiseTime.PadLeft(total - sStrLen + 15)
                sStrLen = sFallTime.Length
                sFallTime = sFallTime.PadLeft(total - sStrLen + 15)

                ' Prepare the individual variables for CSV output
                CharFix(sPulseStart, sPulseStart)
                CharFix(sPulseWidth, sPulseWidth)
                CharFix(sPRI, sPRI)
                CharFix(sPRF, sPRF)
                CharFix(sFMean, sFMean)
                CharFix(sVAmp, sVAmp)
                CharFix(sFDev, sFDev)
                CharFix(sFStart, sFStart)
                CharFix(sFEnd, sFEnd)
                CharFix(sAmplDroop, sAmplDroop)
                CharFix(sFExcursion, sFExcursion)
                CharFix(sAmplDbmStart, sAmplDbmStart)
                CharFix(sAmplDbmEnd, sAmplDbmEnd)
                CharFix(sRiseTime, sRiseTime)
                CharFix(sFallTime, sFallTime)

                ' Outputs the combined string with CSV formated output
                sw.WriteLine(sEntry & "," & sPulseStart & "," & sPulseWidth & "," & sPRI & "," & sPRF & "," & sFMean & "," & sVAmp & "," & sFDev & "," & _
                         sFStart & "," & sFEnd & "," & sAmplDroop & "," & sFExcursion & "," & sAmplDbmStart & "," & sAmplDbmEnd & "," & _
                         sRiseTime & "," & sFallTime & ",")

            Next

            ' The writer is closed on the normal path; the Catch closes it too, if it was opened.
            sw.Close()

        Catch ex As Exception
            If sw IsNot Nothing Then sw.Close()
            StatusDisplay.Text = ("Error writing table csv text file")
            Me.Update()
            Threading.Thread.Sleep(2000)
        End Try

    End Sub

    ''' <summary>
    ''' Shows SaveMenu modally before anything else, so the user makes choices even when there is no
    ''' data to store. The dialog object is then passed to StoreMultData.
    ''' </summary>
    Public Sub FileStoreMultData()

        'Stores multiple of a specific measurement in a standard CSV format
        Dim selChan, total As Integer
        Dim textStr, shortname As String
        Dim firstfid, fext As String
        Dim mySave As SaveMenu
        Dim bPRI As Boolean

        Try
            ' Configure
            mySave = New SaveMenu
            mySave.ShowDialog()
            ' The count is checked after the menu closes, and an empty PulseList ends the method
            ' before the file dialog opens.
            total = PulseList.Count
            bPRI = mySave.bPRI

            If total = 0 Then
                StatusDisplay.Text = ("No Data Available to Store")
                Me.Update()
                Threading.Thread.Sleep(2000)
                Exit Sub
            End If

            ' Configure save file dialog box
            SaveFileDialog1.Filter = "OSA Segment Data Set (*.csv)|*.csv"

            SaveFileDialog1.FileName = "OSA Segment Data Set"
            textStr = ""
            firstfid = ""
            shortname = ""

            ' Determine the initial directory name of the current working file
            textStr = sPathCaptures
            SaveFileDialog1.InitialDirectory = textStr


            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                firstfid = SaveFileDialog1.FileName

                ' Uses the same extension rule as FileStoreTabData: ".csv" is appended unless the
                ' name already ends with it in any case.
                fext = firstfid.Substring((firstfid.Length - 4), 4)

                If Not fext.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    firstfid = firstfid + ".csv"
                End If

                shortname = firstfid
                StatusDisplay.Text = firstfid
                Me.Refresh()

                ' Channel selection follows the same rule as FileStoreTabData: CH2 wins over CH1,
                ' and 0 means neither is checked.
                selChan = 0
                If CH1Button.Checked = True Then
                    selChan = 1
                End If
                If CH2Button.Checked = True Then
                    selChan = 2
                End If

                ' StoreMultData receives the SaveMenu instance, so it can read the options chosen
                ' in that dialog.
                StoreMultData(firstfid, selChan, mySave)

            Else
                Exit Sub
            End If
        Catch ex As Exception
            StatusDisplay.Text = "Recording file write error"
        End Try

    End Sub

End Class
