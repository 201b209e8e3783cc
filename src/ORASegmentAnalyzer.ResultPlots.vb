' Turns the per-pulse measurements in PulseList, or in SubPulseList after a search, into plot data
' sets for time-series and histogram views. Each menu handler picks a numeric data-source code, a
' histogram flag and a title, then calls PlotProcessedResults. PlotProcessedResults pulls one
' value per pulse through RetrievePlotData and, for histograms, bins them through
' CalculatePlotHistogram and MakeHistogramDataNMath, which uses the NMath Histogram class.
' AssignGlobalPlotData then stores the finished PlotData in the next of the rotating oPlotData
' slots, and PlotProcessedResultsCompare does the same for up to three measurements into the
' oPlotDataC slots. ProcessSearchCriteria builds SubPulseList from up to three criteria and sets
' bUseSubPulseList, which switches every later retrieval to the filtered list.
Imports System.Math
Imports System.Enum
Imports System.Windows.Forms

Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats


Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region


#Region " Measurement Results Methods "


    ''' <summary>
    ''' Average-frequency time plot. Code 6 makes RetrievePlotData return FrequencyMean divided by
    ''' 1e6 for each pulse, plotted against pulse start time. Every handler below has the same shape
    ''' and differs only in the code, the histogram flag and the title.
    ''' </summary>
    Private Sub FrequencyAverageVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyAverageVsTimeToolStripMenuItem.Click

        ' Chan becomes "1" when CH1Button is checked and "2" otherwise, and the string is passed
        ' through to PlotProcessedResults.
        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        ' False sends PlotProcessedResults down its time-series branch, where Y is the measured
        ' value and X is the scaled start time.
        GraphHist = False
        DataSource = 6

        ' At least two pulses are needed. With one or none the click does nothing, and neither the
        ' plot slots nor bPlotNew change.
        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Avg) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Start-frequency time plot. Code 7 reads FrequencyStart and divides it by 1e6, so 9.41e9 Hz
    ''' plots as 9410.
    ''' </summary>
    Private Sub FrequencyStartVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 7

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Start) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Stop-frequency time plot. Code 8 reads FrequencyEnd, scaled to MHz the same way as codes 6
    ''' and 7.
    ''' </summary>
    Private Sub FrequencyStopVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 8

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Stop) vs Time")
        End If
    End Sub


    ''' <summary>
    ''' Frequency-deviation time plot. Code 9 is FrequencyEnd minus FrequencyStart in MHz, so a
    ''' pulse sweeping from 9400 MHz to 9410 MHz plots as 10, and a downward sweep plots as a
    ''' negative value.
    ''' </summary>
    Private Sub FrequencyDeviationVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationVsTimeToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 9

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Deviation) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Excursion time plot. Code 11 divides the deviation in MHz by the pulse width in
    ''' microseconds, which gives a rate in MHz/us for each pulse.
    ''' </summary>
    Private Sub FrequencyExcursionVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionVsTimeToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 11

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Excursion MHz/uS) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Peak-amplitude time plot. Code 5 reads the detector amplitude, in dBm when CalValidDet is
    ''' set and in volts otherwise.
    ''' </summary>
    Private Sub AmplitudePeakVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudePeakVsTimeToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 5

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Amplitude (Peak) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Droop time plot. Code 10 is end amplitude minus initial amplitude on the detector path, so a
    ''' pulse falling from -10 dBm to -12 dBm plots as -2.
    ''' </summary>
    Private Sub AmplitudeDroopVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeDroopVsTimeToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = False
        DataSource = 10

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Amplitude (Droop) vs Time")
        End If
    End Sub

    ''' <summary>
    ''' Pulse-width histogram. Code 2 gives widths in microseconds, and because the flag is True the
    ''' user is asked for a bin resolution before the values are binned.
    ''' </summary>
    Private Sub PWHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        ' True routes the values through the histogram branch, where they become the X axis and
        ' bin counts become Y.
        GraphHist = True
        DataSource = 2

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "PW Histogram")
        End If
    End Sub

    ''' <summary>
    ''' PRI histogram. Code 1 gives intervals in microseconds, and since code 1 is not in the
    ''' histogram unit switch, the X labels stay the time labels chosen from TimeMult.
    ''' </summary>
    Private Sub PRIHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 1

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "PRI Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Rise-time histogram. Code 12 multiplies RiseTime by 1e9, so 20e-9 s is binned as 20 ns.
    ''' </summary>
    Private Sub RiseTimeHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 12

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Rise Time Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Fall-time histogram. Code 13 scales FallTime to nanoseconds exactly as code 12 does for rise
    ''' time.
    ''' </summary>
    Private Sub FallTimeHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 13

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Fall Time Histogram")
        End If
    End Sub

    ''' <summary>
    ''' PRF histogram. Code 3 is the reciprocal of PulseRepInterval, so a 1 ms interval is binned as
    ''' 1000 Hz.
    ''' </summary>
    Private Sub PRFHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRFHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 3

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "PRF Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Average-frequency histogram. It uses the same code-6 values as the average-frequency time
    ''' plot, but binned and counted instead of plotted against time.
    ''' </summary>
    Private Sub FrequencyAvgHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyAvgHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 6

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Average) Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Start-frequency histogram, built from code 7 values in MHz.
    ''' </summary>
    Private Sub FrequencyStartHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyStartHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 7

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Start) Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Stop-frequency histogram, built from code 8 values in MHz.
    ''' </summary>
    Private Sub FrequencyStopHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyStopHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 8

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Stop) Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Deviation histogram, built from code 9 values, end minus start frequency in MHz.
    ''' </summary>
    Private Sub FrequencyDeviationHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 9

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Deviation) Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Excursion histogram, built from code 11 values in MHz/us.
    ''' </summary>
    Private Sub FrequencyExcursionHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 11

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Frequency (Excursion MHz/uS) Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Peak detector amplitude histogram, built from code 5 values.
    ''' </summary>
    Private Sub AmplitudePeakHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudePeakHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 5

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Amplitude Peak Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Droop histogram, built from code 10 values.
    ''' </summary>
    Private Sub AmplitudeDroopHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeDroopHistogramToolStripMenuItem.Click

        Dim Chan As String = "0"
        Dim DataSource As Integer = 0
        Dim GraphHist As Boolean

        If CH1Button.Checked = True Then
            Chan = "1"
        Else
            Chan = "2"
        End If
        GraphHist = True
        DataSource = 10

        If PulseList.Count > 1 Then
            PlotProcessedResults(DataSource, Chan, GraphHist, "Amplitude Droop Histogram")
        End If
    End Sub

    ''' <summary>
    ''' Builds one PlotData from a data-source code and stores it through AssignGlobalPlotData. In
    ''' histogram mode it asks for a bin resolution, bins the values and pads both axis ranges by a
    ''' tenth of their span. Otherwise it stores the raw values against start time. It returns
    ''' without storing anything when fewer than two values come back or the histogram is empty.
    ''' </summary>
    Sub PlotProcessedResults(ByVal DataSource As Integer, ByVal Chan As String, ByVal GraphTypeHistogram As Boolean, ByVal FName As String)
        ' A new PlotData is created on every call, so each stored plot gets its own object, titled
        ' with the text the handler supplied.
        myoPlotData = New PlotData
        myoPlotData.sTitle = FName
        myoPlotData.bGraphTypeHistogram = GraphTypeHistogram

        Dim sBaseY As String
        Dim sBaseYM As String
        Dim dAxisX() As Double
        ' Both arrays start with one element. RetrievePlotData redimensions them to the pulse
        ' count, so the length check after retrieval sees the real count.
        Dim dAxisY(0) As Double
        ReDim dAxisX(0)
        Dim sName As String
        Dim dMaxHistValue As Double
        Dim dMinHistValue As Double
        Dim dMaxHistBinCount As Double
        Dim dMinHistBinCount As Double
        Dim dMaxY As Double
        Dim dMaxX As Double
        Dim dMinY As Double
        Dim dMinX As Double
        Dim dHistDataX() As Double
        Dim dHistDataY() As Double
        Dim BinResolution As Double
        Dim x As Exception

        ' Labels the X axis to match the TimeMult factor that RetrievePlotData applies to
        ' StartTime. For example, 1000000 turns 0.0025 s into 2500, labelled us. Any other factor
        ' leaves these label strings unassigned.
        Select Case Globals.TimeMult            'Set global time scaling
            Case 1000000
                myoPlotData.sXAxisTitle = "Time"
                myoPlotData.sTimeUnitsX = "us"
                myoPlotData.sBaseUnitsX = "s"
            Case 1000
                myoPlotData.sXAxisTitle = "Time"
                myoPlotData.sTimeUnitsX = "ms"
                myoPlotData.sBaseUnitsX = "s"
            Case 1
                myoPlotData.sXAxisTitle = "Time"
                myoPlotData.sTimeUnitsX = "s"
                myoPlotData.sBaseUnitsX = "s"
        End Select

        sName = ""
        sBaseY = ""
        sBaseYM = ""

        'Retrieve data
        RetrievePlotData(DataSource, dAxisY, dAxisX, sName, sBaseY, sBaseYM)
        ' The handlers count PulseList; after a search the data comes from SubPulseList, which
        ' needs the same two pulses.
        If dAxisY.Length < 2 Then Exit Sub


        ' In histogram mode the measured values become the X axis, so the axis title and units are
        ' replaced by those of the measurement. Codes 1 and 2 have no Case here and keep the time
        ' labels set above.
        If GraphTypeHistogram = True Then
            Select Case DataSource
                Case 3          'PRF
                    myoPlotData.sXAxisTitle = "Frequency"
                    myoPlotData.sTimeUnitsX = "Hz"
                    myoPlotData.sBaseUnitsX = "Hz"
                Case 4, 5       'Peak amplitude RF and detector
                    myoPlotData.sXAxisTitle = "Amplitude"
                    myoPlotData.sTimeUnitsX = "dBm"
                    myoPlotData.sBaseUnitsX = "dBm"
                Case 6, 7, 8, 9
                    myoPlotData.sXAxisTitle = "Frequency"
                    myoPlotData.sTimeUnitsX = "MHz"
                    myoPlotData.sBaseUnitsX = "Hz"
                Case 10
                    myoPlotData.sXAxisTitle = "Amplitude"
                    myoPlotData.sTimeUnitsX = "dB"
                    myoPlotData.sBaseUnitsX = "dB"
                Case 11
                    myoPlotData.sXAxisTitle = "Excursion"
                    myoPlotData.sTimeUnitsX = " "
                    myoPlotData.sBaseUnitsX = " "
                Case 12, 13
                    myoPlotData.sXAxisTitle = "Time"
                    myoPlotData.sTimeUnitsX = "ns"
                    myoPlotData.sBaseUnitsX = "s"
            End Select

            'Calculate Histrogram
            ReDim dHistDataY(0)
            ReDim dHistDataX(0)
            ' This default of 0.1 survives whenever the prompt below does not yield a number.
            BinResolution = 0.1

            Try
                ' InputBox returns text that is converted to Double on assignment. Cancel or a
                ' non-numeric entry makes the conversion throw, the empty Catch swallows it, and
                ' the 0.1 default stays.
                BinResolution = InputBox("Enter the histogram bin resolution for:" + Chr(13) + FName + Chr(13) + Chr(13) + "Use entries in microseconds (us) for time and in Megahertz (MHz) for frequency", "Set Bin Resolution")
            Catch x     'process user clicking on cancel button
            End Try

            ' The output arrays come back empty when MakeHistogramDataNMath fails, and the next
            ' line then leaves without storing a plot.
            CalculatePlotHistogram(dAxisY, BinResolution, dHistDataY, dHistDataX)
            If dHistDataY.Length = 0 Then Exit Sub

            ' Y extremes are bin counts and X extremes are bin centres. Both feed the padded
            ' limits below.
            dMaxY = StatsFunctions.MaxValue(dHistDataY)
            dMinY = StatsFunctions.MinValue(dHistDataY)
            dMaxX = StatsFunctions.MaxValue(dHistDataX)
            dMinX = StatsFunctions.MinValue(dHistDataX)

            ' Pads the count axis by a tenth of its span at both ends. The first line is written
            ' as max minus (min minus max)/10, which equals max plus that tenth. For counts from 0
            ' to 50 the limits become 55 and -5.
            dMaxHistBinCount = dMaxY - (dMinY - dMaxY) / 10
            dMinHistBinCount = dMinY - (dMaxY - dMinY) / 10

            ' Pads the bin-centre axis the same way. Centres from 1.05 to 3.45 (span 2.4) give
            ' limits of 3.69 and 0.81.
            dMaxHistValue = dMaxX + (dMaxX - dMinX) / 10
            dMinHistValue = dMinX - (dMaxX - dMinX) / 10

            myoPlotData.sYAxisTitle = "Count"

            myoPlotData.dYData = dHistDataY
            myoPlotData.dXData = dHistDataX

            myoPlotData.dMaxX = dMaxHistValue
            myoPlotData.dMinX = dMinHistValue
            myoPlotData.dMaxY = dMaxHistBinCount
            myoPlotData.dMinY = dMinHistBinCount

            ' Bin counts have no unit, so both Y unit strings are a single blank.
            myoPlotData.sBaseUnitsY = " "
            myoPlotData.sBaseUnitsYMkr = " "

            AssignGlobalPlotData()
        Else

            ' In time-series mode the values are plotted unbinned against start time, using the
            ' name and units that RetrievePlotData chose for the code.
            myoPlotData.sBaseUnitsY = sBaseY
            myoPlotData.sBaseUnitsYMkr = sBaseYM
            myoPlotData.sYAxisTitle = sName

            myoPlotData.dYData = dAxisY
            myoPlotData.dXData = dAxisX

            AssignGlobalPlotData()
        End If

    End Sub

    ''' <summary>
    ''' Stores myoPlotData in a ring of numbered slots, oPlotData1 to oPlotData20, with oPlotCurrent
    ''' as the write index. It then advances the index and raises bPlotNew to flag that a new data
    ''' set has been stored.
    ''' </summary>
    Private Sub AssignGlobalPlotData()

        ' Keeps the index within 1 to oPlotCount and wraps back to 1 once the previous call has
        ' moved past the last slot. With oPlotCount at 4, the fifth plot overwrites slot 1.
        If oPlotCurrent < 1 Then oPlotCurrent = 1
        If oPlotCurrent > oPlotCount Then oPlotCurrent = 1

        ' Only indices 1 to 20 have a slot. Any other value matches no Case, so nothing is stored,
        ' although the index still advances.
        Select Case oPlotCurrent
            Case 1
                oPlotData1 = myoPlotData
            Case 2
                oPlotData2 = myoPlotData
            Case 3
                oPlotData3 = myoPlotData
            Case 4
                oPlotData4 = myoPlotData
            Case 5
                oPlotData5 = myoPlotData
            Case 6
                oPlotData6 = myoPlotData
            Case 7
                oPlotData7 = myoPlotData
            Case 8
                oPlotData8 = myoPlotData
            Case 9
                oPlotData9 = myoPlotData
            Case 10
                oPlotData10 = myoPlotData
            Case 11
                oPlotData11 = myoPlotData
            Case 12
                oPlotData12 = myoPlotData
            Case 13
                oPlotData13 = myoPlotData
            Case 14
                oPlotData14 = myoPlotData
            Case 15
                oPlotData15 = myoPlotData
            Case 16
                oPlotData16 = myoPlotData
            Case 17
                oPlotData17 = myoPlotData
            Case 18
                oPlotData18 = myoPlotData
            Case 19
                oPlotData19 = myoPlotData
            Case 20
                oPlotData20 = myoPlotData
        End Select

        ' Advancing after the store points the next plot at the following slot, and the range
        ' checks at the top handle the wrap-around.
        oPlotCurrent += 1

        bPlotNew = True
    End Sub


    ''' <summary>
    ''' Comparison counterpart of PlotProcessedResults for up to three measurements, each enabled by
    ''' its bActiveMeas flag. It retrieves each active series with RetrievePlotData, joins the
    ''' active titles into one, copies all three series into a PlotDataCompare, takes the X range
    ''' from the first active series, and stores the result through AssignGlobalPlotDataCompare.
    ''' </summary>
    Sub PlotProcessedResultsCompare(ByVal bActiveMeas1 As Boolean, ByVal bActiveMeas2 As Boolean, _
                                    ByVal bActiveMeas3 As Boolean, ByVal DataSource As Integer, ByVal DataSource2 As Integer, _
                                    ByVal DataSource3 As Integer, ByVal Chan As String, ByVal Chan2 As String, _
                                    ByVal Chan3 As String, ByVal GraphTypeHistogram As Boolean, ByVal dHist1Spacing As Double, _
                                    ByVal dHist2Spacing As Double, ByVal dHist3Spacing As Double, ByVal FName As String, ByVal FName2 As String, _
                                    ByVal FName3 As String)
        Me.myoPlotDataC = New PlotDataCompare
        Dim sBaseY As String
        Dim sBaseYM As String
        Dim sBaseY2 As String
        Dim sBaseYM2 As String
        Dim sBaseY3 As String
        Dim sBaseYM3 As String
        Dim dAxisX() As Double
        Dim dAxisY() As Double
        Dim dAxisX3() As Double
        Dim dAxisX2() As Double
        Dim dAxisY2() As Double
        Dim dAxisY3() As Double
        Dim sName As String
        Dim sName2 As String
        Dim sName3 As String
        Dim FNameFull As String

        ' Joins the active titles with " - " between them. If only measurements 1 and 3 are
        ' active, the title is FName & " - " & FName3. If only 2 is active, it is FName2 alone.
        FNameFull = ""
        'Create the index
        If bActiveMeas1 = True Then
            If bActiveMeas2 = True Or bActiveMeas3 = True Then
                FNameFull &= FName & " - "
            Else
                FNameFull &= FName
            End If
        End If
        If bActiveMeas2 = True Then
            If bActiveMeas3 = True Then
                FNameFull &= FName2 & " - "
            Else
                FNameFull &= FName2
            End If
        End If
        If bActiveMeas3 = True Then
            FNameFull &= FName3
        End If
        myoPlotDataC.sTitle = FNameFull
        myoPlotDataC.bGraphTypeHistogram = GraphTypeHistogram

        ' The active flags are stored with the data, so the stored object records which of the
        ' three series were actually retrieved.
        myoPlotDataC.bActive1 = bActiveMeas1
        myoPlotDataC.bActive2 = bActiveMeas2
        myoPlotDataC.bActive3 = bActiveMeas3

        'Re-Dim Data array values before loading data
        ReDim dAxisX(0)
        ReDim dAxisY(0)

        ReDim dAxisX2(0)
        ReDim dAxisY2(0)

        ReDim dAxisX3(0)
        ReDim dAxisY3(0)

        ' Same TimeMult-to-label mapping as in PlotProcessedResults, applied to the compare data
        ' set.
        Select Case Globals.TimeMult            'Set global time scaling
            Case 1000000
                myoPlotDataC.sXAxisTitle = "Time"
                myoPlotDataC.sTimeUnitsX = "us"
                myoPlotDataC.sBaseUnitsX = "s"
            Case 1000
                myoPlotDataC.sXAxisTitle = "Time"
                myoPlotDataC.sTimeUnitsX = "ms"
                myoPlotDataC.sBaseUnitsX = "s"
            Case 1
                myoPlotDataC.sXAxisTitle = "Time"
                myoPlotDataC.sTimeUnitsX = "s"
                myoPlotDataC.sBaseUnitsX = "s"
        End Select

        sName = ""
        sBaseY = ""
        sBaseYM = ""

        sName2 = ""
        sBaseY2 = ""
        sBaseYM2 = ""

        sName3 = ""
        sBaseY3 = ""
        sBaseYM3 = ""

        'Retrieve data for measurement 1
        If bActiveMeas1 = True Then
            ' Each active measurement fills its own arrays and names. Inactive ones skip retrieval
            ' and keep the placeholders set above.
            RetrievePlotData(DataSource, dAxisY, dAxisX, sName, sBaseY, sBaseYM)
        End If

        'Retrieve data for measurement 2
        If bActiveMeas2 = True Then
            RetrievePlotData(DataSource2, dAxisY2, dAxisX2, sName2, sBaseY2, sBaseYM2)
        End If

        'Retrieve data for measurement 3
        If bActiveMeas3 = True Then
            RetrievePlotData(DataSource3, dAxisY3, dAxisX3, sName3, sBaseY3, sBaseYM3)
        End If


        If GraphTypeHistogram = True Then

        Else
            ' All three series and their labels are copied in whether active or not. The bActive
            ' flags set above mark which ones hold retrieved data.
            myoPlotDataC.sBaseUnitsY = sBaseY
            myoPlotDataC.sBaseUnitsYMkr = sBaseYM
            myoPlotDataC.sYAxisTitle = sName

            myoPlotDataC.dYData = dAxisY
            myoPlotDataC.dXData = dAxisX

            myoPlotDataC.sBaseUnitsY2 = sBaseY2
            myoPlotDataC.sBaseUnitsYMkr2 = sBaseYM2
            myoPlotDataC.sYAxisTitle2 = sName2

            myoPlotDataC.dYData2 = dAxisY2
            myoPlotDataC.dXData2 = dAxisX2

            myoPlotDataC.sBaseUnitsY3 = sBaseY3
            myoPlotDataC.sBaseUnitsYMkr3 = sBaseYM3
            myoPlotDataC.sYAxisTitle3 = sName3

            myoPlotDataC.dYData3 = dAxisY3
            myoPlotDataC.dXData3 = dAxisX3

            ' The X range comes from the start times of the first active measurement.
            Dim dRangeX() As Double = dAxisX
            ' Falls back to measurement 2, then 3, only when the earlier ones are inactive. With
            ' all three inactive, dAxisX3 is still the single zero element, so both limits become
            ' 0.
            If bActiveMeas1 = False And bActiveMeas2 = True Then dRangeX = dAxisX2
            If bActiveMeas1 = False And bActiveMeas2 = False Then dRangeX = dAxisX3
            myoPlotDataC.dMaxX = StatsFunctions.MaxValue(dRangeX)
            myoPlotDataC.dMinX = StatsFunctions.MinValue(dRangeX)

            AssignGlobalPlotDataCompare()
        End If
    End Sub

    ''' <summary>
    ''' Ring store for comparison plots. It works the same way as AssignGlobalPlotData but uses
    ''' oPlotCurrentCompare, oPlotCountCompare, the oPlotDataC1 to oPlotDataC20 slots and
    ''' bPlotNewCompare.
    ''' </summary>
    Private Sub AssignGlobalPlotDataCompare()

        ' Keeps the compare index within 1 to oPlotCountCompare. With a count of 3, the fourth
        ' comparison overwrites slot 1.
        If oPlotCurrentCompare < 1 Then oPlotCurrentCompare = 1
        If oPlotCurrentCompare > oPlotCountCompare Then oPlotCurrentCompare = 1

        ' Only indices 1 to 20 have a slot. Other values store nothing, while the index still
        ' advances.
        Select Case oPlotCurrentCompare
            Case 1
                oPlotDataC1 = myoPlotDataC
            Case 2
                oPlotDataC2 = myoPlotDataC
            Case 3
                oPlotDataC3 = myoPlotDataC
            Case 4
                oPlotDataC4 = myoPlotDataC
            Case 5
                oPlotDataC5 = myoPlotDataC
            Case 6
                oPlotDataC6 = myoPlotDataC
            Case 7
                oPlotDataC7 = myoPlotDataC
            Case 8
                oPlotDataC8 = myoPlotDataC
            Case 9
                oPlotDataC9 = myoPlotDataC
            Case 10
                oPlotDataC10 = myoPlotDataC
            Case 11
                oPlotDataC11 = myoPlotDataC
            Case 12
                oPlotDataC12 = myoPlotDataC
            Case 13
                oPlotDataC13 = myoPlotDataC
            Case 14
                oPlotDataC14 = myoPlotDataC
            Case 15
                oPlotDataC15 = myoPlotDataC
            Case 16
                oPlotDataC16 = myoPlotDataC
            Case 17
                oPlotDataC17 = myoPlotDataC
            Case 18
                oPlotDataC18 = myoPlotDataC
            Case 19
                oPlotDataC19 = myoPlotDataC
            Case 20
                oPlotDataC20 = myoPlotDataC
        End Select

        ' The following comparison goes to the next slot. The checks at the top take care of
        ' wrapping.
        oPlotCurrentCompare += 1

        bPlotNewCompare = True
    End Sub

    ''' <summary>
    ''' Fills PulseDataSet with one value per pulse for the given code, and XAxisTimeData with each
    ''' pulse's StartTime scaled by TimeMult. It also sets the Y title and the two unit strings for
    ''' that code. It reads SubPulseList when bUseSubPulseList is set and PulseList otherwise, so a
    ''' search changes what every plot shows.
    ''' </summary>
    Sub RetrievePlotData(ByVal DataSource As Integer, ByRef PulseDataSet() As Double, ByRef XAxisTimeData() As Double, ByRef YAxisTitleName As String, ByRef sBaseY As String, ByRef sBaseYM As String)
        Dim Pulse_Counter As Integer = 0
        Dim NumProcessedPulses As Integer
        Dim CurrentPulse As Pulse = New Pulse
        Dim dPRI_Value As Double
        Dim dPW_Value As Double

        ' Sizing to Count - 1 gives exactly one slot per pulse. An empty list gives zero-length
        ' arrays, the loop never runs, and the ByRef title and unit strings keep whatever the
        ' caller passed in.
        If bUseSubPulseList = False Then
            ReDim PulseDataSet(PulseList.Count - 1)
            ReDim XAxisTimeData(PulseList.Count - 1)
            NumProcessedPulses = PulseList.Count
        Else
            ReDim PulseDataSet(SubPulseList.Count - 1)
            ReDim XAxisTimeData(SubPulseList.Count - 1)
            NumProcessedPulses = SubPulseList.Count
        End If

        'Retrieve data
        For Pulse_Counter = 0 To NumProcessedPulses - 1         'Cycle through PulseList
            If bUseSubPulseList = False Then                    'Set active pulse
                CurrentPulse = CType(PulseList.Item(Pulse_Counter), Pulse)
            Else
                CurrentPulse = CType(SubPulseList.Item(Pulse_Counter), Pulse)
            End If

            ' X is the start time multiplied by TimeMult. With TimeMult at 1000, a start of 0.0125
            ' s becomes 12.5, which the callers label ms.
            XAxisTimeData(Pulse_Counter) = CurrentPulse.StartTime * TimeMult    'Set index array data

            ' Title and units are reassigned on every pulse with the same values. A code outside 1
            ' to 15 matches no Case, so the values stay at zero and the names stay as passed in.
            Select Case DataSource
                Case 1      'PRI
                    ' Seconds to microseconds: an interval of 0.001 s is stored as 1000.
                    PulseDataSet(Pulse_Counter) = CurrentPulse.PulseRepInterval * 1000000
                    YAxisTitleName = "PRI"
                    sBaseY = "us"
                    sBaseYM = "s"
                Case 2      'PW
                    PulseDataSet(Pulse_Counter) = CurrentPulse.PulseWidth * 1000000
                    YAxisTitleName = "PW"
                    sBaseY = "us"
                    sBaseYM = "s"
                Case 3      'PRF
                    ' PRF is the reciprocal of PRI in seconds, so 0.001 s gives 1000 Hz. An
                    ' interval of zero yields positive infinity in Double arithmetic.
                    PulseDataSet(Pulse_Counter) = 1 / CurrentPulse.PulseRepInterval
                    YAxisTitleName = "PRF"
                    sBaseY = "Hz"
                    sBaseYM = "Hz"
                Case 4      'Amplitude peak RF
                    ' CalValid chooses between the calibrated dBm reading and the raw volts
                    ' reading, while the unit strings set below are the same in both cases.
                    If CalValid = True Then
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeRFDbm
                    Else
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeRFVolts
                    End If
                    YAxisTitleName = "Peak Amplitude"
                    sBaseY = "dBm"
                    sBaseYM = "dB"
                Case 5      'Amplitude peak detector
                    If CalValidDet = True Then
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeDetDbm
                    Else
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeDetVolts
                    End If
                    YAxisTitleName = "Peak Amplitude"
                    sBaseY = "dBm"
                    sBaseYM = "dB"
                Case 6      'Frequency Average
                    ' Hz to MHz: 9.4e9 becomes 9400. Codes 7 and 8 scale the same way.
                    PulseDataSet(Pulse_Counter) = (CurrentPulse.FrequencyMean) / 1000000
                    YAxisTitleName = "Frequency Avg"
                    sBaseY = "MHz"
                    sBaseYM = "Hz"
                Case 7      'Frequency Start
                    PulseDataSet(Pulse_Counter) = (CurrentPulse.FrequencyStart) / 1000000
                    YAxisTitleName = "Frequency Start"
                    sBaseY = "MHz"
                    sBaseYM = "Hz"
                Case 8      'Frequency End
                    PulseDataSet(Pulse_Counter) = (CurrentPulse.FrequencyEnd) / 1000000
                    YAxisTitleName = "Frequency Stop"
                    sBaseY = "MHz"
                    sBaseYM = "Hz"
                Case 9      'Frequency Deviation
                    ' A sweep from 9.40e9 Hz to 9.41e9 Hz gives 10. A downward sweep gives a
                    ' negative value.
                    PulseDataSet(Pulse_Counter) = (CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart) / 1000000
                    YAxisTitleName = "Frequency Deviation"
                    sBaseY = "MHz"
                    sBaseYM = "Hz"
                Case 10     'Amplitude Change Detector
                    If CalValidDet = True Then
                        ' Droop is end minus initial amplitude, so -10 dBm falling to -12 dBm
                        ' gives -2.
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeEndDetDbm - CurrentPulse.AmplitudeInitDetDbm
                    Else
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeEndDetVolts - CurrentPulse.AmplitudeInitDetVolts
                    End If
                    YAxisTitleName = "Amplitude Droop"
                    sBaseY = "dB"
                    sBaseYM = "dB"
                Case 11     'Frequency Drift
                    ' Width in microseconds and deviation in MHz, so 10 MHz over 5 us gives 2
                    ' MHz/us. A zero width gives infinity or NaN in Double division.
                    dPW_Value = CurrentPulse.PulseWidth * 1000000
                    dPRI_Value = (CurrentPulse.FrequencyEnd - CurrentPulse.FrequencyStart) / 1000000
                    PulseDataSet(Pulse_Counter) = dPRI_Value / dPW_Value
                    YAxisTitleName = "Frequency Excursion"
                    sBaseY = "MHz/us"
                    sBaseYM = " "
                Case 12     'rise time
                    ' Seconds to nanoseconds: 2e-8 s becomes 20. Code 13 scales FallTime the same
                    ' way.
                    PulseDataSet(Pulse_Counter) = CurrentPulse.RiseTime * 1000000000
                    YAxisTitleName = "Rise Time"
                    sBaseY = "ns"
                    sBaseYM = "s"
                Case 13     'fall time
                    PulseDataSet(Pulse_Counter) = CurrentPulse.FallTime * 1000000000
                    YAxisTitleName = "Fall Time"
                    sBaseY = "ns"
                    sBaseYM = "s"
                Case 14     'Start amplitude
                    If CalValidDet = True Then
                        ' Codes 14 and 15 give the initial and end detector amplitudes on their
                        ' own, chosen by CalValidDet exactly as in code 10.
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeInitDetDbm
                    Else
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeInitDetVolts

                    End If
                    YAxisTitleName = "Start Amplitude"
                    sBaseY = "dBm"
                    sBaseYM = "dB"
                Case 15     'Stop amplitude
                    If CalValidDet = True Then
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeEndDetDbm
                    Else
                        PulseDataSet(Pulse_Counter) = CurrentPulse.AmplitudeEndDetVolts
                    End If
                    YAxisTitleName = "Stop Amplitude"
                    sBaseY = "dBm"
                    sBaseYM = "dB"
            End Select
        Next
    End Sub                 'Routine complete - data is [PulseDataSet]

    ''' <summary>
    ''' Turns per-pulse values into bin centres (NewXData) and bin counts (NewYData). The bin count
    ''' is derived from the data span and the requested resolution, limited to between iMinBins and
    ''' 100000. The NMath binning is then delegated to MakeHistogramDataNMath, and the resulting
    ''' spacing is reported in StatusDisplay.
    ''' </summary>
    Private Sub CalculatePlotHistogram(ByVal hits() As Double, ByVal BinResolution As Double, ByRef NewYData() As Double, ByRef NewXData() As Double)
        Dim dataCenters() As Double     'store bin centers location
        Dim dataNumbers() As Double     'store bin count
        Dim dMinData As Double
        Dim dMaxData As Double
        Dim dbinCount As Integer
        Dim iMaxBinCount As Integer
        Dim dDelta As Double
        Dim x As Exception

        ' The span between the data extremes sets how many bins the requested resolution needs.
        dMaxData = StatsFunctions.MaxValue(hits)
        dMinData = StatsFunctions.MinValue(hits)
        iMaxBinCount = 100000
        dbinCount = 0
        Try
            ' Assigning the Double quotient to an Integer rounds to the nearest whole number. Min
            ' 1.0, max 3.5 and resolution 0.1 give 25 bins. A resolution of 0 gives infinity or
            ' NaN, whose conversion throws, so the Catch sets the 100000 cap.
            dbinCount = (dMaxData - dMinData) / BinResolution
        Catch x 'process user clicking on cancel button
            dbinCount = iMaxBinCount
            Me.StatusDisplay.Text = "Histogram bins limited to: " & iMaxBinCount
        End Try

        ' Very fine resolutions over a wide span are held to 100000 bins, and the status line says
        ' so.
        If dbinCount > iMaxBinCount Then
            dbinCount = iMaxBinCount
            Me.StatusDisplay.Text = "Histogram bins limited to: " & iMaxBinCount
        End If
        ' Also covers all-equal data and negative resolutions, which give zero or a negative
        ' count. The count is raised to the form's iMinBins.
        If dbinCount < iMinBins Then
            dbinCount = iMinBins
            Me.StatusDisplay.Text = "Histogram bins set to: " & iMinBins
        End If

        ' These arrays hold the requested size only until MakeHistogramDataNMath resizes them to
        ' the bin count NMath reports.
        ReDim dataCenters(dbinCount - 1)
        ReDim dataNumbers(dbinCount - 1)

        MakeHistogramDataNMath(hits, dbinCount, dataCenters, dataNumbers)

        'Store for plotting
        ReDim NewXData(dataCenters.Length - 1)
        ReDim NewYData(dataNumbers.Length - 1)
        ' The caller receives the arrays built by MakeHistogramDataNMath. After a failure they are
        ' empty, and PlotProcessedResults checks for that.
        NewXData = dataCenters
        NewYData = dataNumbers
        If dataNumbers.Length = 0 Then Exit Sub


        dDelta = 0
        Try
            ' Spacing is taken from the first two centres. With a single bin, index 1 is out of
            ' range, the exception is ignored and 0 is reported.
            dDelta = dataCenters(1) - dataCenters(0)
        Catch x
        End Try

        Me.StatusDisplay.Text = "Actual Histogram Bin Spacing: " & Microsoft.VisualBasic.Format(dDelta, "#0.000000")
    End Sub

    ''' <summary>
    ''' Bins the values with an NMath Histogram of numBins equal-width bins over the data. It writes
    ''' each bin's midpoint to binX and its count to binY.
    ''' </summary>
    Private Sub MakeHistogramDataNMath(ByVal hits() As Double, ByVal numBins As Integer, ByRef binX() As Double, ByRef binY() As Double)
        Dim data As DoubleVector
        Dim hist As Histogram
        Dim iCount() As Integer
        Dim idx As Integer
        Dim hBins() As Interval
        Dim iNumber As Integer
        Dim x As Exception

        ' If construction fails, binX and binY are emptied and the status label reports the
        ' error.
        Try
            data = New DoubleVector(hits)
            hist = New Histogram(numBins, data)

            ' The bin count is read back from the Histogram, and every array is sized from that
            ' value.
            iNumber = hist.NumBins
            ReDim binX(iNumber - 1)
            ReDim binY(iNumber - 1)
            ReDim iCount(iNumber - 1)
            ReDim hBins(iNumber - 1)
            hBins = hist.Bins
            iCount = hist.Counts
            idx = 0
            For idx = 0 To iNumber - 1
                ' The centre is the midpoint of the bin interval: a bin from 1.0 to 1.1 gives
                ' 1.05.
                binX(idx) = hBins(idx).Min + (hBins(idx).Max - hBins(idx).Min) / 2
                binY(idx) = iCount(idx)
            Next idx

        Catch x
            ' Zero-length arrays signal failure to CalculatePlotHistogram and, through it, to
            ' PlotProcessedResults.
            ReDim binX(-1)
            ReDim binY(-1)
            StatusDisplay.Text = "Histogram calculation error"
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds SubPulseList from up to three search criteria taken from oSearch, each with its own
    ''' parameter, operator and pair of values. Each active criterion is applied in order by
    ''' ProcessPulseList, with bFirst marking the first one. The flag bUseSubPulseList is set here,
    ''' which makes every later plot and table read the filtered list. Finally the match count is
    ''' shown, and either the table is refreshed or the result boxes are cleared.
    ''' </summary>
    Private Sub ProcessSearchCriteria()
        Dim b1 As Boolean = oSearch.bCriteria1
        Dim b2 As Boolean = oSearch.bCriteria2
        Dim b3 As Boolean = oSearch.bCriteria3
        Dim arr1 As System.Collections.ArrayList
        Dim arr2 As System.Collections.ArrayList
        Dim p1 As Integer = oSearch.iParameter1
        Dim p2 As Integer = oSearch.iParameter2
        Dim p3 As Integer = oSearch.iParameter3
        Dim o1 As Integer = oSearch.iOperator1
        Dim o2 As Integer = oSearch.iOperator2
        Dim o3 As Integer = oSearch.iOperator3
        Dim dA As Double = oSearch.dVal1A
        Dim dB As Double = oSearch.dVal1B
        Dim dC As Double = oSearch.dVal2A
        Dim dD As Double = oSearch.dVal2B
        Dim dE As Double = oSearch.dVal3A
        Dim dF As Double = oSearch.dVal3B
        Dim bFirst As Boolean

        ' The flag is set before filtering, so even an empty result switches later retrievals to
        ' SubPulseList.
        bUseSubPulseList = True
        ' A fresh list is assigned, which leaves any earlier reference to the previous list
        ' unchanged.
        SubPulseList = New System.Collections.ArrayList 'do not call Clear

        ' bFirst is True only for the first active criterion, whichever of the three it is. Each
        ' call after that runs with it False.
        bFirst = True
        If b1 Then
            ProcessPulseList(bFirst, p1, o1, dA, dB, PulseList, PulseList, SubPulseList)
            bFirst = False
        End If
        If b2 Then
            ' arr1 holds the list produced so far and is passed alongside SubPulseList, so the
            ' second criterion works from the first one's result. Criterion 3 does the same with
            ' arr2.
            arr1 = SubPulseList
            ProcessPulseList(bFirst, p2, o2, dC, dD, PulseList, arr1, SubPulseList)
            bFirst = False
        End If
        If b3 Then
            arr2 = SubPulseList
            ProcessPulseList(bFirst, p3, o3, dE, dF, PulseList, arr2, SubPulseList)
            bFirst = False
        End If

        ' The match count is shown and the result labels are made visible whether or not anything
        ' matched.
        Me.ResCntLbl.Text = SubPulseList.Count
        Me.ResLbl.Visible = True
        Me.ResCntLbl.Visible = True
        ' With at least one match the data is flagged as valid and the table is redrawn from the
        ' filtered list.
        If SubPulseList.Count > 0 Then
            Globals.dataValid = True

            PlotTabularData()
        Else
            ' With no matches the count reads 0 and all six result boxes are emptied.
            ResCntLbl.Text = 0
            ResBox0.Text = ""
            Res1Box.Text = ""
            Res2Box.Text = ""
            Res3Box.Text = ""
            Res4Box.Text = ""
            Res5Box.Text = ""

        End If
    End Sub

#End Region

End Class
