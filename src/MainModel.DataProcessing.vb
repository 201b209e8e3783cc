' Reads one scope channel's waveform as 16-bit words over oSC, scales it to volts and raises
' bOVFire when it leaves ±full scale. It later turns the stored channel, detector and long
' frequency-time buffers into NMath DoubleVectors for plotting. GetChannelOVData sets dataValid,
' NewDataVolt, bOVFire and CH1Data–CH4Data, and ProcessData and ProcessLongFTData read them, so
' acquisition must come first. The processing paths end by raising a plot event and setting
' bDataPlotReady and clearing bOutForPlot. It also applies user changes to the scope, resets
' averages, picks the time unit multiplier and prepares the frequency used for phase.
Imports Agilent.TMFramework.DataStorageEngine.DSESupport.Remoting
Imports Agilent.TMFramework.Configuration.Common.Types
Imports Agilent.TMFramework.DataStorageEngine.DSESupport.Base
Imports System.Threading
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats
Imports System.Math

Partial Public Class MainModel
    Implements IMainModel


#Region "Declarations of Variables"

#Region "Events for the controller"


#End Region

    ' model variables


#End Region

#Region "Methods to be used for Model Variables"

    ''' <summary>
    ''' Sends the channel as waveform source, selects WORD format, queries the Y increment and
    ''' origin, then reads the data block. It converts each word to volts and stores the result in
    ''' the channel's CHnData. bOVFire is only ever set to True here, never cleared, so an
    ''' over-voltage stays flagged until other code resets it. Any exception from the scope I/O or
    ''' parsing is swallowed after marking the data invalid and not new.
    ''' </summary>
    Public Sub GetChannelOVData(ByVal ChanNum As Integer)
        Dim intErrorCode As Integer = 0
        Dim strErr As String = ""
        Dim NumBytes As Integer
        Dim CH1Max, CH1Min, yincrement, yorigin As Double
        Dim NumPoints As Integer
        Dim asciiDataBuffer() As Short
        Dim strResultYinc As String = ""
        yincrement = 10
        Dim strResultYOrg As String = ""
        yorigin = 0
        CH1Max = 0
        CH1Min = 0
        NumPoints = 0
        ReDim asciiDataBuffer(1)
        Dim value As Double = 0
        Dim tempvalue As Double = 0
        Dim strCHType As String = ""
        Dim chanData(1) As Double

        Try

            Select Case ChanNum
                Case 1
                    strCHType = "CHAN1"
                Case 2
                    strCHType = "CHAN2"
                Case 3
                    strCHType = "CHAN3"
                Case 4
                    strCHType = "CHAN4"
            End Select

            ' Configure the waveform format.
            oSC.WriteString(":WAV:SOUR " & strCHType, True)
            oSC.WriteString(":WAV:FORM WORD", True)

            'get yincrement and yorigin

            oSC.WriteString(":WAV:YINC?", True)
            strResultYinc = oSC.ReadString()
            ' CDbl parses the reply text; a reply that is not a number throws and ends in the
            ' Catch, which marks the data invalid.
            yincrement = CDbl(strResultYinc)
            oSC.WriteString(":WAV:YOR?", True)
            strResultYOrg = oSC.ReadString()
            yorigin = CDbl(strResultYOrg)


            ' The point count read below is only used to size a buffer that ReadIEEEBlock then
            ' replaces, so the stored length comes from the block itself.
            NumPoints = 0

            ' Tell the scope we want to learn how many points will be sent per channel.
            oSC.WriteString(":WAV:POIN?", True)

            ' Tell the scope to send us the total number of points in the waveform.
            NumPoints = CInt(oSC.ReadString())


            ' Tell the scope to send us all of the voltages contained in the waveform.
            oSC.WriteString(":WAV:DATA?", True)

            ' Read back all of the points - note that the first five will be header
            ' information embedded in the response.
            ReDim asciiDataBuffer(NumPoints - 1)
            ' BinaryType_I2 reads signed 16-bit values, matching the WORD format set above, and
            ' the returned array replaces the one sized from NumPoints.
            asciiDataBuffer = oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, True)

            ' The header information is automatically removed by the .NET converterFX 
            ' interface for use with a safe array.  All of the remaining elements contain 
            ' the voltages making up the converted waveform.

            Call ConvertWordToVoltageOV(asciiDataBuffer, yincrement, yorigin, chanData)

            ' Each case points the channel's field at chanData itself, so the ReDim just before it
            ' is overwritten at once. CH1Max and CH1Min are reused as scratch for every channel.
            Select Case ChanNum
                Case 1
                    ReDim CH1Data(chanData.Length - 1)
                    CH1Data = chanData
                    CH1Max = StatsFunctions.MaxValue(CH1Data)
                    CH1Min = StatsFunctions.MinValue(CH1Data)

                    ' Fires when either extreme leaves the symmetric band, e.g. fullScale1 = 0.5
                    ' trips on a max of 0.6 or a min of -0.6, but not on values from -0.5 to 0.5.
                    If ((CH1Max > fullScale1) Or (CH1Min < -1 * fullScale1)) Then
                        bOVFire = True
                    End If

                Case 2
                    ReDim CH2Data(chanData.Length - 1)
                    CH2Data = chanData
                    CH1Max = StatsFunctions.MaxValue(CH2Data)
                    CH1Min = StatsFunctions.MinValue(CH2Data)

                    If ((CH1Max > fullScale2) Or (CH1Min < -1 * fullScale2)) Then
                        bOVFire = True
                    End If

                Case 3
                    ReDim CH3Data(chanData.Length - 1)
                    CH3Data = chanData
                    CH1Max = StatsFunctions.MaxValue(CH3Data)
                    CH1Min = StatsFunctions.MinValue(CH3Data)

                    If ((CH1Max > fullScale3) Or (CH1Min < -1 * fullScale3)) Then
                        bOVFire = True
                    End If

                Case 4

                    ReDim CH4Data(chanData.Length - 1)
                    CH4Data = chanData
                    CH1Max = StatsFunctions.MaxValue(CH4Data)
                    CH1Min = StatsFunctions.MinValue(CH4Data)

                    If ((CH1Max > fullScale4) Or (CH1Min < -1 * fullScale4)) Then
                        bOVFire = True
                    End If


            End Select
            ' Both flags go True only after every scope read and conversion succeeded; ProcessData
            ' and ProcessVoltsVsTime check them before using the arrays.
            dataValid = True

            NewDataVolt = True

        Catch ex As Exception
            ' A failed read leaves the previous CHnData arrays in place, but dataValid = False
            ' makes ProcessData and ProcessLongFTData return without using them.
            dataValid = False
            NewDataVolt = False
        End Try

    End Sub

    ''' <summary>
    ''' Applies the linear scale volts = word × YInc + YOrg to each sample, e.g. word 1000 with YInc
    ''' 0.0001 and YOrg 0.05 gives 0.15 V. dataOut is ByRef because ReDim makes a new array the
    ''' caller must receive. An empty input gives an empty output, since ReDim to -1 makes a
    ''' zero-length array.
    ''' </summary>
    Public Sub ConvertWordToVoltageOV(ByVal dataIn() As Short, ByVal YInc As Double, ByVal YOrg As Double, ByRef dataOut() As Double)
        'data conversion here
        Dim intParam As Integer = 0

        ReDim dataOut(dataIn.Length - 1)
        For intParam = 0 To dataIn.Length - 1
            dataOut(intParam) = (dataIn(intParam) * YInc) + YOrg
        Next

    End Sub
#End Region

#Region "Commands Functions"

#Region "Reset Dispaly and Data"

    ''' <summary>
    ''' Clears the averaging buffers and restarts the count at 1, raises AverageReset, clears stored
    ''' trace values, then raises ClearDisplays. The events are raised in that order, so listeners
    ''' see the reset before the displays are cleared.
    ''' </summary>
    Private Sub ResetAverageModel()
        FTAverages = FTAverages

        FTAverageData = New ArrayList()
        PTAverageData = New ArrayList()
        FTAverageData2 = New ArrayList()
        PTAverageData2 = New ArrayList()
        PWR1AverageData = New ArrayList()
        PWR2AverageData = New ArrayList()
        i_CurrentAverageCount = 1


        RaiseEvent AverageReset()

        Call ClearTraceDataValues()

        RaiseEvent ClearDisplays()

    End Sub

    ''' <summary>
    ''' Public entry point, also called by ApplyChange whenever averaging is on.
    ''' </summary>
    Public Sub ResetAverages() Implements IMainModel.ResetAverages

        Call ResetAverageModel()

    End Sub


#End Region

#Region "Apply Changes"

    'What should happen when we click Apply when system is running
    Private Sub RequestChange()
        ' validate the change
        If (Status = StatusValues.Stopping) Then
            ' Abort - we had requested change while the system was in ProcessLastData state
            Return
        End If
        ' Empties the status text before the change is handled.
        UpdateStatus("")

        ' During a continuous sweep the change is not applied here; it is applied at once only in
        ' single-shot operation.
        If Not (bContinuousSweep) Then
            ApplyChange()
        End If
    End Sub

    'What we socould do when a change is requested
    Private Sub ApplyChange()

        ' Check whether we need to restart the system
        If Not (bScopeInitialized) Then
            ' Before the scope is initialized no setting is sent and averages are not reset.
            Return
        End If

        'ApplyChange the change
        Select Case Changes
            ' Each kind of change writes its settings and then reads them back, so the model holds
            ' the values the scope reports. A channel change also rereads horizontal settings. A
            ' Changes value outside these five sends nothing and raises no ModelUpdated.
            Case ChangeValues.Channel
                Call SetChannelParams()
                Call GetChannelParams()
                Call GetHorizontalParams()
                RaiseEvent ModelUpdated()


            Case ChangeValues.Timing
                Call SetHorizontalParams()
                Call GetHorizontalParams()
                RaiseEvent ModelUpdated()
            Case ChangeValues.Trigger
                Call SetTriggerParams()
                Call GetTriggerParams()
                RaiseEvent ModelUpdated()
            Case ChangeValues.Mode
                Call SetModeParams()
                Call GetSystemParams()
                RaiseEvent ModelUpdated()
            Case ChangeValues.Measurement
                Call SetMeasParams()
                Call GetMeasParams()
                RaiseEvent ModelUpdated()
        End Select

        ' After any applied change the running averages restart, so averaged data from before the
        ' new settings is discarded.
        If bAverageOn Then
            Call ResetAverages()
        End If

    End Sub

    ''' <summary>
    ''' Public entry point for the Apply action. It returns without effect while Status is Stopping.
    ''' </summary>
    Public Sub RequestChangeToModel() Implements IMainModel.RequestChangeToModel
        Call RequestChange()

    End Sub

#End Region

#Region "Preset and Freeze Scale"

    ''' <summary>
    ''' Delegates to PresetState with no extra checks.
    ''' </summary>
    Public Sub Preset() Implements IMainModel.Preset
        'Preset button behaviour: 
        ' user can click Preset button 
        ' methods that need to be called: 
        '   Call PresetState()


        Call PresetState()
    End Sub

    ''' <summary>
    ''' Delegates to AutoRangeScope.
    ''' </summary>
    Public Sub AutoRangeActiveChannels() Implements IMainModel.AutoRangeActiveChannels

        Call AutoRangeScope()

    End Sub


#End Region


#End Region

    ''' <summary>
    ''' Pairs a multiplier with its unit label: 0 gives 1,000,000 and "us", 1 gives 1000 and "ms",
    ''' and any other index gives 1 and "s". For example, 0.0025 times 1,000,000 is 2500 us.
    ''' </summary>
    Public Sub ChangeTimeUnits() Implements IMainModel.ChangeTimeUnits
        ' user can select TimeUnit in OptionsSelector

        Select Case i_TimeUnits

            Case 0 ' us
                TimeMult = 1000000
                sTimeUnits = "us"
            Case 1 ' ms
                TimeMult = 1000
                sTimeUnits = "ms"
            Case Else
                TimeMult = 1 ' s
                sTimeUnits = "s"
        End Select

    End Sub

#Region "Radar Frequency Phase Detection Methods"

    ''' <summary>
    ''' A zero set value falls back to the last applied frequency, and smoothing is raised to at
    ''' least 8. Both apply flags are set before FrequencyAppliedToPhase is raised.
    ''' </summary>
    Private Sub ApplyFreq()


        If d_FreqSetValueForPhase = 0 Then d_FreqSetValueForPhase = d_LastFreqValue

        b_ApplyFreqToPhase = True

        If i_SmoothingFactor < 8 Then i_SmoothingFactor = 8


        b_ApplySmoothing = True

        ' Converts to MHz and rounds to four decimals for the label. For example 9,412,345,678
        ' becomes 9412.345678, then times 10,000 and Round gives 94,123,457, so the label reads
        ' "9412.3457 MHz". d_FreqSlopeValue keeps the unrounded MHz value.
        Dim PhaseFreqLocal As Double = d_FreqSetValueForPhase / 1000000

        Try
            s_FreqAppliedForPhase = (Round(PhaseFreqLocal * 10000) / 10000) & " MHz"
            d_FreqSlopeValue = d_FreqSetValueForPhase / 1000000
        Catch ex As Exception

        End Try

        ' Only a nonzero frequency is remembered, so a zero never replaces the fallback used
        ' above.
        If Not d_FreqSetValueForPhase = 0 Then d_LastFreqValue = d_FreqSetValueForPhase
        RaiseEvent FrequencyAppliedToPhase()


    End Sub

    Public Sub ApplyFrequencyToPhase() Implements IMainModel.ApplyFrequencyToPhase

        Call ApplyFreq()

    End Sub


#End Region

#Region "Data"

#Region "Process Data"


    ''' <summary>
    ''' Returns early on invalid data. It reports over-voltage and pauses 100 ms in continuous
    ''' sweep, refreshes time axes for new data, then runs the processor for the current
    ''' measurement. The ready and out-for-plot flags are set whichever case ran.
    ''' </summary>
    Private Sub ProcessData()

        ' retrieve data

        If Not dataValid Then
            Return
        End If

        'need to check bits to see if OV fired
        If bOVFire Then
            RaiseEvent OVUpdated()

            UpdateStatus("Channel Over Voltage")
            If bContinuousSweep Then
                Thread.Sleep(100)
            End If
        End If

        Dim addTitleLater As Double

        addTitleLater = 0
        If b_FreezeScale = True Then
        End If

        ' Four or fewer points across all four channels, e.g. four single-element arrays, count as
        ' no data, and processing stops before any measurement.
        If CH1Data.Length + CH2Data.Length + CH3Data.Length + CH4Data.Length <= 4 Then
            UpdateStatus("No Data Available to Process")
            Exit Sub

        End If

        'Check status before processing all data

        If Status = StatusValues.Stopping Then
            ' Abort - we had requested change while the system was in ProcessLastData state
            Return
        End If

        ' Time axes are rebuilt only for newly read voltages, and the detector axis only when a
        ' detector trace is shown.
        If NewDataVolt = True Then

            ApplyTimeScale(CHDataX, NewDataX)

            If ShowDT1 = True Or ShowDT2 = True Then
                ApplyTimeScale(DTDataX, NewDTDataX)
            End If

        End If

        ' Frequency and Phase share one processor, and both differential measurements share
        ' another. A value matching no case processes nothing but still marks the plot ready
        ' below.
        Select Case Measurement

            Case Measurements.VoltsVersusTime ' apply measurements 
                Call ProcessVoltsVsTime()

            Case Measurements.PowerVersusTime
                Call ProcessPwrVsTime()

            Case Measurements.FrequencyVersusTime
                Call ProcessFreqVsTime()
            Case Measurements.PhaseVersusTime
                Call ProcessFreqVsTime()

            Case Measurements.DifferentialFrequency
                Call ProcessFreqVsTimeDiff()
            Case Measurements.DifferentialPhase
                Call ProcessFreqVsTimeDiff()


        End Select

        bDataPlotReady = True
        bOutForPlot = False

    End Sub

    ''' <summary>
    ''' For each shown channel it joins the buffered frequency chunks and time chunks into one
    ''' vector each and divides the frequency by 1,000,000. It time-scales the axis and stores both
    ''' for plotting. In differential mode it also forms the difference of two channels. Any
    ''' exception goes to the outer handler, which reports it and leaves bDataPlotReady unchanged.
    ''' </summary>
    Private Sub ProcessLongFTData()


        Dim lenFT1 As Integer


        If Not dataValid Then

            Return

        End If


        Try


            'need to check bits to see if OV fired
            If bOVFire Then
                RaiseEvent OVUpdated()

                UpdateStatus("Channel Over Voltage")
                If bContinuousSweep Then
                    Thread.Sleep(100)
                End If
            End If

            Dim addTitleLater As Double

            addTitleLater = 0
            Dim startCntr As Integer = 0


            If ShowRF1 Then

                'convert ArrayList into double vector

                Dim FTSList As Double() = DirectCast(FreqList1(0), Double())

                Dim dvFT1 As DoubleVector
                dvFT1 = New DoubleVector(FTSList)

                Dim FTSTimeList As Double() = DirectCast(TimeList1(0), Double())
                Dim dvFT1Time As DoubleVector
                dvFT1Time = New DoubleVector(FTSTimeList)

                ' Chunks are appended in index order, and each time chunk is paired with the
                ' frequency chunk of the same index. For example chunks of 1000, 1000 and 500
                ' points yield 2500-point vectors.
                For startCntr = 1 To FreqList1.Count - 1 Step 1

                    Dim myFreqList As Double() = DirectCast(FreqList1(startCntr), Double())
                    Dim myTimeList As Double() = DirectCast(TimeList1(startCntr), Double())

                    Dim dvCurrentFT1FreqList As DoubleVector = New DoubleVector(myFreqList)

                    dvFT1 = dvFT1.Append(dvCurrentFT1FreqList)

                    Dim dvCurrentFT1TimeList As DoubleVector = New DoubleVector(myTimeList)

                    dvFT1Time = dvFT1Time.Append(dvCurrentFT1TimeList)

                    FreqList1(startCntr) = 0
                    TimeList1(startCntr) = 0

                Next

                ' New lists empty the buffers, so the next call processes only chunks gathered
                ' after this one.
                FreqList1 = New ArrayList
                TimeList1 = New ArrayList


                ' Scales every sample down by one million, e.g. 2,400,000,000 becomes 2400.
                dvFT1 = CenterSpace.NMath.Core.DoubleVector.Divide(dvFT1, 1000000)

                wfmFT1 = dvFT1
                ReDim d_FT1DataX(wfmFT1.Length - 1)
                ReDim d_FT1DataY(wfmFT1.Length - 1)


                ' wfmFTXAxis is built from the time array before ApplyTimeScale runs on that
                ' array. Each shown channel rebuilds wfmFTXAxis, so the last shown channel sets
                ' it.
                d_FT1DataX = dvFT1Time.ToArray() 'take the values to plot
                wfmFTXAxis = New DoubleVector(d_FT1DataX)
                ApplyTimeScale(d_FT1DataX, d_FT1DataX)

                d_FT1DataY = wfmFT1.ToArray 'take the values to plot

            End If


            ' Same joining and scaling as channel 1, using FreqList2 and TimeList2 into wfmFT2 and
            ' the d_FT2 arrays.
            If ShowRF2 Then
                'convert ArrayList into double vector

                Dim FTSList As Double()
                FTSList = DirectCast(FreqList2(0), Double())

                Dim dvFT2 As DoubleVector
                dvFT2 = New DoubleVector(FTSList)


                Dim FTSTimeList As Double()
                FTSTimeList = DirectCast(TimeList2(0), Double())
                Dim dvFT2Time As DoubleVector
                dvFT2Time = New DoubleVector(FTSTimeList)

                For startCntr = 1 To FreqList2.Count - 1 Step 1

                    Dim myFreqList As Double() = DirectCast(FreqList2(startCntr), Double())
                    Dim myTimeList As Double() = DirectCast(TimeList2(startCntr), Double())

                    Dim dvCurrentFT2FreqList As DoubleVector = New DoubleVector(myFreqList)

                    dvFT2 = dvFT2.Append(dvCurrentFT2FreqList)

                    Dim dvCurrentFT2TimeList As DoubleVector = New DoubleVector(myTimeList)

                    dvFT2Time = dvFT2Time.Append(dvCurrentFT2TimeList)

                    FreqList2(startCntr) = 0
                    TimeList2(startCntr) = 0

                Next

                FreqList2 = New ArrayList
                TimeList2 = New ArrayList


                dvFT2 = CenterSpace.NMath.Core.DoubleVector.Divide(dvFT2, 1000000)

                wfmFT2 = dvFT2
                ReDim d_FT2DataX(wfmFT2.Length - 1)
                ReDim d_FT2DataY(wfmFT2.Length - 1)


                d_FT2DataX = dvFT2Time.ToArray  'take the values to plot
                wfmFTXAxis = New DoubleVector(d_FT2DataX)
                ApplyTimeScale(d_FT2DataX, d_FT2DataX)

                d_FT2DataY = wfmFT2.ToArray 'take the values to plot

            End If


            ' Same steps for channel 3, but the result is stored in wfmFT1, so with channels 1 and
            ' 3 both shown wfmFT1 ends holding channel 3.
            If ShowRF3 Then

                'convert ArrayList into double vector

                Dim FTSList As Double()

                FTSList = DirectCast(FreqList3(0), Double())

                Dim dvFT1 As DoubleVector
                dvFT1 = New DoubleVector(FTSList)

                Dim FTSTimeList As Double()
                FTSTimeList = DirectCast(TimeList3(0), Double())
                Dim dvFT1Time As DoubleVector
                dvFT1Time = New DoubleVector(FTSTimeList)

                For startCntr = 1 To FreqList3.Count - 1 Step 1

                    Dim myFreqList As Double() = DirectCast(FreqList3(startCntr), Double())
                    Dim myTimeList As Double() = DirectCast(TimeList3(startCntr), Double())

                    Dim dvCurrentFT1FreqList As DoubleVector = New DoubleVector(myFreqList)

                    dvFT1 = dvFT1.Append(dvCurrentFT1FreqList)

                    Dim dvCurrentFT1TimeList As DoubleVector = New DoubleVector(myTimeList)

                    dvFT1Time = dvFT1Time.Append(dvCurrentFT1TimeList)

                    FreqList3(startCntr) = 0
                    TimeList3(startCntr) = 0

                Next

                FreqList3 = New ArrayList
                TimeList3 = New ArrayList


                dvFT1 = CenterSpace.NMath.Core.DoubleVector.Divide(dvFT1, 1000000)

                wfmFT1 = dvFT1
                ReDim d_FT3DataX(wfmFT1.Length - 1)
                ReDim d_FT3DataY(wfmFT1.Length - 1)


                d_FT3DataX = dvFT1Time.ToArray()   'take the values to plot
                wfmFTXAxis = New DoubleVector(d_FT3DataX)
                ApplyTimeScale(d_FT3DataX, d_FT3DataX)

                d_FT3DataY = wfmFT1.ToArray 'take the values to plot

            End If


            ' Same steps for channel 4, stored in wfmFT2, so with channels 2 and 4 both shown
            ' wfmFT2 ends holding channel 4.
            If ShowRF4 Then
                'convert ArrayList into double vector

                Dim FTSList As Double()

                FTSList = DirectCast(FreqList4(0), Double())

                Dim dvFT2 As DoubleVector
                dvFT2 = New DoubleVector(FTSList)

                Dim FTSTimeList As Double()
                FTSTimeList = DirectCast(TimeList4(0), Double())
                Dim dvFT2Time As DoubleVector
                dvFT2Time = New DoubleVector(FTSTimeList)


                For startCntr = 1 To FreqList4.Count - 1 Step 1

                    Dim myFreqList As Double() = DirectCast(FreqList4(startCntr), Double())
                    Dim myTimeList As Double() = DirectCast(TimeList4(startCntr), Double())

                    Dim dvCurrentFT2FreqList As DoubleVector = New DoubleVector(myFreqList)

                    dvFT2 = dvFT2.Append(dvCurrentFT2FreqList)

                    Dim dvCurrentFT2TimeList As DoubleVector = New DoubleVector(myTimeList)

                    dvFT2Time = dvFT2Time.Append(dvCurrentFT2TimeList)

                    FreqList4(startCntr) = 0
                    TimeList4(startCntr) = 0

                Next

                FreqList4 = New ArrayList
                TimeList4 = New ArrayList


                dvFT2 = CenterSpace.NMath.Core.DoubleVector.Divide(dvFT2, 1000000)

                wfmFT2 = dvFT2
                ReDim d_FT4DataX(wfmFT2.Length - 1)
                ReDim d_FT4DataY(wfmFT2.Length - 1)


                d_FT4DataX = dvFT2Time.ToArray()   'take the values to plot
                wfmFTXAxis = New DoubleVector(d_FT4DataX)
                ApplyTimeScale(d_FT4DataX, d_FT4DataX)

                d_FT4DataY = wfmFT2.ToArray 'take the values to plot


            End If


            Dim diffError As Boolean = False

            ' DT1Map and DT2Map choose two channels by number 1 to 4. The plotted difference is
            ' DT2 minus DT1, e.g. 2400.5 − 2400.2 = 0.3, and it uses the DT1 channel's time axis.
            ' A map value outside 1 to 4 leaves that side as the 11-element zero vector made from
            ' theData(10).
            If b_DiffMode Then

                Dim theData(10) As Double
                Dim dvDT1 As New DoubleVector(theData)
                Dim dvDT2 As New DoubleVector(theData)

                Dim dvData As New DoubleVector(theData)

                Try

                    Select Case DT1Map
                        Case 1  'channel 1
                            dvDT1 = New DoubleVector(d_FT1DataY)
                            ReDim theData(d_FT1DataY.Length - 1)
                            ReDim d_DiffABDataX(d_FT1DataX.Length - 1)
                            d_DiffABDataX = d_FT1DataX
                        Case 2
                            dvDT1 = New DoubleVector(d_FT2DataY)
                            ReDim theData(d_FT2DataY.Length - 1)
                            ReDim d_DiffABDataX(d_FT2DataX.Length - 1)
                            d_DiffABDataX = d_FT2DataX

                        Case 3
                            dvDT1 = New DoubleVector(d_FT3DataY)
                            ReDim theData(d_FT3DataY.Length - 1)
                            ReDim d_DiffABDataX(d_FT3DataX.Length - 1)
                            d_DiffABDataX = d_FT3DataX
                        Case 4
                            dvDT1 = New DoubleVector(d_FT4DataY)
                            ReDim theData(d_FT4DataY.Length - 1)
                            ReDim d_DiffABDataX(d_FT4DataX.Length - 1)
                            d_DiffABDataX = d_FT4DataX

                    End Select

                    Select Case DT2Map
                        Case 1  'channel 1
                            dvDT2 = New DoubleVector(d_FT1DataY)
                        Case 2
                            dvDT2 = New DoubleVector(d_FT2DataY)
                        Case 3
                            dvDT2 = New DoubleVector(d_FT3DataY)
                        Case 4
                            dvDT2 = New DoubleVector(d_FT4DataY)

                    End Select

                    dvData = DoubleVector.Subtract(dvDT2, dvDT1)

                    theData = dvData.ToArray()

                    ReDim d_DiffABDataY(theData.Length - 1)


                    d_DiffABDataY = theData   'take the values to plot

                Catch ex As Exception

                    ' Any exception in the subtraction block is shown with both channel numbers,
                    ' and it suppresses DataReadyToPlotCW below. The ready flags are still set.
                    UpdateErrorStatus("Differential Signal Mismatch.  " &
                                      "Verify both signals are present: " &
                                      "Channel " & DT1Map & " and Channel " & DT2Map)
                    diffError = True

                End Try


            End If

            If Not diffError Then
                RaiseEvent DataReadyToPlotCW()

            End If

            bDataPlotReady = True
            bOutForPlot = False


        Catch ex As Exception
            UpdateErrorStatus("Long FT Data Plot Error:" & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' For each shown channel with more than one sample, wraps CHnData in wfmVoltN, adding offsetN
    ''' to every sample when it is nonzero. For example an offset of 0.2 turns −0.05 into 0.15.
    ''' Every shown channel sets the shared X axis from NewDataX, and the detector traces use
    ''' NewDTDataX.
    ''' </summary>
    Private Sub ProcessVoltsVsTime()

        Try
            If NewDataVolt = True Then

                If ShowRF1 Then

                    ' A channel holding one sample or none is skipped, so its previous wfmVolt1
                    ' vector stays in place.
                    If CH1Data.Length > 1 Then
                        If offset1 <> 0 Then


                            Dim dvCH1Data As New DoubleVector(CH1Data) 'take the values to plot

                            Dim offsetDVCH1Data As DoubleVector = DoubleVector.Add(dvCH1Data, offset1)

                            wfmVolt1 = offsetDVCH1Data

                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        Else
                            wfmVolt1 = New DoubleVector(CH1Data) 'take the values to plot
                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        End If
                    End If

                End If
                If ShowRF2 Then

                    If CH2Data.Length > 1 Then
                        If offset2 <> 0 Then

                            Dim dvCH2Data As New DoubleVector(CH2Data)

                            Dim offsetDVCH2Data As DoubleVector = DoubleVector.Add(dvCH2Data, offset2)

                            wfmVolt2 = offsetDVCH2Data 'take the values to plot

                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        Else

                            wfmVolt2 = New DoubleVector(CH2Data) 'take the values to plot
                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        End If
                    End If
                End If

                If ShowRF3 Then

                    If CH3Data.Length > 1 Then
                        If offset3 <> 0 Then

                            Dim dvCH3Data As New DoubleVector(CH3Data)

                            Dim offsetDVCH3Data As DoubleVector = DoubleVector.Add(dvCH3Data, offset3)

                            wfmVolt3 = offsetDVCH3Data 'take the values to plot

                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        Else
                            wfmVolt3 = New DoubleVector(CH3Data) 'take the values to plot
                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        End If
                    End If

                End If

                If ShowRF4 Then

                    If CH4Data.Length > 1 Then
                        If offset4 <> 0 Then


                            Dim dvCH4Data As New DoubleVector(CH4Data)

                            Dim offsetDVCH4Data As DoubleVector = DoubleVector.Add(dvCH4Data, offset4)

                            wfmVolt4 = offsetDVCH4Data 'take the values to plot

                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        Else
                            wfmVolt4 = New DoubleVector(CH4Data) 'take the values to plot
                            wfmVoltXAxis = New DoubleVector(NewDataX)
                        End If
                    End If
                End If

                ' Detector traces are wrapped without any offset.
                If ShowDT1 Then
                    If DT1Data.Length > 1 Then
                        wfmDet1 = New DoubleVector(DT1Data)

                        wfmDetXAxis = New DoubleVector(NewDTDataX)
                    End If
                End If

                If ShowDT2 Then
                    If DT2Data.Length > 1 Then
                        wfmDet2 = New DoubleVector(DT2Data)
                        wfmDetXAxis = New DoubleVector(NewDTDataX)
                    End If
                End If


            End If

            ' Raised even when NewDataVolt is False, in which case the previously built vectors
            ' are plotted again.
            RaiseEvent DataReadyToPlot()
        Catch ex As Exception
            ' Only the error message reaches the status, and DataReadyToPlot is not raised for
            ' this pass.
            UpdateErrorStatus("Data Processing Error: " & ex.Message)
        End Try


    End Sub

#End Region

#End Region

End Class
