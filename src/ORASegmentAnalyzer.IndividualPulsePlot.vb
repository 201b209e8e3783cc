' Filters pulse lists by one numeric measurement and builds the data for plotting one selected
' pulse, along with form housekeeping that closes child windows and clears the status text.
' ProcessPulseList reads the chosen measurement from each pulse and passes it to TestCriteria,
' keeping the pulses that pass. LocalPlot shows the PulseSelect window and wires its GeneratePlot
' event to PlotIndividualPulse. That handler reads the window's selections and calls
' GetPulseSamplesForPlot, which finds the pulse across the segment files and cuts out a window of
' samples. The handler then fills a PlotData with titles, units, scaled axes and ranges. The
' FormClosing handler and CloseOpenPlotWindows wrap most of their closes in separate Try blocks,
' so one failed close does not stop the rest.
Option Explicit On
Option Infer Off
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.IO.File
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats


Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    ' Plot Form variables

    ' File Parameters for Segment

    Private Sub ProcessPulseList(ByVal bFirst As Boolean, ByVal iParam As Integer, ByVal iOper As Integer, ByVal dVal1 As Double, ByVal dVal2 As Double, ByVal PlsListFullIn As ArrayList, ByVal PlsListPartIn As ArrayList, ByRef MatchedPls As ArrayList)

        Dim bPulseFound As Boolean = False
        Dim iPulseEndNum As Integer = 0

        ' Setup the PulseList
        If bFirst Then
            ' bFirst picks the source list: the full list when set, otherwise the partial list.
            ' The other list is never read, so it may be empty.
            iPulseEndNum = PlsListFullIn.Count
        Else
            iPulseEndNum = PlsListPartIn.Count
        End If

        Dim oPulse As Pulse
        Dim iP As Integer = 0

        ' MatchedPls is replaced with a new ArrayList rather than cleared, so whatever list the
        ' caller passed in is left untouched. An empty source list returns an empty result.
        MatchedPls = New ArrayList
        Dim dValue As Double = 0.0
        bPulseFound = False

        For iP = 0 To iPulseEndNum - 1
            bPulseFound = False
            If bFirst Then
                oPulse = PlsListFullIn.Item(iP)
            Else
                oPulse = PlsListPartIn.Item(iP)
            End If

            ' Assign Data to oPulse Variables for comparison
            Select Case iParam
                ' Any iParam outside 0 to 15 leaves dValue unchanged. The previous pulse's value,
                ' or 0.0 for the first pulse, is then tested.
                Case Is = 0     ' Pulse Number
                    dValue = oPulse.iPulseNumber
                    Exit Select
                Case Is = 1     ' Start Time
                    dValue = oPulse.StartTime
                    Exit Select
                Case Is = 2     ' Pulse Width
                    dValue = oPulse.PulseWidth
                    Exit Select
                Case Is = 3     ' Pulse Rep Interval
                    dValue = oPulse.PulseRepInterval
                    Exit Select
                Case Is = 4
                    ' Case 4 tests the reciprocal of the pulse repetition interval, so criteria
                    ' for this parameter must be given in reciprocal units.
                    dValue = 1.0 / oPulse.PulseRepInterval
                    Exit Select
                Case Is = 5     ' Pulse Frequency
                    dValue = oPulse.FrequencyMean
                    Exit Select
                Case Is = 6     ' Pulse Frequency Start
                    dValue = oPulse.FrequencyStart
                    Exit Select
                Case Is = 7     ' Pulse Frequency End
                    dValue = oPulse.FrequencyEnd
                    Exit Select
                Case Is = 8
                    ' Pulse Frequency Chirp
                    Dim dTmpV As Double = (oPulse.FrequencyEnd - oPulse.FrequencyStart) / (1000.0 * 1000.0) / (oPulse.PulseWidth) / 1000000.0
                    ' The value is rounded to three decimals by scaling by 1000, rounding, and
                    ' dividing back. For example, FrequencyEnd - FrequencyStart = 2,000,000 and
                    ' PulseWidth = 0.00001 give 2 / 0.00001 / 1e6 = 0.2, then 200, then 0.2.
                    Dim dTmp3 As Double = dTmpV * 1000
                    ' Math.Round with no mode rounds midpoints to even, so 0.0125 becomes 12.5 and
                    ' then 12, giving 0.012. The result goes into an Integer, so a scaled value
                    ' outside the Integer range throws OverflowException.
                    Dim dTmp2 As Integer = Math.Round(dTmp3, 0)
                    Dim dTmp As Double = dTmp2 / 1000.0
                    dValue = dTmp
                    Exit Select
                Case Is = 9     ' Pulse Frequency Deviation
                    dValue = oPulse.FrequencyEnd - oPulse.FrequencyStart
                    Exit Select
                Case Is = 10    ' Pulse Amplitude
                    dValue = oPulse.AmplitudeDetDbm
                    Exit Select
                Case Is = 11    ' Pulse Amplitude Start
                    dValue = oPulse.AmplitudeInitDetDbm
                    Exit Select
                Case Is = 12    ' Pulse Amplitude End
                    dValue = oPulse.AmplitudeEndDetDbm
                    Exit Select
                Case Is = 13    ' Pulse Amplitude Delta
                    dValue = oPulse.AmplitudeEndDetDbm - oPulse.AmplitudeInitDetDbm
                    Exit Select
                Case Is = 14    ' Pulse Rise Time
                    dValue = oPulse.RiseTime
                    Exit Select
                Case Is = 15    ' Pulse Fall Time
                    dValue = oPulse.FallTime
                    Exit Select
            End Select

            ' Test Measurement vs Criteria
            Call TestCriteria(dValue, iOper, dVal1, dVal2, bPulseFound)

            ' Add Pulse to List IF Measurement matches Criteria
            If bPulseFound Then
                MatchedPls.Add(oPulse)
            End If
        Next iP
    End Sub

    ''' <summary>
    ''' Operators are 0 for greater than, 1 for less than, 2 for at least and 3 for at most, each
    ''' against dVal1. Operator 4 is the inclusive range from dVal1 to dVal2. dVal2 is read only by
    ''' operator 4.
    ''' </summary>
    Private Sub TestCriteria(ByVal dValueIn As Double, ByVal iOper As Integer, ByVal dVal1 As Double, ByVal dVal2 As Double, ByRef bMatch As Boolean)

        ' Any unlisted iOper leaves bMatch False, so nothing matches. A NaN input also fails every
        ' comparison and never matches.
        bMatch = False

        Select Case iOper
            Case Is = 0
                If dValueIn > dVal1 Then bMatch = True
                Exit Select
            Case Is = 1
                If dValueIn < dVal1 Then bMatch = True
                Exit Select
            Case Is = 2
                If dValueIn >= dVal1 Then bMatch = True
                Exit Select
            Case Is = 3
                If dValueIn <= dVal1 Then bMatch = True
                Exit Select
            Case Is = 4
                ' If dVal1 is greater than dVal2, no value can satisfy both bounds and the range
                ' never matches. For example, dVal1 = 5 and dVal2 = 10 match 5, 7.5 and 10 but not
                ' 10.01.
                If dValueIn >= dVal1 And dValueIn <= dVal2 Then bMatch = True
                Exit Select
        End Select

    End Sub

    Private Sub ORASegmentAnalyzer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ex1 As Exception
        If Not oSearch.IsDisposed Then
            oSearch.Dispose()
        End If

        ' Each later close sits in its own Try with an empty Catch. If a child window is Nothing,
        ' reading IsDisposed throws, and the Catch absorbs the error so the remaining windows are
        ' still handled.
        Try
            myoPlot = New PostProcessPlot
            If myoPlot.Visible Then myoPlot.Dispose()
        Catch ex1
        End Try


        Try
            If Not oPulsePlot.IsDisposed Then
                oPulsePlot.Close()
                oPulsePlot = Nothing
            End If
        Catch ex1
        End Try

        Try
            ' oSearch was disposed at the top of this handler, so IsDisposed is normally True here
            ' and this block does nothing.
            If Not oSearch.IsDisposed Then
                oSearch.Close()
                oSearch = Nothing
            End If
        Catch ex1
        End Try

        Try
            If Not oSearchPulse.IsDisposed Then
                oSearchPulse.Close()
                oSearchPulse = Nothing
            End If
        Catch ex1
        End Try

        Try
            ' oPulsePlot was set to Nothing by the earlier block when it was open. This access
            ' then throws and is absorbed by the empty Catch.
            If Not oPulsePlot.IsDisposed Then
                oPulsePlot.Close()
                oPulsePlot = Nothing
            End If
        Catch ex1
        End Try

        Try
            If Not oPulseCompare.IsDisposed Then
                oPulseCompare.Close()
                oPulseCompare = Nothing
            End If
        Catch ex1
        End Try

        Try
            If Not oParamSelect.IsDisposed Then
                oParamSelect.Close()
                oParamSelect = Nothing
            End If
        Catch ex1
        End Try
    End Sub

    Private Sub ORASegmentAnalyzer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Call ClearStatus()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Call ClearStatus()
    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click
        Call ClearStatus()
    End Sub

    Private Sub ParametersToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParametersToolStripMenuItem.Click
        ClearStatus()
    End Sub

    ''' <summary>
    ''' Every click handler above calls this, so any click on the form or these menus removes a
    ''' stale error or status message.
    ''' </summary>
    Private Sub ClearStatus()
        StatusDisplay.Text = ""
    End Sub

    ''' <summary>
    ''' All forty plot windows, oPlot1 to oPlot20 and oPlot1C to oPlot20C, are closed one at a time.
    ''' Each close has its own Try, so a window that is Nothing or already closed does not stop the
    ''' others from closing.
    ''' </summary>
    Private Sub CloseOpenPlotWindows()

        Dim ipCnt As Integer = 1

        Try
            oPlot1.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot2.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot3.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot4.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot5.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot6.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot7.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot8.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot9.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot10.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot11.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot12.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot13.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot14.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot15.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot16.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot17.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot18.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot19.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot20.Close()
        Catch ex As Exception
        End Try

        Try
            oPlot1C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot2C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot3C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot4C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot5C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot6C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot7C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot8C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot9C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot10C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot11C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot12C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot13C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot14C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot15C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot16C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot17C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot18C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot19C.Close()
        Catch ex As Exception
        End Try
        Try
            oPlot20C.Close()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ConfirmToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmToolStripMenuItem.Click
        Call CloseOpenPlotWindows()
    End Sub

    Private Sub PulsePlotBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PulsePlotBtn.Click
        Call LocalPlot()
    End Sub

    Private Sub LocalPlot()

        ' A new PulseSelect is made only after the old one is disposed, and the GeneratePlot
        ' handler is added only at that point. Reopening an existing window therefore never
        ' subscribes PlotIndividualPulse twice.
        If oPulsePlot.IsDisposed Then
            oPulsePlot = New PulseSelect
            AddHandler oPulsePlot.GeneratePlot, AddressOf PlotIndividualPulse
        End If

        ' Channel and segment counts are set each time the window is shown: the files are
        ' processed after the form's Load has made the window.
        If CH1Button.Checked = True Then
            oPulsePlot.iChannel = 1
        Else
            oPulsePlot.iChannel = 2
        End If
        oPulsePlot.iCount1 = subFileCnt1
        oPulsePlot.iCount2 = subFileCnt2
        ' iChannel, iCount1 and iCount2 must be set before InitializePlotForm, which runs after
        ' them on every show.
        oPulsePlot.InitializePlotForm()

        oPulsePlot.Show()
        oPulsePlot.BringToFront()
    End Sub

    Private Sub PlotIndividualPulse()

        Dim dPhaseFrequency As Double = 100.0

        Dim sTitle As String
        Dim sUnitsX As String
        Dim sUnitsY As String
        Dim sUnitsYM As String
        Dim sAxisUnitsX As String
        Dim sAxisUnitsY As String


        Dim iPulseSelect As Integer = 1
        Dim iMeasSelect As Integer = 0
        Dim iMeasPoints As Integer = 1
        Dim bMeasFreqOverride As Boolean = False

        ' All plot settings are read from the PulseSelect window at the moment its GeneratePlot
        ' event fires. Changing the window later does not alter a plot that is already built.
        iPulseSelect = oPulsePlot.iSelectedPulse
        iMeasSelect = oPulsePlot.iMeasSelect
        dPhaseFrequency = oPulsePlot.dPhaseFrequency
        iMeasPoints = oPulsePlot.iPulseEdgePoints
        bMeasFreqOverride = oPulsePlot.bFreqOverRide

        Dim iLChan As Integer = 0
        Dim iSChan As Integer = 0

        ' Channel 1 pairs its signal channel with channel 3, and channel 2 with channel 4. The
        ' second number is passed to GetPulseSamplesForPlot as the channel used for detector data.
        If CH1Button.Checked = True Then
            iLChan = 1
            iSChan = 3
        Else
            iLChan = 2
            iSChan = 4
        End If

        Dim dXDataTmp() As Double
        Dim dYDataTmp() As Double
        ' These one-element zero arrays are passed ByRef. If GetPulseSamplesForPlot exits early on
        ' an error or because no pulses were found, they come back unchanged and that single zero
        ' point is what gets plotted.
        ReDim dXDataTmp(0)
        ReDim dYDataTmp(0)

        ' Process File
        Call GetPulseSamplesForPlot(iPulseSelect, iMeasSelect, iMeasPoints, dPhaseFrequency, bMeasFreqOverride, iLChan, iSChan, dXDataTmp, dYDataTmp)
        Dim ex As Exception

        Try
            myoPlotData = New PlotData
            sUnitsYM = ""
            sUnitsX = ""
            sUnitsY = ""
            sAxisUnitsY = ""
            sAxisUnitsX = ""
            sTitle = ""
            Select Case iMeasSelect
                Case Is = 0
                    sTitle = "Volts vs Time"
                    sAxisUnitsY = "Volts"
                    sUnitsY = "V"
                    sUnitsYM = "V"
                Case Is = 1
                    sTitle = "Power vs Time"
                    sAxisUnitsY = "Power"
                    sUnitsY = "dBm"
                    sUnitsYM = "dB"
                Case Is = 2
                    sTitle = "Frequency vs Time"
                    sAxisUnitsY = "Frequency"
                    sUnitsY = "MHz"
                    sUnitsYM = "MHz"
                    Dim v1 As New DoubleVector(dYDataTmp)
                    Dim dv2 As New DoubleVector
                    ' Frequency samples are divided by 1,000,000 so that 1,250,000,000 plots as
                    ' 1250 MHz, matching the MHz units set just above.
                    dv2 = v1 / 1000000.0
                    dYDataTmp = dv2.ToArray
                Case Is = 3
                    sTitle = "Phase vs Time"
                    sAxisUnitsY = "Phase"
                    ' The phase axis title names the average frequency only when it is above
                    ' 0.001. A zero or unset value leaves the plain "Phase" title.
                    If dAverageFrequencyValue > 0.001 Then
                        Dim sTmp As String = Format(dAverageFrequencyValue / 1000000.0, "#0.0000")
                        sAxisUnitsY = sAxisUnitsY & " For Frequency: " & sTmp & " MHz"
                    End If
                    sUnitsY = "deg"
                    sUnitsYM = "deg"
            End Select
            sTitle = sTitle & " - Pulse: " & iPulseSelect
            myoPlotData.sTitle = sTitle

            myoPlotData.bGraphTypeHistogram = False

            ' Set Units and Multiplier for XData Array
            Dim v3 As New DoubleVector(dXDataTmp)
            Dim v4 As New DoubleVector
            ' TimeMult converts seconds to the display unit: 1e6 gives microseconds, 1e3 gives
            ' milliseconds, and 1 leaves seconds. The base unit sYAxis stays "s" in every case, so
            ' the PlotData records both the display unit and the base unit.
            Select Case TimeMult
                Case Is = 1000000.0
                    myoPlotData.sXAxisTitle = "Time"
                    v4 = v3 * TimeMult
                    sAxisUnitsX = "us"
                Case Is = 1000.0
                    myoPlotData.sXAxisTitle = "Time"
                    v4 = v3 * TimeMult
                    sAxisUnitsX = "ms"
                Case Is = 1
                    myoPlotData.sXAxisTitle = "Time"
                    v4 = v3
                    sAxisUnitsX = "s"
            End Select
            sUnitsX = "s"
            dXDataTmp = v4.ToArray

            myoPlotData.sTimeUnitsX = sAxisUnitsX
            myoPlotData.sBaseUnitsX = sUnitsX
            myoPlotData.sBaseUnitsY = sUnitsY
            myoPlotData.sBaseUnitsYMkr = sUnitsYM
            myoPlotData.sYAxisTitle = sAxisUnitsY

            myoPlotData.bShowLines = True
            myoPlotData.bShowPoints = False
            myoPlotData.dYData = dYDataTmp
            myoPlotData.dXData = dXDataTmp
            ' The axis limits come from the scaled arrays, so they share the display units of the
            ' data they bound.
            myoPlotData.dMaxX = StatsFunctions.MaxValue(dXDataTmp)
            myoPlotData.dMinX = StatsFunctions.MinValue(dXDataTmp)
            myoPlotData.dMaxY = StatsFunctions.MaxValue(dYDataTmp)
            myoPlotData.dMinY = StatsFunctions.MinValue(dYDataTmp)

            ' AssignGlobalPlotData runs only after every PlotData field is filled. Any exception
            ' before it, including one from the statistics calls, skips it and shows the message
            ' in the status bar instead.
            Call AssignGlobalPlotData()
        Catch ex
            StatusDisplay.Text = "Data Plot Error: " & ex.Message
        End Try

    End Sub

    Private Sub GetPulseSamplesForPlot(ByVal iPulseNumber As Integer, ByVal iMeasurement As Integer, ByVal iPointEdgeValues As Integer, ByVal dFrequencyForPhase As Double, ByVal bFreqPhaseOverRide As Boolean, ByVal iLChannel As Integer, ByVal iLChannelDet As Integer, ByRef dXData() As Double, ByRef dYData() As Double)

        Dim iNumSamples As Integer
        Dim bError As Boolean
        Dim BegSample As Integer
        Dim EndSample As Integer
        Dim FreqStartSample As Integer
        Dim FreqEndSample As Integer
        Dim dIVStep As Double
        Dim dFVStep As Double
        Dim dAVStep As Double
        Dim dStartTime As Double
        Dim dStartFreq As Double
        Dim dEndFreq As Double
        Dim dStartDet As Double
        Dim dEndDet As Double
        Dim iFileBegSample As Integer
        Dim iFileEndSample As Integer
        Dim iFileFreqStartSample As Integer
        Dim iFileFreqEndSample As Integer
        Dim iEndSampleAdj As Integer
        Dim iFreqEndSampleAdj As Integer
        Dim iBegDetSample() As Integer
        Dim iEndDetSample() As Integer
        Dim iStartFreqIndex() As Integer
        Dim iEndFreqIndex() As Integer
        Dim iAmplitudeIndex() As Integer
        Dim iNumPulses As Integer
        Dim dStartPulseTime As Double
        Dim dRipple() As Double
        Dim dPRI() As Double
        Dim dTempVRMS() As Double
        Dim iFFBeg As Integer
        Dim iMinSampAPw As Integer
        Dim iMinSampDPw As Integer
        Dim i As Integer

        ' Setup Work Arrays
        ReDim iBegDetSample(0)
        ReDim iEndDetSample(0)
        ReDim iStartFreqIndex(0)
        ReDim iEndFreqIndex(0)
        ReDim iAmplitudeIndex(0)
        ReDim dTempVRMS(0)
        ReDim dRipple(0)
        ReDim dPRI(0)

        iNumPulses = 0
        bError = False
        Dim iFilePts As Integer = 0
        Dim iPRIIndex As Integer = 0

        If iLChannel = 1 Then
            iFilePts = subFileCnt1
        Else
            iFilePts = subFileCnt2
        End If
        Dim LChan As Integer = iLChannel
        Dim LChanD As Integer = iLChannelDet

        ' Get Pulse Information
        ' Returns total pulses from all file for reference
        dStartPulseTime = 0.0

        ' The loop runs from 0 to iFilePts inclusive, which is iFilePts + 1 segment files. Each
        ' pass reads one file and calls CalculatePulseTiming, which refills the timing arrays and
        ' iNumSamples with that file's pulses.
        For i = 0 To iFilePts
            Call ReadFileData(i, LChan, LChanD, iFileBegSample, iFileEndSample, iFileFreqStartSample, iFileFreqEndSample, dIVStep, dFVStep, dAVStep, dStartTime, dStartDet, dEndDet, bError)

            If bError Then
                StatusDisplay.Text = "Error Reading Pulse Segment File"
                Exit Sub
            End If

            Call CalculatePulseTiming(dIVStep, dFVStep, iBegDetSample, iEndDetSample, iStartFreqIndex, iEndFreqIndex, iAmplitudeIndex, iLChannelDet, dTempVRMS, iNumSamples, dRipple, dPRI)

            ' Define Pulse Data Range to Display
            If iNumPulses + iNumSamples >= iPulseNumber Then
                If iNumSamples = 1 Then
                    iPRIIndex = 0
                Else
                    iPRIIndex = iPulseNumber - iNumPulses - 1
                End If
                ' Leaving the loop here keeps the arrays of the file that holds the pulse, and all
                ' the indexing below uses them. If no file reaches the count, the last file read
                ' stays loaded and iPRIIndex keeps its starting 0.
                Exit For
            Else
                iNumPulses = iNumPulses + iNumSamples
            End If
        Next i

        ' Check to verify if pulse is found in file
        ' Define Subset of Data for Specfic Pulse
        If iNumPulses + iNumSamples = 0 Then
            StatusDisplay.Text = "No Pulses Located in File"
            Exit Sub
        Else
            ' Save Start Time of Pulse
            dStartPulseTime = iBegDetSample(iPRIIndex) * dFVStep

            ' The pulse edge points setting pads the window on both sides. With padding 50 and a
            ' pulse spanning indices 120 to 400, the window is 70 to 450, clamped to index 0 at
            ' the start and to the last index of the array at the end.
            iFFBeg = iPointEdgeValues
            BegSample = 0
            iEndSampleAdj = 0
            FreqStartSample = 0
            iFreqEndSampleAdj = 0
            iMinSampAPw = 0
            EndSample = 0
            iMinSampDPw = 0
            FreqEndSample = 0

            If iLChannel = 1 Then
                ' The signal window is bounded by the RF array length, and the detector window by
                ' the detector array length. The two windows can therefore be clamped at different
                ' ends.
                EndSample = RFAData.Length - 1
                FreqEndSample = DTAData.Length - 1
            Else
                EndSample = RFBData.Length - 1
                FreqEndSample = DTBData.Length - 1
            End If

            ' The signal-sample window is built from iStartFreqIndex and iEndFreqIndex. The
            ' detector window below is built from iBegDetSample and iEndDetSample.
            If iStartFreqIndex(iPRIIndex) - iFFBeg >= iMinSampAPw Then
                BegSample = iStartFreqIndex(iPRIIndex) - iFFBeg
            Else
                BegSample = iMinSampAPw
            End If

            If iBegDetSample(iPRIIndex) - iFFBeg >= iMinSampDPw Then
                FreqStartSample = iBegDetSample(iPRIIndex) - iFFBeg
            Else
                FreqStartSample = iMinSampDPw
            End If

            If iEndFreqIndex(iPRIIndex) + iFFBeg <= EndSample Then
                iEndSampleAdj = iEndFreqIndex(iPRIIndex) + iFFBeg
            Else
                iEndSampleAdj = EndSample
            End If

            If iEndDetSample(iPRIIndex) + iFFBeg <= FreqEndSample Then
                iFreqEndSampleAdj = iEndDetSample(iPRIIndex) + iFFBeg
            Else
                iFreqEndSampleAdj = FreqEndSample
            End If

            ' Check for End of File Data if Less then 10 points
            If BegSample >= iEndSampleAdj - 10 Then
                BegSample = iMinSampAPw
                iEndSampleAdj = EndSample
                FreqStartSample = iMinSampDPw
                iFreqEndSampleAdj = FreqEndSample
                MsgBox("Adjust Pulse Edge Points to a Larger Value", MsgBoxStyle.Exclamation, "Segment Error")
            End If

            ' Define Sample Interval for Voltage
            dStartFreq = 1.0 / dIVStep
            dEndFreq = 1.0 / dFVStep

            ' Adjust for Adapter Cable Compensation to Accurately Reflect
            ' Start of Pulse when Using Cross Correlation
            Dim dCableDelay As Double = 0.000000015
            Dim dStartDet0 As Double = 0.0
            Select Case iMeasurement
                Case Is = 0
                    ' For Voltage
                    ' Collect Sample of Voltage Values
                    Call CollectVoltageValues(iLChannel, BegSample, iEndSampleAdj, dIVStep, dXData, dYData)

                    ' Add Shift for Channel Time
                    Dim v14 As New DoubleVector(dXData)
                    v14 = v14 - (dCableDelay + (iStartFreqIndex(iPRIIndex) - BegSample) * dIVStep)
                    dXData = v14.ToArray

                Case Is = 1
                    ' For Power
                    ' Collect Sample of Amplitude Values
                    Call CollectPulseAmplitudeValues(iLChannelDet, FreqStartSample, iFreqEndSampleAdj, dFVStep, dXData, dYData)

                    ' Add Shift for Channel Time
                    Dim v14 As New DoubleVector(dXData)
                    ' Detector data is shifted by dStartPulseTime, which is the pulse's detector start
                    ' index times dFVStep. No cable delay is applied on this path.
                    v14 = v14 - dStartPulseTime
                    dXData = v14.ToArray

                Case Is = 2
                    ' For Frequency
                    Dim dTmp() As Double
                    ReDim dTmp(0)
                    ' Collect Sample of Frequency Values
                    Call CollectPulseFrequencyValues(iLChannel, BegSample, iEndSampleAdj, dIVStep, bFreqPhaseOverRide, dFrequencyForPhase, dXData, dYData, dTmp)

                    ' Add Shift for Channel Time
                    Dim v14 As New DoubleVector(dXData)
                    v14 = v14 - (dCableDelay + (iStartFreqIndex(iPRIIndex) - BegSample) * dIVStep)
                    dXData = v14.ToArray

                Case Is = 3
                    ' For Phase
                    Dim dTmp() As Double
                    ReDim dTmp(0)
                    ' Collect Sample of Frequency/Phase Values
                    Call CollectPulseFrequencyValues(iLChannel, BegSample, iEndSampleAdj, dIVStep, bFreqPhaseOverRide, dFrequencyForPhase, dXData, dTmp, dYData)

                    ' Add Shift for Channel Time
                    Dim v14 As New DoubleVector(dXData)
                    v14 = v14 - (dCableDelay + (iStartFreqIndex(iPRIIndex) - BegSample) * dIVStep)
                    dXData = v14.ToArray

            End Select
        End If

    End Sub

    Public Sub CollectVoltageValues(ByVal RFChannel As Integer, ByVal startVal As Integer, ByVal endVal As Integer, ByVal sampIntvl As Double, ByRef XData() As Double, ByRef RFData() As Double)

        Dim Cnt As Integer
        Dim j As Integer

        Dim VoltData() As Double
        ReDim VoltData(0)

        ' Collect Data for Voltage
        If RFChannel = 1 Then
            ' The ReDim allocation is discarded right away. Assigning the array only copies the
            ' reference, so VoltData reads the channel's stored samples directly.
            ReDim VoltData(RFAData.Length)
            VoltData = RFAData
        Else
            ReDim VoltData(RFBData.Length)
            VoltData = RFBData
        End If

        ' The output holds endVal - startVal + 1 samples, with both ends inclusive. For example,
        ' 70 to 450 gives 381 points with X from 0 to 380 * sampIntvl. Callers shift X afterwards
        ' so that it lines up with the pulse start.
        ReDim RFData(endVal - startVal)
        ReDim XData(endVal - startVal)

        Cnt = 0
        For j = startVal To endVal
            RFData(Cnt) = VoltData(j)
            XData(Cnt) = Cnt * sampIntvl
            Cnt = Cnt + 1
        Next j

    End Sub

End Class
