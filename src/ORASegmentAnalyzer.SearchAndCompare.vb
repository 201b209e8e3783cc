' Extracts per-pulse frequency, phase and amplitude traces from form-level channel sample arrays,
' saves and restores five measurement selector indices through a comma-separated file, and finds
' the pulse in PulseList whose parameter matches a chosen statistic. It also assembles up to three
' comparison traces into a new PlotDataCompare and hands it on through
' AssignGlobalPlotDataCompare. The search, compare and parameter-select windows are recreated here
' once disposed, and their events call back into this form. Results pass through shared state
' rather than return values: oResultPulse and dResultMatch for searches, myoPlotDataC for plots,
' and the override fields read by the frequency calculator.
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats

Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    'NEED VARIABLES TO STORE CURRENT WAVEFORM  

    'Global Variables for new frequency calculator


    Public Sub CollectPulseFrequencyValues( _
        ByVal RFChannel As Integer, _
        ByVal startVal As Integer, _
        ByVal endVal As Integer, _
        ByVal sampIntvl As Double, _
        ByVal bUseExtFreq As Boolean, _
        ByVal dUserFreq As Double, _
        ByRef TimeDataXValues() As Double, _
        ByRef FrequencyDataValues() As Double, _
        ByRef PhaseDataValues() As Double)

        ' DataArray ends up referring to the chosen shared channel array itself, not a copy, so
        ' the loop below only reads from it; any channel number other than 1 selects the B data.
        Dim DataArray() As Double
        ReDim DataArray(0)

        'Figure out which channel is being analyzed
        If RFChannel = 1 Then
            ReDim DataArray(RFAData.Length)
            DataArray = RFAData
        Else
            ReDim DataArray(RFBData.Length)
            DataArray = RFBData
        End If


        Dim valueIndex As Integer
        Dim pulseDataCollector() As Double
        ' ReDim takes an upper bound, so these hold endVal - startVal + 1 samples, matching the
        ' inclusive loop; e.g. startVal 100 and endVal 104 give five elements indexed 0 to 4, and
        ' endVal must stay inside DataArray.
        ReDim pulseDataCollector(endVal - startVal)
        Dim pulseTimeCollector() As Double
        ReDim pulseTimeCollector(endVal - startVal)
        Dim zeroCrossings() As Double
        Dim UpDnTransitions() As Double
        Dim FrequencyValuesByRunningAvg() As Double
        Dim TimeValuesByRunningAvg() As Double
        Dim PhaseValuesByRunningAvg() As Double

        Dim countIndex As Integer = 0
        'Gather the data to be analyized
        For valueIndex = startVal To endVal
            pulseDataCollector(countIndex) = DataArray(valueIndex)
            ' Times are relative to the first sample of the window, not to the record start: with
            ' sampIntvl 1e-8 the five samples above get 0, 1e-8, 2e-8, 3e-8 and 4e-8 s.
            ' CollectPulseAmplitudeValues uses absolute sample times instead, so the two time axes
            ' differ by startVal * sampIntvl.
            pulseTimeCollector(countIndex) = countIndex * sampIntvl
            countIndex = countIndex + 1
        Next

        'Mean level of the pulse, used as the zero crossing reference
        Dim pulseMean As Double
        ' Crossings are measured against the window's own mean rather than zero, so a constant
        ' offset in the captured waveform does not shift the crossing times.
        pulseMean = StatsFunctions.Mean(pulseDataCollector)

        ' zeroCrossings starts with one element and is passed in for the builder to fill; the four
        ' arrays sized next take their length from whatever the builder leaves in it, giving one
        ' output point per crossing.
        ReDim zeroCrossings(0)
        BuildZeroCrossingsWithInterpolation(pulseDataCollector, pulseTimeCollector, pulseMean, zeroCrossings)
        ReDim UpDnTransitions(zeroCrossings.Length - 1)
        ReDim TimeValuesByRunningAvg(zeroCrossings.Length - 1)
        ReDim FrequencyValuesByRunningAvg(zeroCrossings.Length - 1)
        ReDim PhaseValuesByRunningAvg(zeroCrossings.Length - 1)

        'New routine for running average pulse frequency
        bFreqOverRideForPhase = bUseExtFreq
        dFreqOverRideValue = dUserFreq
        ' The two override fields assigned just above must be in place before this call, because
        ' CalcFreqPhaseWithRunningAvg has no parameter for them; each later call of this method
        ' overwrites them.
        CalcFreqPhaseWithRunningAvg(zeroCrossings, UpDnTransitions, TimeValuesByRunningAvg, FrequencyValuesByRunningAvg, PhaseValuesByRunningAvg)

        ' After the assignments below the caller's ByRef arrays refer to the running-average
        ' arrays themselves, so each holds one entry per zero crossing.
        ReDim TimeDataXValues(TimeValuesByRunningAvg.Length - 1)
        ReDim FrequencyDataValues(FrequencyValuesByRunningAvg.Length - 1)
        ReDim PhaseDataValues(PhaseValuesByRunningAvg.Length - 1)
        TimeDataXValues = TimeValuesByRunningAvg
        FrequencyDataValues = FrequencyValuesByRunningAvg
        PhaseDataValues = PhaseValuesByRunningAvg

    End Sub

    ''' <summary>
    ''' Fills dAmpData with detector samples converted to dB against ZerodBCalValue, and dTimeData
    ''' with each sample's time measured from the start of the record. Channel 3 reads DTAData and
    ''' any other value reads DTBData; startSample to stopSample is inclusive and must lie inside
    ''' the chosen array.
    ''' </summary>
    Public Sub CollectPulseAmplitudeValues( _
           ByVal DetectorChannel As Integer, _
           ByVal startSample As Integer, _
           ByVal stopSample As Integer, _
           ByVal sampInterval As Double, _
           ByRef dTimeData() As Double, _
           ByRef dAmpData() As Double)

        Dim DataArray() As Double
        ReDim DataArray(0)
        If DetectorChannel = 3 Then
            ReDim DataArray(DTAData.Length)
            DataArray = DTAData
        Else
            ReDim DataArray(DTBData.Length)
            DataArray = DTBData
        End If

        Dim valueIndex As Integer = 0

        ' Upper bounds again: startSample 100 and stopSample 109 give bound 9, so ten points, and
        ' with sampInterval 1e-8 the first time is 100 * 1e-8 = 1e-6 s.
        ReDim dAmpData(stopSample - startSample)
        ReDim dTimeData(stopSample - startSample)
        Dim SampleCounter As Integer = 0
        Dim ConvertedValue As Double = 0
        For valueIndex = startSample To stopSample
            ' ConvertedValue is reused across iterations and is read back after each call, so its
            ' value at this point is whatever the conversion produced for this sample.
            ConvertVoltsDataToDB(DataArray(valueIndex), ZerodBCalValue, ConvertedValue)
            dAmpData(SampleCounter) = ConvertedValue
            dTimeData(SampleCounter) = valueIndex * sampInterval
            SampleCounter = SampleCounter + 1
        Next

    End Sub

    Private Sub IndividualPulsesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndividualPulsesToolStripMenuItem.Click
        LocalPlot()
    End Sub

    Private Sub ClosePlotBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosePlotBtn.Click
        CloseOpenPlotWindows()
    End Sub

    Private Sub ShowParameterAdjustmentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowParameterAdjustmentsToolStripMenuItem.Click
        ' Resets the rise/fall selector to its first entry every time the parameter panel is
        ' opened.
        RiseFallTimeSet.SelectedIndex = 0
        ParameterBox.Visible = True
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        AssignUserSettings()
    End Sub

    ''' <summary>
    ''' Snapshots the selected index of the five measurement selectors, in order 1 to 5, and saves
    ''' them to UserStateMapFile1; a selector with nothing chosen contributes -1.
    ''' </summary>
    Private Sub AssignUserSettings()
        Dim UserStateMap(4) As Integer
        UserStateMap(0) = MeasSelectBox1.SelectedIndex
        UserStateMap(1) = MeasSelectBox2.SelectedIndex
        UserStateMap(2) = MeasSelectBox3.SelectedIndex
        UserStateMap(3) = MeasSelectBox4.SelectedIndex
        UserStateMap(4) = MeasSelectBox5.SelectedIndex
        FormattedUserSave(UserStateMap)
    End Sub

    Public Sub FormattedUserSave(ByVal MapData() As Integer)
        Dim FileOK As Boolean = False
        ' The success flag is not used afterwards; on failure WriteCSVMapData has already put an
        ' error in StatusDisplay.
        WriteCSVMapData(UserStateMapFile1, MapData, FileOK)
    End Sub

    ''' <summary>
    ''' Writes each integer on its own line followed by a comma, e.g. {2, 0, 5} becomes the lines
    ''' "2,", "0," and "5,", replacing any existing file; an empty array leaves an empty file.
    ''' Returns the success flag boxed as Object as well as setting FileOK.
    ''' </summary>
    Public Function WriteCSVMapData(ByVal FileNameToSave As String, ByVal Data() As Integer, ByRef FileOK As Boolean) As Object
        Dim vFields As Integer
        Dim FNumber As Integer

        Try
            Dim MyFileName As String = FileNameToSave
            Dim MyFile As System.IO.StreamWriter
            MyFile = System.IO.File.CreateText(MyFileName)
            vFields = Data.Length
            If vFields > 0 Then
                For FNumber = 0 To vFields - 1
                    MyFile.WriteLine(CStr(Data(FNumber)) + ",")
                Next
            End If
            MyFile.Close()
            FileOK = True
        Catch ex As System.Exception
            FileOK = False
            ' On any exception the message is shown and the calling thread pauses for two seconds
            ' before the function returns False.
            StatusDisplay.Text = "Error writing user state map data"
            System.Threading.Thread.Sleep(2000)
        End Try
        Return FileOK
    End Function


    ''' <summary>
    ''' Reads the file written by WriteCSVMapData and parses its first five comma-separated fields
    ''' into Data. Splitting on commas alone leaves each field after the first carrying the
    ''' preceding line break, and a trailing empty field follows the last comma; only indices 0 to 4
    ''' are converted.
    ''' </summary>
    Public Function ReadCSVMapData(ByVal FileNameToRead As String, ByRef Data() As Integer, ByRef FileOK As Boolean) As Object
        Dim FData As String
        Dim FNumber As Integer

        Try
            Dim MyFileName As String = FileNameToRead
            Dim MyFile As System.IO.StreamReader
            MyFile = System.IO.File.OpenText(MyFileName)
            FData = MyFile.ReadToEnd()
            MyFile.Close()
            Dim FDataCollection() As String
            FDataCollection = FData.Split(","c)
            ' Data is replaced by a fresh five-element array before parsing, so if a conversion
            ' throws part-way the fields not yet read stay zero; a file with fewer than five
            ' fields also ends in the Catch.
            ReDim Data(4)
            'READS IN ALL THE FIELDS
            For FNumber = 0 To 4
                Data(FNumber) = CInt(FDataCollection(FNumber))
            Next
            FileOK = True
        Catch ex As System.Exception
            FileOK = False
            StatusDisplay.Text = "Error writing user state map data"
            System.Threading.Thread.Sleep(2000)
        End Try
        Return FileOK
    End Function

    ''' <summary>
    ''' Acts only when the button becomes checked while bDataValid is True; unchecking leaves the
    ''' selectors as they are.
    ''' </summary>
    Private Sub UserSelctBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserSelctBtn.CheckedChanged
        If bDataValid = True Then
            If UserSelctBtn.Checked = True Then
                Dim FileOK As Boolean
                Dim UsrData(4) As Integer
                FileOK = False
                ' If the read fails, UsrData holds zeros either way (its defaults, or the fresh
                ' array), so every selector is set to index 0 rather than left unchanged.
                ReadCSVMapData(UserStateMapFile1, UsrData, FileOK)
                MeasSelectBox1.SelectedIndex = UsrData(0)
                MeasSelectBox2.SelectedIndex = UsrData(1)
                MeasSelectBox3.SelectedIndex = UsrData(2)
                MeasSelectBox4.SelectedIndex = UsrData(3)
                MeasSelectBox5.SelectedIndex = UsrData(4)
            End If
        End If
    End Sub

    Private Sub FilterResultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterResultsToolStripMenuItem.Click
        ' A closed window is disposed, so a new instance is created; otherwise the existing window
        ' is reused and brought forward.
        If oSearch.IsDisposed = True Then
            oSearch = New SearchControls
        End If
        oSearch.Visible = True
        oSearch.Focus()
        oSearch.Show()
        ' Removing before adding keeps exactly one subscription to SearchCriteriaUpdated however
        ' many times the menu is clicked; RemoveHandler does nothing when the handler is not
        ' attached.
        RemoveHandler oSearch.SearchCriteriaUpdated, AddressOf ProcessSearchCriteria
        AddHandler oSearch.SearchCriteriaUpdated, AddressOf ProcessSearchCriteria
    End Sub

    Private Sub SearchResultsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchResultsToolStripMenuItem1.Click
        If oSearchPulse.IsDisposed = True Then
            oSearchPulse = New SearchSegments
        End If
        oSearchPulse.Visible = True
        oSearchPulse.Focus()
        oSearchPulse.Show()
        ' Same remove-then-add pattern as the filter window, so ProcessPulseSearch runs once per
        ' SearchSelected event.
        RemoveHandler oSearchPulse.SearchSelected, AddressOf ProcessPulseSearch
        AddHandler oSearchPulse.SearchSelected, AddressOf ProcessPulseSearch
    End Sub

    ''' <summary>
    ''' Reads the chosen parameter and statistic from the search window, finds the matching pulse in
    ''' PulseList, stores it in oResultPulse and the statistic in dResultMatch, then has the search
    ''' window refresh its parameter boxes.
    ''' </summary>
    Private Sub ProcessPulseSearch()
        Dim iParameter1 As Integer
        Dim iCriteria1 As Integer
        iParameter1 = oSearchPulse.iParameter1
        iCriteria1 = oSearchPulse.iCriteria1
        ' A fresh Pulse is created so that, when no pulse equals the statistic, oResultPulse holds
        ' an empty Pulse rather than the previous search's result.
        oResultPulse = New Pulse
        Dim oValue As Double
        oValue = 0
        Call ProcessSegmentPulseList(iParameter1, iCriteria1, PulseList, oResultPulse, oValue)
        dResultMatch = oValue
        oSearchPulse.UpdatePulseParameterBoxes()
    End Sub

    ''' <summary>
    ''' Computes one value per pulse for the chosen parameter, reduces them with the chosen
    ''' statistic, and returns the statistic plus the first pulse whose value equals it exactly.
    ''' Parameter codes 0 to 15 and criteria 0 to 3 are handled; an unknown parameter code makes
    ''' every entry repeat the previous value (0 at the start), and an unknown criterion leaves the
    ''' statistic at 0.
    ''' </summary>
    Private Sub ProcessSegmentPulseList(ByVal iParameter As Integer, ByVal iCriteria As Integer, ByVal PlsListFullIn As ArrayList, ByRef MatchedPls As Pulse, ByRef MatchedValue As Double)
        Dim iCount As Integer
        iCount = PlsListFullIn.Count
        Dim pointerston As Integer = 0
        Dim ServeCurrentValue As Double = 0
        Dim SortSet(iCount - 1) As Double
        Dim oPulse As Pulse
        For pointerston = 0 To iCount - 1
            oPulse = PlsListFullIn.Item(pointerston)
            Select Case iParameter
                Case 0  'PULSE NUMBER
                    ServeCurrentValue = oPulse.iPulseNumber
                Case 1  'START TIME
                    ServeCurrentValue = oPulse.StartTime 'start time
                Case 2  'PULSE WIDTH
                    ServeCurrentValue = oPulse.PulseWidth 'pulse width
                Case 3  'REPETITION INTERVAL
                    ServeCurrentValue = oPulse.PulseRepInterval
                Case 4  'REPETITION FREQUENCY
                    ' Repetition frequency is the reciprocal of the interval: 1e-3 s gives 1000.
                    ServeCurrentValue = (1 / oPulse.PulseRepInterval)
                Case 5  'PULSE FREQUENCY MEAN
                    ServeCurrentValue = oPulse.FrequencyMean
                Case 6  'START FREQUENCY MEAN
                    ServeCurrentValue = oPulse.FrequencyStart
                Case 7  'END FREQUENCY MEAN
                    ServeCurrentValue = oPulse.FrequencyEnd
                Case 8 'FREQ CHANGE RATE
                    Dim dFreqChangeRate As Double
                    Dim FMChangeRate As Integer
                    Dim dFreqThou As Double
                    ' Span in Hz divided by 1e6 gives MHz, divided by the width in seconds gives
                    ' MHz per second, and the last divide by 1e6 gives MHz per microsecond; e.g.
                    ' 1.000e9 to 1.010e9 Hz over 1e-6 s gives 10.
                    dFreqChangeRate = (((oPulse.FrequencyEnd - oPulse.FrequencyStart) / 1000000) / oPulse.PulseWidth) / 1000000
                    dFreqThou = dFreqChangeRate * 1000
                    ' Multiplying by 1000, rounding to an integer and dividing back keeps three
                    ' decimals: 0.12345 becomes 123.45, rounds to 123, and ends as 0.123.
                    FMChangeRate = CInt(Math.Round(dFreqThou))
                    dFreqThou = FMChangeRate / 1000
                    ServeCurrentValue = dFreqThou
                Case 9
                    ' Frequency span in Hz, end minus start, so negative for a falling sweep; case
                    ' 13 is the same end-minus-start span for amplitude.
                    ServeCurrentValue = oPulse.FrequencyEnd - oPulse.FrequencyStart
                Case 10 'AMPLITUDE MEAN
                    ServeCurrentValue = oPulse.AmplitudeDetDbm
                Case 11 'AMPLITUDE START
                    ServeCurrentValue = oPulse.AmplitudeInitDetDbm
                Case 12 'AMPLITUDE STOP
                    ServeCurrentValue = oPulse.AmplitudeEndDetDbm
                Case 13
                    ServeCurrentValue = oPulse.AmplitudeEndDetDbm - oPulse.AmplitudeInitDetDbm
                Case 14 'RISE TIME 
                    ServeCurrentValue = oPulse.RiseTime
                Case 15 'FALL TIME
                    ServeCurrentValue = oPulse.FallTime
            End Select
            SortSet(pointerston) = ServeCurrentValue
        Next
        Dim MatchValue As Double
        MatchValue = 0

        ' Min and max are always one of the stored values, so they always match a pulse; a mean
        ' usually falls between values, so a pulse is matched only when one value equals it
        ' exactly.
        Select Case iCriteria
            Case 0 'MIN
                MatchValue = StatsFunctions.MinValue(SortSet)
            Case 1 'MAX
                MatchValue = StatsFunctions.MaxValue(SortSet)

            Case 2 'MEAN
                MatchValue = StatsFunctions.Mean(SortSet)
            Case 3 'MEDIAN
                MatchValue = NMathFunctions.Median(SortSet)

        End Select
        MatchedValue = MatchValue
        ' Ties resolve to the earliest pulse in list order; if nothing matches, MatchedPls keeps
        ' whatever the caller passed in.
        For pointerston = 0 To iCount - 1
            If SortSet(pointerston) = MatchValue Then
                MatchedPls = PlsListFullIn.Item(pointerston)
                Exit Sub
            End If
        Next
        Return
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call ComparePlot()
    End Sub
    Private Sub ComparePlot()
        ' The channel, file counts and initialisation are applied each time the window is shown,
        ' since the files are processed after the form's Load has made it. oPulseCompare must
        ' already exist.
        If oPulseCompare.IsDisposed = True Then
            oPulseCompare = New PulseCompare
            ' GeneratePlot is hooked only when a new window is created here, so each instance
            ' carries a single subscription.
            AddHandler oPulseCompare.GeneratePlot, AddressOf RetrievePlotComparisonData
        End If

        If CH1Button.Checked = True Then
            oPulseCompare.iChannel = 1
        Else
            oPulseCompare.iChannel = 2
        End If

        oPulseCompare.iCount1 = subFileCnt1
        oPulseCompare.iCount2 = subFileCnt2
        oPulseCompare.InitializePlotForm()

        oPulseCompare.Show()

        oPulseCompare.BringToFront()

    End Sub

    ''' <summary>
    ''' Handles the compare window's GeneratePlot event: each active trace fetches its pulse
    ''' samples, scales time by TimeMult and frequency from Hz to MHz, adds its label to a combined
    ''' title, and everything is packed into a new myoPlotDataC before AssignGlobalPlotDataCompare
    ''' is called.
    ''' </summary>
    Private Sub RetrievePlotComparisonData()
        Dim bMeas1Active As Boolean
        Dim bMeas2Active As Boolean
        Dim bMeas3Active As Boolean

        Dim TimeUnitsX As String
        Dim BaseUnitsX As String

        Dim BaseUnitsY As String
        Dim BaseUnitsY2 As String
        Dim BaseUnitsY3 As String

        Dim BaseUnitsYMkr As String
        Dim BaseUnitsYMkr2 As String
        Dim BaseUnitsYMkr3 As String

        Dim iPulseEdgePoints As Integer
        Dim dPhaseFrequency As Double
        Dim bFreqOverRide As Boolean
        Dim iPulse As Integer
        Dim iMeas As Integer
        Dim iChannel As Integer
        Dim iDetChannel As Integer

        Dim myTitle As String
        Dim sYAxisTitle1 As String
        Dim sYAxisTitle2 As String
        Dim sYAxisTitle3 As String
        Dim sTitle1 As String
        Dim sTitle2 As String
        Dim sTitle3 As String

        Dim bHistogram As Boolean
        Dim bHistogram2 As Boolean
        Dim bHistogram3 As Boolean

        Dim oDataVector As DoubleVector
        Dim oDataVectorF As DoubleVector
        Dim PlotMin As Double
        Dim PlotMax As Double

        'Also setup empty data arrays to handle the situation when no traces are active
        '(generates a run time error if left blank)
        Dim TempY1Data(0) As Double
        Dim TempY2Data(0) As Double
        Dim TempY3Data(0) As Double
        Dim TempX1Data(0) As Double
        Dim TempX2Data(0) As Double
        Dim TempX3Data(0) As Double

        bMeas1Active = False
        bMeas2Active = False
        bMeas3Active = False

        Dim iTracesToPlot As Integer
        iTracesToPlot = 0

        ' These defaults are overwritten by each active trace, which reads its own pulse,
        ' measurement, edge points, phase frequency and override from the compare window.
        iPulse = 1
        iMeas = 0
        dPhaseFrequency = 100
        iPulseEdgePoints = 1
        bFreqOverRide = False

        bMeas1Active = oPulseCompare.bMeas1Active
        bMeas2Active = oPulseCompare.bMeas2Active
        bMeas3Active = oPulseCompare.bMeas3Active

        If bMeas1Active = True Then iTracesToPlot = iTracesToPlot + 1
        If bMeas2Active = True Then iTracesToPlot = iTracesToPlot + 1
        If bMeas3Active = True Then iTracesToPlot = iTracesToPlot + 1

        iChannel = 0
        iDetChannel = 0
        ' Each RF channel is paired with a detector channel, 1 with 3 and 2 with 4, matching the
        ' detector numbers CollectPulseAmplitudeValues tests.
        If CH1Button.Checked = True Then
            iChannel = 1
            iDetChannel = 3
        Else
            iChannel = 2
            iDetChannel = 4
        End If

        myTitle = "OSA Plot: "
        sYAxisTitle1 = ""
        sYAxisTitle2 = ""
        sYAxisTitle3 = ""

        bHistogram = False
        bHistogram2 = False
        bHistogram3 = False

        TimeUnitsX = "us"
        BaseUnitsX = "s"

        BaseUnitsY = ""
        BaseUnitsY2 = ""
        BaseUnitsY3 = ""

        BaseUnitsYMkr = ""
        BaseUnitsYMkr2 = ""
        BaseUnitsYMkr3 = ""

        oDataVector = New DoubleVector
        oDataVectorF = New DoubleVector

        If bMeas1Active = True Then
            iPulse = oPulseCompare.iSelectedPulse1
            iMeas = oPulseCompare.iMeasSelect1
            dPhaseFrequency = oPulseCompare.dPhaseFrequency1
            iPulseEdgePoints = oPulseCompare.iPulseEdgePoints1
            bFreqOverRide = oPulseCompare.bFreqOverRide1
            Call GetPulseSamplesForPlot(iPulse, iMeas, iPulseEdgePoints, dPhaseFrequency, bFreqOverRide, iChannel, iDetChannel, TempX1Data, TempY1Data)

            oDataVector = New DoubleVector(TempX1Data)
            ' X values are scaled by TimeMult, so with 1000000 a sample at 2.5e-6 s is plotted at
            ' 2.5.
            oDataVector = DoubleVector.Multiply(oDataVector, TimeMult)
            TempX1Data = oDataVector.ToArray

            ' Measurement 2 is frequency; dividing by 1e6 gives the MHz that GetPlotParameters
            ' labels it with, e.g. 1.5e9 Hz becomes 1500.
            If iMeas = 2 Then
                oDataVectorF = New DoubleVector(TempY1Data)
                oDataVectorF = DoubleVector.Multiply(oDataVectorF, 1 / 1000000)
                TempY1Data = oDataVectorF.ToArray
            End If


            sTitle1 = ""
            Call GetPlotParameters(iPulse, iMeas, sTitle1, sYAxisTitle1, BaseUnitsY, BaseUnitsYMkr)
            ' " - " is appended only when a later trace follows: traces 1 and 3 active with
            ' measurements 0 and 3 on pulses 5 and 7 give "OSA Plot: Volts (5) - Phase(7)".
            If bMeas2Active = True Or bMeas3Active = True Then
                myTitle = myTitle + sTitle1 + " - "
            Else
                myTitle = myTitle + sTitle1
            End If
        End If

        If bMeas2Active = True Then
            iPulse = oPulseCompare.iSelectedPulse2
            iMeas = oPulseCompare.iMeasSelect2
            dPhaseFrequency = oPulseCompare.dPhaseFrequency2
            iPulseEdgePoints = oPulseCompare.iPulseEdgePoints2
            bFreqOverRide = oPulseCompare.bFreqOverRide2
            Call GetPulseSamplesForPlot(iPulse, iMeas, iPulseEdgePoints, dPhaseFrequency, bFreqOverRide, iChannel, iDetChannel, TempX2Data, TempY2Data)

            oDataVector = New DoubleVector(TempX2Data)
            oDataVector = DoubleVector.Multiply(oDataVector, TimeMult)
            TempX2Data = oDataVector.ToArray

            If iMeas = 2 Then
                oDataVectorF = New DoubleVector(TempY2Data)
                oDataVectorF = DoubleVector.Multiply(oDataVectorF, 1 / 1000000)
                TempY2Data = oDataVectorF.ToArray
            End If
            sTitle2 = ""
            Call GetPlotParameters(iPulse, iMeas, sTitle2, sYAxisTitle2, BaseUnitsY2, BaseUnitsYMkr2)

            If bMeas3Active = True Then
                myTitle = myTitle + sTitle2 + " - "
            Else
                myTitle = myTitle + sTitle2
            End If
        End If

        If bMeas3Active = True Then
            iPulse = oPulseCompare.iSelectedPulse3
            iMeas = oPulseCompare.iMeasSelect3
            dPhaseFrequency = oPulseCompare.dPhaseFrequency3
            iPulseEdgePoints = oPulseCompare.iPulseEdgePoints3
            bFreqOverRide = oPulseCompare.bFreqOverRide3
            Call GetPulseSamplesForPlot(iPulse, iMeas, iPulseEdgePoints, dPhaseFrequency, bFreqOverRide, iChannel, iDetChannel, TempX3Data, TempY3Data)
            sTitle3 = ""
            ' Labels are taken before scaling here, unlike traces 1 and 2; the order has no effect
            ' because GetPlotParameters reads only the pulse and measurement numbers.
            Call GetPlotParameters(iPulse, iMeas, sTitle3, sYAxisTitle3, BaseUnitsY3, BaseUnitsYMkr3)
            oDataVector = New DoubleVector(TempX3Data)
            oDataVector = DoubleVector.Multiply(oDataVector, TimeMult)
            TempX3Data = oDataVector.ToArray

            If iMeas = 2 Then
                oDataVectorF = New DoubleVector(TempY3Data)
                oDataVectorF = DoubleVector.Multiply(oDataVectorF, 1 / 1000000)
                TempY3Data = oDataVectorF.ToArray
            End If

            myTitle = myTitle + sTitle3
        End If

        ' With no trace active nothing is built, so myoPlotDataC keeps its previous contents.
        If bMeas1Active = False And bMeas2Active = False And bMeas3Active = False Then
            StatusDisplay.Text = "No Plot Data Selected"
            Exit Sub
        End If

        ' X-axis limits come from the first active trace only, already scaled by TimeMult; the
        ' other traces do not widen the range.
        If bMeas1Active = True Then
            oDataVector = New DoubleVector(TempX1Data)
            PlotMin = StatsFunctions.MinValue(TempX1Data)
            PlotMax = StatsFunctions.MaxValue(TempX1Data)
        ElseIf bMeas2Active = True Then
            oDataVector = New DoubleVector(TempX2Data)
            PlotMin = StatsFunctions.MinValue(TempX2Data)
            PlotMax = StatsFunctions.MaxValue(TempX2Data)
        Else
            oDataVector = New DoubleVector(TempX3Data)
            PlotMin = StatsFunctions.MinValue(TempX3Data)
            PlotMax = StatsFunctions.MaxValue(TempX3Data)
        End If

        myoPlotDataC = New PlotDataCompare
        myoPlotDataC.bActive1 = bMeas1Active
        myoPlotDataC.bActive2 = bMeas2Active
        myoPlotDataC.bActive3 = bMeas3Active

        Dim localX As DoubleVector
        localX = New DoubleVector
        ' TimeUnitsX follows TimeMult; any value other than 1000000, 1000 or 1 keeps the "us" set
        ' earlier.
        Select Case TimeMult 'UnitsSelect
            Case 1000000 'Time - microseconds
                myoPlotDataC.sXAxisTitle = "Time"
                localX = DoubleVector.Multiply(oDataVector, 1000000)
                TimeUnitsX = "us"
            Case 1000 'Time - milliseconds
                myoPlotDataC.sXAxisTitle = "Time"
                localX = DoubleVector.Multiply(oDataVector, 1000)
                TimeUnitsX = "ms"
            Case 1 'Time - seconds
                myoPlotDataC.sXAxisTitle = "Time"
                localX = oDataVector
                TimeUnitsX = "s"
        End Select
        BaseUnitsX = "s"

        myoPlotDataC.sBaseUnitsX = BaseUnitsX
        myoPlotDataC.sTimeUnitsX = TimeUnitsX
        myoPlotDataC.sTitle = myTitle
        myoPlotDataC.bGraphTypeHistogram = bHistogram
        myoPlotDataC.bGraphTypeHistogram2 = bHistogram2
        myoPlotDataC.bGraphTypeHistogram3 = bHistogram3

        myoPlotDataC.sYAxisTitle = sYAxisTitle1
        myoPlotDataC.sYAxisTitle2 = sYAxisTitle2
        myoPlotDataC.sYAxisTitle3 = sYAxisTitle3
        myoPlotDataC.dMaxX = PlotMax
        myoPlotDataC.dMinX = PlotMin
        ' An inactive trace still has its one-element placeholder, so its Y limits are both 0 and
        ' its data arrays hold a single 0.
        myoPlotDataC.dMaxY = StatsFunctions.MaxValue(TempY1Data)
        myoPlotDataC.dMinY = StatsFunctions.MinValue(TempY1Data)
        myoPlotDataC.dMaxY2 = StatsFunctions.MaxValue(TempY2Data)
        myoPlotDataC.dMinY2 = StatsFunctions.MinValue(TempY2Data)
        myoPlotDataC.dMaxY3 = StatsFunctions.MaxValue(TempY3Data)
        myoPlotDataC.dMinY3 = StatsFunctions.MinValue(TempY3Data)
        myoPlotDataC.dYData = TempY1Data
        myoPlotDataC.dXData = TempX1Data
        myoPlotDataC.dYData2 = TempY2Data
        myoPlotDataC.dXData2 = TempX2Data
        myoPlotDataC.dYData3 = TempY3Data
        myoPlotDataC.dXData3 = TempX3Data
        myoPlotDataC.sBaseUnitsY = BaseUnitsY
        myoPlotDataC.sBaseUnitsYMkr = BaseUnitsYMkr
        myoPlotDataC.sBaseUnitsY2 = BaseUnitsY2
        myoPlotDataC.sBaseUnitsYMkr2 = BaseUnitsYMkr2
        myoPlotDataC.sBaseUnitsY3 = BaseUnitsY3
        myoPlotDataC.sBaseUnitsYMkr3 = BaseUnitsYMkr3
        ' Plots are drawn as connected lines without point markers.
        myoPlotDataC.bShowPoints = False
        myoPlotDataC.bShowLines = True
        AssignGlobalPlotDataCompare()
    End Sub


    ''' <summary>
    ''' Maps a measurement code to a title carrying the pulse number, an axis title and unit
    ''' strings: 0 volts, 1 dBm with dB markers, 2 MHz, 3 degrees. Any other code leaves the outputs
    ''' as passed in, which from RetrievePlotComparisonData are empty strings.
    ''' </summary>
    Private Sub GetPlotParameters(ByVal iPulseIn As Integer, ByVal iMeasIn As Integer, ByRef sTitleOut As String, ByRef sYaxisTitleOut As String, ByRef sBaseYUnOut As String, ByRef sBaseYMkrOut As String)
        Select Case iMeasIn
            Case 0 'Amplitude [Volts]
                sTitleOut = "Volts" + " (" + CStr(iPulseIn) + ")"
                sYaxisTitleOut = "Volts"
                sBaseYUnOut = "V"
                sBaseYMkrOut = "V"
            Case 1 'Amplitude [dBm]
                sTitleOut = "Power" + "(" + CStr(iPulseIn) + ")"
                sYaxisTitleOut = "Power"
                sBaseYUnOut = "dBm"
                sBaseYMkrOut = "dB"
            Case 2 'Frequency [MHz]
                sTitleOut = "Frequency" + "(" + CStr(iPulseIn) + ")"
                sYaxisTitleOut = "Frequency"
                sBaseYUnOut = "MHz"
                sBaseYMkrOut = "MHz"
            Case 3 'Phase [degs]
                sTitleOut = "Phase" + "(" + CStr(iPulseIn) + ")"
                sYaxisTitleOut = "Phase"
                sBaseYUnOut = "deg"
                sBaseYMkrOut = "deg"
        End Select

    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Same action as Button1.
        Call ComparePlot()
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        SelectFolderForProcessing()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ParameterPlotCompareSelect()
    End Sub

    ''' <summary>
    ''' Recreates the parameter compare window once disposed, hooking GeneratePlot only on creation,
    ''' and passes the Enabled state, not the Checked state, of the two channel buttons.
    ''' </summary>
    Private Sub ParameterPlotCompareSelect()
        If oParamSelect.IsDisposed = True Then
            oParamSelect = New ParameterCompareSelect
            AddHandler oParamSelect.GeneratePlot, AddressOf CollectPlotParameters
        End If
        oParamSelect.bChannel1Active = CH1Button.Enabled
        oParamSelect.bChannel2Active = CH2Button.Enabled
        oParamSelect.Show()
        oParamSelect.BringToFront()
    End Sub

    ''' <summary>
    ''' Handles the parameter window's GeneratePlot event: copies the three measurement flags,
    ''' parameters, channels, histogram spacings and names, plus one histogram flag shared by all
    ''' traces, and passes the channel numbers to PlotProcessedResultsCompare as strings.
    ''' </summary>
    Private Sub CollectPlotParameters()
        Dim bShowHistogram As Boolean = False
        Dim bMeas1Active As Boolean
        Dim bMeas2Active As Boolean
        Dim bMeas3Active As Boolean
        Dim dHistogramSpacing1 As Double
        Dim dHistogramSpacing2 As Double
        Dim dHistogramSpacing3 As Double
        Dim iParam1 As Integer
        Dim iParam2 As Integer
        Dim iParam3 As Integer

        Dim iChan1 As Integer
        Dim iChan2 As Integer
        Dim iChan3 As Integer

        Dim smeas1 As String = ""
        Dim smeas2 As String = ""
        Dim smeas3 As String = ""

        bMeas1Active = oParamSelect.bMeas1Active
        bMeas2Active = oParamSelect.bMeas2Active
        bMeas3Active = oParamSelect.bMeas3Active
        iParam1 = oParamSelect.iParameter1
        iParam2 = oParamSelect.iParameter2
        iParam3 = oParamSelect.iParameter3
        iChan1 = oParamSelect.iChanForMeas1
        iChan2 = oParamSelect.iChanForMeas2
        iChan3 = oParamSelect.iChanForMeas3

        bShowHistogram = oParamSelect.bHistogramEnable
        dHistogramSpacing1 = oParamSelect.dHistogramSpacing1
        dHistogramSpacing2 = oParamSelect.dHistogramSpacing2
        dHistogramSpacing3 = oParamSelect.dHistogramSpacing3
        smeas1 = oParamSelect.sMeasurementName1
        smeas2 = oParamSelect.sMeasurementName2
        smeas3 = oParamSelect.sMeasurementName3

        PlotProcessedResultsCompare(bMeas1Active, bMeas2Active, bMeas3Active, iParam1, iParam2, iParam3, CStr(iChan1), CStr(iChan2), CStr(iChan3), bShowHistogram, dHistogramSpacing1, dHistogramSpacing2, dHistogramSpacing3, smeas1, smeas2, smeas3)

    End Sub


End Class
