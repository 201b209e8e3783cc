' Exports per-pulse measurements from the active pulse list (SubPulseList when bUseSubPulseList is
' True, otherwise PulseList) to comma-separated text files, and handles the menus and controls
' that drive those exports and the tabular display. StoreMultData writes one padded table with a
' column per measurement enabled in a SaveMenu. A single-measurement export runs from a menu
' handler into FormattedSave, which asks for a file name, fills an array through RetrievePulseData
' using a numeric measurement code, and writes it with WriteCSVFormattedFileData. CalValid and
' CalValidDet, set in ApplyBtn_Click, decide whether amplitude values are taken in dBm or volts.
' Errors and empty data are reported through StatusDisplay, followed by a Sleep that holds the UI
' thread so the message stays visible.
Option Strict Off
Option Explicit On
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.Series
Imports System.IO

Imports NMath.Core

Imports NMath


Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a header block, then one row per pulse. Pulse number and start time are always
    ''' written; every other column is written only when its flag in oSaveObj is set. Chan only
    ''' picks the title: 1 gives "RF1" and any other value gives "RF2".
    ''' </summary>
    Public Sub StoreMultData(ByVal Fname As String, ByVal Chan As Integer, ByVal oSaveObj As SaveMenu)
        Dim lineItem As String
        Dim DataSourceCode As Integer
        Dim FormattedDataSet As Boolean
        Dim NumPW As Integer
        Dim TabSizeString As Integer
        Dim ColumnPulseCounter As Integer
        Dim ColumnPulseNumberStr As String
        Dim ColumnStartTimeStr As String
        Dim ColumnPWstr As String
        Dim ColumnPRIStr As String
        Dim ColumnPRFstr As String
        Dim ColumnFreqAvgStr As String
        Dim ColumnAmpPeakRFstr As String
        Dim ColumnFreqInstantaneousStr As String
        Dim ColumnFreqStartStr As String
        Dim ColumnFreqEndStr As String
        Dim ColumnAmpDroopStr As String
        Dim ColumnFreqExcursionStr As String
        Dim ColumnAmpPeakDetStr As String
        Dim ColumnInitAmpStr As String
        Dim ColumnEndAmpStr As String
        Dim ColumnRiseTimeStr As String
        Dim ColumnFallTimeStr As String
        Dim iDataSourceStartIndex As Integer
        Dim iDataSourceEndIndex As Integer
        Dim CurrentPulse As Pulse
        Dim FStreamOut As StreamWriter
        Dim DataLabelLen As Integer
        Dim ColumnStartTimeVal As String
        Dim ColumnPWVal As String
        Dim ColumnPRIVal As String
        Dim ColumnPRFVal As String
        Dim ColumnFreqAvgVal As String
        Dim ColumnAmpPeakRFVal As String
        Dim ColumnFreqInstantaneousVal As String
        Dim ColumnFreqStartVal As String
        Dim ColumnFreqEndVal As String
        Dim ColumnAmpDroopVal As String
        Dim ColumnFreqExcursionVal As String
        Dim ColumnAmpPeakDetVal As String
        Dim ColumnInitAmpVal As String
        Dim ColumnEndAmpVal As String
        Dim ColumnRiseTimeVal As String
        Dim ColumnFallTimeVal As String
        Dim dbl_fMeanExcursion As Double
        Dim dbl_txTemp As Double
        Dim dbl_expTemp As Double

        ' Every exception thrown after this point, including one from PadLeft with a negative
        ' width, ends in the Catch. Any rows written before the failure stay in the file.
        Try
            ' CreateText creates the file or overwrites an existing one. The file therefore exists
            ' even when the method leaves early because there are no pulses.
            FStreamOut = File.CreateText(Fname)

            ' Both branches set the same width of 25. EngUnits only chooses whether values go
            ' through UnitConverter (formatted, with units) or are written as plain numbers.
            If EngUnits.Checked = True Then
                TabSizeString = 25
                FormattedDataSet = True
            Else
                TabSizeString = 25
                FormattedDataSet = False
            End If

            ' The same flag is read again inside the loop, so the count and the items always come
            ' from the same list.
            If bUseSubPulseList = False Then
                NumPW = PulseList.Count
                iDataSourceEndIndex = PulseList.Count
            Else
                NumPW = SubPulseList.Count
                iDataSourceEndIndex = SubPulseList.Count
            End If

            ' With no pulses the file is closed empty apart from nothing written, a message is
            ' shown, and the UI thread sleeps for one second.
            If NumPW = 0 Then
                StatusDisplay.Text = "No Data Available to Store"
                Threading.Thread.Sleep(1000)
                FStreamOut.Close()
                Exit Sub
            End If


            iDataSourceStartIndex = 0

            ColumnPulseNumberStr = "Entry"
            ColumnStartTimeStr = "Pulse Start(S)"
            ' PadLeft pads to a total width, not by a count of spaces. "Pulse Start(S)" has 14
            ' characters and is padded to 16, so it gets 2 leading spaces; "PW(S)" gets 11.
            ColumnStartTimeStr = ColumnStartTimeStr.PadLeft(TabSizeString - 9)
            ColumnPWstr = "PW(S)"
            ColumnPWstr = ColumnPWstr.PadLeft(TabSizeString - 9)
            ColumnPRIStr = "PRI(S)"
            ColumnPRIStr = ColumnPRIStr.PadLeft(TabSizeString - 9)
            ColumnPRFstr = "PRF(Hz)"
            ColumnPRFstr = ColumnPRFstr.PadLeft(TabSizeString - 9)
            ColumnFreqAvgStr = "Frequency Avg(Hz)"
            ' Long headers are padded to a width of 22. A header that is already longer, such as
            ' the 27-character excursion header, is left unchanged.
            ColumnFreqAvgStr = ColumnFreqAvgStr.PadLeft(TabSizeString - 3)
            ColumnAmpPeakRFstr = "Amplitude Peak RF(dBm)"
            ColumnAmpPeakRFstr = ColumnAmpPeakRFstr.PadLeft(TabSizeString - 3)
            ColumnFreqInstantaneousStr = "Frequency Deviation(Hz)"
            ColumnFreqInstantaneousStr = ColumnFreqInstantaneousStr.PadLeft(TabSizeString - 3)
            ColumnFreqStartStr = "Frequency Start(Hz)"
            ColumnFreqStartStr = ColumnFreqStartStr.PadLeft(TabSizeString - 3)
            ColumnFreqEndStr = "Frequency Stop(Hz)"
            ColumnFreqEndStr = ColumnFreqEndStr.PadLeft(TabSizeString - 3)

            ColumnAmpDroopStr = "Amplitude Droop(dB)"
            ColumnAmpDroopStr = ColumnAmpDroopStr.PadLeft(TabSizeString - 3)
            ColumnFreqExcursionStr = "Frequency Excursion(MHz/uS)"
            ColumnFreqExcursionStr = ColumnFreqExcursionStr.PadLeft(TabSizeString - 3)
            ColumnAmpPeakDetStr = "Amplitude Peak DET(dBm)"
            ColumnAmpPeakDetStr = ColumnAmpPeakDetStr.PadLeft(TabSizeString - 3)
            ColumnInitAmpStr = "Initial Amplitude(dBm)"
            ColumnInitAmpStr = ColumnInitAmpStr.PadLeft(TabSizeString - 3)
            ColumnEndAmpStr = "Final Amplitude(dBm)"
            ColumnEndAmpStr = ColumnEndAmpStr.PadLeft(TabSizeString - 3)
            ColumnRiseTimeStr = "Rise Time (S)"
            ColumnRiseTimeStr = ColumnRiseTimeStr.PadLeft(TabSizeString - 3)
            ColumnFallTimeStr = "Fall Time (S)"
            ColumnFallTimeStr = ColumnFallTimeStr.PadLeft(TabSizeString - 3)

            ' "HH" is the 24-hour clock, and "/" is replaced by the current culture's date
            ' separator.
            If Chan = 1 Then
                ' "HH" is the 24-hour clock. The "/" in the format is replaced by the culture's
                ' date separator.
                FStreamOut.WriteLine("RF1 Segment Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                FStreamOut.WriteLine()
            Else
                FStreamOut.WriteLine("RF2 Segment Table Data : " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
                FStreamOut.WriteLine()
            End If
            ' path is a form field that names the data source; it is written exactly as it is
            ' stored.
            FStreamOut.WriteLine("Data Source: " & path)
            FStreamOut.WriteLine()


            ' The count covers the whole active list, and every entry produces one row.
            FStreamOut.WriteLine("Entries: " & CStr(iDataSourceEndIndex) & ",")
            FStreamOut.Write(ColumnPulseNumberStr & ",")
            FStreamOut.Write(ColumnStartTimeStr & ",")
            ' Header columns are written in the same order and under the same flags as the row
            ' values below. A new column must be added in both places, or the headers will no
            ' longer line up with the values.
            If oSaveObj.bPW Then FStreamOut.Write(ColumnPWstr & ",")
            If oSaveObj.bPRI Then FStreamOut.Write(ColumnPRIStr & ",")
            If oSaveObj.bPRF Then FStreamOut.Write(ColumnPRFstr & ",")
            If oSaveObj.bFreqAvg Then FStreamOut.Write(ColumnFreqAvgStr & ",")
            If oSaveObj.bFreqStart Then FStreamOut.Write(ColumnFreqStartStr & ",")
            If oSaveObj.bFreqStop Then FStreamOut.Write(ColumnFreqEndStr & ",")
            If oSaveObj.bFreqDeviation Then FStreamOut.Write(ColumnFreqInstantaneousStr & ",")
            If oSaveObj.bFreqExcursion Then FStreamOut.Write(ColumnFreqExcursionStr & ",")
            If oSaveObj.bAmpPeakRF Then FStreamOut.Write(ColumnAmpPeakRFstr & ",")
            If oSaveObj.bAmpPeakDET Then FStreamOut.Write(ColumnAmpPeakDetStr & ",")
            If oSaveObj.bAmpDroop Then FStreamOut.Write(ColumnAmpDroopStr & ",")
            If oSaveObj.bInitAmp Then FStreamOut.Write(ColumnInitAmpStr & ",")
            If oSaveObj.bEndAmp Then FStreamOut.Write(ColumnEndAmpStr & ",")
            If oSaveObj.bRiseTime Then FStreamOut.Write(ColumnRiseTimeStr & ",")
            If oSaveObj.bFallTime Then FStreamOut.Write(ColumnFallTimeStr & ",")

            FStreamOut.WriteLine()

            ' This instance is only a starting value; each loop pass replaces it with the list
            ' item.
            CurrentPulse = New Pulse

            For ColumnPulseCounter = iDataSourceStartIndex To iDataSourceEndIndex - 1
                If bUseSubPulseList = False Then
                    CurrentPulse = PulseList(ColumnPulseCounter)
                Else
                    CurrentPulse = SubPulseList(ColumnPulseCounter)
                End If

                ColumnPulseNumberStr = CurrentPulse.iPulseNumber

                DataLabelLen = ColumnPulseNumberStr.Length
                ' The target width is 9 minus the text length, so "12" is padded to 7. From five
                ' digits on, the width is no longer than the text and nothing is added. Text
                ' longer than nine characters makes the width negative, and PadLeft throws.
                ColumnPulseNumberStr = ColumnPulseNumberStr.PadLeft(TabSizeString - 16 - DataLabelLen)

                ' Each UnitConverter call leaves its text in the shared strUnit field. The value
                ' is copied out at once because the next call reuses that field.
                If FormattedDataSet = True Then
                    UnitConverter("s", 1, CurrentPulse.StartTime, strUnit)
                    ColumnStartTimeVal = strUnit
                    UnitConverter("s", 1, CurrentPulse.PulseWidth, strUnit)
                    ColumnPWVal = strUnit
                    UnitConverter("s", 1, CurrentPulse.PulseRepInterval, strUnit)
                    ColumnPRIVal = strUnit
                    ' PRF is the reciprocal of the PRI stored on the pulse. It is not held as a
                    ' separate value.
                    UnitConverter("Hz", 1, 1 / CurrentPulse.PulseRepInterval, strUnit)
                    ColumnPRFVal = strUnit
                    UnitConverter("Hz", 1, CurrentPulse.FrequencyMean, strUnit)
                    ColumnFreqAvgVal = strUnit
                    UnitConverter("dBm", 1, CurrentPulse.AmplitudeRFDbm, strUnit)
                    ColumnAmpPeakRFVal = strUnit
                    ' Deviation is stop frequency minus start frequency, so a falling sweep gives
                    ' a negative value.
                    UnitConverter("Hz", 1, CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart, strUnit)
                    ColumnFreqInstantaneousVal = strUnit

                    UnitConverter("Hz", 1, CurrentPulse.FrequencyStart, strUnit)
                    ColumnFreqStartVal = strUnit

                    UnitConverter("Hz", 1, CurrentPulse.FrequencyEnd, strUnit)
                    ColumnFreqEndVal = strUnit

                    ' Droop is final detected amplitude minus initial detected amplitude, so a
                    ' pulse that decays gives a negative dB value.
                    UnitConverter("dB", 1, CurrentPulse.AmplitudeEndDetDbm - CurrentPulse.AmplitudeInitDetDbm, strUnit)
                    ColumnAmpDroopVal = strUnit
                    UnitConverter("dBm", 1, CurrentPulse.AmplitudeDetDbm, strUnit)
                    ColumnAmpPeakDetVal = strUnit


                    ' below is where the Value is calculated by (last val - 1st val)/pulse width
                    dbl_txTemp = CurrentPulse.PulseWidth * 1000000
                    ' txTemp holds the pulse width in microseconds and expTemp holds the frequency
                    ' change in MHz, so their ratio is in MHz per microsecond.
                    dbl_expTemp = (CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart) / 1000000

                    ' The value is rounded to three decimals. Example: width 10e-6 s gives 10, a
                    ' change of 5e6 Hz gives 5, and 5/10 = 0.5 produces "0.5MHz/uSec".
                    dbl_fMeanExcursion = Math.Round(dbl_expTemp / dbl_txTemp * 1000) / 1000
                    ColumnFreqExcursionVal = dbl_fMeanExcursion & "MHz/uSec"
                    UnitConverter("dBm", 1, CurrentPulse.AmplitudeInitDetDbm, strUnit)
                    ColumnInitAmpVal = strUnit
                    UnitConverter("dBm", 1, CurrentPulse.AmplitudeEndDetDbm, strUnit)
                    ColumnEndAmpVal = strUnit
                    UnitConverter("s", 1, CurrentPulse.RiseTime, strUnit)
                    ColumnRiseTimeVal = strUnit
                    UnitConverter("s", 1, CurrentPulse.FallTime, strUnit)
                    ColumnFallTimeVal = strUnit

                Else
                    ' With Option Strict Off, each Double is converted to a String implicitly,
                    ' using the current culture's number format and without units.
                    ColumnStartTimeVal = CurrentPulse.StartTime
                    ColumnPWVal = CurrentPulse.PulseWidth
                    ColumnPRIVal = CurrentPulse.PulseRepInterval
                    ColumnPRFVal = 1 / CurrentPulse.PulseRepInterval
                    ColumnFreqAvgVal = CurrentPulse.FrequencyMean
                    ColumnAmpPeakRFVal = CurrentPulse.AmplitudeRFDbm
                    ColumnFreqInstantaneousVal = CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart
                    ColumnFreqStartVal = CurrentPulse.FrequencyStart
                    ColumnFreqEndVal = CurrentPulse.FrequencyEnd
                    ColumnAmpDroopVal = CurrentPulse.AmplitudeEndDetDbm - CurrentPulse.AmplitudeInitDetDbm
                    ColumnAmpPeakDetVal = CurrentPulse.AmplitudeDetDbm


                    ' below is where the Value is calculated by (last val - 1st val)/pulse width
                    dbl_txTemp = CurrentPulse.PulseWidth * 1000000
                    dbl_expTemp = (CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart) / 1000000

                    ' This branch keeps the ratio unrounded and adds no unit suffix.
                    dbl_fMeanExcursion = dbl_expTemp / dbl_txTemp
                    ColumnFreqExcursionVal = dbl_fMeanExcursion
                    ColumnInitAmpVal = CurrentPulse.AmplitudeInitDetDbm
                    ColumnEndAmpVal = CurrentPulse.AmplitudeEndDetDbm
                    ColumnRiseTimeVal = CurrentPulse.RiseTime
                    ColumnFallTimeVal = CurrentPulse.FallTime
                End If


                ' Only text that is exactly "0" is changed. Formatted values that carry a unit,
                ' and other forms of zero, are written as they are.
                If ColumnStartTimeVal = "0" Then ColumnStartTimeVal = "0.000"

                DataLabelLen = ColumnStartTimeVal.Length
                ' The target width is 25 minus the text length, so longer text gets fewer spaces.
                ' Example: "1.5" is padded to width 22 (19 spaces), "12.345" to width 19 (13
                ' spaces). Text longer than 25 characters makes the width negative, and PadLeft
                ' throws.
                ColumnStartTimeVal = ColumnStartTimeVal.PadLeft(TabSizeString - DataLabelLen)
                DataLabelLen = ColumnPWVal.Length
                ColumnPWVal = ColumnPWVal.PadLeft(TabSizeString - DataLabelLen)
                DataLabelLen = ColumnPRIVal.Length
                ColumnPRIVal = ColumnPRIVal.PadLeft(TabSizeString - DataLabelLen)
                DataLabelLen = ColumnPRFVal.Length
                ' The extra amounts added per column (3, 7, 9, 10, 15) only widen that column's
                ' padding by the same formula, so the values move toward their longer headers.
                ColumnPRFVal = ColumnPRFVal.PadLeft(TabSizeString - DataLabelLen + 3)
                DataLabelLen = ColumnFreqAvgVal.Length
                ColumnFreqAvgVal = ColumnFreqAvgVal.PadLeft(TabSizeString - DataLabelLen + 7)
                DataLabelLen = ColumnAmpPeakRFVal.Length
                ColumnAmpPeakRFVal = ColumnAmpPeakRFVal.PadLeft(TabSizeString - DataLabelLen + 9)
                DataLabelLen = ColumnFreqInstantaneousVal.Length
                ColumnFreqInstantaneousVal = ColumnFreqInstantaneousVal.PadLeft(TabSizeString - DataLabelLen + 10)

                DataLabelLen = ColumnFreqStartVal.Length
                ColumnFreqStartVal = ColumnFreqStartVal.PadLeft(TabSizeString - DataLabelLen + 10)

                DataLabelLen = ColumnFreqEndVal.Length
                ColumnFreqEndVal = ColumnFreqEndVal.PadLeft(TabSizeString - DataLabelLen + 10)

                DataLabelLen = ColumnAmpDroopVal.Length
                ColumnAmpDroopVal = ColumnAmpDroopVal.PadLeft(TabSizeString - DataLabelLen + 15)
                DataLabelLen = ColumnFreqExcursionVal.Length
                ColumnFreqExcursionVal = ColumnFreqExcursionVal.PadLeft(TabSizeString - DataLabelLen + 10)
                DataLabelLen = ColumnAmpPeakDetVal.Length
                ColumnAmpPeakDetVal = ColumnAmpPeakDetVal.PadLeft(TabSizeString - DataLabelLen + 10)
                DataLabelLen = ColumnInitAmpVal.Length
                ColumnInitAmpVal = ColumnInitAmpVal.PadLeft(TabSizeString - DataLabelLen + 10)
                DataLabelLen = ColumnEndAmpVal.Length
                ColumnEndAmpVal = ColumnEndAmpVal.PadLeft(TabSizeString - DataLabelLen + 10)
                DataLabelLen = ColumnRiseTimeVal.Length
                ColumnRiseTimeVal = ColumnRiseTimeVal.PadLeft(TabSizeString - DataLabelLen + 15)
                DataLabelLen = ColumnFallTimeVal.Length
                ColumnFallTimeVal = ColumnFallTimeVal.PadLeft(TabSizeString - DataLabelLen + 15)

                ' Each value is passed as both input and output, so a value that contains no micro
                ' sign stays exactly as it was.
                CharFix(ColumnStartTimeVal, ColumnStartTimeVal)
                CharFix(ColumnPWVal, ColumnPWVal)
                CharFix(ColumnPRIVal, ColumnPRIVal)
                CharFix(ColumnPRFVal, ColumnPRFVal)
                CharFix(ColumnFreqAvgVal, ColumnFreqAvgVal)
                CharFix(ColumnAmpPeakRFVal, ColumnAmpPeakRFVal)
                CharFix(ColumnFreqInstantaneousVal, ColumnFreqInstantaneousVal)
                CharFix(ColumnFreqStartVal, ColumnFreqStartVal)
                CharFix(ColumnFreqEndVal, ColumnFreqEndVal)
                CharFix(ColumnAmpDroopVal, ColumnAmpDroopVal)
                CharFix(ColumnFreqExcursionVal, ColumnFreqExcursionVal)
                CharFix(ColumnAmpPeakDetVal, ColumnAmpPeakDetVal)
                CharFix(ColumnInitAmpVal, ColumnInitAmpVal)
                CharFix(ColumnEndAmpVal, ColumnEndAmpVal)
                CharFix(ColumnRiseTimeVal, ColumnRiseTimeVal)
                CharFix(ColumnFallTimeVal, ColumnFallTimeVal)

                ' Every field, the last one included, is followed by a comma, so each row ends
                ' with a trailing comma, just like the header line.
                FStreamOut.Write(ColumnPulseNumberStr & ",")
                FStreamOut.Write(ColumnStartTimeVal & ",")
                If oSaveObj.bPW Then FStreamOut.Write(ColumnPWVal & ",")
                If oSaveObj.bPRI Then FStreamOut.Write(ColumnPRIVal & ",")
                If oSaveObj.bPRF Then FStreamOut.Write(ColumnPRFVal & ",")
                If oSaveObj.bFreqAvg Then FStreamOut.Write(ColumnFreqAvgVal & ",")
                If oSaveObj.bFreqStart Then FStreamOut.Write(ColumnFreqStartVal & ",")
                If oSaveObj.bFreqStop Then FStreamOut.Write(ColumnFreqEndVal & ",")
                If oSaveObj.bFreqDeviation Then FStreamOut.Write(ColumnFreqInstantaneousVal & ",")
                If oSaveObj.bFreqExcursion Then FStreamOut.Write(ColumnFreqExcursionVal & ",")
                If oSaveObj.bAmpPeakRF Then FStreamOut.Write(ColumnAmpPeakRFVal & ",")
                If oSaveObj.bAmpPeakDET Then FStreamOut.Write(ColumnAmpPeakDetVal & ",")
                If oSaveObj.bAmpDroop Then FStreamOut.Write(ColumnAmpDroopVal & ",")
                If oSaveObj.bInitAmp Then FStreamOut.Write(ColumnInitAmpVal & ",")
                If oSaveObj.bEndAmp Then FStreamOut.Write(ColumnEndAmpVal & ",")
                If oSaveObj.bRiseTime Then FStreamOut.Write(ColumnRiseTimeVal & ",")
                If oSaveObj.bFallTime Then FStreamOut.Write(ColumnFallTimeVal & ",")

                FStreamOut.WriteLine()

            Next ColumnPulseCounter

            FStreamOut.Close()

        Catch ex As Exception
            ' The writer is closed before the message is shown so the partially written file is
            ' released. Me.Update repaints StatusDisplay before Sleep blocks the UI thread for two
            ' seconds.
            If FStreamOut IsNot Nothing Then FStreamOut.Close()
            StatusDisplay.Text = "Error writing table csv text file"
            Me.Update()
            Threading.Thread.Sleep(2000)
        End Try
    End Sub

    ''' <summary>
    ''' Returns sStrIn with every character held in MicroSymbol replaced by "u", matching the "uS"
    ''' spelling used in the headers.
    ''' </summary>
    Private Sub CharFix(ByVal sStrIn As String, ByRef sStrOut As String)
        Dim MicroSymbol As Char = Chr(&HB5)

        ' When the character is absent, sStrOut is left untouched rather than set to sStrIn.
        ' Callers get a copy of their input only because they pass the same variable for both
        ' arguments.
        If sStrIn.Contains(Chr(&HB5)) = True Then
            sStrOut = sStrIn.Replace(MicroSymbol, "u")
        End If

    End Sub


    ''' <summary>
    ''' Replaces PulseDataSet with a new array holding one value per pulse of the active list,
    ''' selected by DataSource. Codes 1 to 13 map in order to PRI, PW, PRF, peak RF amplitude, peak
    ''' detected amplitude, mean, start and end frequency, deviation, droop, excursion, rise time
    ''' and fall time.
    ''' </summary>
    Public Sub RetrievePulseData(ByVal DataSource As Integer, ByRef PulseDataSet() As Double)
        Dim PulseIdx As Integer = 0
        Dim PlotPulse As Pulse = New Pulse
        Dim NumPW As Integer = 0
        Dim dbl_txTemp As Double
        Dim dbl_expTemp As Double

        If bUseSubPulseList = False Then
            ' For an empty list this creates a zero-length array (bounds 0 to -1), and the loop
            ' below does not run.
            ReDim PulseDataSet(0 To PulseList.Count - 1)
            NumPW = PulseList.Count
        Else
            ReDim PulseDataSet(0 To SubPulseList.Count - 1)
            NumPW = SubPulseList.Count
        End If


        For PulseIdx = 0 To NumPW - 1
            If bUseSubPulseList = False Then
                PlotPulse = PulseList(PulseIdx)
            Else
                PlotPulse = SubPulseList(PulseIdx)
            End If
            ' A code outside 1 to 13 matches no Case, so the array keeps its default zeros.
            Select Case DataSource
                Case 1
                    PulseDataSet(PulseIdx) = PlotPulse.PulseRepInterval
                Case 2
                    PulseDataSet(PulseIdx) = PlotPulse.PulseWidth
                Case 3
                    ' Under Double division, a PRI of zero gives Infinity rather than an
                    ' exception; code 11 behaves the same way with a zero pulse width.
                    PulseDataSet(PulseIdx) = 1 / PlotPulse.PulseRepInterval
                Case 4
                    ' The calibration flags choose the unit. Codes 4, 5 and 10 give dBm (or dB)
                    ' when the matching flag is True and volts otherwise, so the column label has
                    ' to be chosen from the same flag.
                    If CalValid = True Then
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeRFDbm
                    Else
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeRFVolts
                    End If
                Case 5
                    If CalValidDet = True Then
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeDetDbm
                    Else
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeDetVolts
                    End If
                Case 6
                    PulseDataSet(PulseIdx) = PlotPulse.FrequencyMean
                Case 7
                    PulseDataSet(PulseIdx) = PlotPulse.FrequencyStart
                Case 8
                    PulseDataSet(PulseIdx) = PlotPulse.FrequencyEnd
                Case 9
                    PulseDataSet(PulseIdx) = PlotPulse.FrequencyEnd - PlotPulse.FrequencyStart
                Case 10
                    If CalValidDet = True Then
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeEndDetDbm - PlotPulse.AmplitudeInitDetDbm
                    Else
                        PulseDataSet(PulseIdx) = PlotPulse.AmplitudeEndDetVolts - PlotPulse.AmplitudeInitDetVolts
                    End If
                Case 11
                    ' Uses the same MHz-per-microsecond formula as StoreMultData but without
                    ' rounding.
                    dbl_txTemp = PlotPulse.PulseWidth * 1000000
                    dbl_expTemp = (PlotPulse.FrequencyEnd - PlotPulse.FrequencyStart) / 1000000
                    PulseDataSet(PulseIdx) = dbl_expTemp / dbl_txTemp

                    ' below is where the Value is calculated by (last val - 1st val)/pulse width

                Case 12
                    PulseDataSet(PulseIdx) = PlotPulse.RiseTime
                Case 13
                    PulseDataSet(PulseIdx) = PlotPulse.FallTime
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Loading saved settings is handled entirely by SelectFolderForProcessing.
    ''' </summary>
    Private Sub RecallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecallToolStripMenuItem.Click
        'Recall Settings
        SelectFolderForProcessing()


    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing the form raises its closing events just as the window close button does.
        Me.Close()
    End Sub

    Private Sub TableDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableDataToolStripMenuItem.Click
        FileStoreTabData()
    End Sub

    Private Sub ScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenToolStripMenuItem.Click
        SaveScreen()
    End Sub
    ''' <summary>
    ''' DataSource is a RetrievePulseData code, Chan is the channel text written in the file, and
    ''' FName is the label used for the value column, not a path.
    ''' </summary>
    Sub FormattedSave(ByVal DataSource As Integer, ByVal Chan As String, ByVal FName As String)
        Dim FNameToSave As String = ""
        Dim FileNameToSave As String = ""
        Dim data() As Double
        Dim DataFileOK As Boolean
        ' Only PulseList is checked, even when bUseSubPulseList makes RetrievePulseData read
        ' SubPulseList.
        If PulseList.Count > 0 Then
            Try
                SaveFileDialog1.Filter = "OSA Segmented Pulse Data (*.csv)|*.csv"
                ' The dialog suggests "Pulse Result" in the sPathCaptures folder and shows only
                ' .csv files.
                SaveFileDialog1.FileName = "Pulse Result"
                Dim sPath As String = sPathCaptures
                SaveFileDialog1.InitialDirectory = sPath

                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    FNameToSave = SaveFileDialog1.FileName
                    ' A file name shorter than four characters makes Substring throw, which lands
                    ' in the Catch below. The comparison ignores case, so a name ending
                    ' ".CSV" is kept as chosen.
                    Dim ext As String = FNameToSave.Substring(FNameToSave.Length - 4, 4)
                    If Not ext.Equals(".csv", StringComparison.OrdinalIgnoreCase) Then FNameToSave = FNameToSave & ".csv"

                    FileNameToSave = FNameToSave
                    StatusDisplay.Text = FNameToSave
                    Me.Refresh()



                    ' A one-element array is enough because RetrievePulseData replaces it with a
                    ' new array of the right size.
                    ReDim data(0)
                    DataFileOK = False

                    ' Values are read just before writing, so the file reflects the active list at
                    ' the moment the dialog closed.
                    RetrievePulseData(DataSource, data)
                    WriteCSVFormattedFileData(FNameToSave, data, FName, Chan, DataFileOK)
                Else
                    Exit Sub
                End If
            Catch ex As Exception
                StatusDisplay.Text = "Recording file write error"

                Threading.Thread.Sleep(2000)

            End Try
        Else
            StatusDisplay.Text = "No Data to Store"

            Threading.Thread.Sleep(2000)
        End If

    End Sub
    ''' <summary>
    ''' Writes a four-line header (time stamp, label with channel, entry count, column names), then
    ''' one "index,value" line per array element. The result is reported both through the ByRef
    ''' FileOK and as the return value.
    ''' </summary>
    Public Function WriteCSVFormattedFileData(ByVal FileNameToSave As String, ByVal Data() As Double, ByVal DataTypeName As String, ByVal Chan As String, ByRef FileOK As Boolean)
        'Save Instant Acq data to user selected file 
        Dim DataLength As Integer
        Dim OutPutFile As StreamWriter
        Dim FileName As String
        Dim PwrIdx As Integer

        ' Before writing, this resets PointAverages, the thresholds, the reference amplitudes and
        ' frequencies, and the rise/fall references from the stored settings fields. Values
        ' entered through ApplyBtn_Click are replaced by those stored settings.
        SetParametersForSegmentAnalysis()


        Try
            FileName = FileNameToSave
            OutPutFile = File.CreateText(FileName)
            OutPutFile.WriteLine("File Created: " & Now.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")

            ' The comma after "channel:" puts the channel in its own column when the file is read
            ' as CSV.
            OutPutFile.WriteLine(DataTypeName & " for channel: ," & Chan & ",")

            OutPutFile.WriteLine("Entries, " & Data.Length & ",")
            OutPutFile.WriteLine("Pulse Number," & DataTypeName & ",")

            DataLength = Data.Length

            If DataLength > 0 Then
                For PwrIdx = 0 To DataLength - 1
                    ' The first column is the 1-based array position, not the pulse's own
                    ' iPulseNumber. Values are converted to text with the current culture's
                    ' format.
                    OutPutFile.WriteLine(PwrIdx + 1 & "," & Data(PwrIdx))
                Next PwrIdx
            End If
            OutPutFile.Close()
            ' FileOK is set to True only after Close succeeds, so a failure while flushing also
            ' reports False.
            FileOK = True

        Catch ex As Exception
            FileOK = False
            If OutPutFile IsNot Nothing Then OutPutFile.Close()
            StatusDisplay.Text = "Error writing pulse data file"

            Threading.Thread.Sleep(2000)
        End Try

        ' The function has no declared return type, so under Option Strict Off it returns FileOK
        ' boxed as Object.
        Return FileOK
    End Function

    ''' <summary>
    ''' Each export handler follows the same pattern: the channel is "1" when CH1Button is checked
    ''' and "2" otherwise, and the RetrievePulseData code is matched with a column label.
    ''' </summary>
    Private Sub PRIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 1

        ' Requires at least two pulses; with one or none the click does nothing and shows no
        ' message.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "PRI Data(S)")

    End Sub

    Private Sub PWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 2

        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "PW Data(S)")
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 3

        ' Code 3 is PRF, the reciprocal of each PRI.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "PRF Data(Hz)")
    End Sub

    Private Sub PeakAmplitudeRFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeakAmplitudeRFToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 4

        ' The label's unit comes from CalValid, the same flag RetrievePulseData uses for code 4,
        ' so the header matches the values.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, If(CalValid, "Peak RF Amplitude (dBm)", "Peak RF Amplitude (V)"))
    End Sub

    Private Sub PeakAmplitudeDetectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeakAmplitudeDetectedToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 5

        ' CalValidDet governs both the label and the code 5 values.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, If(CalValidDet, "Peak Detected Amplitude (dBm)", "Peak Detected Amplitude (V)"))
    End Sub

    Private Sub AvergeFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvergeFrequencyToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 6

        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Average Frequency(Hz)")
    End Sub

    Private Sub StartFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartFrequencyToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 7

        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Start Frequency(Hz)")
    End Sub

    Private Sub EndFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndFrequencyToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 8

        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "End Frequency(Hz)")
    End Sub

    Private Sub FrequencyDeviationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 9

        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Frequency Deviation(Hz)")

    End Sub

    Private Sub AmplitudeDroopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeDroopToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 10

        ' CalValidDet selects dB or volts here, just as it does for code 10 in RetrievePulseData.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, If(CalValidDet, "Amplitude Droop(dB)", "Amplitude Droop(V)"))
    End Sub

    Private Sub FrequencyExcursionMHzuSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionMHzuSToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 11

        ' Code 11 writes the unrounded excursion ratio in MHz per microsecond.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Frequency Excursion(MHz/uS)")
    End Sub

    ''' <summary>
    ''' Copies the parameter controls into the analysis fields and hides the parameter panel. These
    ''' values last until SetParametersForSegmentAnalysis runs again, for example during a
    ''' single-column export.
    ''' </summary>
    Private Sub ApplyBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyBtn.Click
        PointAverages = Convert.ToInt32(PointAvgAdjust.Value)

        ThresholdRingAdjust = Convert.ToInt32(EdgeRingSet.Value)

        MinimumSensitivity = Convert.ToDouble(PulseSens.Value)

        PulseStartAmp = Convert.ToDouble(AmpStartRefSet.Value)
        PulseEndAmp = Convert.ToDouble(AmpEndRefSet.Value)
        PulseStartFreq = Convert.ToDouble(FreqStartRefSet.Value)
        PulseEndFreq = Convert.ToDouble(FreqEndRefSet.Value)

        ParameterBox.Visible = False

        ' Index 0 selects the 10%/90% rise and fall references; any other index selects 20%/80%.
        If RiseFallTimeSet.SelectedIndex = 0 Then
            RiseTimeStartReference = 0.1
            RiseTimeStopReference = 0.9
        Else
            RiseTimeStartReference = 0.2
            RiseTimeStopReference = 0.8
        End If

        ' One checkbox sets both RF and detected calibration flags together, so they are always
        ' equal after Apply.
        If CalEnableCheckBox.Checked = False Then
            CalValid = False
            CalValidDet = False
        Else
            CalValid = True
            CalValidDet = True
        End If

    End Sub

    Sub SetParametersForSegmentAnalysis()

        PointAverages = iPulseFreqSmoothing    'Number of Frequency Points to Average
        ThresholdRingAdjust = iPulseEdgeRingSetting       'Number of Videobandwidth Filter Cyles away 
        MinimumSensitivity = dPulseMinSensitivity
        PulseStartAmp = dPulseRefAmpStart
        PulseEndAmp = dPulseRefAmpStop
        PulseStartFreq = dPulseRefFreqStart
        PulseEndFreq = dPulseRefFreqStop

        ' Only a stored setting of 0 selects 10%/90%; any other value selects 20%/80%.
        If iPulseRiseFallSetting = 0 Then
            RiseTimeStartReference = 0.1
            RiseTimeStopReference = 0.9
        Else
            RiseTimeStartReference = 0.2
            RiseTimeStopReference = 0.8
        End If

    End Sub

    Private Sub MultiplePulseParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplePulseParametersToolStripMenuItem.Click
        FileStoreMultData()
    End Sub

    ''' <summary>
    ''' The table is redrawn only after data has been marked valid, so changes made before a load
    ''' are ignored.
    ''' </summary>
    Private Sub FirstPulseControl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstPulseControl.ValueChanged
        If bDataValid = True Then PlotTabularData()
    End Sub

    Private Sub MeasSelectBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox1.SelectedIndexChanged
        If bDataValid = True Then PlotTabularData()
        ' Focus goes back to the first-pulse control after each selection change.
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox2.SelectedIndexChanged
        If bDataValid = True Then PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox3.SelectedIndexChanged
        If bDataValid = True Then PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox4.SelectedIndexChanged
        If bDataValid = True Then PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    Private Sub MeasSelectBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasSelectBox5.SelectedIndexChanged
        If bDataValid = True Then PlotTabularData()
        FirstPulseControl.Select()
    End Sub

    ''' <summary>
    ''' Each radio button loads a preset of five selections when it becomes checked. CheckedChanged
    ''' also fires when a button is unchecked, and the Checked test ignores that call.
    ''' </summary>
    Private Sub TimingSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimingSelectBtn.CheckedChanged
        If bDataValid = True Then
            If TimingSelectBtn.Checked = True Then
                MeasSelectBox1.SelectedIndex = 1
                MeasSelectBox2.SelectedIndex = 2
                MeasSelectBox3.SelectedIndex = 3
                MeasSelectBox4.SelectedIndex = 4
                ' Each SelectedIndex assignment that changes the index raises
                ' SelectedIndexChanged, so one preset can redraw the table up to five times.
                MeasSelectBox5.SelectedIndex = 14
            End If
        End If
    End Sub

    Private Sub FreqSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqSelectBtn.CheckedChanged
        If bDataValid = True Then
            If FreqSelectBtn.Checked = True Then
                ' Frequency preset; it takes effect only while bDataValid is True, like the other
                ' presets.
                MeasSelectBox1.SelectedIndex = 5
                MeasSelectBox2.SelectedIndex = 6
                MeasSelectBox3.SelectedIndex = 7
                MeasSelectBox4.SelectedIndex = 8
                MeasSelectBox5.SelectedIndex = 9
            End If
        End If
    End Sub

    Private Sub AmplitudeSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeSelectBtn.CheckedChanged
        If bDataValid = True Then
            If AmplitudeSelectBtn.Checked = True Then
                ' Amplitude preset; it shares index 1 in the first box with the timing preset.
                MeasSelectBox1.SelectedIndex = 1
                MeasSelectBox2.SelectedIndex = 10
                MeasSelectBox3.SelectedIndex = 11
                MeasSelectBox4.SelectedIndex = 12
                MeasSelectBox5.SelectedIndex = 13
            End If
        End If

    End Sub

    Private Sub RiseTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 12

        ' Code 12 is rise time, measured between the references chosen by the rise/fall setting.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Rise Time(S)")
    End Sub

    Private Sub FallTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        DSource = 13

        ' Code 13 is fall time.
        If PulseList.Count > 1 Then FormattedSave(DSource, Chan, "Fall Time(S)")
    End Sub

    ''' <summary>
    ''' The plot handlers use the same channel text and the same measurement codes as the export
    ''' handlers, with AllChan always False and a fixed chart title.
    ''' </summary>
    Private Sub PWVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWVsTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        Dim AllChan As Boolean
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        AllChan = False
        DSource = 2

        ' As with exports, the plot is drawn only when PulseList holds more than one pulse.
        If PulseList.Count > 1 Then PlotProcessedResults(DSource, Chan, AllChan, "PW vs Time")
    End Sub

    Private Sub PRIVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIVsTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        Dim AllChan As Boolean
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        AllChan = False
        DSource = 1

        ' Code 1, the same PRI code used for the file export.
        If PulseList.Count > 1 Then PlotProcessedResults(DSource, Chan, AllChan, "PRI vs Time")

    End Sub

    Private Sub RiseTimeVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeVsTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        Dim AllChan As Boolean
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        AllChan = False
        DSource = 12

        ' Code 12 plots rise time against time.
        If PulseList.Count > 1 Then PlotProcessedResults(DSource, Chan, AllChan, "Rise Time vs Time")
    End Sub

    Private Sub FallTimeVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeVsTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        Dim AllChan As Boolean
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        AllChan = False
        DSource = 13

        ' Code 13 plots fall time against time.
        If PulseList.Count > 1 Then PlotProcessedResults(DSource, Chan, AllChan, "Fall Time vs Time")
    End Sub

    Private Sub PRFVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRFVsTimeToolStripMenuItem.Click
        Dim Chan As String
        Dim DSource As Integer = 0
        Dim AllChan As Boolean
        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        AllChan = False
        DSource = 3

        ' Code 3 plots PRF, the reciprocal of PRI, against time.
        If PulseList.Count > 1 Then PlotProcessedResults(DSource, Chan, AllChan, "PRF vs Time")
    End Sub
End Class
