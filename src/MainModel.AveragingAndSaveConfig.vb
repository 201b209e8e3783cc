' Turns raw capture data and current settings into display-ready values, then writes those
' settings to an XML file. CalcFreqPhaseWithRunningAvg takes a list of crossing times and produces
' interval, frequency and phase sequences, averaged in fixed-size blocks. It can also replace the
' phase with its deviation from an ideal signal at a set frequency. CalculateFTTraceAverage sums a
' set of traces after AdjustWaveform forces each one to the first trace's length.
' UpdateProgressBarStatus turns the acquisition object's counters into a capped percentage and
' raises an event. SaveConfig reads class fields and Globals, encodes them as numeric codes and
' writes them as XML elements in a fixed order.
Imports NineRays.Win.Widgets
Imports System.Xml
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Core.NMathFunctions
Imports CenterSpace.NMath.Analysis.NMathAnalysisFunctions
Imports CenterSpace.NMath.Stats
Imports System.Math
#Region "Using Statements"
#End Region ' Using statements


Partial Public Class MainModel
    Implements IMainModel


#Region "Global Variables"

    ' OTHER FLAGS

    ' PHASE MODIFICATION SETTINGS TO MODIFY PHASE CURVES FOR BIAS


    ' IF sub-sampling

    ' Interactive cursor control settings and constants



#End Region ' Global Variables


#Region "Common Routines"
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' This is for a running average of Frequency and Phase.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Sub CalcFreqPhaseWithRunningAvg(ByVal TData() As Double, ByVal PulseList As ArrayList, ByRef TIData() As Double, ByRef NTimeData() As Double, ByRef FAvgData() As Double, ByRef PhData() As Double)

        ' Works in three passes over TData. The first pass builds intervals, clamped frequencies
        ' and a stepped phase, 180 degrees per crossing. The second pass averages frequency in
        ' non-overlapping blocks of i_SmoothingFactor samples. The optional third pass replaces
        ' PhData with the block-averaged deviation from an ideal crossing spacing. TData needs at
        ' least two entries. TIData and PhData are never resized here before the first pass, so
        ' the caller must size each to at least TData.Length.
        Dim PhaseTime As Double
        Dim UponEntry As Double
        Dim d_ZeroPhase As Double
        Dim d_ZeroFreq As Double
        Dim TIDataOffset() As Double
        Dim PhInit As Double
        Dim TimeDelta As Double
        Dim PhAvg As Double
        Dim SmoothCount As Integer
        Dim FAvg As Double
        Dim PhAvgDiff As Double
        Dim Freq() As Double
        Dim AvgPhase As Double
        Dim PRI() As Double           'This stores a list of the individual PRI values for all pulses in a frame.
        Dim PulWfmMax As Double
        Dim PulWfmMin As Double
        Dim NumPRIPeriods As Integer
        Dim PRIPeriodCount As Integer
        Dim k As Integer
        Dim B As Integer
        Dim D As Integer
        Dim f As Integer
        Dim biasslope As Double
        Dim Increment As Double
        Dim BiasPhase() As Double
        Dim DiffPhData() As Double
        Dim AccruedAvgPhase As Double
        Dim PhBias As Double
        Dim PhBiasinfo As Double
        Dim localtempPhase() As Double


        d_ZeroPhase = 0.0
        UponEntry = 0.0
        PhaseTime = 0.0
        ' Holds pi times the time elapsed since TData(0), one entry per sample. Only the
        ' frequency-to-phase bias pass reads it.
        ReDim TIDataOffset(TData.Length - 1)
        PhInit = 0.0
        Dim FirstSegmentTimeOffset As Double = TData(0)
        TimeDelta = 0.0
        PhAvg = 0.0
        ' The smoothing factor is both the block size and the divisor for every average below, so
        ' it must be at least 1.
        SmoothCount = i_SmoothingFactor
        FAvg = 0.0
        PhAvgDiff = 0.0

        'The array list PulseList stores a pointer to the individual PRI's of all of the 'valid' pulses in a frame.
        ReDim FAvgData(TData.Length - SmoothCount - 1)
        ' Both arrays are sized as an upper bound here and trimmed to the real block count after
        ' the averaging loop.
        ReDim NTimeData(TData.Length - SmoothCount - 1)
        ReDim Freq(TData.Length - 1)
        AvgPhase = 0.0
        ' One PRI entry per PulseList element. When the list is empty, PRI has no entries and
        ' every later phase step falls back to 180 degrees.
        ReDim PRI(PulseList.Count - 1)
        For k = 0 To PulseList.Count - 1
            'PulseList : each element is a sequence of individual waveforms
            PulWfmMax = StatsFunctions.MaxValue(PulseList.Item(k))
            PulWfmMin = StatsFunctions.MinValue(PulseList.Item(k))
            ' Spread of the element's values divided by its count. For example, values from 100 to
            ' 190 in 10 entries give (190 - 100) / 10 = 9.
            PRI(k) = (PulWfmMax - PulWfmMin) / PulseList.Item(k).length
            'PRI(k) contains the average interval between the waveforms within each pulse.
        Next k

        PRIPeriodCount = 0
        d_ZeroFreq = 0.0
        ' Iterates up to the second-to-last sample because each interval needs the next timestamp.
        ' The final entries are filled in after the loop.
        For B = 0 To TData.Length - 2
            TIData(B) = TData(B + 1) - TData(B)
            'Calculate the frequency in MHz.  Using freq=1/(2*time)

            d_ZeroFreq = 1 / (2 * TIData(B))
            ' Computes 1/(2*interval) and clamps it to the valid range, after scaling both limits
            ' down by 1,000,000. An interval of 0.25 gives 2. A zero interval makes the Double
            ' division return +Infinity, which the first case clamps to the maximum.
            Select Case d_ZeroFreq
                Case Is > d_MaxValidFrequency / 1000000
                    Freq(B) = d_MaxValidFrequency / 1000000
                Case Is < d_MinValidFrequency / 1000000
                    Freq(B) = d_MinValidFrequency / 1000000
                Case Else
                    Freq(B) = d_ZeroFreq
            End Select
            TimeDelta = TData(B) - FirstSegmentTimeOffset
            TIDataOffset(B) = Math.PI * TimeDelta  'cached value.
            ' PhData(B) takes the accumulated phase before this sample's step, so PhData(0) is
            ' always 0.
            PhData(B) = UponEntry

            ' A normal crossing adds 180 degrees. A gap longer than five times the current PRI
            ' entry adds 180 degrees for each PRI period it spans. Each such gap moves on to the
            ' next PRI entry; once the entries run out, only 180-degree steps are added.
            If B > 0 Then
                If PRIPeriodCount > PRI.Length - 1 Then
                    UponEntry += 180.0
                Else
                    If TIData(B) > 5 * PRI(PRIPeriodCount) Then
                        ' Example: with PRI = 10, an interval of 47 is not above 50 and adds 180.
                        ' An interval of 62 gives Round(6.2) = 6, so it adds 1080 and the next gap
                        ' is tested against PRI(1).
                        NumPRIPeriods = CInt(Math.Round(TIData(B) / PRI(PRIPeriodCount)))
                        PRIPeriodCount += 1
                        UponEntry += 180 * NumPRIPeriods
                    Else
                        UponEntry += 180.0
                    End If
                End If
            Else
                UponEntry += 180.0
            End If
        Next B
        ' The last sample has no successor. Its interval, frequency and offset copy the previous
        ' entry, and its phase continues one more 180-degree step.
        TIData(TData.Length - 1) = TIData(TData.Length - 2)
        Freq(TData.Length - 1) = Freq(TData.Length - 2)
        PhData(TData.Length - 1) = PhData(TData.Length - 2) + 180.0
        TIDataOffset(TData.Length - 1) = TIDataOffset(TData.Length - 2)

        ' Calculate moving averages
        For D = 0 To TData.Length - SmoothCount - 1 Step SmoothCount
            ' The outer loop steps by SmoothCount, so the blocks do not overlap. Each block's
            ' frequency mean is stored with the block's first timestamp. With 10 samples and
            ' SmoothCount 3, D takes 0, 3 and 6, giving three averages; sample 9 is dropped.
            For f = 0 To SmoothCount - 1
                FAvg += Freq(D + f)
            Next f
            ' PhAvg is a Double used as the output index; VB converts it to an integer index
            ' implicitly.
            FAvgData(PhAvg) = FAvg / SmoothCount
            NTimeData(PhAvg) = TData(D)
            PhAvg = PhAvg + 1
            FAvg = 0.0
        Next D

        ' Trims the arrays from their upper-bound size down to the number of blocks actually
        ' written. In the example above, that is 7 slots down to 3.
        ReDim Preserve FAvgData(0 To (PhAvg - 1))
        ReDim Preserve NTimeData(0 To (PhAvg - 1))


        ' When enabled, the stepped phase from the first pass is discarded. It is replaced by the
        ' deviation of each crossing from an ideal signal at d_FreqSlopeValue.
        If bApplyFrequencyToPhase Then
            biasslope = d_FreqSlopeValue
            ' Increment is the ideal spacing between crossings, half a period: a slope value of 2
            ' gives 0.25.
            Increment = 1.0 / biasslope / 2
            BiasPhase = New Double(TData.Length - 1) {}
            DiffPhData = New Double(TData.Length - 1) {}
            AccruedAvgPhase = 0.0
            TimeDelta = 0.0
            d_ZeroPhase = 0.0
            PhBiasinfo = 0.0
            PhBias = 0.0
            PhAvg = 0.0
            For B = 0 To TData.Length - 2
                TimeDelta = PhAvg * Increment
                ' BiasPhase is pi times the time the PhAvg-th ideal crossing would take since the
                ' last reset, in the same pi-scaled form as TIDataOffset.
                BiasPhase(B) = Math.PI * TimeDelta

                PhBias = TIDataOffset(B) - AccruedAvgPhase
                ' Measured pi-scaled elapsed time since the last reset, minus the ideal. PhBias
                ' holds the same difference without the ideal term.
                PhBiasinfo = TIDataOffset(B) - AccruedAvgPhase - BiasPhase(B)

                ' Multiplying by slope/0.5 turns pi*dt into radians, and 360/(2*pi) turns radians
                ' into degrees; the sign is then flipped. Example: slope 1, crossing 3 expected at
                ' 1.5 but seen at 1.6, gives pi*0.1*2 rad = 36 degrees, stored as -36.
                DiffPhData(B) = PhBiasinfo * biasslope / 0.5 * (360 / (2 * Math.PI)) * -1
                PhAvg = PhAvg + 1

                PhBiasinfo = TIDataOffset(B + 1) - TIDataOffset(B)
                ' A pi-scaled gap above Globals.PhaseReset restarts the reference. The next sample
                ' is measured from its own time, with the crossing count reset to 0, so its
                ' deviation comes out 0.
                If PhBiasinfo > Globals.PhaseReset Then
                    AccruedAvgPhase = TIDataOffset(B + 1)
                    PhAvg = 0
                End If

            Next B
            DiffPhData(TData.Length - 1) = DiffPhData(TData.Length - 2)
            ' Rebinds the caller's ByRef array to the deviation array. After averaging, PhData has
            ' one entry per block when this flag is on, but TData.Length entries when it is off.
            PhData = DiffPhData
            localtempPhase = New Double(TData.Length - 1) {}
            PhAvg = 0.0
            ' Same non-overlapping block averaging as the frequency pass, with the same block
            ' count and dropped tail samples.
            For D = 0 To PhData.Length - SmoothCount - 1 Step SmoothCount
                For f = 0 To SmoothCount - 1
                    PhAvgDiff += PhData(D + f)
                Next f
                localtempPhase(PhAvg) = PhAvgDiff / SmoothCount
                PhAvg = PhAvg + 1
                PhAvgDiff = 0.0
            Next D
            ' Trims the scratch array to the block count, then hands it back through PhData. The
            ' ReDim of PhData is overwritten by the assignment that follows.
            ReDim Preserve localtempPhase(PhAvg - 1)
            ReDim PhData(PhAvg - 1)
            PhData = localtempPhase

        End If

    End Sub  ' CalcFreqPhaseWithRunningAvg

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' This is routine to calculate the average of an FT trace. 
    '  these FT traces are the dBm readings only.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub CalculateFTTraceAverage(ByVal wfmAryList As ArrayList, ByRef AverageData() As Double)

        Dim nbrPointsInList As Integer
        Dim itCnt As Integer = 0
        nbrPointsInList = 0
        Dim avgLength As Integer
        Dim listItem As DoubleVector

        ' The first trace is both the starting sum and the reference length. An empty list fails
        ' here, because ArrayList.Item(0) throws.
        Dim Accumulation As DoubleVector = DirectCast(wfmAryList.Item(0), DoubleVector)
        nbrPointsInList = Accumulation.Length
        For itCnt = 1 To wfmAryList.Count - 1
            listItem = DirectCast(wfmAryList.Item(itCnt), DoubleVector)
            ' Traces of a different length are truncated, or padded with their last value, to the
            ' first trace's length before adding. Only the local reference is replaced; the
            ' ArrayList entries keep their original vectors.
            If listItem.Length <> Accumulation.Length Then
                AdjustWaveform(nbrPointsInList, listItem)
            End If
            Accumulation = DoubleVector.Add(Accumulation, listItem)
        Next itCnt

        ' Divides the element-wise sum by the trace count. The values are averaged as stored, so
        ' dBm readings are averaged in dB, not in linear power.
        Accumulation = DoubleVector.Divide(Accumulation, wfmAryList.Count)
        avgLength = Accumulation.Length
        ReDim AverageData(avgLength - 1)
        AverageData = Accumulation.ToArray

    End Sub ' CalculateFTTraceAverage

    ''''''''''''''''''''''''''''''''''''''''''''''
    ' Adjusts a waveform to the given number of points
    ''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AdjustWaveform(ByVal defaultPoints As Integer, ByRef wfmInOut As DoubleVector)

        ' Adjust selected wfms to default points.
        Dim selected As Integer
        ' Works on a plain array copy of the vector and returns the result as a new DoubleVector
        ' through the ByRef argument.
        Dim val As DoubleVector = wfmInOut
        Dim fringeAmplArr(val.Length) As Double
        selected = 0

        fringeAmplArr = val.ToArray
        ' Longer inputs are cut to defaultPoints. For shorter or equal inputs, ReDim Preserve
        ' keeps the existing values and the loop fills the new slots.
        If fringeAmplArr.Length > defaultPoints Then

            ReDim Preserve fringeAmplArr(defaultPoints - 1)
        Else
            ReDim Preserve fringeAmplArr(defaultPoints - 1)
            For selected = val.Length To defaultPoints - 1
                ' Pads with the last original value: [1, 2, 3] adjusted to 5 points becomes [1, 2,
                ' 3, 3, 3]. For an empty input the index is 0, which after the ReDim holds 0.0.
                fringeAmplArr(selected) = fringeAmplArr(Math.Max(val.Length - 1, 0))
            Next selected
        End If
        wfmInOut = New DoubleVector(fringeAmplArr)

    End Sub ' AdjustWaveform

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' A routine to apply the time scale multiplier, whatever is current
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Sub ApplyTimeScale(ByVal TimeAxisIn As Double(), ByRef TimeAxisOut As Double())

        Dim d_TimeAxisauxPoints As New DoubleVector(TimeAxisIn)

        ' Every time value is multiplied by the current Globals.TimeMult. The output is a new
        ' array, so the input is left unchanged.
        d_TimeAxisauxPoints = DoubleVector.Multiply(d_TimeAxisauxPoints, Globals.TimeMult)
        ReDim TimeAxisOut(d_TimeAxisauxPoints.Length - 1)
        TimeAxisOut = d_TimeAxisauxPoints.ToArray

    End Sub ' ApplyTimeScale

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Establish connection to acquisition thread's data members, if necessary, to this model's data members.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub UpdateProgressBarStatus()

        ' Copies the acquisition object's maximum and current counters into this model's fields,
        ' so listeners read them from the model.
        i_ProgressBarMax = myCWAcquire.ProgMax

        i_ProgressBarSet = myCWAcquire.ProgVal

        Dim onePercent As Double = i_ProgressBarMax / 100
        Dim percent As Double = (i_ProgressBarSet / i_ProgressBarMax) * 100
        ' VB's "/" is floating division here, and Math.Round uses round-half-to-even. For example,
        ' 3 of 8 gives 37.5, which rounds to 38.
        Dim progressPct As Integer = CInt(Math.Round(percent))

        ' Caps the value at 100 for counters that overshoot the maximum. Low values are not
        ' clamped.
        If progressPct > 100 Then
            progressPct = 100
        End If


        i_ProgressValue = progressPct


        ' Listeners are expected to read i_ProgressValue when this event fires, so the field is
        ' set first.
        RaiseEvent UpdateCWAcquisitionProgress()


    End Sub ' End UpdateProgressBarStatus


    ''''''''''''''''''''''''''''''''''''''''''' 
    '  This routine is called to save setup information for later recreation

    '''''''''''''''''''''''''''''''''''''''''''
    Private Sub SaveConfig(ByVal FileName As String)

        ' Snapshots each setting into a local, converting enums and Booleans to numeric codes. It
        ' then writes all of them in one pass as child elements of a single Item element. The
        ' element names and their order make up the saved format.
        Dim LocalOpMode As Integer
        Dim LocalDataInput As Integer
        Dim LocalNotes As String
        Dim LocalRecordingFileName As String
        Dim LocalMeasurement As Integer
        Dim LocalXMax As Double
        Dim LocalXMin As Double
        Dim LocalYMax As Double
        Dim LocalYMin As Double
        Dim LocalYDiv As Double
        Dim LocalXDiv As Double
        Dim LocalYPerDiv As Double
        Dim LocalXPerDiv As Double
        Dim LocalScaFree As Integer
        Dim LocalSegm As Integer
        Dim LocalF1FV As Double
        Dim LocalF1OS As Double
        Dim LocalRF1O As Integer
        Dim LocalF2FV As Double
        Dim LocalF2OS As Double
        Dim LocalRF2O As Integer
        Dim LocalF3FV As Double
        Dim LocalF3OS As Double
        Dim LocalRF3O As Integer
        Dim LocalF4FV As Double
        Dim LocalF4OS As Double
        Dim LocalRF4O As Integer
        Dim LocalDT1Map As Integer
        Dim LocalDT1On As Integer
        Dim LocalDT2Map As Integer
        Dim LocalDT2On As Integer
        Dim LocalATrig As Integer
        Dim LocalTrSou As String
        Dim LocalTrHol As Double
        Dim LocalTrHoT As Integer
        Dim LocalTrSlo As String
        Dim LocalTrLev As Double
        Dim LocalTiOut As Double
        Dim LocalTiDel As Double
        Dim LocalTiDeT As Integer
        Dim LocalDiPo As Integer
        Dim LocalSaIn As Double
        Dim LocalSaInS As Double
        Dim LocalSaInTe As Integer
        Dim LocalTiUn As Integer
        Dim LocalTenMHz As Integer
        Dim Local1stCursX As Double
        Dim Local1stCursY As Double
        Dim Local2ndCursX As Double
        Dim Local2ndCursY As Double
        Dim Local3rdCursX As Double
        Dim Local3rdCursY As Double
        Dim Local4thCursX As Double
        Dim Local4thCursY As Double
        Dim LocalCH1FTON As Integer
        Dim LocalCH2FTON As Integer
        Dim LocalRmFr As Integer
        Dim LocalFreqBi As Double
        Dim LocalSmoo As Integer
        Dim LocalPuSe As Integer
        Dim LocalFTAv As Integer
        Dim LocalDiffMode As Integer
        Dim LocalIF_Zone_Enable_i As Boolean
        Dim LocalIF_Zone_Upper_i As Boolean
        Dim LocalIF_Zone_Nyquist_S_i As Double
        Dim LocalIF_Zone_Nyquist_i As Integer
        Dim LocalIF_Zone_Freq_Max_d As Double
        Dim LocalIF_Zone_Freq_Min_d As Double
        Dim LocalExtra2Int As Integer
        Dim LocalExtra3Int As Integer
        Dim LocalExtra4Int As Integer
        Dim LocalExtra5Int As Integer
        Dim LocalExtra6Int As Integer
        Dim LocalExtra7Int As Integer
        Dim LocalExtra8Int As Integer
        Dim LocalExtra1Dbl As Double
        Dim LocalExtra2Dbl As Double
        Dim LocalExtra3Dbl As Double
        Dim LocalExtra4Dbl As Double
        Dim LocalExtra5Dbl As Double
        Dim LocalExtra6Dbl As Double
        Dim LocalExtra7Dbl As Double
        Dim LocalExtra8Dbl As Double
        Dim UniqueFrequency As Integer
        Dim myXmlFile As XmlTextWriter

        LocalNotes = ""
        LocalRecordingFileName = "Default Recording.bin" 'on a fresh start

        ' Operating modes map to codes 1 to 5. A mode not listed leaves the code at the Integer
        ' default of 0; data input and measurement follow the same pattern.
        If Globals.OperatingMode = OperatingModes.SingleSweep Then
            LocalOpMode = 1
        End If
        If Globals.OperatingMode = OperatingModes.ContinuousSweep Then
            LocalOpMode = 2
        End If
        If Globals.OperatingMode = OperatingModes.CaptureDisplay Then
            LocalOpMode = 3
        End If
        If Globals.OperatingMode = OperatingModes.CaptureToFile Then
            LocalOpMode = 4
        End If
        If Globals.OperatingMode = OperatingModes.CWCapture Then
            LocalOpMode = 5
        End If

        If Globals.DataInput = DataInputSource.Hardware Then
            LocalDataInput = 1
        End If
        If Globals.DataInput = DataInputSource.Recording Then
            LocalDataInput = 2
            ' The stored recording name is only taken from Globals when input comes from a
            ' recording. Otherwise the default name is written.
            LocalRecordingFileName = Globals.RecordingFileName
        End If
        If Globals.DataInput = DataInputSource.Simulated Then
            LocalDataInput = 3
        End If
        If Globals.Measurement = Measurements.VoltsVersusTime Then
            LocalMeasurement = 1
        End If

        If Globals.Measurement = Measurements.PowerVersusTime Then
            LocalMeasurement = 2
        End If
        If Globals.Measurement = Measurements.FrequencyVersusTime Then
            LocalMeasurement = 3
        End If
        If Globals.Measurement = Measurements.PhaseVersusTime Then
            LocalMeasurement = 4
        End If
        If Globals.Measurement = Measurements.DifferentialFrequency Then
            LocalMeasurement = 5
        End If
        If Globals.Measurement = Measurements.DifferentialPhase Then
            LocalMeasurement = 6
        End If


        LocalXMax = d_XMaxVal
        LocalXMin = d_XMinVal
        LocalYMax = d_YMaxVal
        LocalYMin = d_YMinVal
        LocalYDiv = (d_YMaxVal - d_YMinVal) / 10
        ' Both per-division values assume a 10-division grid. The X value has the time multiplier
        ' divided back out: a 0 to 100 span with TimeMult 1000 gives 0.01.
        LocalXDiv = ((d_XMaxVal - d_XMinVal) / 10) / Globals.TimeMult

        LocalYPerDiv = LocalYDiv
        LocalXPerDiv = LocalXDiv

        ' Booleans are stored as 1 or 0 in Integer locals, so these elements are written as
        ' digits.
        If b_FreezeScale Then
            LocalScaFree = 1
        Else
            LocalScaFree = 0
        End If
        LocalSegm = Globals.nbrSegments

        LocalF1FV = Globals.fullScale1
        LocalF1OS = Globals.offset1
        If Globals.ShowRF1 Then
            LocalRF1O = 1
        Else
            LocalRF1O = 0
        End If

        LocalF2FV = Globals.fullScale2
        LocalF2OS = Globals.offset2
        If Globals.ShowRF2 Then
            LocalRF2O = 1
        Else
            LocalRF2O = 0
        End If
        LocalF3FV = Globals.fullScale3
        LocalF3OS = Globals.offset3
        If Globals.ShowRF3 Then
            LocalRF3O = 1
        Else
            LocalRF3O = 0
        End If
        LocalF4FV = Globals.fullScale4
        LocalF4OS = Globals.offset4
        If Globals.ShowRF4 Then
            LocalRF4O = 1
        Else
            LocalRF4O = 0
        End If
        LocalDT1Map = Globals.DT1Map
        LocalDT2Map = Globals.DT2Map
        If Globals.ShowDT1 Then
            LocalDT1On = 1
        Else
            LocalDT1On = 0
        End If

        If Globals.ShowDT2 Then
            LocalDT2On = 1
        Else
            LocalDT2On = 0
        End If
        If Globals.SwTrigger Then
            LocalATrig = 1
        Else
            LocalATrig = 0
        End If

        LocalTrSou = Globals.TriggerSource
        LocalTrHol = Globals.TriggerHoldoff
        LocalTrHoT = i_TriggerHoldoffTerm
        LocalTrSlo = Globals.TriggerSlope
        LocalTrLev = Globals.TriggerLevel
        LocalTiOut = d_IOTimeout
        LocalTiDel = Globals.TimeDelay
        LocalTiDeT = i_TimeDelayTerm
        LocalDiPo = Globals.samplePoints
        LocalSaIn = Globals.sampleInterval
        LocalSaInS = d_TimeWindowSetting
        LocalSaInTe = i_TimeWindowSetTerminator
        LocalTiUn = i_TimeUnits

        If Globals.External10MHz Then
            LocalTenMHz = 1
        Else
            LocalTenMHz = 0
        End If

        Local1stCursX = d_Cursor1X
        Local1stCursY = d_Cursor1Y
        Local2ndCursX = d_Cursor2X
        Local2ndCursY = d_Cursor2Y
        Local3rdCursX = d_Cursor3X
        Local3rdCursY = d_Cursor3Y
        Local4thCursX = d_Cursor4X
        Local4thCursY = d_Cursor4Y

        If b_DisplayDet1Data Then
            LocalCH1FTON = 1
        Else
            LocalCH1FTON = 0
        End If
        If b_DisplayDet2Data Then
            LocalCH2FTON = 1
        Else
            LocalCH2FTON = 0
        End If

        If b_ApplyFreqToPhase Then
            LocalRmFr = 1
        Else
            LocalRmFr = 0
        End If

        LocalFreqBi = d_FreqSetValueForPhase

        LocalSmoo = i_SmoothingFactor

        LocalPuSe = i_PulseToUseForAvg

        ' A negative average count is saved as 0.
        If Globals.FTAverages < 0 Then
            LocalFTAv = 0
        Else
            LocalFTAv = Globals.FTAverages
        End If


        'Zone control system added.
        LocalIF_Zone_Enable_i = b_IFSubSamplingEnabled
        ' These two zone settings are Booleans, not integer codes, so VB's implicit conversion
        ' writes them as "True" or "False".
        LocalIF_Zone_Upper_i = b_NyquistZoneIsPositive
        LocalIF_Zone_Nyquist_i = i_NyquistZone
        LocalIF_Zone_Nyquist_S_i = d_NyquistSampleRate
        LocalIF_Zone_Freq_Max_d = d_IFSubSamplingMaxFrequency
        LocalIF_Zone_Freq_Min_d = d_IFSubSamplingMinFrequency


        If b_DiffMode = True Then
            LocalDiffMode = 1
        Else
            LocalDiffMode = 0
        End If

        ' Extra2Int records whether cursor controls are enabled. Extra3Int to Extra5Int carry the
        ' X value, Y value and selection only when they are; otherwise all four are 0.
        If Globals.bCursorControlsEnabled Then
            LocalExtra2Int = 1
            LocalExtra3Int = i_CursorXControlValue


            LocalExtra4Int = i_CursorYControlValue
            LocalExtra5Int = i_CursorControlSelection

        Else
            LocalExtra2Int = 0
            LocalExtra3Int = 0
            LocalExtra4Int = 0
            LocalExtra5Int = 0
        End If

        LocalExtra6Int = i_CWThresholdAnalysis
        LocalExtra7Int = i_CWSmoothingFactor
        LocalExtra8Int = i_PointLineMode

        LocalExtra1Dbl = d_CWMarginFactor
        LocalExtra2Dbl = d_CWModulationThreshold
        UniqueFrequency = 0

        ' Packs the two bandwidth flags into one code. Adding 2 for a non-normal detector 1 and 1
        ' for a non-normal detector 2 gives 0 to 3; for example, only detector 2 non-normal gives
        ' 1.
        If b_Det1BWNormal Then
            UniqueFrequency = 0
        Else
            UniqueFrequency = 2
        End If

        If b_Det2BWNormal Then
            UniqueFrequency = UniqueFrequency
        Else
            UniqueFrequency = UniqueFrequency + 1
        End If

        LocalExtra3Dbl = UniqueFrequency
        ' Extra4Dbl to Extra8Dbl are always written as 0.0.
        LocalExtra4Dbl = 0.0
        LocalExtra5Dbl = 0.0
        LocalExtra6Dbl = 0.0
        LocalExtra7Dbl = 0.0
        LocalExtra8Dbl = 0.0


        Try
            ' If the constructor throws, for example on a bad path, myXmlFile stays Nothing, and
            ' the Finally block checks for that before closing.
            myXmlFile = New XmlTextWriter(FileName, System.Text.Encoding.UTF8)
            myXmlFile.Formatting = Formatting.Indented
            myXmlFile.Indentation = 4
            myXmlFile.WriteStartDocument(True)
            myXmlFile.WriteStartElement("Equipment")
            ' This overload takes a local name and a namespace URI. The text is written as the
            ' Item element's namespace, so a reader must match Item in that namespace.
            myXmlFile.WriteStartElement("Item", "OSA Configuration State")
            ' WriteElementString takes strings, so each Integer, Double or Boolean is converted
            ' implicitly using VB's conversion rules and the current culture.
            myXmlFile.WriteElementString("OperatingMode", LocalOpMode)
            myXmlFile.WriteElementString("DataInput", LocalDataInput)
            myXmlFile.WriteElementString("RecordingFileName", LocalRecordingFileName)
            myXmlFile.WriteElementString("Measurement", LocalMeasurement)
            myXmlFile.WriteElementString("XScaleMin", LocalXMin)
            myXmlFile.WriteElementString("XScaleMax", LocalXMax)
            myXmlFile.WriteElementString("YScaleMin", LocalYMin)
            myXmlFile.WriteElementString("YScaleMax", LocalYMax)
            myXmlFile.WriteElementString("YPerDivision", LocalYPerDiv)
            myXmlFile.WriteElementString("XPerDivision", LocalXPerDiv)

            myXmlFile.WriteElementString("ScaleFreeze", LocalScaFree)
            myXmlFile.WriteElementString("Segments", LocalSegm)

            myXmlFile.WriteElementString("RF1On", LocalRF1O)
            myXmlFile.WriteElementString("FSVolt1", LocalF1FV)
            myXmlFile.WriteElementString("VOffset1", LocalF1OS)

            myXmlFile.WriteElementString("RF2On", LocalRF2O)
            myXmlFile.WriteElementString("FSVolt2", LocalF2FV)
            myXmlFile.WriteElementString("VOffset2", LocalF2OS)

            myXmlFile.WriteElementString("RF3On", LocalRF3O)
            myXmlFile.WriteElementString("FSVolt3", LocalF3FV)
            myXmlFile.WriteElementString("VOffset3", LocalF3OS)

            myXmlFile.WriteElementString("RF4On", LocalRF4O)
            myXmlFile.WriteElementString("FSVolt4", LocalF4FV)
            myXmlFile.WriteElementString("VOffset4", LocalF4OS)

            myXmlFile.WriteElementString("DT1Map", LocalDT1Map)
            myXmlFile.WriteElementString("DT2Map", LocalDT2Map)
            myXmlFile.WriteElementString("DT1On", LocalDT1On)
            myXmlFile.WriteElementString("DT2On", LocalDT2On)

            myXmlFile.WriteElementString("AutoTrigger", LocalATrig)
            myXmlFile.WriteElementString("TrigSource", LocalTrSou)

            myXmlFile.WriteElementString("TrigHoldoff", LocalTrHol)
            myXmlFile.WriteElementString("TrigHoldoffTerm", LocalTrHoT)
            myXmlFile.WriteElementString("TrigSlope", LocalTrSlo)
            myXmlFile.WriteElementString("TrigLevel", LocalTrLev)
            myXmlFile.WriteElementString("TimeOut", LocalTiOut)
            myXmlFile.WriteElementString("TimeDelay", LocalTiDel)
            myXmlFile.WriteElementString("TimeDelayTerm", LocalTiDeT)
            myXmlFile.WriteElementString("DisplayPoints", LocalDiPo)
            myXmlFile.WriteElementString("SampleInterval", LocalSaIn)
            myXmlFile.WriteElementString("SampleIntervalSet", LocalSaInS)
            myXmlFile.WriteElementString("SampleIntervalSetTerm", LocalSaInTe)
            myXmlFile.WriteElementString("TimeUnits", LocalTiUn)
            myXmlFile.WriteElementString("External10MHz", LocalTenMHz)
            myXmlFile.WriteElementString("Cursor1X", Local1stCursX)
            myXmlFile.WriteElementString("Cursor2X", Local2ndCursX)
            myXmlFile.WriteElementString("Cursor3X", Local3rdCursX)
            myXmlFile.WriteElementString("Cursor4X", Local4thCursX)
            myXmlFile.WriteElementString("Cursor1Y", Local1stCursY)
            myXmlFile.WriteElementString("Cursor2Y", Local2ndCursY)
            myXmlFile.WriteElementString("Cursor3Y", Local3rdCursY)
            myXmlFile.WriteElementString("Cursor4Y", Local4thCursY)
            myXmlFile.WriteElementString("CH1FTON", LocalCH1FTON)
            myXmlFile.WriteElementString("CH2FTON", LocalCH2FTON)

            myXmlFile.WriteElementString("RemoveFrequency", LocalRmFr)


            myXmlFile.WriteElementString("FrequencyBias", LocalFreqBi)
            myXmlFile.WriteElementString("Smoothing", LocalSmoo)
            myXmlFile.WriteElementString("PulseSet", LocalPuSe)
            myXmlFile.WriteElementString("FTAverages", LocalFTAv)
            myXmlFile.WriteElementString("DiffMode", LocalDiffMode)
            myXmlFile.WriteElementString("IFSubSampOn", LocalIF_Zone_Enable_i)
            myXmlFile.WriteElementString("IFSubSampZoneUpper", LocalIF_Zone_Upper_i)
            myXmlFile.WriteElementString("IFSubSampNyquistZone", LocalIF_Zone_Nyquist_i)
            myXmlFile.WriteElementString("IFSubSampNyquistSampleRate", LocalIF_Zone_Nyquist_S_i)
            myXmlFile.WriteElementString("IFSubSampFreqMax", LocalIF_Zone_Freq_Max_d)
            myXmlFile.WriteElementString("IFSubSampFreqMin", LocalIF_Zone_Freq_Min_d)


            myXmlFile.WriteElementString("Extra2Int", LocalExtra2Int)
            myXmlFile.WriteElementString("Extra3Int", LocalExtra3Int)
            myXmlFile.WriteElementString("Extra4Int", LocalExtra4Int)
            myXmlFile.WriteElementString("Extra5Int", LocalExtra5Int)
            myXmlFile.WriteElementString("Extra6Int", LocalExtra6Int)
            myXmlFile.WriteElementString("Extra7Int", LocalExtra7Int)
            myXmlFile.WriteElementString("Extra8Int", LocalExtra8Int)
            myXmlFile.WriteElementString("Extra1Dbl", LocalExtra1Dbl)
            myXmlFile.WriteElementString("Extra2Dbl", LocalExtra2Dbl)
            myXmlFile.WriteElementString("Extra3Dbl", LocalExtra3Dbl)
            myXmlFile.WriteElementString("Extra4Dbl", LocalExtra4Dbl)
            myXmlFile.WriteElementString("Extra5Dbl", LocalExtra5Dbl)
            myXmlFile.WriteElementString("Extra6Dbl", LocalExtra6Dbl)
            myXmlFile.WriteElementString("Extra7Dbl", LocalExtra7Dbl)
            myXmlFile.WriteElementString("Extra8Dbl", LocalExtra8Dbl)
            myXmlFile.WriteEndElement()
            myXmlFile.WriteEndElement()
            myXmlFile.WriteEndDocument()
            myXmlFile.Flush()
            myXmlFile.Close()
        Catch ex As Exception
            ' The caller reports a file that could not be written.
            Throw
        Finally
            ' Runs on both success and failure, so the file handle is released before any
            ' exception reaches the caller.
            If myXmlFile IsNot Nothing Then
                myXmlFile.Close()
            End If
            myXmlFile = Nothing
        End Try

    End Sub   'SaveConfig

#End Region ' Common Routines

End Class ' MainModel PART
