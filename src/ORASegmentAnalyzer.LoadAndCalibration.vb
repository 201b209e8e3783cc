Imports System.Threading
Imports System.IO
Imports System.ComponentModel
Imports Arction.LightningChartUltimate
Imports System.Drawing.Printing
Imports NineRays.Win.Widgets
Imports Microsoft.Win32
Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    Public Sub SelectFolderForProcessing()
        Try

            Me.Focus()
            Me.Refresh()
            StatusDisplay.Text = ""
            With FolderBrowserDialogProcess
                .Description = "Select Folder to Read Segment Files"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    path = FolderBrowserDialogProcess.SelectedPath
                    FilePathBox.Text = path
                    ' Relative file names resolve against the chosen folder after this call.
                    Directory.SetCurrentDirectory(path)
                    FileReadBox.Text = ""
                    FileProcBox.Text = ""
                    Res1Box.Text = ""
                    PulseCountLbl.Text = ""
                    Me.Update()
                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            MsgBox("Directory Not Found", MsgBoxStyle.Information, "Directory Error")
            Exit Sub
        End Try
        ' Every path except Cancel and a caught exception while setting the folder reaches this
        ' call.
        Call ProcessPASSegmentFiles()

    End Sub

    Private Sub PASSegmentAnalyzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These indexes need each list to hold enough items, at least ten for the last one, or
        ' SelectedIndex throws.
        MeasSelectBox1.SelectedIndex = 1
        MeasSelectBox2.SelectedIndex = 2
        MeasSelectBox3.SelectedIndex = 3
        MeasSelectBox4.SelectedIndex = 5
        MeasSelectBox5.SelectedIndex = 9

        oPulseCompare = New PulseCompare
        AddHandler oPulseCompare.GeneratePlot, AddressOf RetrievePlotComparisonData
        ' The channel and counts copied here are those at load; ComparePlot and LocalPlot copy
        ' them again each time they show these windows.
        If CH1Button.Checked = True Then
            oPulseCompare.iChannel = 1
        Else
            oPulseCompare.iChannel = 2
        End If

        oPulseCompare.iCount1 = subFileCnt1
        oPulseCompare.iCount2 = subFileCnt2

        oPulseCompare.InitializePlotForm()

        oPulsePlot = New PulseSelect
        AddHandler oPulsePlot.GeneratePlot, AddressOf PlotIndividualPulse
        If CH1Button.Checked = True Then
            oPulsePlot.iChannel = 1
        Else
            oPulsePlot.iChannel = 2
        End If

        oPulsePlot.iCount1 = subFileCnt1
        oPulsePlot.iCount2 = subFileCnt2

        oPulsePlot.InitializePlotForm()

        oParamSelect = New ParameterCompareSelect

        AddHandler oParamSelect.GeneratePlot, AddressOf CollectPlotParameters

    End Sub

    Public Sub SegmentAnalyzerInitialize()

        ' With this off, Windows Forms no longer throws when a control is used from a thread other
        ' than the one that created it.
        Control.CheckForIllegalCrossThreadCalls = False

        Try
            ' If the stored start folder cannot be used, the root folder (\) becomes both the
            ' current directory and the dialog's starting folder.
            Directory.SetCurrentDirectory(DirectoryFirst)
            FolderBrowserDialogProcess.SelectedPath = DirectoryFirst
        Catch ex As Exception
            DirectoryFirst = "\"
            Directory.SetCurrentDirectory(DirectoryFirst)
            FolderBrowserDialogProcess.SelectedPath = DirectoryFirst
        End Try

        Call ReadCalFile()

        CalValid = True
        CalValidDet = True

        path = DirectoryFirst
        StatusDisplay.Text = "Select Path to Process"
        FileReadBox.Text = ""
        FileProcBox.Text = ""

        MaxTabularLength.SelectedIndex = 0
        PulseCountLbl.Text = 0

        PulseList = New ArrayList
        Me.Update()
        bReady = True

    End Sub

    Public Sub SetAnalyzerDirectory()
        Directory.SetCurrentDirectory(path)
    End Sub

    Public Sub ReadCalFile()

        CalValid = True

        CalValid = True

    End Sub

    Public Sub ReadDetCalFile(ByVal calFileName As String, ByVal detChNum As Integer)
        Dim iCnt As Integer
        Dim CalFilePath As String
        Dim CalFile As String

        Dim sSourceFile As String      'Source file name
        Dim strLine As String          'Buffer for read data
        Dim iLine As Integer           ' Number of line being read

        Dim i As Integer 'For loop counter
        Dim j As Integer
        Dim nSize As Integer
        Dim dVoltWrite As Double

        ParsedString = New String(3) {}

        StatusDisplay.Text = ""

        CalFilePath = "C:\Program Files\Agilent PAS\Agilent RF Analyzer\Cal\"    'Calibration files.
        ' Specify the file to be parsed.
        CalFile = CalFilePath & calFileName

        ' Open file.
        sSourceFile = CalFile

        Try
            FileOpen(1, CalFile, OpenMode.Input)    ' Open file.
            iLine = 0

            ' The loop runs for iLine 0 and 1, so two lines are read and only the second line's
            ' fields are left for the point count.
            Do

                'Find number of points
                strLine = LineInput(1) & ","   ' Read line into variable.
                Call ParseCSV(strLine)

                iLine = iLine + 1

            Loop While iLine <= 1

            ' The text field converts implicitly to Integer, and non-numeric text throws into the
            ' Catch. A value of 5 gives arrays indexed 0 to 4, and 0 gives empty arrays.
            nSize = ParsedString(0)   'number of points

            ' Channel 1 fills the CalDETRF1 tables and any other number fills the CalDETRF2
            ' tables.
            If detChNum = 1 Then
                ReDim CalDETRF1Volt(0 To nSize - 1)
                ReDim CalDETRF1Pwr(0 To nSize - 1)
            Else
                ReDim CalDETRF2Volt(0 To nSize - 1)
                ReDim CalDETRF2Pwr(0 To nSize - 1)
            End If

            j = 0
            For i = 0 To nSize - 1

                ' If the file holds fewer than nSize data lines, LineInput throws at end of file,
                ' and the tables keep the rows read so far.
                strLine = LineInput(1) & ","   ' Read line into variable.
                Call ParseCSV(strLine)

                If detChNum = 1 Then
                    CalDETRF1Volt(j) = ParsedString(0)
                    CalDETRF1Pwr(j) = ParsedString(1)
                Else
                    CalDETRF2Volt(j) = ParsedString(0)
                    CalDETRF2Pwr(j) = ParsedString(1)
                End If

                j = j + 1

            Next

            iCnt = 7

            dVoltWrite = 0.0

            If detChNum = 1 Then
            Else
            End If

            ' This is reached only after every row has been read without an exception.
            CalValidDet = True

        Catch ex As Exception
            StatusDisplay.Text = "Error Reading DET Calibration File"
            Me.Update()
            ' This keeps the status text on screen for three seconds before the modal message box
            ' blocks the form.
            System.Threading.Thread.Sleep(3000)
            MsgBox("Error Reading Detector " & detChNum & " Calibration File.  Detector power readings will revert to volts.", MsgBoxStyle.Critical, "Calibration Error")

        Finally
            FileClose(1)
        End Try
    End Sub

    Public Sub ParseCSV(ByVal CSVstr As String)
        Dim r1, r2 As Integer
        Dim EndPos As Integer
        Dim ParsedLen As Integer
        Dim StartPos As Integer
        Dim CharValue As String
        Dim strLen As Integer
        Dim FieldLen As Integer

        StartPos = 1
        EndPos = 1
        ' Fields are stored from index 0 on each call, overwriting the previous line. ParsedString
        ' holds four entries, so a fifth field raises an index error, which the Catch in
        ' ReadDetCalFile reports.
        CsvCtr = 0
        strLen = Len(CSVstr)

        ' A line is consumed field by field and the loop leaves only through Exit Sub once no
        ' comma remains. An empty string never enters the loop, leaving CsvCtr at 0.
        While strLen

            'look for pairs of '"' first
            CSVstr = Replace(CSVstr, """""", "'")

            'now look for ',"'
            r1 = InStr(EndPos, CSVstr, ",") ' look for a comma
            ' Doubled quotes have already become apostrophes, so any quote found here opens or
            ' closes a quoted field.
            r2 = InStr(EndPos, CSVstr, """") ' look for a quote

            ' The trailing comma added by callers ends here without an empty field. For "0.5,-10,"
            ' the fields are "0.5" and "-10", then EndPos is 9 and ParsedLen is 8, so nothing more
            ' is stored and CsvCtr is 2.
            If r1 = 0 Then 'if no ',' found
                If r2 = 0 Then 'if no quote found
                    If EndPos <= ParsedLen Then
                        ParsedLen = strLen + 1
                        FieldLen = ParsedLen - EndPos
                        CharValue = Mid(CSVstr, EndPos, FieldLen)
                        'Call the Assign function to send these values to
                        'the array ParsedString with the subscript CsvCtr,
                        'which is incremented in the sub.
                        Call ReadChars(CharValue, 1, FieldLen, FieldLen)
                    End If
                Else
                    'if a quote is found
                    'First move position to the first quote
                    EndPos = r2
                    ' Now find the end of quoted text
                    'by searching for the next quote
                    ParsedLen = InStr(EndPos + 1, CSVstr, """")
                    'FieldLen will equal the number of characters
                    'between the two quotes
                    FieldLen = ParsedLen - EndPos

                    'Pull those characters and assign to a variable
                    'then send it to the assign sub, without the quotes
                    'as they are not needed.
                    CharValue = Mid(CSVstr, EndPos + 1, FieldLen - 1)
                    ' Quoted text with no comma after it is the last field of the line.
                    Call ReadChars(CharValue, 1, FieldLen, FieldLen)
                End If
                Exit Sub

            Else 'if a comma is found
                If r2 = 0 Then
                    ' If no ", then move pointer to the comma
                    ParsedLen = r1
                    FieldLen = ParsedLen - EndPos
                    CharValue = Mid(CSVstr, EndPos, FieldLen)
                    Call ReadChars(CharValue, 1, FieldLen, FieldLen)
                Else
                    ' A comma before the first quote means the current field is unquoted and ends
                    ' at that comma.
                    If r1 < r2 Then
                        ' if a comma comes before a qoute then move
                        'position to the first comma
                        ParsedLen = r1
                        FieldLen = ParsedLen - EndPos
                        CharValue = Mid(CSVstr, EndPos, FieldLen)
                        Call ReadChars(CharValue, 1, FieldLen, FieldLen)
                    Else
                        'If a comma is inside a pair of quotes
                        'then move to the first quote
                        EndPos = r2
                        ' Now find the end of quoted text
                        'by searching for the next quote
                        ParsedLen = InStr(EndPos + 1, CSVstr, """")
                        'FieldLen will equal the number of characters
                        'between the two quotes
                        FieldLen = ParsedLen - EndPos

                        'Pull those characters and assign to a variable
                        'then send it to the assign sub, without the quotes
                        CharValue = Mid(CSVstr, EndPos + 1, FieldLen - 1)
                        Call ReadChars(CharValue, 1, FieldLen, FieldLen)
                        ' This steps past the closing quote, and the +1 below steps past the comma
                        ' that follows it.
                        ParsedLen = ParsedLen + 1
                    End If
                End If
            End If
            ' Move byte pointer past the parsed field
            EndPos = ParsedLen + 1
        End While


    End Sub

    ''' <summary>
    ''' Each call stores one field at ParsedString(CsvCtr) and advances CsvCtr, so ParseCSV must
    ''' reset the counter before a line.
    ''' </summary>
    Public Sub ReadChars(ByVal str As String, ByVal StartPos As Integer, ByVal EndPos As Integer, ByVal strLen As Integer)
        'This sub will read characters from a string and return
        'the value in a variable. StartPos is either 1 or the
        'next character after the previous comma.  EndPos is where
        'the next comma was found.

        Dim Chars() As Char, StrRd As String
        Dim rd As StringReader
        StrRd = str

        'Redim Char to the length we are reading
        ReDim Chars(strLen)

        'Send our string into a StringReader
        'so that we can poll each character.
        rd = New StringReader(StrRd)

        'Read One by one the characters of the incoming string
        'and send them to the Char array.
        rd.Read(Chars, 0, EndPos)

        'Send the array in to the ParsedString array.
        ParsedString(CsvCtr) = New String(Chars)

        'Increment the counter only when a new variable
        'is entered into the line.
        CsvCtr = CsvCtr + 1

        'Close the reader
        rd.Close()

    End Sub

    Private Sub PASProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PASProcess.Click
        Call ProcessPASSegmentFiles()
    End Sub


    Public Sub ProcessPASSegmentFiles()

        PASProcess.Enabled = False
        bUseSubPulseList = False

        ResLbl.Visible = False
        ResCntLbl.Visible = False

        StatusDisplay.Text = ""
        FileProcBox.Text = ""
        PulseCountLbl.Text = ""

        Res1Box.Text = "Processing Segment File Data..."
        StatusDisplay.Text = "Converting Files"

        Me.Update()

        TimeMark = Now
        FileReadBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff") 'Takes the ending time for pulse capture
        Me.Update()

        ' A new list is assigned before the worker starts, so results from an earlier run are not
        ' mixed in.
        PulseList = New ArrayList

        ' RunWorkerAsync throws while the worker is busy. In that case this call only clears the
        ' display and the list.
        If oBWManConvert.IsBusy <> True Then
            oBWManConvert.RunWorkerAsync()
        End If

    End Sub


    Private Sub oBWManConvert_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWManConvert.DoWork

        ' DoWork runs on a thread-pool thread, not the UI thread. ProcessFiles writes to the form's
        ' controls, so it is handed to the UI thread through ProgressChanged.
        oBWManConvert.ReportProgress(0)

    End Sub

    Private Sub oBWManConvert_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles oBWManConvert.ProgressChanged
        Call ProcessFiles()
    End Sub

End Class
