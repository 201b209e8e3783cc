' Provides the comparison plot's menu and button handlers for setting the X axis scale per
' division, saving the active trace to a CSV file, choosing the active trace, and matching the Y
' axis scales. The shared field iActiveTrace links these actions: it picks which trace's X/Y
' arrays are saved and which Y axis is the reference when scales are matched. Changes to chart
' axes are wrapped in Cchart.BeginUpdate/EndUpdate. ReadDisplayScalePerDivision is called after
' the axis limits are set, so it sees the new values.
Imports System.IO

Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.SeriesXY

Imports System.Math

Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks the user for a new X span per grid division and rebuilds the axis limits around the
    ''' current centre. For example, with Minimum 0, Maximum 10 and majorGridCount 10, the prompt
    ''' shows 1.000 and the centre is 5. Entering 2 gives Maximum 5 + 10/2*2 = 15 and Minimum -5.
    ''' </summary>
    Private Sub XPerDivA_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles XPerDivA.LinkClicked
        Dim axisScaleOffset As Double = 0
        Dim displayMultiplier As Double = 1
        Dim newScale As Double

        newScale = (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / majorGridCount
        axisScaleOffset = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2.0

        Dim formattedText As String = Format(newScale, "#0.000")
        Dim msgtext As String = ""
        msgtext = myXAxisTitle & " in " & s_TimeUnits
        Try
            ' Pressing Cancel returns an empty string, and non-numeric text cannot be converted,
            ' so CDbl throws. The empty Catch then leaves the axis unchanged.
            newScale = CDbl(InputBox(msgtext, "Set X Axis per Division", formattedText))
            newScale /= displayMultiplier

            ' A zero span would collapse Minimum and Maximum onto the centre, so 100 per division
            ' is used instead.
            If newScale = 0 Then
                newScale = 100
            End If

            ' begin update
            Cchart.BeginUpdate()
            Cchart.ViewXY.XAxis.Maximum = axisScaleOffset + majorGridCount / 2 * newScale
            Cchart.ViewXY.XAxis.Minimum = axisScaleOffset - majorGridCount / 2 * newScale
            Cchart.EndUpdate()
            ReadDisplayScalePerDivision()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hide keeps the form instance and its trace data alive, so the form can be shown again
    ''' without reloading.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Hide()
    End Sub

    Private Sub SaveTraceDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTraceDataToolStripMenuItem.Click
        FormattedSave()
    End Sub
    ''' <summary>
    ''' Lets the user pick a CSV target in the results folder, then writes the active trace to it.
    ''' The working directory is saved first and restored at the end because the file dialog can
    ''' change it.
    ''' </summary>
    Private Sub FormattedSave()
        Dim sCurrentDirectory As String = Directory.GetCurrentDirectory
        Try
            Dim ParentName As String = "Plot"
            Dim signalFile As String = ""
            SaveFileDialogResults.Filter = "OSA " & ParentName & " (*.csv)|*.csv"
            SaveFileDialogResults.FileName = "OSA Plot"
            Dim sFilePath As String = sPathFormattedResults
            Dim fileOK As Boolean = False

            ' If the results folder cannot be created, a message is shown but the dialog still
            ' opens.
            Try
                If (Directory.Exists(sFilePath) = True) Then
                Else
                    Directory.CreateDirectory(sFilePath)
                End If
            Catch ex As Exception
                MsgBox("Error creating directory", MsgBoxStyle.Critical, "File Error")
            End Try

            SaveFileDialogResults.InitialDirectory = sFilePath

            If (SaveFileDialogResults.ShowDialog() = DialogResult.OK) Then

                signalFile = SaveFileDialogResults.FileName
                ' The extension check ignores case, so "run.CSV" is kept as is and "run" becomes
                ' "run.csv".
                Dim filename As String = signalFile.Substring(signalFile.Length - 4, 4)
                If Not filename.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    signalFile = signalFile & ".csv"
                End If


                fileOK = True
                ' FileOK is passed ByRef, and the writer sets it to report whether the write
                ' succeeded.
                LocWriteCSVFormattedFileData(signalFile, ParentName, fileOK)
                If Not fileOK Then MsgBox("Error creating file", MsgBoxStyle.Critical, "File Error")
            Else

                ' On Cancel nothing is written and no message is shown.
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Error creating file", MsgBoxStyle.Critical, "File Error")
        End Try

        Directory.SetCurrentDirectory(sCurrentDirectory)
        Exit Sub
    End Sub 'FormattedSave

    ''' <summary>
    ''' Writes three header lines and then one "x,y" row per point of the active trace. If writing
    ''' fails, FileOK is set to False.
    ''' </summary>
    Private Sub LocWriteCSVFormattedFileData(ByVal signalFile1 As String, ByVal Name As String, ByRef FileOK As Boolean)
        Dim outputFile As StreamWriter = Nothing
        Try
            ' These one-element arrays are used only if iActiveTrace is not 1, 2 or 3. In that
            ' case a count of 1 and a single "0,0" row are written.
            Dim myXAxisData(0) As Double
            Dim myYAxisData(0) As Double

            Select Case iActiveTrace
                Case 1
                    ReDim myXAxisData(myXAxisData1.Length - 1)
                    ReDim myYAxisData(myYAxisData1.Length - 1)
                    ' Assigning the arrays makes the locals refer to the trace's own arrays. The
                    ' arrays are only read, not copied.
                    myXAxisData = myXAxisData1
                    myYAxisData = myYAxisData1
                Case 2
                    ReDim myXAxisData(myXAxisData2.Length - 1)
                    ReDim myYAxisData(myYAxisData2.Length - 1)
                    myXAxisData = myXAxisData2
                    myYAxisData = myYAxisData2
                Case 3
                    ReDim myXAxisData(myXAxisData3.Length - 1)
                    ReDim myYAxisData(myYAxisData3.Length - 1)
                    myXAxisData = myXAxisData3
                    myYAxisData = myYAxisData3

            End Select

            ' CreateText overwrites any existing file with the same name.
            outputFile = File.CreateText(signalFile1)

            AcqAbsoluteTime = Now
            ' Each header line ends with a comma, so it reads as a two-column row in a
            ' spreadsheet.
            outputFile.WriteLine(Name & " :   " & AcqAbsoluteTime.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
            outputFile.WriteLine(myYAxisData.Length & ",")
            outputFile.WriteLine("XY Data ,")

            ' The row count comes from the Y array, and the same index is used for X. Each trace's
            ' X array must therefore be at least as long as its Y array.
            Dim myDataPointCount As Integer = myYAxisData.Length
            '===============================================================================================
            '  write the x,y  as 2 columns of data in a text file
            '==============================================================================================='
            If (myDataPointCount > 0) Then

                Dim myIndex As Integer


                For myIndex = 0 To myDataPointCount - 1
                    ' Concatenating with & formats each Double using the current culture.
                    outputFile.WriteLine(myXAxisData(myIndex) & "," & myYAxisData(myIndex))

                Next

            End If
            outputFile.Close()
            FileOK = True
        Catch ex As Exception
            FileOK = False
            ' Releases the file handle when an error occurs after the file was opened. Rows
            ' already written stay in the file.
            If outputFile IsNot Nothing Then outputFile.Dispose()
        End Try
    End Sub 'LocWriteCSVFormattedFileData

    '=============================================================================
    'SUB:  Trace1Btn_Click
    '
    'Type:  Event procedure
    '
    '
    'Purpose: Set the active trace for front panel functions and make
    '         trace 1 the active trace
    '
    '=============================================================================
    Private Sub Trace1Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trace1Btn.Click
        ' The handler acts only when the button ends up checked, so the trace is not switched when
        ' a button is unchecked.
        If Trace1Btn.Checked Then
            iActiveTrace = 1

            ActivateTrace()
        End If
    End Sub
    '=============================================================================
    'SUB:  Trace2Btn_Click
    '
    'Type:  Event procedure
    '
    '
    'Purpose: Set the active trace for front panel functions and make
    '         trace 2 the active trace
    '
    '=============================================================================
    Private Sub Trace2Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trace2Btn.Click
        If Trace2Btn.Checked Then
            iActiveTrace = 2

            ActivateTrace()
        End If
    End Sub
    '=============================================================================
    'SUB:  Trace3Btn_Click
    '
    'Type:  Event procedure
    '
    '
    'Purpose: Set the active trace for front panel functions and make
    '         trace 3 the active trace
    '
    '=============================================================================
    Private Sub Trace3Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trace3Btn.Click
        If Trace3Btn.Checked Then
            iActiveTrace = 3

            ActivateTrace()
        End If
    End Sub
    '=============================================================================
    'SUB:  MatchScalingOnPlot
    '
    'Type:  Procedure
    '
    '
    'Purpose: Match the Y axis scaling of the other axes to the axis of
    '         the active trace
    '
    '=============================================================================
    Private Sub MatchScalingOnPlot()
        ' Copies Minimum, Maximum and MajorDiv from the active trace's Y axis onto the other two
        ' axes, so all traces share one vertical scale.
        Cchart.BeginUpdate()
        Select Case iActiveTrace
            Case 1
                Yaxis2.Minimum = Yaxis1.Minimum
                Yaxis2.Maximum = Yaxis1.Maximum
                Yaxis2.MajorDiv = Yaxis1.MajorDiv

                Yaxis3.Minimum = Yaxis1.Minimum
                Yaxis3.Maximum = Yaxis1.Maximum
                Yaxis3.MajorDiv = Yaxis1.MajorDiv

            Case 2
                Yaxis1.Minimum = Yaxis2.Minimum
                Yaxis1.Maximum = Yaxis2.Maximum
                Yaxis1.MajorDiv = Yaxis2.MajorDiv

                Yaxis3.Minimum = Yaxis2.Minimum
                Yaxis3.Maximum = Yaxis2.Maximum
                Yaxis3.MajorDiv = Yaxis2.MajorDiv

            Case 3

                Yaxis2.Minimum = Yaxis3.Minimum
                Yaxis2.Maximum = Yaxis3.Maximum
                Yaxis2.MajorDiv = Yaxis3.MajorDiv

                Yaxis1.Minimum = Yaxis3.Minimum
                Yaxis1.Maximum = Yaxis3.Maximum
                Yaxis1.MajorDiv = Yaxis3.MajorDiv
        End Select
        Cchart.EndUpdate()

        ' The per-division readouts are refreshed before ReLoadAllData redraws the traces against
        ' the matched axes.
        ReadDisplayScalePerDivision()

        ReLoadAllData()
    End Sub
    Private Sub MatchScaleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MatchScaleBtn.Click
        ' The checked state selects the mode: checked matches all Y axes to the active trace, and
        ' unchecked runs RunAutoScalePlot instead.
        If MatchScaleBtn.Checked Then
            MatchScalingOnPlot()
        Else
            RunAutoScalePlot()
        End If
    End Sub

    Private Sub MatchScaleBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MatchScaleBtn.CheckedChanged

    End Sub

End Class
