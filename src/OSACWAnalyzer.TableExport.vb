' Exports the form's CW measurement results to CSV text files. StoreTabularData writes every
' measured field for each CW entry. FileStoreMultData first shows a SaveCWMenu dialog, then asks
' for a file name, and passes both to StoreMultData, which writes only the columns whose flags
' were set. FormattedSave pairs RetrieveCWData, which pulls one field from each entry into a
' Double array, with WriteCSVFormattedFileData, which writes that array as numbered rows. The
' table writers and RetrieveCWData read from CWList or CWSubList as the shared flag bUseSubCWList
' selects, and the file-writing routines catch their own exceptions and report them through
' StatusDisplay.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Math
Imports System.Threading
Imports System.Runtime.Remoting.Messaging
Imports System.Double

Imports Agilent.DigitalTestApps.Common
Imports ls = Oscope_RADAR_Analyzer.LicenseStructures
Imports sc = Oscope_RADAR_Analyzer.SignalCharacteristics

Partial Public Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

#Region "CW Table Functions"
    ''' <summary>
    ''' Writes the full CW table for channel Chan to Fname. The file holds a title line, an entry
    ''' count, a header of fifteen column names, and then one comma-terminated row per CW entry from
    ''' the active list. Values are left-padded per column, so the CSV also lines up in a plain text
    ''' viewer. Any exception closes the writer, puts an error in StatusDisplay and returns without
    ''' rethrowing.
    ''' </summary>
    Public Sub StoreTabularData(ByVal Fname As String, ByVal Chan As Integer)
        Dim bEng As Boolean
        Dim ColWidth As Integer
        Dim iCount As Integer
        Dim sw As StreamWriter = Nothing
        Try

            ' File.CreateText creates or overwrites Fname, so an existing file at that path is
            ' replaced before the list is checked for data.
            sw = File.CreateText(Fname)
            ' Both branches set the same width of 25. Only bEng differs, choosing UnitConverter
            ' text over the plain Double-to-String conversion.
            If EngUnits.Checked = True Then
                ColWidth = 25
                bEng = True
            Else
                ColWidth = 25
                bEng = False
            End If

            'Copy CW List to a array list
            Dim x, y As Integer
            ' bUseSubCWList picks CWSubList over CWList. The loop below reads the same flag again
            ' for each item, so the row count and the list it indexes come from the same choice.
            If bUseSubCWList = False Then
                y = CWList.Count
                iCount = CWList.Count
            Else
                y = CWSubList.Count
                iCount = CWSubList.Count
            End If

            ' An empty list ends the method with only a status message, and the UI thread pauses
            ' for a second before returning.
            If y = 0 Then
                StatusDisplay.Text = "No Data Available to Store"
                System.Threading.Thread.Sleep(1000)
                Exit Sub
            End If
            x = 0

            'Format Header

            Dim sEntry As String = "Entry"
            ' Header labels are padded to ColWidth - 9 = 16 or ColWidth - 3 = 22 characters.
            ' PadLeft never truncates, so "CW Start Time (S)" (17 characters) stays as it is,
            ' while "CW Duration(S)" (14 characters) gains two leading spaces.
            Dim sStartTime As String = "CW Start Time (S)"
            sStartTime = sStartTime.PadLeft(ColWidth - 9)
            Dim sEndTime As String = "CW Stop Time (S)"
            sEndTime = sEndTime.PadLeft(ColWidth - 9)
            Dim sDuration As String = "CW Duration(S)"
            sDuration = sDuration.PadLeft(ColWidth - 9)
            Dim sFreqStart As String = "Start Frequency (Hz)"
            sFreqStart = sFreqStart.PadLeft(ColWidth - 9)
            Dim sFreqStartMarg As String = "Start Frequency Margin(Hz)"
            sFreqStartMarg = sFreqStartMarg.PadLeft(ColWidth - 3)
            ' "End Frequency (Hz)" has 18 characters, so PadLeft(22) adds four spaces. Longer
            ' labels such as the margin ones pass through unchanged.
            Dim sFreqEnd As String = "End Frequency (Hz)"
            sFreqEnd = sFreqEnd.PadLeft(ColWidth - 3)
            Dim sFreqEndMarg As String = "End Frequency Margin (Hz)"
            sFreqEndMarg = sFreqEndMarg.PadLeft(ColWidth - 3)
            Dim sFreqCenter As String = "Center Frequency (Hz)"
            sFreqCenter = sFreqCenter.PadLeft(ColWidth - 3)
            Dim sFreqMean As String = "Mean Frequency (Hz)"
            sFreqMean = sFreqMean.PadLeft(ColWidth - 3)
            Dim sFreqMin As String = "Min Frequency (Hz)"
            sFreqMin = sFreqMin.PadLeft(ColWidth - 3)
            Dim sFreqMax As String = "Max Frequency (Hz)"
            sFreqMax = sFreqMax.PadLeft(ColWidth - 3)
            Dim sFreqDev As String = "Frequency Deviation (Hz)"
            sFreqDev = sFreqDev.PadLeft(ColWidth - 3)
            Dim sFreqDevMarg As String = "Frequency Deviation Margin (Hz)"
            sFreqDevMarg = sFreqDevMarg.PadLeft(ColWidth - 3)
            Dim sFreqModulation As String = "Frequency Modulation"
            sFreqModulation = sFreqModulation.PadLeft(ColWidth - 3)

            ' Only channels 1 to 4 get a title line, naming RF1 to RF4 with a millisecond
            ' timestamp. Any other Chan value goes straight to the entry count.
            Select Case Chan
                Case 1
                    sw.WriteLine("RF1 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 2
                    sw.WriteLine("RF2 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 3
                    sw.WriteLine("RF3 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 4
                    sw.WriteLine("RF4 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
            End Select

            ' The count comes from the same list the loop walks, so it equals the number of data
            ' rows that follow when no error occurs.
            sw.WriteLine("Entries: " & iCount & ",")

            ' Every header cell, the last one included, is followed by a comma, so each line ends
            ' with an empty trailing field. The data rows keep the same pattern and the same
            ' column order.
            sw.WriteLine(sEntry & "," & sStartTime & "," & sEndTime & "," & sDuration & "," & sFreqStart & "," & sFreqStartMarg & "," & sFreqEnd & "," & _
                         sFreqEndMarg & "," & sFreqCenter & "," & sFreqMean & "," & sFreqMin & "," & sFreqMax & "," & _
                         sFreqDev & "," & sFreqDevMarg & "," & sFreqModulation & ",")

            sw.WriteLine()

            ' oCW is reassigned from the list on every pass, so the CW created here is simply
            ' overwritten.
            Dim oCW As New CW
            'Loop through CW results data
            For x = 0 To iCount - 1
                If bUseSubCWList = False Then
                    oCW = CType(CWList.Item(x), CW)
                Else
                    oCW = CType(CWSubList.Item(x), CW)
                End If
                Dim sCWEntry As String = oCW.iCWEntry
                ' iCWEntry becomes a string by implicit conversion, and the width passed to
                ' PadLeft is 9 minus its length. Entry 7 gives PadLeft(8), which is seven spaces
                ' and then "7". A three-digit entry gives PadLeft(6), which is three spaces and
                ' the digits.
                Dim iLen As Integer = sCWEntry.Length
                'Build up width adjusted output string then write to file 
                sCWEntry = sCWEntry.PadLeft(ColWidth - 16 - iLen)

                Dim sStart As String
                Dim sStop As String
                Dim sDur As String
                Dim sF_Start As String
                Dim sF_StartMrg As String
                Dim sF_End As String
                Dim sF_EndMrg As String
                Dim sF_Center As String
                Dim sF_Mean As String
                Dim sF_Min As String
                Dim sF_Max As String
                Dim sF_Dev As String
                Dim sF_DevMarg As String
                Dim sModulation As String

                ' In engineering mode each value's text is read from strUnit right after its
                ' UnitConverter call, before the next call reuses that same variable.
                If bEng = True Then
                    UnitConverter("s", 1, oCW.dStartTime, strUnit)
                    sStart = strUnit
                    UnitConverter("s", 1, oCW.dEndTime, strUnit)
                    sStop = strUnit
                    UnitConverter("s", 1, oCW.dDurationCW, strUnit)
                    sDur = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqStart, strUnit)
                    sF_Start = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqStartMargin, strUnit)
                    sF_StartMrg = strUnit

                    UnitConverter("Hz", 1, oCW.dFreqEnd, strUnit)
                    sF_End = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqEndMargin, strUnit)
                    sF_EndMrg = strUnit

                    UnitConverter("Hz", 1, oCW.dFreqCenter, strUnit)
                    sF_Center = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMean, strUnit)
                    sF_Mean = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMin, strUnit)
                    sF_Min = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMax, strUnit)
                    sF_Max = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqDeviation, strUnit)
                    sF_Dev = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqDeviationMargin, strUnit)
                    sF_DevMarg = strUnit

                    UnitConverter("Hz", 1, oCW.eFreqModulation, strUnit)
                    ' Modulation is written as eFreqModulation.ToString in both branches, so unit
                    ' scaling never applies to it.
                    sModulation = oCW.eFreqModulation.ToString
                Else
                    ' Raw mode relies on implicit Double-to-String conversion, which follows the
                    ' current culture and adds no unit suffix.
                    sStart = oCW.dStartTime
                    sStop = oCW.dEndTime
                    sDur = oCW.dDurationCW
                    sF_Start = oCW.dFreqStart
                    sF_StartMrg = oCW.dFreqStartMargin
                    sF_End = oCW.dFreqEnd
                    sF_EndMrg = oCW.dFreqEndMargin
                    sF_Center = oCW.dFreqCenter
                    sF_Mean = oCW.dFreqMean
                    sF_Min = oCW.dFreqMin
                    sF_Max = oCW.dFreqMax
                    sF_Dev = oCW.dFreqDeviation
                    sF_DevMarg = oCW.dFreqDeviationMargin
                    sModulation = oCW.eFreqModulation.ToString
                End If
                ' Only the start time gets this step: a value whose text is the bare "0" is
                ' written as "0.000".
                If sStart = "0" Then
                    sStart = "0.000"
                End If
                ' Each cell is padded to ColWidth minus its own length, plus a per-column offset,
                ' so longer text gets less padding. A 7-character start time gives PadLeft(18),
                ' which is 11 spaces and then the value. A value of 13 or more characters is left
                ' unpadded.
                iLen = sStart.Length
                sStart = sStart.PadLeft(ColWidth - iLen)

                iLen = sStop.Length
                sStop = sStop.PadLeft(ColWidth - iLen)

                iLen = sDur.Length
                sDur = sDur.PadLeft(ColWidth - iLen)

                iLen = sF_Start.Length
                sF_Start = sF_Start.PadLeft(ColWidth - iLen)

                iLen = sF_StartMrg.Length
                ' From here the offsets grow (+3, +7, +9, +10, +15), so later cells come out
                ' wider. For example, a 7-character end frequency gives PadLeft(25).
                sF_StartMrg = sF_StartMrg.PadLeft(ColWidth - iLen + 3)

                iLen = sF_End.Length
                sF_End = sF_End.PadLeft(ColWidth - iLen + 7)

                iLen = sF_EndMrg.Length
                sF_EndMrg = sF_EndMrg.PadLeft(ColWidth - iLen + 9)
                iLen = sF_Center.Length
                sF_Center = sF_Center.PadLeft(ColWidth - iLen + 10)
                iLen = sF_Mean.Length
                sF_Mean = sF_Mean.PadLeft(ColWidth - iLen + 10)
                iLen = sF_Min.Length
                sF_Min = sF_Min.PadLeft(ColWidth - iLen + 10)

                iLen = sF_Max.Length
                sF_Max = sF_Max.PadLeft(ColWidth - iLen + 15)

                iLen = sF_Dev.Length
                sF_Dev = sF_Dev.PadLeft(ColWidth - iLen + 15)

                iLen = sF_DevMarg.Length
                sF_DevMarg = sF_DevMarg.PadLeft(ColWidth - iLen + 15)

                iLen = sModulation.Length
                sModulation = sModulation.PadLeft(ColWidth - iLen + 15)


                ' CharFix swaps the micro sign for "u" one character for one. Because each cell
                ' keeps its length, the padding above still holds.
                CharFix(sStart, sStart)
                CharFix(sStop, sStop)
                CharFix(sDur, sDur)
                CharFix(sF_Start, sF_Start)
                CharFix(sF_StartMrg, sF_StartMrg)
                CharFix(sF_End, sF_End)
                CharFix(sF_EndMrg, sF_EndMrg)
                CharFix(sF_Center, sF_Center)
                CharFix(sF_Mean, sF_Mean)
                CharFix(sF_Min, sF_Min)
                CharFix(sF_Max, sF_Max)
                CharFix(sF_Dev, sF_Dev)
                CharFix(sF_DevMarg, sF_DevMarg)
                CharFix(sModulation, sModulation)

                ' One row per entry, in the same column order as the header, with a comma after
                ' every cell.
                sw.WriteLine(sCWEntry & "," & sStart & "," & sStop & "," & sDur & "," & sF_Start & "," & sF_StartMrg & "," & sF_End & "," & _
                             sF_EndMrg & "," & sF_Center & "," & sF_Mean & "," & sF_Min & "," & sF_Max & "," & _
                             sF_Dev & "," & sF_DevMarg & "," & sModulation & ",")
            Next x

            ' The writer is closed here on success; the catch below closes it on failure.
            sw.Close()

        Catch ex As Exception
            ' The writer may still be Nothing if CreateText itself failed, hence the check before
            ' Close. The status text is pushed to the screen with Update before the two-second
            ' pause.
            If sw IsNot Nothing Then sw.Close()
            StatusDisplay.Text = "Error writing CW table csv text file"
            Me.Update()
            System.Threading.Thread.Sleep(2000)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Replaces every Chr(181), the micro sign in the usual Windows Latin code pages, in sStrIn
    ''' with "u" and stores the result in sStrOut. For example, "12.5 µs" becomes "12.5 us". When no
    ''' micro sign is found, sStrOut is not assigned. Every call here passes the same variable for
    ''' both arguments, so an unchanged string keeps its value.
    ''' </summary>
    Private Sub CharFix(ByVal sStrIn As String, ByRef sStrOut As String)
        Dim mu As Char
        mu = Chr(181)
        If sStrIn.Contains(Chr(&HB5)) Then
            sStrOut = sStrIn.Replace(mu, "u")
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick columns in a modal SaveCWMenu, then a file name, and hands both to
    ''' StoreMultData with the form's current iChannel. The data check runs after the column dialog
    ''' and looks only at CWList. Cancelling the file dialog returns without writing anything.
    ''' </summary>
    Public Sub FileStoreMultData()
        Dim Fn As String
        Dim nCWEntries As Integer
        Dim SaveCWMenuObj As SaveCWMenu
        Try

            ' ShowDialog blocks until the menu closes. Its column flags are read later, by
            ' StoreMultData, from this same object.
            SaveCWMenuObj = New SaveCWMenu()
            SaveCWMenuObj.ShowDialog()
            nCWEntries = CWList.Count
            Dim b As Boolean = SaveCWMenuObj.bStartTime
            If nCWEntries = 0 Then
                StatusDisplay.Text = "No Data Available to Store"
                Me.Update()
                System.Threading.Thread.Sleep(2000)
                Exit Sub
            End If

            ' The save dialog offers only .csv files and opens in sPathCaptures with a default
            ' file name.
            SaveFileDialog1.Filter = "OSA CW Data Set (*.csv)|*.csv"

            SaveFileDialog1.FileName = "OSA CW Data Set"
            Dim sName As String = ""
            Fn = ""

            Dim pp2 As String = ""
            pp2 = sPathCaptures
            SaveFileDialog1.InitialDirectory = pp2

            'Open dialog box to get file name
            If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                sName = SaveFileDialog1.FileName
                ' This needs a name of at least 4 characters, because a shorter one makes
                ' Substring throw and the catch below reports it. The test ignores case.
                ' "run1" becomes "run1.csv", while "DATA.CSV" is kept as chosen.
                Dim x As String = sName.Substring(sName.Length - 4, 4)
                If Not x.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                    sName = sName & ".csv"
                End If
                Fn = sName
                StatusDisplay.Text = sName
                Me.Refresh()
                ' StoreMultData uses iChannel only to choose the title line.
                StoreMultData(sName, iChannel, SaveCWMenuObj)

            Else
                Exit Sub
            End If

        Catch ex As Exception
            ' StoreMultData catches its own write errors, so this catch sees failures from the
            ' dialogs and the name check.
            StatusDisplay.Text = "Recording file write error"

        End Try

    End Sub
    ''' <summary>
    ''' Writes the same table as StoreTabularData, but only the columns whose flags are set on
    ''' oSaveObj; Entry and start time are always written. The header and each row test the flags in
    ''' one shared order. Adding or moving a column therefore means changing both places together,
    ''' or values end up under the wrong labels.
    ''' </summary>
    Public Sub StoreMultData(ByVal Fname As String, ByVal Chan As Integer, ByVal oSaveObj As SaveCWMenu)
        Dim bEng As Boolean
        Dim ColWidth As Integer
        Dim iCount As Integer
        Dim sw As StreamWriter = Nothing
        Try

            ' As in the full table, the file is created or overwritten before the list is checked.
            sw = File.CreateText(Fname)
            If EngUnits.Checked = True Then
                ColWidth = 25
                bEng = True
            Else
                ColWidth = 25
                bEng = False
            End If

            'Copy CW List to a array list
            Dim x, y As Integer
            If bUseSubCWList = False Then
                y = CWList.Count
                iCount = CWList.Count
            Else
                y = CWSubList.Count
                iCount = CWSubList.Count
            End If

            ' Same empty-list exit as in StoreTabularData, with a one-second pause.
            If y = 0 Then
                StatusDisplay.Text = "No Data Available to Store"
                System.Threading.Thread.Sleep(1000)
                Exit Sub
            End If
            x = 0

            'Format Header

            Dim sEntry As String = "Entry"
            Dim sStartTime As String = "CW Start Time (S)"
            sStartTime = sStartTime.PadLeft(ColWidth - 9)
            Dim sEndTime As String = "CW Stop Time (S)"
            sEndTime = sEndTime.PadLeft(ColWidth - 9)
            Dim sDuration As String = "CW Duration(S)"
            sDuration = sDuration.PadLeft(ColWidth - 9)
            Dim sFreqStart As String = "Start Frequency (Hz)"
            sFreqStart = sFreqStart.PadLeft(ColWidth - 9)
            Dim sFreqStartMarg As String = "Start Frequency Margin(Hz)"
            sFreqStartMarg = sFreqStartMarg.PadLeft(ColWidth - 3)
            Dim sFreqEnd As String = "End Frequency (Hz)"
            sFreqEnd = sFreqEnd.PadLeft(ColWidth - 3)
            Dim sFreqEndMarg As String = "End Frequency Margin (Hz)"
            sFreqEndMarg = sFreqEndMarg.PadLeft(ColWidth - 3)
            Dim sFreqCenter As String = "Center Frequency (Hz)"
            sFreqCenter = sFreqCenter.PadLeft(ColWidth - 3)
            Dim sFreqMean As String = "Mean Frequency (Hz)"
            sFreqMean = sFreqMean.PadLeft(ColWidth - 3)
            Dim sFreqMin As String = "Min Frequency (Hz)"
            sFreqMin = sFreqMin.PadLeft(ColWidth - 3)
            Dim sFreqMax As String = "Max Frequency (Hz)"
            sFreqMax = sFreqMax.PadLeft(ColWidth - 3)
            Dim sFreqDev As String = "Frequency Deviation (Hz)"
            sFreqDev = sFreqDev.PadLeft(ColWidth - 3)
            Dim sFreqDevMarg As String = "Frequency Deviation Margin (Hz)"
            sFreqDevMarg = sFreqDevMarg.PadLeft(ColWidth - 3)
            Dim sFreqModulation As String = "Frequency Modulation"
            sFreqModulation = sFreqModulation.PadLeft(ColWidth - 3)

            ' Channels outside 1 to 4 get no title line here either.
            Select Case Chan
                Case 1
                    sw.WriteLine("RF1 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 2
                    sw.WriteLine("RF2 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 3
                    sw.WriteLine("RF3 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
                Case 4
                    sw.WriteLine("RF4 CW Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                    sw.WriteLine()
            End Select

            sw.WriteLine("Entries: " & iCount & ",")

            ' The Entry and start-time labels are written without testing a flag. Each optional
            ' label follows only if its flag is set.
            sw.Write(sEntry & ",")
            sw.Write(sStartTime & ",")

            If oSaveObj.bEndTime = True Then sw.Write(sEndTime & ",")
            If oSaveObj.bSegmentDuration = True Then sw.Write(sDuration & ",")
            If oSaveObj.bFreqStart = True Then sw.Write(sFreqStart & ",")
            If oSaveObj.bFreqStartMarg = True Then sw.Write(sFreqStartMarg & ",")
            If oSaveObj.bFreqEnd = True Then sw.Write(sFreqEnd & ",")
            If oSaveObj.bFreqEndMarg = True Then sw.Write(sFreqEndMarg & ",")

            If oSaveObj.bFreqCenter = True Then sw.Write(sFreqCenter & ",")
            If oSaveObj.bFreqMean = True Then sw.Write(sFreqMean & ",")
            If oSaveObj.bFreqMin = True Then sw.Write(sFreqMin & ",")
            If oSaveObj.bFreqMax = True Then sw.Write(sFreqMax & ",")
            If oSaveObj.bFreqDeviation = True Then sw.Write(sFreqDev & ",")
            If oSaveObj.bFreqDeviationMarg = True Then sw.Write(sFreqDevMarg & ",")
            If oSaveObj.bFreqModulation = True Then sw.Write(sFreqModulation & ",")
            ' WriteLine closes the header row after the last selected label and its comma.
            sw.WriteLine()

            Dim oCW As New CW
            'Loop through CW results data
            For x = 0 To iCount - 1
                If bUseSubCWList = False Then
                    oCW = CType(CWList.Item(x), CW)
                Else
                    oCW = CType(CWSubList.Item(x), CW)
                End If
                Dim sCWEntry As String = oCW.iCWEntry
                Dim iLen As Integer = sCWEntry.Length
                'Build up width adjusted output string then write to file 
                sCWEntry = sCWEntry.PadLeft(ColWidth - 16 - iLen)

                Dim sStart As String
                Dim sStop As String
                Dim sDur As String
                Dim sF_Start As String
                Dim sF_StartMrg As String
                Dim sF_End As String
                Dim sF_EndMrg As String
                Dim sF_Center As String
                Dim sF_Mean As String
                Dim sF_Min As String
                Dim sF_Max As String
                Dim sF_Dev As String
                Dim sF_DevMarg As String
                Dim sF_Modulation As String

                ' Every field is formatted whether or not it is selected; the selection is applied
                ' only when the row is written.
                If bEng = True Then
                    UnitConverter("s", 1, oCW.dStartTime, strUnit)
                    sStart = strUnit
                    UnitConverter("s", 1, oCW.dEndTime, strUnit)
                    sStop = strUnit
                    UnitConverter("s", 1, oCW.dDurationCW, strUnit)
                    sDur = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqStart, strUnit)
                    sF_Start = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqStartMargin, strUnit)
                    sF_StartMrg = strUnit

                    UnitConverter("Hz", 1, oCW.dFreqEnd, strUnit)
                    sF_End = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqEndMargin, strUnit)
                    sF_EndMrg = strUnit

                    UnitConverter("Hz", 1, oCW.dFreqCenter, strUnit)
                    sF_Center = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMean, strUnit)
                    sF_Mean = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMin, strUnit)
                    sF_Min = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqMax, strUnit)
                    sF_Max = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqDeviation, strUnit)
                    sF_Dev = strUnit
                    UnitConverter("Hz", 1, oCW.dFreqDeviationMargin, strUnit)
                    sF_DevMarg = strUnit

                    sF_Modulation = oCW.eFreqModulation.ToString
                Else
                    sStart = oCW.dStartTime
                    sStop = oCW.dEndTime
                    sDur = oCW.dDurationCW
                    sF_Start = oCW.dFreqStart
                    sF_StartMrg = oCW.dFreqStartMargin
                    sF_End = oCW.dFreqEnd
                    sF_EndMrg = oCW.dFreqEndMargin

                    sF_Center = oCW.dFreqCenter
                    sF_Mean = oCW.dFreqMean
                    sF_Min = oCW.dFreqMin
                    sF_Max = oCW.dFreqMax
                    sF_Dev = oCW.dFreqDeviation
                    sF_DevMarg = oCW.dFreqDeviationMargin

                    sF_Modulation = oCW.eFreqModulation.ToString
                End If
                ' As in the full table, a start time whose text is "0" is written as "0.000".
                If sStart = "0" Then
                    sStart = "0.000"
                End If
                iLen = sStart.Length
                sStart = sStart.PadLeft(ColWidth - iLen)

                iLen = sStop.Length
                sStop = sStop.PadLeft(ColWidth - iLen)

                iLen = sDur.Length
                sDur = sDur.PadLeft(ColWidth - iLen)

                iLen = sF_Start.Length
                sF_Start = sF_Start.PadLeft(ColWidth - iLen)

                iLen = sF_StartMrg.Length
                sF_StartMrg = sF_StartMrg.PadLeft(ColWidth - iLen + 3)

                iLen = sF_End.Length
                sF_End = sF_End.PadLeft(ColWidth - iLen + 7)

                iLen = sF_EndMrg.Length
                sF_EndMrg = sF_EndMrg.PadLeft(ColWidth - iLen + 9)
                iLen = sF_Center.Length
                sF_Center = sF_Center.PadLeft(ColWidth - iLen + 10)
                iLen = sF_Mean.Length
                sF_Mean = sF_Mean.PadLeft(ColWidth - iLen + 10)
                iLen = sF_Min.Length
                sF_Min = sF_Min.PadLeft(ColWidth - iLen + 10)

                iLen = sF_Max.Length
                sF_Max = sF_Max.PadLeft(ColWidth - iLen + 15)

                iLen = sF_Dev.Length
                ' The deviation and deviation-margin cells use an offset of +10 here. For example,
                ' an 8-character deviation gives PadLeft(27), which is 19 spaces and then the
                ' value.
                sF_Dev = sF_Dev.PadLeft(ColWidth - iLen + 10)

                iLen = sF_DevMarg.Length
                sF_DevMarg = sF_DevMarg.PadLeft(ColWidth - iLen + 10)

                iLen = sF_Modulation.Length
                sF_Modulation = sF_Modulation.PadLeft(ColWidth - iLen + 15)


                ' The micro-sign swap keeps lengths, so it can follow the padding without shifting
                ' any column.
                CharFix(sStart, sStart)
                CharFix(sStop, sStop)
                CharFix(sDur, sDur)
                CharFix(sF_Start, sF_Start)
                CharFix(sF_StartMrg, sF_StartMrg)
                CharFix(sF_End, sF_End)
                CharFix(sF_EndMrg, sF_EndMrg)
                CharFix(sF_Center, sF_Center)
                CharFix(sF_Mean, sF_Mean)
                CharFix(sF_Min, sF_Min)
                CharFix(sF_Max, sF_Max)
                CharFix(sF_Dev, sF_Dev)
                CharFix(sF_DevMarg, sF_DevMarg)
                CharFix(sF_Modulation, sF_Modulation)

                ' The row tests the flags in the same order as the header above, so each value
                ' lands under its own label.
                sw.Write(sCWEntry & ",")
                sw.Write(sStart & ",")
                If oSaveObj.bEndTime = True Then sw.Write(sStop & ",")
                If oSaveObj.bSegmentDuration = True Then sw.Write(sDur & ",")
                If oSaveObj.bFreqStart = True Then sw.Write(sF_Start & ",")
                If oSaveObj.bFreqStartMarg = True Then sw.Write(sF_StartMrg & ",")
                If oSaveObj.bFreqEnd = True Then sw.Write(sF_End & ",")
                If oSaveObj.bFreqEndMarg = True Then sw.Write(sF_EndMrg & ",")

                If oSaveObj.bFreqCenter = True Then sw.Write(sF_Center & ",")
                If oSaveObj.bFreqMean = True Then sw.Write(sF_Mean & ",")
                If oSaveObj.bFreqMin = True Then sw.Write(sF_Min & ",")
                If oSaveObj.bFreqMax = True Then sw.Write(sF_Max & ",")
                If oSaveObj.bFreqDeviation = True Then sw.Write(sF_Dev & ",")
                If oSaveObj.bFreqDeviationMarg = True Then sw.Write(sF_DevMarg & ",")
                If oSaveObj.bFreqModulation = True Then sw.Write(sF_Modulation & ",")
                sw.WriteLine()

            Next x

            sw.Close()

        Catch ex As Exception
            ' The writer may still be Nothing if creating the file failed. The error is shown and
            ' the method returns after a two-second pause.
            If sw IsNot Nothing Then sw.Close()
            StatusDisplay.Text = "Error writing table csv text file"
            Me.Update()
            System.Threading.Thread.Sleep(2000)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Saves one field of every CW entry, chosen by DataSource, as a two-column CSV. Chan and FName
    ''' only feed the file's header text, with FName passed on as the data type label. Nothing is
    ''' written unless CWList holds entries.
    ''' </summary>
    Public Sub FormattedSave(ByVal DataSource As Integer, ByVal Chan As String, ByVal FName As String)
        Dim sNewFileName As String = ""
        Dim sFileName As String = ""

        If CWList.Count > 0 Then
            Try
                SaveFileDialog1.Filter = "OSA CW Data (*.csv)|*.csv"

                SaveFileDialog1.FileName = "CW Result"
                Dim pp2 As String
                pp2 = sPathCaptures
                SaveFileDialog1.InitialDirectory = pp2
                ' Cancel returns without writing anything.
                If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    sFileName = SaveFileDialog1.FileName
                    ' Same four-character extension rule as in FileStoreMultData. A name too short
                    ' for Substring ends in this method's catch.
                    Dim x As String = sFileName.Substring(sFileName.Length - 4, 4)
                    If Not x.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then
                        sFileName = sFileName & ".csv"
                    End If

                    sNewFileName = sFileName
                    StatusDisplay.Text = sFileName
                    Me.Refresh()
                    ' RetrieveCWData re-dimensions this array to the active list's size,
                    ' discarding the single initial element.
                    Dim sngDataSet() As Double = New Double(0) {}
                    Dim FileOK As Boolean = False
                    RetrieveCWData(DataSource, sngDataSet)
                    ' FName goes in as DataTypeName, so it names both the header line and the
                    ' value column.
                    WriteCSVFormattedFileData(sFileName, sngDataSet, FName, Chan, FileOK)
                Else
                    Exit Sub
                End If

            Catch ex As Exception
                StatusDisplay.Text = "Recording file write error"
                System.Threading.Thread.Sleep(2000)

            End Try
        Else
            StatusDisplay.Text = "No Data to Store"
            System.Threading.Thread.Sleep(2000)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Writes Data as CSV rows of a one-based index and a value, after four header lines, and
    ''' reports success through the ByRef FileOK. The function declares no return type. On success
    ''' it returns FileOK (True). On error it sets FileOK to False and leaves by Exit Function,
    ''' returning the default value.
    ''' </summary>
    Public Function WriteCSVFormattedFileData(ByVal FileNameToSave As String, ByVal Data() As Double, ByVal DataTypeName As String, ByVal Chan As String, ByRef FileOK As Boolean)
        Dim sw As StreamWriter = Nothing
        Try
            Dim c As Integer
            Dim l As Integer
            Dim sFName As String = FileNameToSave

            ' CreateText replaces any existing file at this path.
            sw = File.CreateText(sFName)
            ' The header lines carry the creation timestamp, the data type and channel, the entry
            ' count, and the column labels. Each header line ends with a comma.
            sw.WriteLine("File Created: " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
            sw.WriteLine(DataTypeName & " for channel: ," & Chan & ",")
            sw.WriteLine("Entries, " & Data.Length & ",")
            sw.WriteLine("Pulse Number," & DataTypeName & ",")


            l = Data.Length
            ' An empty Data array leaves a file with only the four header lines, the count reading
            ' "Entries, 0,".
            If l > 0 Then
                For c = 0 To l - 1
                    ' Row c holds its one-based number and the value, using the current culture's
                    ' number text. For example, Data = {2.5, 3.0} gives "1,2.5" and "2,3". Unlike
                    ' the header lines, data rows have no trailing comma.
                    sw.WriteLine(c + 1 & "," & Data(c))

                Next c
            End If

            sw.Close()


        Catch ex As Exception
            ' The writer is closed when it exists, and FileOK is set to False before the error is
            ' shown.
            If sw IsNot Nothing Then sw.Close()
            FileOK = False
            StatusDisplay.Text = "Error writing pulse data file"
            System.Threading.Thread.Sleep(2000)
            Exit Function
        End Try

        FileOK = True
        Return FileOK
    End Function
    ''' <summary>
    ''' Copies one field, selected by matching DataSource against the Sources values, from every
    ''' entry of the active list into CWDataSet, which is re-dimensioned to that list's size. An
    ''' empty list gives ReDim(-1), a zero-length array, so the loop never runs and callers get no
    ''' rows. A DataSource that matches no case leaves each element at 0.0, because ReDim without
    ''' Preserve zero-fills the array.
    ''' </summary>
    Public Sub RetrieveCWData(ByVal DataSource As Integer, ByRef CWDataSet() As Double)
        Dim x As Integer = 0
        Dim oCW As New CW
        Dim iEnd As Integer = 0
        If bUseSubCWList = False Then
            ReDim CWDataSet(CWList.Count - 1)
            iEnd = CWList.Count

        Else
            ReDim CWDataSet(CWSubList.Count - 1)
            iEnd = CWSubList.Count
        End If
        'Retrieve data for specified source from results arraylist
        For x = 0 To iEnd - 1
            ' The flag is read again for each item, matching the choice made for the array size
            ' above.
            If bUseSubCWList = False Then
                oCW = CType(CWList.Item(x), CW)
            Else
                oCW = CType(CWSubList.Item(x), CW)
            End If

            Select Case DataSource
                Case Sources.StartTime
                    CWDataSet(x) = oCW.dStartTime
                Case Sources.EndTime
                    CWDataSet(x) = oCW.dEndTime
                Case Sources.Duration
                    CWDataSet(x) = oCW.dDurationCW
                Case Sources.FrequencyStart
                    CWDataSet(x) = oCW.dFreqStart
                Case Sources.FrequencyStartMargin
                    CWDataSet(x) = oCW.dFreqStartMargin
                Case Sources.FrequencyEnd
                    CWDataSet(x) = oCW.dFreqEnd
                Case Sources.FrequencyEndMargin
                    CWDataSet(x) = oCW.dFreqEndMargin
                Case Sources.FrequencyCenter
                    CWDataSet(x) = oCW.dFreqCenter
                Case Sources.FrequencyMean
                    CWDataSet(x) = oCW.dFreqMean
                Case Sources.FrequencyMin
                    CWDataSet(x) = oCW.dFreqMin
                Case Sources.FrequencyMax
                    CWDataSet(x) = oCW.dFreqMax
                Case Sources.FrequencyDeviation
                    CWDataSet(x) = oCW.dFreqDeviation
                Case Sources.FrequencyDevMargin
                    CWDataSet(x) = oCW.dFreqDeviationMargin
                Case Sources.Modulation
                    ' The modulation is stored as its underlying numeric value, not as the name
                    ' that the table exports write.
                    CWDataSet(x) = CType(oCW.eFreqModulation, Double)
            End Select


        Next x

    End Sub


#End Region


End Class
