' Measures single pulses in captured RF and detector traces and turns the results into displayed
' or remotely returned values. CalculatePulseAmplitude slices the shared channel arrays between
' sample indices, takes peaks and values at fractional positions, and converts them to dB when the
' calibration flags are set. CalculatePulseFrequency slices an RF trace, finds mean-line crossings
' through BuildZeroCrossingsWithInterpolation and InterpolateXValue, then passes the crossing
' times to CalcFreqPhaseWithRunningAvg, which yields block-averaged frequency and phase and stores
' the average frequency in dAverageFrequencyValue. PlotTabularData fills five result boxes with up
' to about 30 rows from PulseList or SubPulseList, while CollectTabularData, reached through
' ProcessPulseRemotely, puts one chosen measurement per pulse into dPulseReturnedData for a remote
' caller. UnitConverter formats a number with an SI prefix chosen from its magnitude.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports CenterSpace.NMath.Stats
Imports CenterSpace.NMath.Core


Partial Public Class ORASegmentAnalyzer
  Inherits System.Windows.Forms.Form

#Region " Remote Access && Segment Level Analysis Methods "

  Sub CalculatePulseAmplitude(ByVal DetectorChannel As Integer, _
    ByVal startSample As Integer, _
    ByVal stopSample As Integer, _
    ByVal startSampleRF As Integer, _
    ByVal stopSampleRF As Integer, _
    ByVal FreqAvg As Double, _
    ByRef PeakRF As Double, _
    ByRef PeakRFDBM As Double, _
    ByRef PeakDet As Double, _
    ByRef PeakDetDBM As Double, _
    ByRef InitRF As Double, _
    ByRef InitDet As Double, _
    ByRef InitDetDBM As Double, _
    ByRef EndRF As Double, _
    ByRef EndDet As Double, _
    ByRef EndDetDBM As Double)
    '******************************************************************************************
    '* Subroutine to calculate Pulse amplitude for a selected pulse from the selected data    *
    '******************************************************************************************
    Dim RFData() As Double = New Double(0) {}
    Dim DTData() As Double = New Double(0) {}
    Dim FinalRFData() As Double
    Dim FinalDetData() As Double
    Dim xxI, xxJ As Integer
    Dim InitValIdx As Integer
    Dim EndValIDx As Integer
    Dim InitDetValiDx As Integer
    Dim EndDetValIdx As Integer

    ' Channel 3 reads the A arrays and every other value reads the B arrays. After each assignment
    ' the local names the shared array itself, so the slice loops below index into the full
    ' captured record.
    If DetectorChannel = 3 Then  ' Detector Channel A is use for amplitude measurement
      ReDim RFData(RFAData.Length)
      RFData = RFAData
      ReDim DTData(DTAData.Length)
      DTData = DTAData
    Else
      ReDim RFData(RFBData.Length)
      RFData = RFBData
      ReDim DTData(DTBData.Length)
      DTData = DTBData
    End If

    ' Both ranges are inclusive at each end, giving stop minus start plus one elements, e.g.
    ' samples 100 to 149 fill 50 entries; every index in the range must exist in the chosen
    ' channel arrays.
    ReDim FinalRFData(stopSampleRF - startSampleRF)
    ReDim FinalDetData(stopSample - startSample)

    xxI = 0             ' Fill the FinalDetData() array with the data for the selected pulse
    For xxJ = startSample To stopSample
      FinalDetData(xxI) = DTData(xxJ)            ' data here is returned in Volts
      xxI += 1
    Next xxJ

    xxI = 0
    For xxJ = startSampleRF To stopSampleRF
      FinalRFData(xxI) = RFData(xxJ)            ' data here is returned in Volts
      xxI += 1
    Next xxJ

    ' Calculate initial values for the Peaks
    PeakRF = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(FinalRFData)
    PeakDet = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(FinalDetData)

    ' PulseStartAmp and PulseEndAmp act as fractions of each slice length, rounded with
    ' Math.Round's default round-half-to-even rule: with 50 samples, 0.25 gives 12.5, which rounds
    ' to index 12, and 0.8 gives index 40.
    InitValIdx = CInt(Math.Round(PulseStartAmp * FinalRFData.Length))
    EndValIDx = CInt(Math.Round(PulseEndAmp * FinalRFData.Length))
    InitDetValiDx = CInt(Math.Round(PulseStartAmp * FinalDetData.Length))
    EndDetValIdx = CInt(Math.Round(PulseEndAmp * FinalDetData.Length))
    InitRF = FinalRFData(InitValIdx) : InitDet = FinalDetData(InitDetValiDx)
    EndRF = FinalRFData(EndValIDx) : EndDet = FinalDetData(EndDetValIdx)

    ' The RF peak is referred to a 1 V reference and the detector values to ZerodBCalValue; when a
    ' flag is false the matching dB outputs keep whatever the caller passed in.
    If CalValid = True Then ConvertVoltsDataToDB(PeakRF, 1.0, PeakRFDBM)
    If CalValidDet = True Then
      ConvertVoltsDataToDB(PeakDet, ZerodBCalValue, PeakDetDBM)
      ConvertVoltsDataToDB(InitDet, ZerodBCalValue, InitDetDBM)
      ConvertVoltsDataToDB(EndDet, ZerodBCalValue, EndDetDBM)
    End If

  End Sub

  ''' <summary>
  ''' Gives 20 times log10 of the voltage ratio, e.g. 0.5 V against 1.0 V gives about -6.02 dB. A
  ''' zero voltage yields negative infinity and a negative ratio yields NaN, as Math.Log10 does.
  ''' </summary>
  Private Sub ConvertVoltsDataToDB(ByVal voltIn As Double, _
                                   ByVal ZeroDBCalibrationValue As Double, _
                                   ByRef dbOut As Double)

    dbOut = 20.0 * Math.Log10(voltIn / ZeroDBCalibrationValue)

  End Sub

  ''' <summary>
  ''' Evaluates a seventh-degree polynomial in InV from eight coefficients, fc(0) the constant
  ''' through fc(7), so fc needs at least eight elements; with fc = {1, 2, 0, 0, 0, 0, 0, 0} and InV
  ''' = 0.5 the result is 2.
  ''' </summary>
  Public Sub ApplyDetCoefficients(ByVal fc() As Double, _
                                        ByVal InV As Double, _
                                        ByRef OutputPwr As Double)
    ' Calculate Cubic Power Curve for Pulse Detector
    OutputPwr = (fc(0) + fc(1) * (InV) + fc(2) * (InV) ^ 2 + fc(3) * (InV) ^ 3 _
                   + fc(4) * (InV) ^ 4 + fc(5) * (InV) ^ 5 + fc(6) * (InV) ^ 6 + fc(7) * (InV) ^ 7)
  End Sub

  Sub ApplyRFCalData(ByVal Vin As Double, _
                      ByVal RFchan As Integer, _
                      ByVal calFreq As Double, _
                      ByRef PowerOut As Double)

    Dim CalValue As Double
    Dim minVoltlimit As Double = 0.00005  ' Thermal noise limit of -72 dBm 
    Dim absVin As Double

    ' The calibration lookup for calFreq on RFchan runs only when CalValid is set; otherwise
    ' CalValue stays 0.
    If CalValid = True Then ApplyCalibration(calFreq, RFchan, CalValue)         ' Search for the calibration power, if data is valid

    ' Calculate Power based on Voltage and Calibration Factors
    absVin = Math.Abs(Vin)
    ' Magnitudes at or below minVoltlimit are raised to it, so -0.00001 becomes 0.00005 while
    ' 0.001 is kept.
    If (absVin <= minVoltlimit) Then absVin = minVoltlimit

  End Sub

  ''' <summary>
  ''' Looks up a stepwise calibration value: CalVal takes the power of the interval whose lower
  ''' frequency is at or below Freq and whose next frequency is above it, so the intervals only make
  ''' sense when each frequency table is in ascending order with a power entry at the same index.
  ''' </summary>
  Sub ApplyCalibration(ByVal Freq As Double, _
                      ByVal Chan As Integer, _
                      ByRef CalVal As Double)
    'Apply the Absolute amplitude calibration to the data
    Dim CalFreqAry(CalFreqAryRF1.Length - 1) As Double
    Dim CalPwrAry(CalPwrAryRF1.Length - 1) As Double
    Dim i As Integer

    ' Channels 1 to 4 pick their own tables; any other channel keeps the zero-filled arrays sized
    ' from channel 1, which give 0 for positive frequencies.
    Select Case Chan
      Case 1
        CalFreqAry = CalFreqAryRF1 : CalPwrAry = CalPwrAryRF1
      Case 2
        CalFreqAry = CalFreqAryRF2 : CalPwrAry = CalPwrAryRF2
      Case 3
        CalFreqAry = CalFreqAryRF3 : CalPwrAry = CalPwrAryRF3
      Case 4
        CalFreqAry = CalFreqAryRF4 : CalPwrAry = CalPwrAryRF4
    End Select
    ' -99 marks no match. With frequencies {1e9, 2e9, 3e9} and powers {-10, -11, -12}: 2.5e9 gives
    ' -11, 0.5e9 gives -10 from the low-end test, and 3e9 or above matches no interval and ends as
    ' 0.
    CalVal = -99.0
    For i = 0 To CalFreqAry.Length - 2
      If Freq >= CalFreqAry(i) And Freq < CalFreqAry(i + 1) Then CalVal = CalPwrAry(i)
    Next i
    ' test frequencies outside the range of the calibration values
    If Freq <= CalFreqAry(0) Then CalVal = CalPwrAry(0)
    If CalVal = -99.0 Then CalVal = 0.0

  End Sub

  ''' <summary>
  ''' Slices startVal to endVal inclusive, with RFChannel 1 reading RFAData and any other value
  ''' RFBData. Sample times start at zero in steps of sampIntvl, so crossing times and the derived
  ''' frequencies follow sampIntvl's unit.
  ''' </summary>
  Sub CalculatePulseFrequency(ByVal RFChannel As Integer, _
                                ByVal startVal As Integer, _
                                ByVal endVal As Integer, _
                                ByVal sampIntvl As Double, _
                                ByRef InitialFreq As Double, _
                                ByRef AvgFreq As Double, _
                                ByRef EndFreq As Double)
    'Subroutine to Calculate the Frequency within a Pulse
    Dim RawData(0) As Double
    Dim FinalRawData() As Double
    Dim xxI, xxJ As Integer
    Dim ZeroX() As Double
    Dim ZeroyDiff() As Double
    Dim TmpXvals() As Double
    Dim tdiffData() As Double
    Dim FTotal() As Double
    Dim ArraySize As Integer
    Dim TempFrequency() As Double
    Dim TotalAngle() As Double
    Dim AvgAmp As Double
    Dim StartPulseIdx As Integer
    Dim EndPulseIdx As Integer
    Dim exceptMsg As Exception

    If RFChannel = 1 Then
      ReDim RawData(RFAData.Length)
      RawData = RFAData
    Else
      ReDim RawData(RFBData.Length)
      RawData = RFBData
    End If
    ReDim FinalRawData(endVal - startVal) : ReDim TmpXvals(endVal - startVal)
    xxI = 0
    For xxJ = startVal To endVal
      FinalRawData(xxI) = RawData(xxJ) : TmpXvals(xxI) = xxI * sampIntvl
      xxI += 1
    Next xxJ

    ' The slice mean is the crossing threshold, so a trace sitting on a DC offset still gives
    ' crossings on both slopes.
    AvgAmp = CenterSpace.NMath.Stats.StatsFunctions.Mean(FinalRawData)       ' base the zero crossings calculation on Average line
    ReDim ZeroX(0)
    BuildZeroCrossingsWithInterpolation(FinalRawData, TmpXvals, AvgAmp, ZeroX)
    ' TIData and PhData are written by index inside CalcFreqPhaseWithRunningAvg before any
    ' resizing there, so tdiffData and TotalAngle must already hold one slot per crossing; FTotal
    ' and ZeroyDiff are resized inside.
    ReDim tdiffData(ZeroX.Length - 1) : ReDim ZeroyDiff(ZeroX.Length - 1)
    ReDim FTotal(ZeroX.Length - 1) : ReDim TotalAngle(ZeroX.Length - 1)
    CalcFreqPhaseWithRunningAvg(ZeroX, tdiffData, ZeroyDiff, FTotal, TotalAngle)

    ' TempFrequency then names the same array as FTotal, so overwriting its first two entries
    ' changes FTotal as well.
    ReDim TempFrequency(FTotal.Length - 1)
    TempFrequency = FTotal
    ArraySize = 2     'Global Avg Calculation gives First individual point = combined point first then the rest individually
    ' With more than three averaged values the first two are replaced by the third before the
    ' mean, e.g. {90, 95, 100, 100} averages as {100, 100, 100, 100}, giving 100.
    If TempFrequency.Length > 3 Then
      For xxI = 0 To ArraySize - 1
        TempFrequency(xxI) = TempFrequency(ArraySize)
      Next xxI
    End If
    AvgFreq = CenterSpace.NMath.Stats.StatsFunctions.Mean(TempFrequency)

    ' PulseStartFreq and PulseEndFreq are fractions of the block count, and the end value reads
    ' the entry before its rounded index. Any index outside the array throws, and then both
    ' outputs fall back to AvgFreq, replacing an InitialFreq that was already set.
    StartPulseIdx = CInt(Math.Round(PulseStartFreq * FTotal.Length))
    EndPulseIdx = CInt(Math.Round(PulseEndFreq * FTotal.Length))
    Try
      InitialFreq = TempFrequency(StartPulseIdx)
      EndFreq = TempFrequency(EndPulseIdx - 1)
    Catch exceptMsg
      InitialFreq = AvgFreq
      EndFreq = AvgFreq
    End Try

  End Sub

  ''' <summary>
  ''' Records the interpolated time of each place where consecutive samples cross MeanValue, rising
  ''' or falling. Samples must strictly straddle the mean, so a sample exactly on it forms no
  ''' crossing with either neighbour. TimeData is sized for the worst case and trimmed to the count
  ''' found; with no crossings it ends empty.
  ''' </summary>
  Sub BuildZeroCrossingsWithInterpolation(ByVal YAxisAry() As Double, _
                                            ByVal XAxisAry() As Double, _
                                            ByVal MeanValue As Double, _
                                            ByRef TimeData() As Double)
    Dim Y2 As Double = 0.0, X2 As Double = 0.0, Y1 As Double = 0.0, X1 As Double = 0.0 : Dim xx As Double = 0.0, dy2 As Double = 0.0, dy1 As Double = 0.0
    Dim i As Integer, TimeAryCount As Integer = 0, InterpIdx As Integer, LastIdx As Integer
    ReDim TimeData(YAxisAry.Length - 1)
    InterpIdx = 0 : LastIdx = 0 : Y1 = YAxisAry(0) : X1 = XAxisAry(0) : dy1 = Math.Abs(Y1 - MeanValue)
    For i = 1 To YAxisAry.Length - 1
      Y2 = YAxisAry(i) : X2 = XAxisAry(i) : dy2 = Math.Abs(Y2 - MeanValue)
      ' Find the positively sloped zeros
      If Y1 < MeanValue And Y2 > MeanValue Then
        ' InterpIdx stays 0, so LastIdx holds the sample index of the latest crossing.
        If (i) > LastIdx Then
          InterpolateXValue(X1, Y1, X2, Y2, MeanValue, xx) : TimeData(TimeAryCount) = xx : TimeAryCount += 1 : LastIdx = InterpIdx + i
        End If
        ' Find the negatively sloped zeros
      ElseIf Y1 > MeanValue And Y2 < MeanValue Then
        If (i) > LastIdx Then
          InterpolateXValue(X1, Y1, X2, Y2, MeanValue, xx) : TimeData(TimeAryCount) = xx : TimeAryCount += 1 : LastIdx = InterpIdx + i
        End If
      End If

      Y1 = Y2 : dy1 = dy2 : X1 = X2
    Next i

    ReDim Preserve TimeData(TimeAryCount - 1)

  End Sub

  ''' <summary>
  ''' Linear interpolation for the x where the line through two points reaches TargetY: with (0,
  ''' -0.2), (1, 0.6) and TargetY 0, the slope is 0.8 and NewX is 0.25. Equal X or equal Y values
  ''' make the division give infinity or NaN; the zero-crossing caller only passes points on
  ''' opposite sides of the target at increasing times.
  ''' </summary>
  Sub InterpolateXValue(ByVal X1 As Double, _
                        ByVal Y1 As Double, _
                        ByVal X2 As Double, _
                        ByVal Y2 As Double, _
                        ByVal TargetY As Double, _
                        ByRef NewX As Double)
    Dim M As Double = 0.0
    M = (Y2 - Y1) / (X2 - X1)
    NewX = X1 + (TargetY - Y1) / M
  End Sub

  ''' <summary>
  ''' Turns crossing times into block-averaged frequency and phase deviation. TIData gets the
  ''' interval to the next crossing for each crossing, FAvgData the averaged frequency per block,
  ''' NTimeData the time of each block's first crossing, and PhData the averaged phase deviation in
  ''' degrees. TData needs at least two entries, since TData(0) and TData(Length - 2) are read.
  ''' </summary>
  Sub CalcFreqPhaseWithRunningAvg(ByVal TData() As Double, _
                                   ByRef TIData() As Double, _
                                   ByRef NTimeData() As Double, _
                                   ByRef FAvgData() As Double, _
                                   ByRef PhData() As Double)
    Dim i As Integer
    Dim ctr As Integer
    Dim FrequencyAverage As Double
    Dim CalcFreq As Double
    Dim FreqData As Double
    Dim TempPhase As Double
    Dim AvgPhase As Double
    Dim PhaseDiff As Double
    Dim TotAmp As Double
    Dim PhaseSum As Double
    Dim LimitValue As Double
    Dim FilledCount As Double
    Dim TotAmpPPos As Double
    Dim PhaseCount As Double
    Dim FillCount As Integer
    Dim LastPhase() As Double
    Dim tmpAvgPhase() As Double
    Dim CalcPhase() As Double
    Dim CorrectedPhase() As Double
    Dim tmpPhase() As Double
    Dim InArray As Integer
    Dim FinalIndex As Integer
    Dim FirstRange As Double
    Dim MaxFreq As Double
    Dim MinFreq As Double
    Dim FMaxTDiff As Double
    Dim FMinTDiff As Double
    Dim AvgFreq As Double = 0.0
    Dim InitPhase As Double = 0.0
    Dim AvgAmp As Double = 0.0
    Dim PhasePerTD(TData.Length - 1) As Double
    Dim lastTimeDiff As Double = 0.0
    Dim LastTotal As Double = TData(0)

    FMinTDiff = 0.0 : FilledCount = 0
    ' The block size is PointAverages, unless that leaves fewer than ten blocks; then it becomes a
    ' fifth of the crossings, at least 1. 30 crossings with PointAverages 8 give 3.75 blocks, so
    ' 30 \ 5 = 6; 200 crossings keep 8. A PointAverages of 0 divides to infinity, keeps 0 and is
    ' raised to 1.
    FinalIndex = PointAverages
    If (CDbl(TData.Length) / CDbl(PointAverages)) < 10 Then FinalIndex = TData.Length \ 5
    If FinalIndex < 1 Then FinalIndex = 1
    TotAmp = 0.0 : PhaseSum = 0.0
    ReDim FAvgData(TData.Length - FinalIndex - 1) : ReDim NTimeData(TData.Length - FinalIndex - 1)

    ReDim LastPhase(TData.Length - 1) : FirstRange = 0.0
    MaxFreq = StatsFunctions.MaxValue(TData) : MinFreq = StatsFunctions.MinValue(TData)
    FMaxTDiff = (MaxFreq - MinFreq) / TData.Length
    FillCount = 0

    ' Consecutive crossings are half a period apart, so 1/(2 dt) is the frequency: 5 ns gives 100
    ' MHz. Values outside dGlobalMinValidFrequency to dGlobalMaxValidFrequency are clamped, which
    ' also covers dt = 0, where the double division gives infinity.
    For i = 0 To TData.Length - 2
      TIData(i) = TData(i + 1) - TData(i)
      FreqData = 1 / (2.0 * TIData(i))
      ' Special handling for extremely small and large values to prevent divide by zeroes
      CalcFreq = FreqData
      If CalcFreq > dGlobalMaxValidFrequency Then
        LastPhase(i) = dGlobalMaxValidFrequency
      ElseIf CalcFreq < dGlobalMinValidFrequency Then
        LastPhase(i) = dGlobalMinValidFrequency
      Else
        LastPhase(i) = FreqData
      End If
      ' LastTotal still holds TData(0) here, so PhasePerTD is pi times the time since the first
      ' crossing.
      FMinTDiff = TData(i) - LastTotal
      PhasePerTD(i) = Math.PI * FMinTDiff             'Calculates the Phase based on time diff from the beginning of the last Freq
      PhData(i) = InitPhase
    Next i
    ' Add the last point since array size is smaller in the computation
    TIData(TData.Length - 1) = TIData(TData.Length - 2)
    LastPhase(TData.Length - 1) = LastPhase(TData.Length - 2)
    PhData(TData.Length - 1) = PhData(TData.Length - 2) + 180.0
    PhasePerTD(TData.Length - 1) = PhasePerTD(TData.Length - 2)

    ReDim tmpAvgPhase(TData.Length - 1) : FirstRange = 0.0

    ' Blocks start at multiples of FinalIndex up to Length - FinalIndex - 1: with 20 crossings and
    ' FinalIndex 4, blocks start at 0, 4, 8 and 12, and crossings 16 to 19 stay out of the
    ' averages.
    For InArray = 0 To TData.Length - FinalIndex - 1 Step FinalIndex
      For ctr = 0 To FinalIndex - 1
        TotAmp += LastPhase(InArray + ctr) : FirstRange += PhasePerTD(InArray + ctr)
      Next ctr

      FAvgData(FilledCount) = TotAmp / FinalIndex : tmpAvgPhase(FilledCount) = FirstRange / FinalIndex
      NTimeData(FilledCount) = TData(InArray) : FilledCount += 1
      TotAmp = 0 : FirstRange = 0.0
    Next InArray

    ReDim Preserve FAvgData(FilledCount - 1) : ReDim Preserve tmpAvgPhase(FilledCount - 1) : ReDim Preserve NTimeData(FilledCount - 1)
    ReDim PhData(tmpAvgPhase.Length - 1) : PhData = tmpAvgPhase
    FrequencyAverage = CenterSpace.NMath.Stats.StatsFunctions.Mean(FAvgData)

    ' Override the calculated Average Freq by user input for project 2814            
    If bFreqOverRideForPhase = True Then
      FrequencyAverage = dFreqOverRideValue * 1.0E+06
      If FrequencyAverage = 0.0 Then FrequencyAverage = 0.001
    End If
    dAverageFrequencyValue = FrequencyAverage       ' save the average frequency for calibration in phase units for project 2814

    CalcFreq = FrequencyAverage
    ' LimitValue is the expected half period at the average frequency, e.g. 5 ns at 100 MHz.
    LimitValue = 1 / CalcFreq / 2
    ReDim CalcPhase(TData.Length - 1) : ReDim CorrectedPhase(TData.Length - 1) : LastTotal = 0 : TempPhase = 0

    AvgFreq = 0 : AvgPhase = 0 : PhaseDiff = 0 : TotAmpPPos = 0

    ' For each crossing the expected time since the current region start is TotAmpPPos half
    ' periods; the measured minus expected time, times pi, becomes -360 × f × dt degrees. At 100
    ' MHz a crossing 0.25 ns later than expected gives -9 degrees. LastTotal was reset to 0, so
    ' the first region starts at the first crossing.
    For i = 0 To TData.Length - 2
      TempPhase = TotAmpPPos * LimitValue
      CalcPhase(i) = Math.PI * TempPhase                                         'Calculates the Phase based on time diff from the beginning of the last Freq
      PhaseDiff = PhasePerTD(i) - LastTotal                                           'Phase Diff from the last frequency alteration to present
      AvgPhase = PhasePerTD(i) - LastTotal - CalcPhase(i)
      CorrectedPhase(i) = AvgPhase * CalcFreq / 0.5 * 57.29577951308232# * -1
      TotAmpPPos += 1                                                                 ' TotAmpPPOs counting the points past the last frequency change
      AvgPhase = PhasePerTD(i + 1) - PhasePerTD(i)                               ' The original Phase Avg is being used to find the start of the next freq region
      ' An interval whose pi-scaled length exceeds PhaseReset starts a new region at the next
      ' crossing with the count back at zero, so the expected timeline restarts after a gap.
      If AvgPhase > PhaseReset Then
        LastTotal = PhasePerTD(i + 1) : TotAmpPPos = 0
      End If
    Next i
    ' extend array size to the original so the entire data set is computed 
    CorrectedPhase(TData.Length - 1) = CorrectedPhase(TData.Length - 2)
    PhData = CorrectedPhase
    ReDim tmpPhase(TData.Length - 1) : PhaseCount = 0

    ' Read Phase Data for the file and average based on input average points.  Copy Array to the fill measured data
    For InArray = 0 To PhData.Length - FinalIndex - 1 Step FinalIndex
      'Average points using Input Points for average
      For ctr = 0 To FinalIndex - 1
        PhaseSum += PhData(InArray + ctr)
      Next ctr
      tmpPhase(PhaseCount) = PhaseSum / FinalIndex : PhaseCount += 1 : PhaseSum = 0
    Next InArray
    ReDim Preserve tmpPhase(PhaseCount - 1) : ReDim PhData(tmpPhase.Length - 1) : PhData = tmpPhase

  End Sub

  ''' <summary>
  ''' Shows one row per pulse for a window starting at FirstPulseControl, taken from SubPulseList
  ''' when bUseSubPulseList is set and from PulseList otherwise; each of the five boxes shows the
  ''' measurement picked in its MeasSelectBox, and ResBox0 shows the one-based pulse number.
  ''' </summary>
  Sub PlotTabularData()
    'Plot Tabular Data subroutine associated with BtnPlotTab in ManualAnalysisModule
    'Loops through the file fetching data associated with the Measure Select Boxes 
    'Then fills the result boxes through subroutine BoxResult.
    StatusDisplay.Text = ""
    Dim SingleBoxVal As Integer = 25
    Dim PulsesInView As Integer = 30
    Dim LoopCtr As Integer
    Dim tmpPulseList As Pulse
    Dim resultRowBox1Text As String
    Dim resultRowBox2Text As String
    Dim resultRowBox3Text As String
    Dim resultRowBox4Text As String
    Dim resultRowBox5Text As String
    Dim exceptMsg As Exception
    Dim StartPulseIndex As Integer
    Dim EndPulseIndex As Integer

    ' An exception stops the remaining rows, leaves rows already appended in place, shows a status
    ' message and pauses two seconds instead of propagating.
    Try
      ResBox0.Text = "" : Res1Box.Text = "" : Res2Box.Text = "" : Res3Box.Text = "" : Res4Box.Text = "" : Res5Box.Text = ""
      SingleBoxVal = 24
      resultRowBox1Text = "" : resultRowBox2Text = "" : resultRowBox3Text = ""
      resultRowBox4Text = "" : resultRowBox5Text = ""
      FirstPulseControl.Minimum = 1

      tmpPulseList = New Pulse
      PulsesInView = 30

      ' adjust for the user set control
      If bUseSubPulseList = False Then
        ' With fewer than 30 pulses the window becomes Count - 1, and the adjustment below still
        ' reaches the last pulse: for 10 pulses, PulsesInView is 9 and start 0 equals 10 - 1 - 9,
        ' so rows 0 to 9 appear. With 50 pulses and start 0 the rows are 0 to 29. An empty list
        ' ends with an end index of -1 and shows no rows.
        If PulseList.Count < PulsesInView Then PulsesInView = PulseList.Count - 1
      Else
        If SubPulseList.Count < PulsesInView Then PulsesInView = SubPulseList.Count - 1
      End If
      StartPulseIndex = FirstPulseControl.Value - 1
      If StartPulseIndex < 0 Then StartPulseIndex = 0
      EndPulseIndex = StartPulseIndex + PulsesInView - 1
      If bUseSubPulseList = False Then
        If PulsesInView < PulseList.Count Then
          If StartPulseIndex = PulseList.Count - 1 - PulsesInView Then EndPulseIndex = StartPulseIndex + PulsesInView Else EndPulseIndex = StartPulseIndex + PulsesInView - 1
        End If
      Else
        If PulsesInView < SubPulseList.Count Then
          If StartPulseIndex = SubPulseList.Count - 1 - PulsesInView Then EndPulseIndex = StartPulseIndex + PulsesInView Else EndPulseIndex = StartPulseIndex + PulsesInView - 1
        End If
      End If
      ' The end index is clamped to the last list entry, so a start near the end shows fewer rows
      ' rather than reading past the list.
      If bUseSubPulseList = False Then EndPulseIndex = Math.Min(EndPulseIndex, PulseList.Count - 1) Else EndPulseIndex = Math.Min(EndPulseIndex, SubPulseList.Count - 1)

      For LoopCtr = StartPulseIndex To EndPulseIndex
        If bUseSubPulseList = False Then tmpPulseList = PulseList(LoopCtr) Else tmpPulseList = SubPulseList(LoopCtr)

        BoxResult(LoopCtr, MeasSelectBox1.SelectedIndex, tmpPulseList, resultRowBox1Text)
        BoxResult(LoopCtr, MeasSelectBox2.SelectedIndex, tmpPulseList, resultRowBox2Text)
        BoxResult(LoopCtr, MeasSelectBox3.SelectedIndex, tmpPulseList, resultRowBox3Text)
        BoxResult(LoopCtr, MeasSelectBox4.SelectedIndex, tmpPulseList, resultRowBox4Text)
        BoxResult(LoopCtr, MeasSelectBox5.SelectedIndex, tmpPulseList, resultRowBox5Text)
        ' Each row ends in CR LF (BoxResult's text ends in CR), which every text box shows as a line
        ' break.
        ResBox0.AppendText(LoopCtr + 1 & vbCrLf)
        Res1Box.AppendText(resultRowBox1Text & vbLf) : Res2Box.AppendText(resultRowBox2Text & vbLf) : Res3Box.AppendText(resultRowBox3Text & vbLf)
        Res4Box.AppendText(resultRowBox4Text & vbLf) : Res5Box.AppendText(resultRowBox5Text & vbLf)
      Next LoopCtr
      System.Threading.Thread.Sleep(500)
    Catch exceptMsg
      StatusDisplay.Text = "Tabular Display Error"
      System.Threading.Thread.Sleep(2000)
    End Try
  End Sub

  ''' <summary>
  ''' Entry point for remote processing; the values are left in dPulseReturnedData.
  ''' </summary>
  Sub ProcessPulseRemotely()
    CollectTabularData()
  End Sub

  ''' <summary>
  ''' Fills dPulseReturnedData with one value per pulse, the measurement selected by
  ''' iPulseReadParameter as read through NumberResult. The op code, filter parameter and bounds all
  ''' come from shared fields. The result boxes are cleared but not filled here.
  ''' </summary>
  Sub CollectTabularData()
    '--------------------------------------------------------------------------------------------------------------------------------
    ' Tabular data collection routine with Remoting interface for inputs and outputs. Is a variation of the Plot Tabular Results
    '--------------------------------------------------------------------------------------------------------------------------------
    Dim SingleBoxVal As Integer = 25
    Dim PulsesInView As Integer = 30
    Dim LoopCtr As Integer
    Dim tmpPulseList As Pulse
    Dim exceptMsg As Exception
    Dim StartPulseIndex As Integer
    Dim EndPulseIndex As Integer
    Dim ResultValue As Double
    Dim PulseData() As Double

    Try
      ResBox0.Text = "" : Res1Box.Text = "" : Res2Box.Text = "" : Res3Box.Text = "" : Res4Box.Text = "" : Res5Box.Text = ""
      SingleBoxVal = 24
      FirstPulseControl.Minimum = 1

      tmpPulseList = New Pulse
      tmpPulseList = New Pulse

      PulsesInView = PulseList.Count - 1 : StartPulseIndex = 0
      If StartPulseIndex < 0 Then StartPulseIndex = 0
      EndPulseIndex = StartPulseIndex + PulsesInView
      ' If any later step throws, dPulseReturnedData is left as an empty array.
      ReDim dPulseReturnedData(EndPulseIndex - 1)

      ' pass user setup values for limit checking
      FirstPulseControl.Maximum = PulseList.Count : ResultValue = 0.0 : ReDim PulseData(EndPulseIndex)

      ' Op code 5 reports every pulse in PulseList unfiltered; any other code first has
      ' ProcessPulseList rebuild SubPulseList from PulseList using the filter parameter and
      ' bounds, then reports only the pulses that remain.
      If iPulseOpCode <> 5 Then
        ProcessPulseList(True, iPulseFilterParameter, iPulseOpCode, dPulseLowerBound, dPulseUpperBound, PulseList, PulseList, SubPulseList)
        ' The remote interface retrieves the values from the Analyzer Html page:
        ' ------------------------------------------------------------------------------------------------------------------------------------- 
        ' PULSE_READ  = 50-PWR_AVE, 51-RF_PEAK, 53-DET_PEAK, 54-RF_RIPPLE, 55-DET_POS, 68-RF_PW, 69-DET_PW,70-FREQ_AVE,89-RF_LEV,90-DET_LEV,
        ' PULSE_ERROR = 500 No data, 501 Not Calibrated
        ReDim PulseData(SubPulseList.Count - 1)
        For LoopCtr = 0 To SubPulseList.Count - 1
          tmpPulseList = SubPulseList(LoopCtr)
          NumberResult(LoopCtr, iPulseReadParameter, tmpPulseList, ResultValue) : PulseData(LoopCtr) = ResultValue
        Next LoopCtr
      Else
        ' extract the pulse locations over the measured period of time 
        ReDim PulseData(PulseList.Count - 1)
        For LoopCtr = 0 To PulseList.Count - 1
          tmpPulseList = PulseList(LoopCtr)
          NumberResult(LoopCtr, iPulseReadParameter, tmpPulseList, ResultValue) : PulseData(LoopCtr) = ResultValue
        Next LoopCtr

      End If
      ' dPulseReturnedData ends up naming the PulseData array, one entry per reported pulse.
      ReDim dPulseReturnedData(PulseData.Length - 1)
      dPulseReturnedData = PulseData

      System.Threading.Thread.Sleep(500)
    Catch exceptMsg
      dPulseReturnedData = New Double() {}
      StatusDisplay.Text = "Tabular Display Error"
      System.Threading.Thread.Sleep(2000)
      ' The remote caller reports the failure.
      Throw
    End Try


  End Sub


  ''' <summary>
  ''' Formats d_NumberIn divided by d_TimeMultFactor with an SI prefix picked from its magnitude,
  ''' writing the text to s_ReturnedUnit and using sNumFormat except for small dB values. Zero falls
  ''' into the pico branch and prints as 0 with a p prefix; a negative value is ranged by its
  ''' magnitude and keeps its sign.
  ''' </summary>
  Private Sub UnitConverter(ByVal s_BaseUnitVal As String, _
                            ByVal d_TimeMultFactor As Double, _
                            ByVal d_NumberIn As Double, _
                            ByRef s_ReturnedUnit As String)
    'Converts input time (in ns) to current time base value
    'm = milli = 10^-3, u = micro = 10^-6
    'n = nano = 10^-9, p = pico = 10^-12, K = Kilo = 10^3, M = Mega = 10^6
    Dim NumberOut As Double
    Dim MultFactor, MultFactor2 As Double
    Dim MultFactorP2 As Double = 1000
    Dim MultFactorP As Double = 1.0E-12
    Dim MultFactorN As Double = 0.000000001
    Dim MultFactorU As Double = 0.000001
    Dim MultFactorM As Double = 0.001
    Dim MultFactorK As Double = 1000
    Dim MultFactorM1 As Double = 1000000.0
    Dim MultFactorG As Double = 1000000000.0
    Dim sValue As String
    Dim AbsInValue As Double
    Dim VL_Criteria1 As Double

    'set initialized parameters
    s_ReturnedUnit = ""
    MultFactor = d_NumberIn / d_TimeMultFactor
    NumberOut = 0.0 : MultFactor2 = 1.0
    sValue = ""
    VL_Criteria1 = 0.0001

    'Find the magnitude of the base value
    AbsInValue = Math.Abs(MultFactor)
    ' Below 1 in magnitude, dBm and dB values get three decimals and no prefix; other units get p,
    ' n, u or m.
    If (AbsInValue < 1.0) Then
      If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
        NumberOut = MultFactor
        sValue = Format(NumberOut, "#0.000")
        s_ReturnedUnit = sValue + " " + s_BaseUnitVal
      ElseIf (AbsInValue < MultFactorN) Then             'up to 999 picoseconds
        NumberOut = MultFactor / MultFactorP
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " p" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " n" + s_BaseUnitVal
        End If

      ElseIf (AbsInValue >= MultFactorN) And (AbsInValue <= MultFactorU - (0.0000001 * MultFactorP)) Then 'up to 999 nanoseconds
        ' Each upper bound is the next decade less 1e-19, so the ranges meet at 1e-6, 1e-3 and 1.
        ' A value that rounds to 1000 moves up one prefix: 9.996e-7 scales to 999.6, rounds to
        ' 1000, and is shown as 0.9996 with u.
        NumberOut = MultFactor / MultFactorN
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " n" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " u" + s_BaseUnitVal
        End If

      ElseIf ((AbsInValue >= MultFactorU) And (AbsInValue <= MultFactorM - (0.0000001 * MultFactorP))) Then 'up to 999 microseconds
        NumberOut = MultFactor / MultFactorU
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " u" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " m" + s_BaseUnitVal
        End If

      ElseIf ((AbsInValue >= MultFactorM) And (AbsInValue <= MultFactor2 - (0.0000001 * MultFactorP))) Then 'up to 999 milliseconds
        NumberOut = MultFactor / MultFactorM
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " m" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " " + s_BaseUnitVal
        End If
      End If

    Else
      ' At or above 1 the prefixes are G, M, K or none: 1.5e8 with unit Hz divides by 1e6 to 150
      ' and shows as 150 MHz. There is no prefix above G, so 5e12 shows as 5000 G.
      If (AbsInValue) >= MultFactorG Then
        NumberOut = MultFactor / MultFactorG
        sValue = Format(NumberOut, sNumFormat)
        s_ReturnedUnit = sValue + " G" + s_BaseUnitVal
      ElseIf (AbsInValue) >= MultFactorM1 Then
        NumberOut = MultFactor / MultFactorM1
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " M" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " G" + s_BaseUnitVal
        End If
      ElseIf (AbsInValue >= MultFactorK) Then
        NumberOut = MultFactor / MultFactorK
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " K" + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " M" + s_BaseUnitVal
        End If
      ElseIf (AbsInValue >= MultFactor2) Then
        NumberOut = MultFactor / MultFactor2
        If (Math.Abs(Math.Round(NumberOut)) < 1000) Then
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " " + s_BaseUnitVal
        Else
          NumberOut = NumberOut / 1000
          sValue = Format(NumberOut, sNumFormat)
          s_ReturnedUnit = sValue + " K" + s_BaseUnitVal
        End If
      End If
    End If

  End Sub

#End Region



End Class
