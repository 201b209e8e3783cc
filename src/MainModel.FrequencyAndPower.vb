' Turns captured scope and detector data into the arrays and vectors that the plots read, for
' three kinds of view: power versus time in dB, frequency or phase versus time per detector
' window, and the difference between windows one and two. Each Process routine reads the shared
' Globals sample arrays and computes one trace per enabled window. When averaging is on, it pushes
' that trace into a sliding list of past traces and stores the averaged result. It then fills the
' d_ and wfm fields and raises DataReadyToPlot. Order matters inside each routine: dB conversion
' comes before the dB arrays are read, and the threshold is computed before CalcTimeData uses it.
' CalcFreqForPulse runs before FreqDataValid is tested. i_CurrentAverageCount and the Globals
' average lists are shared across routines.
Imports Arction
Imports System.Math
Imports CenterSpace.NMath.Core

Partial Public Class MainModel
    Implements Oscope_RADAR_Analyzer.IMainModel

#Region "Class Variables and Properties"
#Region "Class Variables"


#End Region
#End Region

    ''' <summary>
    ''' Builds the power-versus-time traces for detector windows 1 and 2 from Globals.DT1Data and
    ''' DT2Data. Work is done only when NewDataVolt is set, but DataReadyToPlot is raised either
    ''' way, so a plot refresh can happen with the previous arrays.
    ''' </summary>
    Private Sub ProcessPwrVsTime()
        Try
            If NewDataVolt Then

                ' A window with data needs more than one sample before it is converted. If the
                ' window is shown with one sample or fewer, its previous d_Pwr1 arrays are left as
                ' they were.
                If ShowDT1 Then
                    If Globals.DT1Data.Length > 1 Then
                        ' Fills Globals.DT1DataDB, which the following lines read, so this call
                        ' must come first.
                        ConvertDTDataToDB(1)

                        wfmPwr1 = New DoubleVector(DT1DataDB)
                        ' Both windows write the same wfmPwrXAxis from NewDTDataX, so when both
                        ' are shown the second assignment simply replaces the first with the same
                        ' source.
                        wfmPwrXAxis = New DoubleVector(NewDTDataX)
                        d_Pwr1DataY = DT1DataDB
                        d_Pwr1DataX = NewDTDataX
                        If bAverageOn Then
                            ' Sliding window of at most FTAverages traces: the oldest is dropped
                            ' before the new one is added. For example, with FTAverages = 4, the
                            ' fifth trace removes the first and the count stays at 4.
                            If PWR1AverageData.Count >= FTAverages Then PWR1AverageData.RemoveAt(0)
                            Dim wfm As New DoubleVector(Globals.DT1DataDB)
                            PWR1AverageData.Add(wfm)
                            ' Sized to the trace length so the averaged result has one value per
                            ' sample.
                            Dim DTAver(Globals.DT1DataDB.Length - 1) As Double
                            CalculateFTTraceAverage(PWR1AverageData, DTAver)
                            Globals.wfmPWR1AvgFinal = New DoubleVector(DTAver)

                            d_Pwr1AvgDataY = DTAver
                            ' Reports how many traces are in the window. When both windows
                            ' average, window 2 runs later and its count is the one left here.
                            i_CurrentAverageCount = PWR1AverageData.Count
                        End If
                    End If
                Else
                    ' A hidden window gets a single zero sample rather than an empty or stale
                    ' array, so the plot still has a valid series to draw.
                    ReDim d_Pwr1DataY(0)
                    d_Pwr1DataY(0) = 0
                End If

                If ShowDT2 Then
                    If Globals.DT2Data.Length > 1 Then
                        ConvertDTDataToDB(2)

                        wfmPwr2 = New DoubleVector(DT2DataDB)
                        wfmPwrXAxis = New DoubleVector(NewDTDataX)
                        d_Pwr2DataY = DT2DataDB
                        d_Pwr2DataX = NewDTDataX
                        If bAverageOn Then
                            ' Same sliding-window rule as window 1, but on its own list
                            ' PWR2AverageData, so the two windows average independently.
                            If PWR2AverageData.Count >= FTAverages Then PWR2AverageData.RemoveAt(0)
                            Dim wfm2 As New DoubleVector(Globals.DT2DataDB)
                            PWR2AverageData.Add(wfm2)
                            Dim DTAver(Globals.DT2DataDB.Length - 1) As Double
                            CalculateFTTraceAverage(PWR2AverageData, DTAver)
                            Globals.wfmPWR2AvgFinal = New DoubleVector(DTAver)

                            d_Pwr2AvgDataY = DTAver
                            i_CurrentAverageCount = PWR2AverageData.Count
                        End If
                    End If
                Else
                    ' Hidden window 2 is reset to one zero sample, matching window 1.
                    ReDim d_Pwr2DataY(0)
                    d_Pwr2DataY(0) = 0
                End If

            End If

            ' Raised outside the NewDataVolt test, so listeners are notified even when nothing was
            ' recomputed.
            RaiseEvent DataReadyToPlot()

        Catch ex As Exception
            ' Any failure is reported as status text, and DataReadyToPlot is skipped for that pass
            ' because the raise sits inside the Try.
            UpdateErrorStatus("Data Plot Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Converts one detector window's volts to dB relative to ZerodBCalValue and stores the result
    ''' in Globals.DT1DataDB or DT2DataDB. chan must be 1 or 2. With any other value, the
    ''' one-element defaults pass through the loop and nothing is stored.
    ''' </summary>
    Private Sub ConvertDTDataToDB(ByVal chan As Integer)
        Dim tempDTData(0) As Double
        Dim tempDTDataDB(0) As Double

        Select Case chan

            Case 1
                ' The array allocated here is replaced on the next line. tempDTData ends up
                ' referring to the same array as Globals.DT1Data, since arrays are reference
                ' types, and the loop only reads it.
                ReDim tempDTData(Globals.DT1Data.Length - 1)
                ReDim tempDTDataDB(Globals.DT1Data.Length - 1)
                tempDTData = Globals.DT1Data
            Case 2
                ReDim tempDTData(Globals.DT2Data.Length - 1)
                ReDim tempDTDataDB(Globals.DT2Data.Length - 1)
                tempDTData = Globals.DT2Data
        End Select

        For index As Integer = 0 To tempDTData.Length - 1
            ' 20·log10(v / ZerodBCalValue): a sample equal to the calibration value gives 0 dB,
            ' ten times it gives 20 dB, and half of it gives about -6.02 dB. A finite result needs
            ' a positive ratio.
            tempDTDataDB(index) = 20 * NMathFunctions.Log10(tempDTData(index) / ZerodBCalValue)
        Next

        Select Case chan

            Case 1
                ' The assignment below replaces this allocation, so DT1DataDB ends up holding the
                ' new tempDTDataDB array built in the loop.
                ReDim Globals.DT1DataDB(tempDTData.Length - 1)
                Globals.DT1DataDB = tempDTDataDB
            Case 2
                ReDim Globals.DT2DataDB(tempDTData.Length - 1)
                Globals.DT2DataDB = tempDTDataDB
        End Select
    End Sub

    ''' <summary>
    ''' Builds frequency-versus-time or phase-versus-time traces for detector windows 1 and 2 and
    ''' aligns each detector window to the raw scope channel chosen by DT1Map or DT2Map. Nothing is
    ''' computed unless Globals.dataValid is set, but DataReadyToPlot is still raised. Window 2
    ''' repeats window 1's steps with its own lists, reusing DetDataMap, DetDataX and TOIThreshold.
    ''' </summary>
    Public Sub ProcessFreqVsTime()
        Try
            If Globals.dataValid Then
                ' Cleared at the start of every pass before any window is processed.
                Globals.bFreqDataValid = False
                Dim DetDataMap(0) As Double                 ' Used to hold the channel map indexes for the TOI pulses (window 1)
                Dim FTYData(0), PTYData(0), PTXData(0) As Double
                Dim TOIThreshold As Double = 0              ' Threshold used to calculate the TOI
                ' 0.5 puts the threshold halfway between the detected minimum and maximum. See
                ' FindThresholdFromDetectedData.
                Dim TOIThreshSet As Double = 0.5            ' Threshold setting to calculate the TOI
                Dim DetDataX(0) As Double

                If b_DisplayDet1Data Then                   ' Process Detector 1 Time Data alignment to freq pulses
                    Dim TOIFreqArrayList As New ArrayList   ' Arraylist to hold the freq data that aligns with the TOI pulses (window 1)

                    ' DetDataMap gets the length of the mapped raw channel, 1 to 4. A map value
                    ' outside that range leaves it with one element.
                    Select Case DT1Map                      ' Time data aligned to freq pulses are stored in "DetDataMap"
                        Case 1
                            ReDim DetDataMap(Globals.CH1Data.Length - 1)
                        Case 2
                            ReDim DetDataMap(Globals.CH2Data.Length - 1)
                        Case 3
                            ReDim DetDataMap(Globals.CH3Data.Length - 1)
                        Case 4
                            ReDim DetDataMap(Globals.CH4Data.Length - 1)
                    End Select

                    ' Find the threshold used to locate the TOI pulses
                    FindThresholdFromDetectedData(DT1Data, TOIThreshSet, TOIThreshold)

                    Select Case Globals.DT1Map
                        Case 1
                            ' NewDataX and NewDTDataX are the time axes for the raw channel and
                            ' the detector data. DetDataMap and TOIFreqArrayList are read after
                            ' this call as its results.
                            CalcTimeData(NewDataX, CH1Data, NewDTDataX, DT1Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList)
                        Case 2
                            CalcTimeData(NewDataX, CH2Data, NewDTDataX, DT1Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList)
                        Case 3
                            CalcTimeData(NewDataX, CH3Data, NewDTDataX, DT1Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList)
                        Case 4
                            CalcTimeData(NewDataX, CH4Data, NewDTDataX, DT1Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList)
                    End Select

                    ' The X axis for the frequency and phase traces has the same length as
                    ' DetDataMap.
                    ReDim DetDataX(DetDataMap.Length - 1)

                    'Find freq data for pulse
                    CalcFreqForPulse(TOIFreqArrayList)
                    ' Call routine that processes the FT and PT vs. time variables
                    If Globals.FreqDataValid Then
                        ' All three output arrays are sized to DetDataMap before the
                        ' running-average routine writes into them.
                        ReDim FTYData(DetDataMap.Length - 1)
                        ReDim PTYData(DetDataMap.Length - 1)
                        ReDim PTXData(DetDataMap.Length - 1)

                        CalcFreqPhaseWithRunningAvg(DetDataMap, TOIFreqArrayList, PTXData, DetDataX, FTYData, PTYData)


                        If bAverageOn Then
                            ' The trim is decided by FTAverageData.Count. The FT and PT lists are
                            ' trimmed and appended together here, so they stay the same length.
                            If Globals.FTAverageData.Count >= FTAverages Then             'Start with one average data...(Remove if Count = max count)
                                Globals.FTAverageData.RemoveAt(0)
                                Globals.PTAverageData.RemoveAt(0)
                            End If

                            ' The same vector objects are kept in the Globals fields and added to
                            ' the lists, so the last single-window trace stays reachable from
                            ' both.
                            Globals.wfmFTAvg = New DoubleVector(FTYData)            ' Add this average to the Arraylist of FT averages 
                            Globals.wfmPTAvg = New DoubleVector(PTYData)            ' Add this average to the Arraylist of PT averages

                            Globals.FTAverageData.Add(Globals.wfmFTAvg)
                            Globals.PTAverageData.Add(Globals.wfmPTAvg)

                            Dim FTAvg(0) As Double
                            Dim PTAvg(0) As Double

                            ' The FT and PT lists are averaged separately, each over however many
                            ' traces it holds now. That is between 1 and FTAverages once trimming
                            ' has happened.
                            CalculateFTTraceAverage(Globals.FTAverageData, FTAvg)
                            Globals.wfmFTAvgFinal = New DoubleVector(FTAvg)
                            CalculateFTTraceAverage(Globals.PTAverageData, PTAvg)
                            Globals.wfmPTAvgFinal = New DoubleVector(PTAvg)


                            ' Both averages are always computed, but only the one for the current
                            ' Measurement is copied into the plot fields.
                            If Globals.Measurement = Measurements.FrequencyVersusTime Then
                                d_FT1DataX = DetDataX
                                d_FT1DataYAvg = FTAvg
                            End If
                            If Globals.Measurement = Measurements.PhaseVersusTime Then
                                d_PT1DataX = DetDataX
                                d_PT1DataYAvg = PTAvg
                            End If

                            ' The count reported follows the measurement being shown. Window 2
                            ' overwrites this value later when it is also averaging.
                            If Globals.Measurement = Measurements.FrequencyVersusTime Then i_CurrentAverageCount = FTAverageData.Count Else i_CurrentAverageCount = PTAverageData.Count
                        End If

                        ' For a Measurement other than frequency or phase versus time, none of the
                        ' per-window plot fields below are updated. Only the averages above are.
                        If Globals.Measurement = Measurements.FrequencyVersusTime Then
                            Globals.wfmFT1 = New DoubleVector(FTYData)
                            Globals.wfmFTXAxis = New DoubleVector(DetDataX)

                            d_FT1DataX = DetDataX
                            d_FT1DataY = FTYData
                        End If

                        If Globals.Measurement = Measurements.PhaseVersusTime Then
                            Globals.wfmPT1 = New DoubleVector(PTYData)

                            ' With bApplyFrequencyToPhase set, phase is plotted on the same time
                            ' axis as frequency (DetDataX). Otherwise the raw DetDataMap values
                            ' serve as the X axis.
                            If bApplyFrequencyToPhase Then  'Use the same x axis for phase time data as the freq time data
                                Globals.wfmPTXAxis = New DoubleVector(DetDataX)
                                d_PT1DataX = DetDataX
                                d_PT1DataY = PTYData
                            Else
                                Globals.wfmPTXAxis = New DoubleVector(DetDataMap)
                                d_PT1DataX = DetDataMap
                                d_PT1DataY = PTYData
                            End If
                        End If

                    End If
                End If

                ' Same steps as window 1, but with DT2Map and DT2Data and the separate lists
                ' FTAverageData2 and PTAverageData2, so the two windows keep independent averages.
                If b_DisplayDet2Data Then                           ' Process Detector 2 Time Data alignment to freq pulses
                    Dim TOIFreqArrayList2 As New ArrayList          ' Arraylist to hold the freq data that aligns with the TOI pulses (window 2)

                    ' DetDataMap is re-dimensioned here, so window 1's map is not carried into
                    ' window 2.
                    Select Case DT2Map                              ' Time data aligned to freq pulses are stored in "DetDataMap"
                        Case 1
                            ReDim DetDataMap(Globals.CH1Data.Length - 1)
                        Case 2
                            ReDim DetDataMap(Globals.CH2Data.Length - 1)
                        Case 3
                            ReDim DetDataMap(Globals.CH3Data.Length - 1)
                        Case 4
                            ReDim DetDataMap(Globals.CH4Data.Length - 1)
                    End Select

                    ' Find the threshold used to locate the TOI pulses
                    FindThresholdFromDetectedData(DT2Data, TOIThreshSet, TOIThreshold)

                    Select Case Globals.DT2Map
                        Case 1
                            CalcTimeData(NewDataX, CH1Data, NewDTDataX, DT2Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList2)
                        Case 2
                            CalcTimeData(NewDataX, CH2Data, NewDTDataX, DT2Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList2)
                        Case 3
                            CalcTimeData(NewDataX, CH3Data, NewDTDataX, DT2Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList2)
                        Case 4
                            CalcTimeData(NewDataX, CH4Data, NewDTDataX, DT2Data, TOIThreshold, True, DetDataMap, TOIFreqArrayList2)
                    End Select

                    ' DetDataX is re-dimensioned for window 2, so d_FT1DataX keeps referring to
                    ' window 1's array while d_FT2DataX gets this one.
                    ReDim DetDataX(DetDataMap.Length - 1)

                    CalcFreqForPulse(TOIFreqArrayList2)

                    If Globals.FreqDataValid Then               ' Call routine that processes the FT and PT vs. time variables
                        ReDim FTYData(DetDataMap.Length - 1)
                        ReDim PTYData(DetDataMap.Length - 1)
                        ReDim PTXData(DetDataMap.Length - 1)

                        CalcFreqPhaseWithRunningAvg(DetDataMap, TOIFreqArrayList2, PTXData, DetDataX, FTYData, PTYData)

                        If bAverageOn Then
                            ' Trimming is driven by FTAverageData2.Count, and both window-2 lists
                            ' are trimmed and appended together, so they stay the same length.
                            If Globals.FTAverageData2.Count >= FTAverages Then            ' Start with one average data...(Remove if Count = max count)
                                Globals.FTAverageData2.RemoveAt(0)
                                Globals.PTAverageData2.RemoveAt(0)
                            End If

                            Globals.wfmFTAvg2 = New DoubleVector(FTYData)            ' Add this average to the Arraylist of FT averages 
                            Globals.wfmPTAvg2 = New DoubleVector(PTYData)            ' Add this average to the Arraylist of PT averages

                            Globals.FTAverageData2.Add(Globals.wfmFTAvg2)
                            Globals.PTAverageData2.Add(Globals.wfmPTAvg2)

                            Dim FTAvg2(0) As Double
                            Dim PTAvg2(0) As Double

                            CalculateFTTraceAverage(Globals.FTAverageData2, FTAvg2)
                            Globals.wfmFTAvgFinal2 = New DoubleVector(FTAvg2)
                            CalculateFTTraceAverage(Globals.PTAverageData2, PTAvg2)
                            Globals.wfmPTAvgFinal2 = New DoubleVector(PTAvg2)

                            If Globals.Measurement = Measurements.FrequencyVersusTime Then
                                d_FT2DataX = DetDataX
                                d_FT2DataYAvg = FTAvg2
                            End If
                            If Globals.Measurement = Measurements.PhaseVersusTime Then
                                d_PT2DataX = DetDataX
                                d_PT2DataYAvg = PTAvg2
                            End If

                            If Globals.Measurement = Measurements.FrequencyVersusTime Then i_CurrentAverageCount = Globals.FTAverageData2.Count Else i_CurrentAverageCount = Globals.PTAverageData2.Count
                        End If

                        If Globals.Measurement = Measurements.FrequencyVersusTime Then
                            Globals.wfmFT2 = New DoubleVector(FTYData)
                            ' Window 2 shares Globals.wfmFTXAxis with window 1, so when both are
                            ' processed this window's X axis is the one left in it.
                            Globals.wfmFTXAxis = New DoubleVector(DetDataX)

                            d_FT2DataX = DetDataX
                            d_FT2DataY = FTYData
                        End If

                        If Globals.Measurement = Measurements.PhaseVersusTime Then
                            Globals.wfmPT2 = New DoubleVector(PTYData)
                            If bApplyFrequencyToPhase Then
                                ' Globals.wfmPTXAxis is also shared with window 1 and is replaced
                                ' here.
                                Globals.wfmPTXAxis = New DoubleVector(DetDataX)
                                d_PT2DataX = DetDataX
                                d_PT2DataY = PTYData
                            Else
                                Globals.wfmPTXAxis = New DoubleVector(DetDataMap)
                                d_PT2DataX = DetDataMap
                                d_PT2DataY = PTYData
                            End If
                        End If

                    End If
                End If

            End If
            ' Raised whether or not dataValid was set, so the plot is notified even when no new
            ' traces were made.
            RaiseEvent DataReadyToPlot()
        Catch ex As Exception
            ' Errors go to the status line, and the plot event is skipped for this pass.
            UpdateErrorStatus("FT/PT Data Plot Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns, through ThresholdNumber, a level placed at the fraction ThreshSetValue of the way
    ''' from the minimum to the maximum of DTData. For example, with minimum 0.2, maximum 1.0 and
    ''' ThreshSetValue 0.5, the result is 0.5 · 0.8 + 0.2 = 0.6. With 0 it returns the minimum, and
    ''' with 1 the maximum.
    ''' </summary>
    Public Sub FindThresholdFromDetectedData(ByVal DTData() As Double, ByVal ThreshSetValue As Double, ByRef ThresholdNumber As Double)
        Dim maximum As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(DTData)
        Dim minimum As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(DTData)

        ThresholdNumber = ThreshSetValue * (maximum - minimum) + minimum

    End Sub

    ''' <summary>
    ''' Builds the frequency or phase difference between detector windows 1 and 2, plus an optional
    ''' sliding average of that difference. Unlike ProcessFreqVsTime, both windows are always
    ''' processed, with no display flags checked, and DataReadyToPlot is raised only when dataValid
    ''' is set.
    ''' </summary>
    Public Sub ProcessFreqVsTimeDiff()

        Try
            If Globals.dataValid Then
                Globals.bFreqDataValid = False
                ' Each window gets its own map, trace arrays, threshold and pulse list so the two
                ' can be computed side by side and then subtracted.
                Dim DetDataMap01(0), DetDataMap02(0) As Double
                Dim FTYData01(0), FTYData02(0), PTYData01(0), PTYData02(0), PTXData01(0), PTXData02(0) As Double
                Dim TOIThreshold01 As Double = 0, TOIThreshold02 As Double = 0
                Dim TOIThreshSet As Double = 0.5
                Dim DetDataX(0) As Double
                Dim FreqArrayList01 As New ArrayList, FreqArrayList02 As New ArrayList

                ' Each map takes the length of its own mapped raw channel, so the two maps can
                ' differ in length when the windows map to different channels.
                Select Case Globals.DT1Map                              ' Time data aligned to freq pulses are stored in "DetDataMap"
                    Case 1
                        ReDim DetDataMap01(Globals.CH1Data.Length - 1)
                    Case 2
                        ReDim DetDataMap01(Globals.CH2Data.Length - 1)
                    Case 3
                        ReDim DetDataMap01(Globals.CH3Data.Length - 1)
                    Case 4
                        ReDim DetDataMap01(Globals.CH4Data.Length - 1)
                End Select

                Select Case Globals.DT2Map                              ' Time data aligned to freq pulses are stored in "DetDataMap"
                    Case 1
                        ReDim DetDataMap02(Globals.CH1Data.Length - 1)
                    Case 2
                        ReDim DetDataMap02(Globals.CH2Data.Length - 1)
                    Case 3
                        ReDim DetDataMap02(Globals.CH3Data.Length - 1)
                    Case 4
                        ReDim DetDataMap02(Globals.CH4Data.Length - 1)
                End Select

                ' Find the threshold used to locate the TOI pulses
                FindThresholdFromDetectedData(Globals.DT1Data, TOIThreshSet, TOIThreshold01)

                ' Find the threshold used to locate the TOI pulses
                FindThresholdFromDetectedData(Globals.DT2Data, TOIThreshSet, TOIThreshold02)

                'Select case of all displayed combinations not just window1 minus window2
                Select Case DT1Map
                    ' Every pairing of DT1Map and DT2Map, 16 in all, gets its own call. The first
                    ' channel argument follows DT1Map and the second follows DT2Map. Map values
                    ' outside 1 to 4 make no call at all.
                    Case 1
                        Select Case DT2Map
                            Case 1
                                CalcTimeDataDiff(NewDataX, CH1Data, CH1Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 2
                                CalcTimeDataDiff(NewDataX, CH1Data, CH2Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 3
                                CalcTimeDataDiff(NewDataX, CH1Data, CH3Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 4
                                CalcTimeDataDiff(NewDataX, CH1Data, CH4Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                        End Select
                    Case 2
                        Select Case DT2Map
                            Case 1
                                CalcTimeDataDiff(NewDataX, CH2Data, CH1Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 2
                                CalcTimeDataDiff(NewDataX, CH2Data, CH2Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 3
                                CalcTimeDataDiff(NewDataX, CH2Data, CH3Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 4
                                CalcTimeDataDiff(NewDataX, CH2Data, CH4Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                        End Select
                    Case 3
                        Select Case DT2Map
                            Case 1
                                CalcTimeDataDiff(NewDataX, CH3Data, CH1Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 2
                                CalcTimeDataDiff(NewDataX, CH3Data, CH2Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 3
                                CalcTimeDataDiff(NewDataX, CH3Data, CH3Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 4
                                CalcTimeDataDiff(NewDataX, CH3Data, CH4Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                        End Select
                    Case 4
                        Select Case DT2Map
                            Case 1
                                CalcTimeDataDiff(NewDataX, CH4Data, CH1Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 2
                                CalcTimeDataDiff(NewDataX, CH4Data, CH2Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 3
                                CalcTimeDataDiff(NewDataX, CH4Data, CH3Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                            Case 4
                                CalcTimeDataDiff(NewDataX, CH4Data, CH4Data, NewDTDataX, DT1Data, DT2Data, TOIThreshold01, TOIThreshold02, True, DetDataMap01, DetDataMap02, FreqArrayList01, FreqArrayList02)
                        End Select
                End Select

                ' The shared X axis is sized from window 1's map and used for the difference
                ' trace.
                ReDim DetDataX(DetDataMap01.Length - 1)

                'Find freq data for pulse
                CalcFreqForPulse(FreqArrayList01)

                ' Differential phase always turns b_ApplyFreqToPhase on before the traces are
                ' computed, whatever it was set to before.
                If Globals.Measurement = Measurements.DifferentialPhase Then
                    b_ApplyFreqToPhase = True
                End If


                ' Call routine that processes the FT and PT vs. time variables
                If Globals.FreqDataValid Then
                    ' Window 1 and window 2 output arrays are each sized from their own map.
                    ReDim FTYData01(DetDataMap01.Length - 1)
                    ReDim PTYData01(DetDataMap01.Length - 1)
                    ReDim PTXData01(DetDataMap01.Length - 1)

                    ReDim FTYData02(DetDataMap02.Length - 1)
                    ReDim PTYData02(DetDataMap02.Length - 1)
                    ReDim PTXData02(DetDataMap02.Length - 1)

                    'Call routine that processes the FT and PT window 1 and window 2 vs. time variables
                    CalcFreqPhaseWithRunningAvg(DetDataMap01, FreqArrayList01, PTXData01, DetDataX, FTYData01, PTYData01)
                    ' Both calls receive the same DetDataX array, which then serves as the X axis
                    ' for the difference plots.
                    CalcFreqPhaseWithRunningAvg(DetDataMap02, FreqArrayList02, PTXData02, DetDataX, FTYData02, PTYData02)

                    If Globals.Measurement = Measurements.DifferentialFrequency Then
                        'Find frequency difference between window 1 and window 2
                        Dim FT1Data As New DoubleVector(FTYData01)
                        Dim FT2Data As New DoubleVector(FTYData02)
                        Dim DTDiffData(FTYData01.Length - 1) As Double
                        ' DoubleVector subtraction works element by element. For example, FT1 [10,
                        ' 12] minus FT2 [9, 15] gives [1, -3].
                        wfmFTDiff = (FT1Data - FT2Data)
                        wfmFTDiffXAxis = New DoubleVector(DetDataX)
                        Dim DTDiffYData(FTYData01.Length - 1) As Double
                        ' The difference vector is copied out to a plain array for the d_FTDiffY
                        ' plot field.
                        DTDiffYData = wfmFTDiff.ToArray()

                        d_FTDiffX = DetDataX
                        d_FTDiffY = DTDiffYData
                    End If

                    If Globals.Measurement = Measurements.DifferentialPhase Then
                        Dim PT1Data As New DoubleVector(PTYData01)
                        Dim PT2Data As New DoubleVector(PTYData02)
                        Dim DTDiffPhaseData(PTYData01.Length - 1) As Double
                        ' Phase difference is computed the same way, window 1 minus window 2,
                        ' sample by sample.
                        wfmPTDiff = (PT1Data - PT2Data)
                        wfmPTDiffXaxis = New DoubleVector(DetDataX)
                        DTDiffPhaseData = wfmPTDiff.ToArray()

                        d_PTDiffX = DetDataX
                        d_PTDiffY = DTDiffPhaseData
                    End If

                    ' The averaging below reuses Globals.FTAverageData and PTAverageData, the same
                    ' lists ProcessFreqVsTime fills for window 1. Here they hold difference
                    ' traces.
                    If Globals.bAverageOn Then

                        If Globals.Measurement = Measurements.DifferentialFrequency Then
                            ' Trimming here is driven by i_CurrentAverageCount, which is set from
                            ' the list count at the end of the previous averaging pass, not by the
                            ' list's current Count.
                            If i_CurrentAverageCount >= FTAverages Then            ' Start with one average data...(Remove if Count = max count)
                                Globals.FTAverageData.RemoveAt(0)
                            End If
                        End If
                        ' Only the list for the current Measurement is trimmed or appended. The
                        ' other list is left as it is.
                        If Globals.Measurement = Measurements.DifferentialPhase Then
                            If i_CurrentAverageCount >= FTAverages Then            ' Start with one average data...(Remove if Count = max count)
                                Globals.PTAverageData.RemoveAt(0)
                            End If
                        End If

                        If Globals.Measurement = Measurements.DifferentialFrequency Then
                            Dim FT1DataAvg As New DoubleVector(FTYData01)
                            Dim FT2DataAvg As New DoubleVector(FTYData02)
                            Dim DTDiffDataAvg(FTYData01.Length - 1) As Double
                            ' The difference is recomputed from the window traces into a separate
                            ' Globals vector, which is what enters the average list.
                            Globals.wfmFTDiffAvg = (FT1DataAvg - FT2DataAvg)
                            Globals.FTAverageData.Add(Globals.wfmFTDiffAvg)
                        End If
                        If Globals.Measurement = Measurements.DifferentialPhase Then
                            Dim PT1DataAvg As New DoubleVector(PTYData01)
                            Dim PT2DataAvg As New DoubleVector(PTYData02)
                            Dim DTDiffPhaseDataAvg(PTYData01.Length - 1) As Double
                            Globals.wfmPTDiffAvg = (PT1DataAvg - PT2DataAvg)
                            Globals.PTAverageData.Add(Globals.wfmPTDiffAvg)
                        End If

                        ' Only the average matching the current Measurement is computed. The other
                        ' one-element array is not used.
                        Dim FTAvgDiff(0) As Double
                        Dim PTAvgDiff(0) As Double

                        If Globals.Measurement = Measurements.DifferentialFrequency Then
                            CalculateFTTraceAverage(Globals.FTAverageData, FTAvgDiff)
                            Globals.wfmFTDiffAvgFinal = New DoubleVector(FTAvgDiff)
                        End If
                        If Globals.Measurement = Measurements.DifferentialPhase Then
                            CalculateFTTraceAverage(Globals.PTAverageData, PTAvgDiff)
                            Globals.wfmPTDiffAvgFinal = New DoubleVector(PTAvgDiff)
                        End If

                        ' The averaged difference shares DetDataX with the unaveraged difference
                        ' plot.
                        If Globals.Measurement = Measurements.DifferentialFrequency Then
                            d_FTDiffX = DetDataX
                            d_FTDiffYAvg = FTAvgDiff
                        End If
                        If Globals.Measurement = Measurements.DifferentialPhase Then
                            d_PTDiffX = DetDataX
                            d_PTDiffYAvg = PTAvgDiff
                        End If

                        ' When the measurement is not DifferentialFrequency, the count comes from
                        ' PTAverageData.
                        If Globals.Measurement = Measurements.DifferentialFrequency Then
                            i_CurrentAverageCount = Globals.FTAverageData.Count
                        Else : i_CurrentAverageCount = Globals.PTAverageData.Count
                        End If

                    End If

                End If

                ' Raised only inside the dataValid test, so no event fires when the data is not
                ' valid.
                RaiseEvent DataReadyToPlot()

            End If

        Catch ex As Exception
            ' Errors are shown as status text with a prefix, and the plot event is not raised for
            ' that pass.
            UpdateErrorStatus("Data Processing Error Diff:" & ex.Message)
        End Try
    End Sub


End Class
