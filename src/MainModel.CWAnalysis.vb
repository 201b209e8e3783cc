' Turns one channel's frequency-versus-time capture into a list of CW segments, and also holds a
' few instrument and shutdown helpers. CWAnalysis and CWAnalysisRemote run the same pipeline. They
' divide the times by TimeMult and optionally block-average with SmoothData. GetSlopeFunction then
' takes the absolute slope and FindLocalPeaks marks slope bursts above a threshold.
' CollectFrequencyParams cuts the capture at those burst times, using CalculateIndexForTime to map
' times back to sample indexes. Results land in the shared o_CWList field, with optional plot
' copies in the d_CWSmooth and d_CWSlope fields, and a run may rewrite i_CWThresholdAnalysis.
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats

Partial Public Class MainModel
    Implements IMainModel

#Region " Declarations "

#End Region

#Region " CW Analysis "

    ''' <summary>
    ''' Runs the whole pipeline on the chosen channel, publishes o_CWList and raises
    ''' CWAnalysisDataReady; unlike CWAnalysisRemote it also enables ORA.PlotTimer before starting.
    ''' </summary>
    Private Sub CWAnalysis(ByVal iChannel As Integer)

        ORA.PlotTimer.Enabled = True

        Dim CWList As ArrayList
        Dim d_CWMarginFactor As Double
        Dim d_CWModulationThreshold As Double
        Dim dFreqAnalysisThreshold As Double
        Dim dFreqMax As Double
        Dim dFreqMin As Double
        Dim dFreqMid As Double

        Dim d_IFFrequencyVsTimeDataX(0) As Double
        Dim m_AbsDataX() As Double
        Dim d_IFFrequencyVsTimeDataY(0) As Double
        Dim d_SmoothDataY(0) As Double
        Dim d_SmoothDataX(0) As Double
        Dim d_SlopeDataY(0) As Double
        Dim d_PeaksX() As Double
        Dim d_PeaksY() As Double

        i_CWAnalysisChannel = iChannel
        ' Each case allocates arrays and then rebinds the X and Y variables to the channel's own
        ' arrays, so the channel data are referenced, not copied; the smooth and slope allocations
        ' are replaced later through the ByRef outputs. A channel other than 1 to 4 leaves the
        ' one-element arrays from the declarations.
        Select Case iChannel
            Case 1
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData1X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData1X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData1X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData1Y
            Case 2
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData2X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData2X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData2X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData2Y
            Case 3
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData3X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData3X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData3X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData3Y
            Case 4
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData4X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData4X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData4X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData4Y
        End Select

        m_AbsDataX = New Double(d_IFFrequencyVsTimeDataX.Length - 1) {}

        ' The analysis works on times divided by TimeMult, so the peak and segment times handed to
        ' CollectFrequencyParams stay in these divided units, while the plotted copies below are
        ' multiplied back.
        ApplyTimeMultToData(1 / TimeMult, d_IFFrequencyVsTimeDataX, m_AbsDataX)

        ' A factor of 0 or less skips averaging and uses the raw frequencies with the divided
        ' times directly.
        If i_CWSmoothingFactor > 0 Then
            SmoothData(d_IFFrequencyVsTimeDataY, m_AbsDataX, i_CWSmoothingFactor, d_SmoothDataY, d_SmoothDataX)
        Else
            d_SmoothDataY = d_IFFrequencyVsTimeDataY
            d_SmoothDataX = m_AbsDataX
        End If

        GetSlopeFunction(d_SmoothDataX, d_SmoothDataY, d_SlopeDataY)

        ' The plot X values are the smoothed times multiplied back by TimeMult; the smooth and
        ' slope plots share the same dummyvar array, and the Y fields reference the local arrays
        ' rather than copies.
        If b_PlotCWAnalysisData = True Then
            d_CWSmoothDataX = New Double(d_SmoothDataX.Length - 1) {}
            d_CWSmoothDataY = New Double(d_SmoothDataY.Length - 1) {}

            Dim dummyvar(d_SmoothDataX.Length - 1) As Double
            ApplyTimeMultToData(TimeMult, d_SmoothDataX, dummyvar)
            d_CWSmoothDataX = dummyvar
            d_CWSmoothDataY = d_SmoothDataY

            d_CWSlopeDataX = New Double(d_SmoothDataX.Length - 1) {}
            d_CWSlopeDataY = New Double(d_SlopeDataY.Length - 1) {}

            d_CWSlopeDataX = dummyvar
            d_CWSlopeDataY = d_SlopeDataY
        End If

        ' When the configured threshold lies above every slope value no burst could be found, so
        ' it falls back to a quarter of the way from min to max. For example, min 0 and max 40
        ' give mid 20 and threshold 10, which is also written back, rounded by CInt, to
        ' i_CWThresholdAnalysis for later runs.
        dFreqMax = StatsFunctions.MaxValue(d_SlopeDataY)
        dFreqMin = StatsFunctions.MinValue(d_SlopeDataY)

        dFreqMid = dFreqMin + (dFreqMax - dFreqMin) / 2

        dFreqAnalysisThreshold = i_CWThresholdAnalysis
        If dFreqAnalysisThreshold > dFreqMax Then
            dFreqAnalysisThreshold = (dFreqMin + ((dFreqMid - dFreqMin) / 2))
            i_CWThresholdAnalysis = CInt(dFreqAnalysisThreshold)
        End If

        ReDim d_PeaksX(0)
        ReDim d_PeaksY(0)

        ' Peak X values are the smoothed times at the highest slope of each burst; they become the
        ' cut points between segments.
        FindLocalPeaks(dFreqAnalysisThreshold, d_SlopeDataY, d_SmoothDataX, d_PeaksX, d_PeaksY)

        CWList = New ArrayList
        ' The fields are copied before UpdateCWAnalysisParameters is raised, so a handler that
        ' changes them affects only the next run, not this one.
        d_CWMarginFactor = Me.d_CWMarginFactor
        d_CWModulationThreshold = Me.d_CWModulationThreshold

        RaiseEvent UpdateCWAnalysisParameters()

        ' The list is filled locally and only replaces o_CWList once complete.
        CollectFrequencyParams(d_PeaksX, d_SmoothDataX, d_SmoothDataY, d_CWMarginFactor, d_CWModulationThreshold, CWList)

        o_CWList = CWList
        RaiseEvent CWAnalysisDataReady()

    End Sub

    ''' <summary>
    ''' Multiplies every element by dMult through an NMath DoubleVector and hands back a new array
    ''' through the ByRef dDataOut; ToArray replaces the ReDim result, so a caller's preallocated
    ''' array is swapped out rather than filled in place.
    ''' </summary>
    Private Sub ApplyTimeMultToData(ByVal dMult As Double, ByVal dDataIn() As Double, ByRef dDataOut() As Double)

        ReDim dDataOut(dDataIn.Length - 1)
        Dim vec As New DoubleVector(dDataIn)
        vec = DoubleVector.Multiply(vec, dMult)
        dDataOut = vec.ToArray

    End Sub

    ''' <summary>
    ''' Same pipeline as CWAnalysis but without enabling the plot timer or raising
    ''' CWAnalysisDataReady, so a caller reads o_CWList after it returns; it still raises
    ''' UpdateCWAnalysisParameters and may rewrite i_CWThresholdAnalysis.
    ''' </summary>
    Private Sub CWAnalysisRemote(ByVal iChannel As Integer)

        Dim CWList As ArrayList
        Dim d_CWMarginFactor As Double
        Dim d_CWModulationThreshold As Double
        Dim dFreqAnalysisThreshold As Double
        Dim dFreqMax As Double
        Dim dFreqMin As Double
        Dim dFreqMid As Double

        Dim d_IFFrequencyVsTimeDataX(0) As Double
        Dim m_AbsDataX() As Double
        Dim d_IFFrequencyVsTimeDataY(0) As Double
        Dim d_SmoothDataY(0) As Double
        Dim d_SmoothDataX(0) As Double
        Dim d_SlopeDataY(0) As Double
        Dim d_PeaksX() As Double
        Dim d_PeaksY() As Double

        i_CWAnalysisChannel = iChannel
        Select Case iChannel
            Case 1
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData1X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData1Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData1X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData1X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData1Y
            Case 2
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData2X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData2Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData2X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData2X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData2Y
            Case 3
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData3X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData3Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData3X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData3X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData3Y
            Case 4
                d_IFFrequencyVsTimeDataX = New Double(dFrequencyVsTimeData4X.Length - 1) {}
                d_IFFrequencyVsTimeDataY = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SmoothDataY = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SmoothDataX = New Double(dFrequencyVsTimeData4Y.Length - 1) {}
                d_SlopeDataY = New Double(dFrequencyVsTimeData4X.Length - 1) {}

                d_IFFrequencyVsTimeDataX = dFrequencyVsTimeData4X
                d_IFFrequencyVsTimeDataY = dFrequencyVsTimeData4Y
        End Select

        m_AbsDataX = New Double(d_IFFrequencyVsTimeDataX.Length - 1) {}

        ApplyTimeMultToData(1 / TimeMult, d_IFFrequencyVsTimeDataX, m_AbsDataX)

        If i_CWSmoothingFactor > 0 Then
            SmoothData(d_IFFrequencyVsTimeDataY, m_AbsDataX, i_CWSmoothingFactor, d_SmoothDataY, d_SmoothDataX)
        Else
            d_SmoothDataY = d_IFFrequencyVsTimeDataY
            d_SmoothDataX = m_AbsDataX
        End If

        GetSlopeFunction(d_SmoothDataX, d_SmoothDataY, d_SlopeDataY)

        If b_PlotCWAnalysisData = True Then
            d_CWSmoothDataX = New Double(d_SmoothDataX.Length - 1) {}
            d_CWSmoothDataY = New Double(d_SmoothDataY.Length - 1) {}

            Dim dummyvar(d_SmoothDataX.Length - 1) As Double
            ApplyTimeMultToData(TimeMult, d_SmoothDataX, dummyvar)
            ' As in CWAnalysis, only the plotted copy is multiplied.
            d_CWSmoothDataX = dummyvar
            d_CWSmoothDataY = d_SmoothDataY

            d_CWSlopeDataX = New Double(d_SmoothDataX.Length - 1) {}
            d_CWSlopeDataY = New Double(d_SlopeDataY.Length - 1) {}

            d_CWSlopeDataX = dummyvar
            d_CWSlopeDataY = d_SlopeDataY
        End If

        dFreqMax = StatsFunctions.MaxValue(d_SlopeDataY)
        dFreqMin = StatsFunctions.MinValue(d_SlopeDataY)

        dFreqMid = dFreqMin + (dFreqMax - dFreqMin) / 2

        dFreqAnalysisThreshold = i_CWThresholdAnalysis
        ' Same quarter-range fallback as in CWAnalysis.
        If dFreqAnalysisThreshold > dFreqMax Then
            dFreqAnalysisThreshold = (dFreqMin + ((dFreqMid - dFreqMin) / 2))
            i_CWThresholdAnalysis = CInt(dFreqAnalysisThreshold)
        End If

        ReDim d_PeaksX(0)
        ReDim d_PeaksY(0)

        FindLocalPeaks(dFreqAnalysisThreshold, d_SlopeDataY, d_SmoothDataX, d_PeaksX, d_PeaksY)

        CWList = New ArrayList
        d_CWMarginFactor = Me.d_CWMarginFactor
        d_CWModulationThreshold = Me.d_CWModulationThreshold

        RaiseEvent UpdateCWAnalysisParameters()

        CollectFrequencyParams(d_PeaksX, d_SmoothDataX, d_SmoothDataY, d_CWMarginFactor, d_CWModulationThreshold, CWList)

        o_CWList = CWList

    End Sub

    'Find RateOfChange Function
    Private Sub GetSlopeFunction(ByVal Xvals() As Double, ByVal Yvals() As Double, ByRef NewYVals() As Double)
        ' The output has the input's length, but only the first Length - 1 entries are set, so the
        ' last slope stays 0; with a threshold of 0 or above this lets FindLocalPeaks close a
        ' burst that runs to the end. Each value is an absolute difference quotient, e.g. Y 10
        ' then 16 at X 0 then 2 gives 3. Equal neighbouring X values give Infinity or NaN under
        ' Double division, and Xvals must be at least as long as Yvals.
        ReDim NewYVals(Yvals.Length - 1)
        For Index As Integer = 0 To Yvals.Length - 2
            NewYVals(Index) = NMathFunctions.Abs((Yvals(Index + 1) - Yvals(Index)) / (Xvals(Index + 1) - Xvals(Index)))
        Next
    End Sub

    ''' <summary>
    ''' Averages non-overlapping blocks of Avgs samples, tags each average with the time of the
    ''' block's first sample, then trims both outputs to the block count. The loop stops at Length -
    ''' Avgs - 1, so 10 samples with Avgs 3 give blocks at 0, 3 and 6 (sample 9 dropped), and 9
    ''' samples give only blocks at 0 and 3. Fewer than Avgs + 1 samples yield empty outputs, and
    ''' DataIn must be at least as long as TDataIn.
    ''' </summary>
    Private Sub SmoothData(ByVal DataIn() As Double, ByVal TDataIn() As Double, ByVal Avgs As Integer, ByRef DataOut() As Double, ByRef TDataOut() As Double)
        Dim dTemp As Double = 0
        Dim Y As Integer = 0
        Dim J As Integer
        Dim I As Integer
        ReDim TDataOut(TDataIn.Length - 1)
        ReDim DataOut(TDataIn.Length - 1)

        For I = 0 To TDataIn.Length - Avgs - 1 Step Avgs
            For J = 0 To Avgs - 1
                dTemp = dTemp + DataIn(I + J)
            Next
            DataOut(Y) = dTemp / Avgs
            TDataOut(Y) = TDataIn(I)
            Y = Y + 1
            dTemp = 0
        Next
        ReDim Preserve DataOut(Y - 1)
        ReDim Preserve TDataOut(Y - 1)
    End Sub

    ''' <summary>
    ''' Treats each run of consecutive samples above Threshold as one burst and records its largest
    ''' value and the X at that sample; a run closes at the first sample at or below the threshold.
    ''' For threshold 5 and Y [1,6,9,7,2,8,3] the peaks are 9 at index 2 and 8 at index 5. A run
    ''' still open at the last sample is not recorded, no runs give empty arrays, and XDataIn must
    ''' be index-aligned with YDataIn.
    ''' </summary>
    Private Sub FindLocalPeaks(ByVal Threshold As Double, ByVal YDataIn() As Double, ByVal XDataIn() As Double, ByRef PeaksX() As Double, ByRef PeaksY() As Double)

        ReDim PeaksX(YDataIn.Length - 1)
        ReDim PeaksY(YDataIn.Length - 1)

        Dim PeakFound As Boolean = False
        Dim PeakAmp As Double = 0
        Dim IndexatPeak As Integer = 0
        Dim Index As Integer = 0
        Dim Peaks As Integer = 0
        For Index = 0 To YDataIn.Length - 1
            If Not PeakFound Then
                If YDataIn(Index) > Threshold Then
                    PeakFound = True
                    If YDataIn(Index) > PeakAmp Then
                        PeakAmp = YDataIn(Index)
                        IndexatPeak = Index
                    End If
                End If
            Else
                If YDataIn(Index) > Threshold Then
                    If YDataIn(Index) > PeakAmp Then
                        PeakAmp = YDataIn(Index)
                        IndexatPeak = Index
                    End If
                Else
                    PeakFound = False
                    PeaksY(Peaks) = PeakAmp
                    PeaksX(Peaks) = XDataIn(IndexatPeak)
                    Peaks = Peaks + 1
                    ' The reset lets the next burst's first sample replace the amplitude, since
                    ' with a non-negative threshold it is always above 0.
                    PeakAmp = 0
                End If
            End If
        Next
        ReDim Preserve PeaksX(Peaks - 1)
        ReDim Preserve PeaksY(Peaks - 1)
    End Sub

    ''' <summary>
    ''' Builds one CW per segment between consecutive cut times in segTimes, numbering them from 1
    ''' and measuring each start against time(0) as the trigger; time and freq must be index-aligned
    ''' and non-empty.
    ''' </summary>
    Private Sub CollectFrequencyParams(ByVal segTimes() As Double, ByVal time() As Double, ByVal freq() As Double, ByVal margin As Double, _
                                                ByVal modthreshold As Double, ByRef CWData As ArrayList)
        Dim iCWnum As Integer
        Dim dCWLength As Double
        Dim dStartTime As Double
        Dim dEndTime As Double
        Dim dTriggerTime As Double
        Dim dTimeFromTrigger As Double
        Dim dAvgIFfreq As Double
        Dim dMinIFfreq As Double
        Dim dMaxIFfreq As Double
        Dim dMidIFfreq As Double
        Dim dDevIFfreq As Double
        Dim dDevMarginfreq As Double
        Dim dStartfreq As Double
        Dim dStartMarginfreq As Double
        Dim dEndfreq As Double
        Dim dEndMarginfreq As Double
        Dim eCWModulation As eFreqModulationOnCW
        Dim index As Integer
        Dim iCW As CW = New CW
        Dim e As Integer
        Dim iStartIndex As Integer
        Dim iEndIndex As Integer
        Dim iHalfNumOfPoints As Integer
        Dim iNumOfPoints As Integer
        Dim iNumOfPointsMargin As Integer
        Dim ivals As Double()
        Dim I As Integer
        Dim k As Integer
        Dim ex As Exception

        iCWnum = 0
        dStartTime = 0
        dEndTime = 0
        dCWLength = 0
        dTriggerTime = 0
        dTimeFromTrigger = 0
        dStartfreq = 0
        dStartMarginfreq = 0
        dEndfreq = 0
        dEndMarginfreq = 0
        dMidIFfreq = 0
        dAvgIFfreq = 0
        dMinIFfreq = 0
        dMaxIFfreq = 0
        dDevIFfreq = 0
        dDevMarginfreq = 0
        eCWModulation = eFreqModulationOnCW.Fixed
        index = 0
        iStartIndex = 0
        iEndIndex = 0
        iHalfNumOfPoints = 0
        iNumOfPoints = 0
        iNumOfPointsMargin = 0
        ' Produces segTimes.Length + 1 segments: start to first peak, then between peaks, then
        ' last peak to end. For example, peaks at 2 and 5 on times 0..9 give 0-2, 2-5 and 5-9,
        ' with entries 1, 2 and 3. With no peaks the whole capture is the one segment.
        For e = -1 To segTimes.Length - 1
            index = index + 1
            If e = -1 Then
                dStartTime = time(0)
                dEndTime = If(segTimes.Length > 0, segTimes(0), time(time.Length - 1))
                dTriggerTime = time(0)
            End If
            If e >= 0 And e < segTimes.Length - 1 Then
                dStartTime = segTimes(e)
                dEndTime = segTimes(e + 1)
            End If
            If e >= 0 And e = segTimes.Length - 1 Then
                dStartTime = segTimes(e)
                dEndTime = time(time.Length - 1)
            End If
            iCWnum = index
            dCWLength = dEndTime - dStartTime
            dTimeFromTrigger = dStartTime - dTriggerTime
            ' Cut times come from the same time array, so on an ascending array each maps back to
            ' its own sample index.
            CalculateIndexForTime(dStartTime, time, iStartIndex)
            CalculateIndexForTime(dEndTime, time, iEndIndex)

            iNumOfPoints = iEndIndex - iStartIndex
            ' A zero-length segment is treated as one point so that the margin arithmetic and the
            ' value buffer are not empty.
            If iNumOfPoints < 1 Then iNumOfPoints = 1
            Try
                ' The margin trims a fraction of the segment at each end before the start and end
                ' frequencies are compared. For example, start 10, end 30 and margin 0.1 give 20
                ' points and 2 margin points, reading freq(12) and freq(28). An index outside freq
                ' falls into the Catch, which uses the untrimmed edge values instead.
                iNumOfPointsMargin = CInt(margin * iNumOfPoints)
                iHalfNumOfPoints = CInt((iEndIndex - iStartIndex) / 2)
                dStartMarginfreq = freq(iStartIndex + iNumOfPointsMargin)
                dEndMarginfreq = freq(iEndIndex - iNumOfPointsMargin)
            Catch ex
                dStartMarginfreq = freq(iStartIndex)
                dEndMarginfreq = freq(iEndIndex)
            End Try
            dStartfreq = freq(iStartIndex)
            dEndfreq = freq(iEndIndex)

            ' ivals gets iNumOfPoints + 1 slots so that both end samples are included.
            ReDim ivals(iNumOfPoints)
            I = 0
            For k = iStartIndex To iEndIndex
                ivals(I) = freq(k)
                I = I + 1
            Next

            ' The deviation is the full max-minus-min spread, while the margin deviation is the
            ' signed end minus start and drives the modulation label below.
            dAvgIFfreq = StatsFunctions.Mean(ivals)
            dMinIFfreq = StatsFunctions.MinValue(ivals)
            dMaxIFfreq = StatsFunctions.MaxValue(ivals)
            dDevIFfreq = dMaxIFfreq - dMinIFfreq
            dDevMarginfreq = dEndMarginfreq - dStartMarginfreq
            dMidIFfreq = NMathFunctions.Median(ivals)

            iCW = New CW
            iCW.iCWEntry = iCWnum
            iCW.dStartTime = dStartTime
            iCW.dEndTime = dEndTime
            iCW.dDurationCW = dCWLength
            iCW.dTimeFromTrigger = dTimeFromTrigger
            iCW.dFreqStart = dStartfreq
            iCW.dFreqStartMargin = dStartMarginfreq
            iCW.dFreqEnd = dEndfreq
            iCW.dFreqEndMargin = dEndMarginfreq
            iCW.dFreqCenter = dMidIFfreq
            iCW.dFreqMean = dAvgIFfreq
            iCW.dFreqMin = dMinIFfreq
            iCW.dFreqMax = dMaxIFfreq
            iCW.dFreqDeviation = dDevIFfreq
            iCW.dFreqDeviationMargin = dDevMarginfreq

            ' Example: start margin 100, end margin 130 and modthreshold 20 give a deviation of
            ' 30, labelled Increasing; a deviation of exactly 20 stays Fixed because the
            ' comparison is strict.
            If NMathFunctions.Abs(dDevMarginfreq) > modthreshold Then
                If dEndMarginfreq > dStartMarginfreq Then
                    iCW.eFreqModulation = eFreqModulationOnCW.Increasing
                Else
                    iCW.eFreqModulation = eFreqModulationOnCW.Decreasing
                End If
            Else
                iCW.eFreqModulation = eFreqModulationOnCW.Fixed
            End If

            CWData.Add(iCW)
        Next
    End Sub

    ''' <summary>
    ''' Scans forward for the sample nearest dValue and stops at the first sample after a match that
    ''' is not strictly closer, which relies on dTimeAry being ascending. For times [0,1,2,3] and
    ''' 1.6, the distances 1.6, 0.6, 0.4 and 1.4 give index 2. Ties keep the earlier index, and if
    ''' every distance is at least 1,000,000 the result stays 0.
    ''' </summary>
    Private Sub CalculateIndexForTime(ByVal dValue As Double, ByVal dTimeAry() As Double, ByRef iIndexReturn As Integer)

        Dim dTrackingRecord As Double = 1000000
        Dim bFoundTime As Boolean = False
        Dim Index As Integer = 0
        Dim I As Integer

        For I = 0 To dTimeAry.Length - 1
            If Not bFoundTime Then
                If NMathFunctions.Abs(dTimeAry(I) - dValue) < dTrackingRecord Then
                    dTrackingRecord = NMathFunctions.Abs(dTimeAry(I) - dValue)
                    bFoundTime = True
                    Index = I
                End If
            Else
                If NMathFunctions.Abs(dTimeAry(I) - dValue) < dTrackingRecord Then
                    dTrackingRecord = NMathFunctions.Abs(dTimeAry(I) - dValue)
                    bFoundTime = True
                    Index = I
                Else
                    Exit For
                End If
            End If
        Next


        iIndexReturn = Index

    End Sub

    ' Perform CWAnalysis function for model
    Sub RunCWAnalyzer(ByVal iChannel As Integer) Implements IMainModel.RunCWAnalyzer
        CWAnalysis(iChannel)
    End Sub

    ''' <summary>
    ''' Entry for the remote path; since no ready event is raised, results are read from o_CWList
    ''' after the call.
    ''' </summary>
    Sub RunCWAnalyzerRemotely(ByVal iChannel As Integer) Implements IMainModel.RunCWAnalyzerRemotely
        CWAnalysisRemote(iChannel)
    End Sub

    ''' <summary>
    ''' Sends the command only when bScopeInitialized is set; otherwise the call does nothing and
    ''' reports nothing.
    ''' </summary>
    Sub SetReferenceExternal() Implements IMainModel.SetReferenceExternal
        If bScopeInitialized Then
            oSC.WriteString(":TIM:REFC 1")
        End If
    End Sub

    ''' <summary>
    ''' Same guard as SetReferenceExternal; without an initialized scope nothing is sent.
    ''' </summary>
    Sub SetReferenceInternal() Implements IMainModel.SetReferenceInternal
        If bScopeInitialized Then
            oSC.WriteString(":TIM:REFC 0")
        End If
    End Sub

    ''' <summary>
    ''' Removes each subfolder, with its contents, of the Continuous and Segmented folders under
    ''' sPathCaptures; files lying directly in those two folders stay, because only GetDirectories
    ''' is listed. sPathCaptures must end with a separator for the concatenation to form valid
    ''' paths.
    ''' </summary>
    Public Sub ClearCapturedFiles() Implements IMainModel.ClearCapturedFiles
        ' clear out captured directory of all files
        Dim sDataDirectoryC As String = sPathCaptures & "Continuous\"
        Dim sDataDirectoryS As String = sPathCaptures & "Segmented\"
        Dim sCaptures() As String
        Dim ndir As Integer = 0
        Dim j As Integer

        Try
            sCaptures = IO.Directory.GetDirectories(sDataDirectoryC)
            ndir = sCaptures.Length - 1
            If ndir >= 0 Then
                For j = 0 To ndir
                    Try
                        ' The inner Try lets a folder that cannot be deleted be skipped without
                        ' stopping the rest; the outer Try covers a missing parent folder.
                        IO.Directory.Delete(sCaptures(j), True)
                    Catch ex As Exception
                    End Try
                Next
            End If

        Catch ex As Exception
        End Try

        Try
            sCaptures = IO.Directory.GetDirectories(sDataDirectoryS)
            ndir = sCaptures.Length - 1
            If ndir >= 0 Then
                For j = 0 To ndir
                    Try
                        IO.Directory.Delete(sCaptures(j), True)
                    Catch ex As Exception
                    End Try
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Kills every process named Translator, ignoring any error while doing so, then releases the
    ''' scope and finally stops the application with End, so nothing after it runs.
    ''' </summary>
    Sub ExitApplication() Implements IMainModel.ExitApplication
        'Terminates Translator Application
        Try
            Dim Processes() As Process
            Dim Process As Process
            Dim sName As String = ""
            Dim I As Integer = 0
            'Loop through to find the process and kill it
            Processes = Process.GetProcesses
            For Each Process In Processes
                sName = Process.ProcessName()
                If sName = "Translator" Then
                    Process.Kill()
                End If
            Next
        Catch ex As Exception
        End Try

        ' The lock release is sent whenever HWLicensed is set, while the reset and closing the IO
        ' happen only for hardware input.
        If HWLicensed Then
            'Ends Remote Session on Scope
            oSC.WriteString(":SYST:LOCK OFF")
            If DataInput = DataInputSource.Hardware Then
                'If connected to scope used RST command to clear settings
                oSC.WriteString("*RST")
                'Close Kiesight IO
                oSC.IO.Close()
            End If


        End If

        bContinuousSweep = False
        ProcessFlag = False

        End

    End Sub

    ''' <summary>
    ''' Clears the IO session and then sends the IEEE 488.2 clear-status command; any failure,
    ''' including an unset oSC, is swallowed.
    ''' </summary>
    Private Sub ClearIO()
        Try
            oSC.IO.Clear()
            oSC.WriteString("*CLS")
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
