Option Explicit On
Imports System.Math
Imports CenterSpace

Partial Public Class MainModel : Implements IMainModel

#Region "NMath Functions"

    Public Sub CalcTimeData(ByVal XAxis() As Double, ByVal RFData() As Double, _
                            ByVal XAxisDT() As Double, ByVal DetData() As Double, _
                            ByVal Threshold As Double, ByVal PolarityInPositive As Boolean, _
                            ByRef TimeData() As Double, ByRef TimePulseList As ArrayList)

        Dim z As Integer
        Dim Mean() As Double
        Dim j As Integer
        Dim ind As Integer
        Dim p As Integer
        Dim XAxisArr() As Double
        Dim RFDataTmp() As Double
        Dim TimeArrayStart As ArrayList
        Dim TimeArrayEnd As ArrayList
        Dim XAxisPulseList As ArrayList
        Dim RFPulseList As ArrayList
        Dim Cnt As Integer = 0
        Dim count As Integer = 0
        Dim bconfirm As Boolean = False

        'Array to be filled with corresponding time for each pulse index'
        TimePulseList = New ArrayList

        Dim Pulsebooleancounter As Integer = 0
        Dim errorind As Integer = 0
        Dim errorinc As Integer = 0
        ' The debounce length in samples. This Integer is unrelated to the Double Threshold2
        ' parameter of CalcTimeDataDiff.
        Dim Threshold2 As Integer = 10
        TimeArrayStart = New ArrayList '0 to n-1 array'
        TimeArrayEnd = New ArrayList

        ' PolarityInPositive treats samples at or above Threshold as in-pulse. Otherwise samples
        ' at or below Threshold are in-pulse.
        If PolarityInPositive Then      'Use falling edge to measure pulse widths '
            Try

                For z = 0 To DetData.Length - 1

                    If DetData(z) < Threshold Then
                        'Signal is below threshold so add to count'
                        count = count + 1

                        ' The end is dated back the same way. Count is reset only when a start is
                        ' stored, so it is the number of out-of-pulse samples since that start.
                        ' Reaching 11 at z = 310 stores XAxisDT(300).
                        If count > Threshold2 Then
                            If bconfirm Then
                                'Falling edge occured so max pulse width has happend or time to store index'
                                bconfirm = False
                                TimeArrayEnd.Add(XAxisDT(z - (count - 1)))
                                Pulsebooleancounter = 0
                            End If
                        End If
                    Else    'Pulse is not below detection point
                        Pulsebooleancounter = Pulsebooleancounter + 1
                        ' Pulsebooleancounter is reset only when an end is stored, so it counts
                        ' in-pulse samples since the last end. On the 11th, the start is dated
                        ' back to where counting began. Example: counting from index 100 reaches
                        ' 11 at z = 110 and stores XAxisDT(100).
                        If Pulsebooleancounter > Threshold2 Then
                            'If there is a pulse at least as long as threshold2 and we have not found a pulse yet, then store time for start of pulse'
                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm = False Then
                                bconfirm = True
                                Cnt = Cnt + 1
                                'Use time array because it increases linearly'
                                TimeArrayStart.Add(XAxisDT(z - (Pulsebooleancounter - 1)))
                                count = 0 'reset cnt'
                            End If
                        End If
                    End If


                Next
                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart.Count > TimeArrayEnd.Count Then
                    ' Starts and ends alternate through bconfirm, so starts exceed ends by at most
                    ' one. A pulse still open when the capture ends is closed at the last detector
                    ' time.
                    TimeArrayEnd.Add(XAxisDT(XAxisDT.Length - 1))
                End If
            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData")
            End Try
        Else        'Use rising edge to measure pulse widths '
            Try

                For z = 0 To DetData.Length - 1

                    If DetData(z) > Threshold Then
                        count = count + 1

                        If count > Threshold2 Then
                            If bconfirm Then
                                'Rising edge occured so max pulse width has happend '
                                bconfirm = False
                                TimeArrayEnd.Add(XAxisDT(z - (count - 1)))
                                Pulsebooleancounter = 0
                            End If
                        End If
                    Else    'Pulse is not above detection point
                        Pulsebooleancounter = Pulsebooleancounter + 1
                        If Pulsebooleancounter > Threshold2 Then
                            'If there is a pulse at least as long as threshold2 and we have not found a pulse yet, then store time for start of pulse'
                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm = False Then
                                bconfirm = True
                                Cnt = Cnt + 1
                                'Use time array because it increases linearly'
                                TimeArrayStart.Add(XAxisDT(z - (Pulsebooleancounter - 1)))
                                count = 0 'reset cnt'
                            End If
                        End If
                    End If


                Next
                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart.Count > TimeArrayEnd.Count Then
                    TimeArrayEnd.Add(XAxisDT(XAxisDT.Length - 1))
                End If
            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData")
            End Try
        End If

        XAxisPulseList = New ArrayList
        RFPulseList = New ArrayList

        'Size array to that of full signal'
        ReDim RFDataTmp(RFData.Length - 1)
        ReDim XAxisArr(XAxis.Length - 1)
        ' One mean per window, indexed by j, and used as that pulse's crossing level.
        ReDim Mean(TimeArrayStart.Count - 1)

        j = 0


        'Determine if the number of start and stop times correspond'
        If Not (TimeArrayStart.Count = TimeArrayEnd.Count) Then

            ' Given the alternation and the close above, the counts differ only when the detector
            ' scan ended early with an exception.
            UpdateAlertStatus("Pulse Start Stop time processing problem")
            Exit Sub
        Else
        End If

        'Find the range of the usable signal'
        ind = 0
        bconfirm = False

        ' With no pulse windows there is nothing to scan.
        For z = 0 To If(TimeArrayStart.Count > 0, XAxis.Length - 1, -1)   'DataLength'
            If z = XAxis.Length - 1 Then
                'Last pulse does not hit end of boundary... should be data the last time the for loop runs'
                'Fill rest of the data that is not a included in values with pulses in it'

                ReDim Preserve XAxisArr(ind - 1)
                ReDim Preserve RFDataTmp(ind - 1)
                ' The last sample itself is never copied. This buffer ends at the sample before
                ' it.
                RFDataTmp(0) = RFDataTmp(1)
                XAxisPulseList.Add(XAxisArr)
                RFPulseList.Add(RFDataTmp)
                Mean(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp)
                ReDim XAxisArr(0)
                ReDim RFDataTmp(0)
                'Reset Array Pointer'
                ind = 0
                Exit For
            End If

            'If XAxis belongs to a pulse and is not at the end of the signal array then process data
            If XAxis(z) >= TimeArrayStart(j) And XAxis(z) <= TimeArrayEnd(j) Then
                ' Windows are matched in time order. j advances only after a buffer is stored, so
                ' the XAxis times must increase.
                If Not bconfirm Then bconfirm = True
                XAxisArr(ind) = XAxis(z)
                RFDataTmp(ind) = RFData(z)
                ind = ind + 1

            Else
                'If we are not processing pulse data then remaining data is None pulse data and will be discarded'
                If bconfirm Then

                    ReDim Preserve XAxisArr(ind - 1)
                    ReDim Preserve RFDataTmp(ind - 1)
                    ' Index 0 of every buffer after the first holds the out-of-window sample that
                    ' closed the previous pulse, so it is overwritten with the first in-window
                    ' value. With RF(0) = RF(1), the crossing search never sees a crossing between
                    ' them, so the stale XAxisArr(0) time is never used. This needs at least two
                    ' samples in the buffer.
                    RFDataTmp(0) = RFDataTmp(1)
                    XAxisPulseList.Add(XAxisArr)
                    RFPulseList.Add(RFDataTmp)
                    Mean(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp)
                    ' Once every window has a buffer, the scan stops. Without this, j would step
                    ' past the last start and stop time.
                    If RFPulseList.Count = TimeArrayStart.Count Then
                        ReDim XAxisArr(1)
                        ReDim RFDataTmp(1)
                        Exit For
                    Else
                    End If

                    'Goes to next start and stop time'
                    j = j + 1

                    ReDim XAxisArr(XAxis.Length - 1)
                    ReDim RFDataTmp(XAxis.Length - 1)

                    'Reset Array Pointer'
                    ind = 0
                    ' Seed the next buffer with the sample that ended this pulse. Gap samples
                    ' after it are skipped while bconfirm is False, so in-window data for the next
                    ' pulse starts at index 1.
                    XAxisArr(ind) = XAxis(z)
                    RFDataTmp(ind) = RFData(z)
                    ind = ind + 1
                    bconfirm = False

                End If
            End If
        Next

        Dim answer() As Double
        ReDim answer(0)

        Dim q0 As NMath.Core.DoubleVector
        Try

            ' A placeholder of 101 zeros. With no pulses the loop below never runs and TimeData
            ' becomes these zeros.
            Dim Tsorted2(100) As Double
            q0 = New NMath.Core.DoubleVector(Tsorted2)

            For p = 0 To RFPulseList.Count - 1

                ' The crossing routine ReDims answer on each call, so every list entry is a
                ' separate array.
                BuildZeroCrossingsWithInterpolation(RFPulseList(p), XAxisPulseList(p), Mean(p), answer)
                'Creates a list of all the arrays of times interpolated'
                TimePulseList.Add(answer)

                'Creates one large array of all times from all pulses'
                If p = 0 Then
                    q0 = New NMath.Core.DoubleVector(answer)
                Else
                    Dim q2 As New NMath.Core.DoubleVector(answer)
                    q0 = q0.Append(q2)
                End If
            Next

            ' TimeData holds all pulses' crossings back to back. TimePulseList keeps them split by
            ' pulse. If an exception occurs here, TimeData keeps the value the caller passed in.
            TimeData = q0.ToArray
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same detector scan as the positive-polarity branch of CalcTimeData. Here samples at or above
    ''' Threshold always count as in-pulse.
    ''' </summary>
    Public Sub CalcPulsesFromDet(ByVal XAxisDT() As Double, ByVal DetData() As Double, ByVal Threshold As Double, ByRef PulseStartTimes() As Double, ByRef PulseStopTimes() As Double)

        Dim z As Integer
        Dim PulseIndex = 0
        Dim cnt = 0
        Dim bconfirm As Boolean = False
        Dim TimeArrayStart As ArrayList
        Dim TimeArrayEnd As ArrayList
        Dim Pulsebooleancounter As Integer = 0
        Dim Threshold2 As Integer = 10

        'Array to be filled with corresponding time for each pulse index'
        TimeArrayStart = New ArrayList '0 to n-1 array'
        TimeArrayEnd = New ArrayList

        Try

            For z = 0 To DetData.Length - 1
                If DetData(z) < Threshold Then
                    cnt = cnt + 1
                    If cnt > Threshold2 Then
                        If bconfirm Then
                            'Falling edge occured so max pulse width has happend or time to store index'
                            bconfirm = False
                            TimeArrayEnd.Add(XAxisDT(z - (cnt - 1)))
                            Pulsebooleancounter = 0
                        End If
                    End If
                Else    'Pulse is not below detection point
                    Pulsebooleancounter = Pulsebooleancounter + 1
                    If Pulsebooleancounter > Threshold2 Then
                        If bconfirm = False Then
                            bconfirm = True
                            PulseIndex = PulseIndex + 1
                            'Use time array because it increases linearly'
                            TimeArrayStart.Add(XAxisDT(z - (Pulsebooleancounter - 1)))
                            cnt = 0 'reset cnt'
                        End If
                    End If
                End If

            Next

            'Program misses the last pulse so add last index to time in order to have the same number in each array'
            If TimeArrayStart.Count > TimeArrayEnd.Count Then
                TimeArrayEnd.Add(XAxisDT(XAxisDT.Length - 1))
            End If

            ' After the close, the two lists have equal length. With no pulse, both outputs become
            ' empty arrays.
            ReDim PulseStartTimes(TimeArrayStart.Count - 1)
            ReDim PulseStopTimes(TimeArrayEnd.Count - 1)


            For z = 0 To TimeArrayEnd.Count - 1

                PulseStartTimes(z) = CDbl(TimeArrayStart.Item(z))
                PulseStopTimes(z) = CDbl(TimeArrayEnd.Item(z))


            Next

        Catch ex As Exception
            UpdateStatus("Error in CalcTimeData")

        End Try

    End Sub

    ''' <summary>
    ''' For each window, gathers the CHDataEdges values lying in [start, stop], ends included.
    ''' CHDataEdges is compared against times, so it must hold times. The full array is scanned once
    ''' per window.
    ''' </summary>
    Private Sub ParseEdgeDataToPulses(ByVal CHDataEdges() As Double, ByVal PulseListStart() As Double, ByVal PulseListStop() As Double, ByRef PulseList As ArrayList)
        Dim i As Integer = 0
        Dim OrgIndex As Integer = 0
        Dim DataArrLength As Integer = CHDataEdges.Length
        Dim ChanDataCounter As Integer = 0
        Dim ChanDataCounter2 As Integer = 0
        Dim y As Integer = 0
        Dim PulseListRendering(DataArrLength - 1) As Double

        'Array to be filled with corresponding time for each pulse index'
        PulseList = New ArrayList
        For i = 0 To PulseListStart.Count - 1       '0 to n-1 array'
            For j = 0 To DataArrLength - 1
                If CHDataEdges(j) <= PulseListStop(i) And CHDataEdges(j) >= PulseListStart(i) Then
                    PulseListRendering(y) = CHDataEdges(j)
                    y = y + 1
                End If
            Next
            'Redim PulseListRendering to be the size of the length of pulse information'
            ReDim Preserve PulseListRendering(y - 1)
            ' A window containing no values leaves y at 0, so an empty array is stored for it.
            PulseList.Add(PulseListRendering)
            ' A fresh buffer per window keeps the stored arrays independent.
            ReDim PulseListRendering(DataArrLength - 1)
            y = 0
        Next

        ReDim PulseListRendering(0)     'Clean Up Memory'

    End Sub


    ''' <summary>
    ''' Two-channel form of CalcTimeData. Each detector channel is scanned separately, using the
    ''' same debounce of more than 10 samples.
    ''' </summary>
    Public Sub CalcTimeDataDiff(ByVal XAxis() As Double, ByVal RFData() As Double, ByVal RFData2() As Double, _
                           ByVal XAxisDT() As Double, ByVal DetData() As Double, ByVal DetData2() As Double, _
                           ByVal Threshold As Double, ByVal Threshold2 As Double, _
                           ByVal PolarityInPositive As Boolean, ByRef TimeData() As Double, _
                           ByRef TimeData2() As Double, _
                           ByRef TimePulseList As ArrayList, ByRef TimePulseList2 As ArrayList)
        Dim u As Integer
        Dim j As Integer
        Dim ind As Integer
        Dim DetArrayStart() As Double
        Dim DetArrayEnd() As Double
        Dim XAxisArr() As Double
        Dim RFDataTmp() As Double
        Dim RFDataTmp2() As Double
        Dim PulseIndex As Integer = 0
        Dim count As Integer = 0
        Dim bconfirm As Boolean = False

        'Array to be filled with corresponding time for each pulse index'
        TimePulseList = New ArrayList
        Dim Pulsebooleancounter As Integer = 0
        Dim p As Integer = 0
        Dim Cnt As Integer = 0
        Dim MinPulseCount As Integer = 10
        Dim TimeArrayStart As ArrayList
        Dim TimeArrayEnd As ArrayList
        TimeArrayStart = New ArrayList
        TimeArrayEnd = New ArrayList

        If PolarityInPositive Then
            Try

                'Start'
                For u = 0 To DetData.Length - 1
                    If DetData(u) < Threshold Then
                        count = count + 1
                        If count > MinPulseCount Then
                            If bconfirm Then
                                bconfirm = False
                                TimeArrayEnd.Add(XAxisDT(u - (count - 1)))
                                Pulsebooleancounter = 0
                            End If
                        End If
                    Else    'Pulse is not below detection point
                        Pulsebooleancounter = Pulsebooleancounter + 1
                        If Pulsebooleancounter > MinPulseCount Then
                            'If there is a pulse at least as long as MinPulseCount and we have not found a pulse yet, then store time for start of pulse'
                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm = False Then
                                bconfirm = True
                                PulseIndex = PulseIndex + 1
                                'Use time array because it increases linearly
                                TimeArrayStart.Add(XAxisDT(u - (Pulsebooleancounter - 1)))
                                count = 0  'reset cnt'
                            End If

                        End If

                    End If
                Next
                'End'

                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart.Count > TimeArrayEnd.Count Then
                    TimeArrayEnd.Add(XAxisDT(XAxisDT.Length - 1))
                End If

            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData Diff")

            End Try
        Else

            Try
                For u = 0 To DetData.Length - 1
                    If DetData(u) > Threshold Then
                        count = count + 1
                        If count > MinPulseCount Then
                            If bconfirm Then
                                bconfirm = False
                                TimeArrayEnd.Add(XAxisDT(u - (count - 1)))
                                Pulsebooleancounter = 0
                            End If

                        End If
                    Else    'Pulse is not above detection point'

                        Pulsebooleancounter = Pulsebooleancounter + 1
                        If Pulsebooleancounter > MinPulseCount Then
                            'If there is a pulse at least as long as MinPulseCount and we have not found a pulse yet, then store time for start of pulse'

                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm = False Then
                                bconfirm = True
                                PulseIndex = PulseIndex + 1
                                'Use time array because it increases linearly'
                                TimeArrayStart.Add(XAxisDT(u - (Pulsebooleancounter - 1)))
                                count = 0                                    'reset cnt'
                            End If
                        End If

                    End If
                Next

                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart.Count > TimeArrayEnd.Count Then
                    TimeArrayEnd.Add(XAxisDT(XAxisDT.Length - 1))
                End If

            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData Diff")
            End Try

        End If

        'Channel 2'

        Dim PulseIndex2 As Integer = 0 'Gives each pulse a unique number'
        Dim count2 As Integer = 0
        Dim bconfirm2 As Boolean = False

        'Array to be filled with corresponding time for each pulse index'
        TimePulseList = New ArrayList
        Dim Pulsebooleancounter2 As Integer = 0
        Dim p2 As Integer = 0
        Dim Cnt2 As Integer = 0
        Dim MinPulseCount2 As Integer = 10
        Dim TimeArrayStart2 As ArrayList '0 to n-1 array'
        Dim TimeArrayEnd2 As ArrayList
        TimeArrayStart2 = New ArrayList
        TimeArrayEnd2 = New ArrayList

        If PolarityInPositive Then
            Try

                ' Channel 2's detector is indexed against XAxisDT too, so both detector channels
                ' must share one sample timing.
                For u = 0 To DetData2.Length - 1
                    If DetData2(u) < Threshold2 Then
                        count2 = count2 + 1
                        If count2 > MinPulseCount2 Then
                            If bconfirm2 Then
                                bconfirm2 = False
                                TimeArrayEnd2.Add(XAxisDT(u - (count2 - 1)))
                                Pulsebooleancounter2 = 0
                            End If
                        End If
                    Else    'Pulse is not below detection point

                        Pulsebooleancounter2 = Pulsebooleancounter2 + 1
                        If Pulsebooleancounter2 > MinPulseCount2 Then
                            'If there is a pulse at least as long as MinPulseCount2 and we have not found a pulse yet, then store time for start of pulse'

                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm2 = False Then
                                bconfirm2 = True
                                PulseIndex2 = PulseIndex2 + 1
                                'Use time array because it increases linearly
                                TimeArrayStart2.Add(XAxisDT(u - (Pulsebooleancounter2 - 1)))
                                count2 = 0 'reset cnt'
                            End If

                        End If

                    End If
                Next

                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart2.Count > TimeArrayEnd2.Count Then
                    TimeArrayEnd2.Add(XAxisDT(XAxisDT.Length - 1))
                End If

            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData Diff")

            End Try
        Else
            Try
                For u = 0 To DetData2.Length - 1
                    If DetData2(u) > Threshold2 Then
                        count2 = count2 + 1
                        If count2 > MinPulseCount2 Then
                            If bconfirm2 Then
                                bconfirm2 = False
                                TimeArrayEnd2.Add(XAxisDT(u - (count2 - 1)))
                                Pulsebooleancounter2 = 0
                            End If

                        End If
                    Else    'Pulse is not above detection point

                        Pulsebooleancounter2 = Pulsebooleancounter2 + 1
                        If Pulsebooleancounter2 > MinPulseCount2 Then
                            'If there is a pulse at least as long as MinPulseCount2 and we have not found a pulse yet, then store time for start of pulse'
                            'This algorithm prevents spikes from initializing this function'
                            If bconfirm2 = False Then
                                bconfirm2 = True
                                PulseIndex2 = PulseIndex2 + 1
                                'Use time array because it increases linearly
                                TimeArrayStart2.Add(XAxisDT(u - (Pulsebooleancounter2 - 1)))
                                count2 = 0 'reset cnt'
                            End If
                        End If

                    End If
                Next

                'Program misses the last pulse so add last index to time in order to have the same number in each array'
                If TimeArrayStart2.Count > TimeArrayEnd2.Count Then
                    TimeArrayEnd2.Add(XAxisDT(XAxisDT.Length - 1))
                End If


            Catch ex As Exception
                UpdateStatus("Error in CalcTimeData Diff")


            End Try

        End If

        'Make sure each array has the same length'
        If Not (TimeArrayStart.Count = TimeArrayEnd.Count) Or Not (TimeArrayStart.Count = TimeArrayStart2.Count) _
            Or Not (TimeArrayStart2.Count = TimeArrayEnd2.Count) Then
            UpdateAlertStatus("Error Processing pulse start and stop times")
            Exit Sub

        Else

        End If

        ' Windows are paired by order, and each pair is narrowed to its overlap: the later start
        ' and the earlier stop. Example: channel 1 [2.0, 5.0] and channel 2 [2.1, 4.8] give [2.1,
        ' 4.8] for both.
        For u = 0 To TimeArrayStart.Count - 1

            'Make sure each pulse is for the same time range for both channel 1 and channel 2'

            If TimeArrayStart(u) < TimeArrayStart2(u) Then
                TimeArrayStart(u) = TimeArrayStart2(u)
            Else

            End If
            If TimeArrayEnd(u) > TimeArrayEnd2(u) Then
                TimeArrayEnd(u) = TimeArrayEnd2(u)
            End If


        Next

        Dim XAxisPulseList As New ArrayList '0 to n-1 array'
        Dim RFPulseList As New ArrayList
        Dim RFPulseList2 As New ArrayList

        'Size array to that of full signal'
        ReDim RFDataTmp(RFData.Length - 1)
        ReDim RFDataTmp2(RFData.Length - 1)
        ReDim XAxisArr(XAxis.Length - 1)
        ReDim DetArrayStart(TimeArrayStart.Count - 1)
        ReDim DetArrayEnd(TimeArrayStart.Count - 1)
        j = 0

        'Determine if the number of start and stop times correspond'
        If Not (TimeArrayStart.Count = TimeArrayEnd.Count) Then
            UpdateAlertStatus("Error Processing pulse start and stop times")
            Exit Sub
        Else
        End If


        'Find the range of the usable signal'
        'Reset Array Pointer'
        ind = 0
        bconfirm = False


        ' Both RF channels are cut with the same XAxis times, so every pair of pulse arrays covers
        ' the same samples.
        ' With no pulse windows there is nothing to scan.
        For u = 0 To If(TimeArrayStart.Count > 0, XAxis.Length - 1, -1)  'DataLength'

            If u = XAxis.Length - 1 Then
                'Last pulse does not hit end of boundary... should be data the last time the for loop runs'
                'Fill rest of the data that is not a included in values with pulses in it'

                ReDim Preserve XAxisArr(ind - 1)
                ReDim Preserve RFDataTmp(ind - 1)
                ReDim Preserve RFDataTmp2(ind - 1)
                RFDataTmp(0) = RFDataTmp(1)
                RFDataTmp2(0) = RFDataTmp2(1)
                XAxisPulseList.Add(XAxisArr)
                RFPulseList.Add(RFDataTmp)
                RFPulseList2.Add(RFDataTmp2)
                DetArrayStart(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp)
                DetArrayEnd(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp2)
                ReDim XAxisArr(0)
                ReDim RFDataTmp(0)
                ReDim RFDataTmp2(0)
                'Reset Array Pointer'
                ind = 0
                Exit For
            End If

            'If XAxis belongs to a pulse and is not at the end of the signal array then process data
            If XAxis(u) >= TimeArrayStart(j) And XAxis(u) <= TimeArrayEnd(j) Then
                If Not bconfirm Then bconfirm = True
                XAxisArr(ind) = XAxis(u)
                RFDataTmp(ind) = RFData(u)
                RFDataTmp2(ind) = RFData2(u)
                ind = ind + 1
            Else
                'If we are not processing pulse data then remaining data is None pulse data and will be discarded'
                If bconfirm Then


                    ReDim Preserve XAxisArr(ind - 1)
                    ReDim Preserve RFDataTmp(ind - 1)
                    ReDim Preserve RFDataTmp2(ind - 1)
                    ' Same overwrite of the stale index 0 sample as in CalcTimeData, applied to
                    ' both channels.
                    RFDataTmp(0) = RFDataTmp(1)
                    RFDataTmp2(0) = RFDataTmp2(1)
                    XAxisPulseList.Add(XAxisArr)
                    RFPulseList.Add(RFDataTmp)
                    RFPulseList2.Add(RFDataTmp2)
                    ' DetArrayStart(j) gets the mean of channel 1 for pulse j, and DetArrayEnd(j)
                    ' the mean of channel 2. These are the crossing levels used below.
                    DetArrayStart(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp)
                    DetArrayEnd(j) = NMath.Stats.StatsFunctions.Mean(RFDataTmp2)
                    If RFPulseList.Count = TimeArrayStart.Count Then
                        ReDim XAxisArr(1)
                        ReDim RFDataTmp(1)
                        ReDim RFDataTmp2(1)

                        Exit For
                    Else
                    End If

                    'Goes to next start and stop time'
                    j = j + 1


                    ReDim XAxisArr(XAxis.Length - 1)
                    ReDim RFDataTmp(XAxis.Length - 1)
                    ReDim RFDataTmp2(XAxis.Length - 1)


                    'Reset Array Pointer'
                    ind = 0
                    XAxisArr(ind) = XAxis(u)
                    RFDataTmp(ind) = RFData(u)
                    RFDataTmp2(ind) = RFData2(u)
                    ind = ind + 1
                    bconfirm = False


                End If

            End If

        Next

        Dim answer() As Double
        Dim answer2() As Double
        ReDim answer(0)
        ReDim answer2(0)


        Dim q0, q1 As NMath.Core.DoubleVector
        Try

            Dim Tsorted2(100) As Double
            q0 = New NMath.Core.DoubleVector(Tsorted2)
            q1 = New NMath.Core.DoubleVector(Tsorted2)


            For p = 0 To RFPulseList.Count - 1

                BuildZeroCrossingsWithInterpolation(RFPulseList(p), XAxisPulseList(p), DetArrayStart(p), answer)
                BuildZeroCrossingsWithInterpolation(RFPulseList2(p), XAxisPulseList(p), DetArrayEnd(p), answer2)

                ' Crossings are paired by position, so the longer list is cut to the shorter one's
                ' length. Example: 40 and 38 crossings leave 38 in each.
                If answer.Length < answer2.Length Then
                    ReDim Preserve answer2(answer.Length - 1)
                End If
                If answer.Length > answer2.Length Then
                    ReDim Preserve answer(answer2.Length - 1)
                End If

                'Creates a list of all the arrays of times interpolated'
                TimePulseList.Add(answer)
                ' TimePulseList2 is never created in this method, so the caller must pass an
                ' existing ArrayList.
                TimePulseList2.Add(answer2)

                'Creates one large array of all times from all pulses'
                If p = 0 Then
                    q0 = New NMath.Core.DoubleVector(answer)
                    q1 = New NMath.Core.DoubleVector(answer2)
                Else
                    Dim q2 As New NMath.Core.DoubleVector(answer)
                    q0 = q0.Append(q2)
                    Dim q3 As New NMath.Core.DoubleVector(answer2)
                    q1 = q1.Append(q3)

                End If

            Next

            TimeData = q0.ToArray
            TimeData2 = q1.ToArray

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Finds every point where the samples cross MeanValue, using linear interpolation between the
    ''' two samples either side. YAxisAry must hold at least one sample, and XAxisAry must be at
    ''' least as long.
    ''' </summary>
    Public Sub BuildZeroCrossingsWithInterpolation(ByVal YAxisAry() As Double, ByVal XAxisAry() As Double, ByVal MeanValue As Double, _
                                    ByRef TimeData() As Double)
        Dim z As Integer
        Dim XVal1 As Double = 0.0
        Dim XVal2 As Double = 0
        Dim YVal1 As Double = 0
        Dim YVal2 As Double = 0
        Dim NewX As Double = 0
        Dim CurrentDelta As Double = 0
        Dim PreviousDelta As Double = 0
        Dim OrgIndex As Integer = 0


        ' N samples can give at most N - 1 crossings, so this size is an upper bound.
        ReDim TimeData(YAxisAry.Length - 1)

        YVal1 = YAxisAry(0)
        XVal1 = XAxisAry(0)
        PreviousDelta = NMath.Core.NMathFunctions.Abs(YVal1 - MeanValue)

        ' The tests are strict, so a sample exactly at the mean breaks a crossing. Below, equal,
        ' above records nothing.
        For z = 1 To YAxisAry.Length - 1
            XVal2 = XAxisAry(z)
            YVal2 = YAxisAry(z)
            CurrentDelta = NMath.Core.NMathFunctions.Abs(YVal2 - MeanValue)

            'Checking to see weither or not a pulse crosses the mean or not, routine interpolates between the two values to the mean'
            If YVal1 < MeanValue And YVal2 > MeanValue Then
                InterpolateXValue(XVal1, YVal1, XVal2, YVal2, MeanValue, NewX)

                TimeData(OrgIndex) = NewX
                OrgIndex = OrgIndex + 1

            ElseIf YVal1 > MeanValue And YVal2 < MeanValue Then
                'Checking to see weither or not a pulse crosses the mean or not, routine interpolates between the two values to the mean'

                InterpolateXValue(XVal1, YVal1, XVal2, YVal2, MeanValue, NewX)
                TimeData(OrgIndex) = NewX
                OrgIndex = OrgIndex + 1

            End If

            YVal1 = YVal2
            PreviousDelta = CurrentDelta
            XVal1 = XVal2

        Next

        ' With no crossing, OrgIndex is 0 and TimeData becomes an empty array.
        ReDim Preserve TimeData(OrgIndex - 1)

    End Sub
    ''' <summary>
    ''' Solves the straight line through (X1, Y1) and (X2, Y2) for X at TargetY. Example: (1, 0) and
    ''' (3, 4) at TargetY 2 give slope 2 and NewX = 1 + 2 / 2 = 2.
    ''' </summary>
    Public Sub InterpolateXValue(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, _
                                     ByVal Y2 As Double, ByVal TargetY As Double, ByRef NewX As Double)

        'Determine the value of X based on given values of Ys'
        Dim mNewVal As Double = 0.0

        ' Y1 = Y2 would make the slope zero. The crossing routine calls this only when the two
        ' samples lie on opposite sides of the target, so it never passes equal Ys.
        mNewVal = (Y2 - Y1) / (X2 - X1)
        NewX = X1 + (TargetY - Y1) / mNewVal


    End Sub
    ''' <summary>
    ''' TimeAry holds one crossing-time array per pulse. Items are used through late binding, so
    ''' each must be a Double array.
    ''' </summary>
    Public Sub CalcFreqForPulse(ByVal TimeAry As ArrayList)

        If TimeAry.Count > 0 Then
            i_NumberOfPulses = TimeAry.Count

        Else
            ' With no pulses, FreqList and dPulseFrequencyArray keep their old contents and only
            ' the valid flag marks them as stale.
            i_NumberOfPulses = 1
            Globals.FreqDataValid = False
            Exit Sub

        End If

        Globals.FreqDataValid = True

        Dim y As Integer
        Dim i As Integer = i_SmoothingFactor
        Dim k As Integer = 0
        Dim TotalTime As Double = 0
        Dim j As Integer = 0
        Dim l As Integer = 0
        Dim Diff As Double
        Dim SubTimeAry() As Double
        Dim AvgTime As Double

        ReDim Globals.FreqList(TimeAry.Count - 1)
        ReDim dPulseFrequencyArray(TimeAry.Count - 1)
        Diff = 0

        For x As Integer = 0 To TimeAry.Count - 1

            k = 0
            'Store array data of times'

            ReDim SubTimeAry(TimeAry.Item(x).length - 2)
            ' Spacing between consecutive crossings of this pulse.
            For y = 0 To (TimeAry.Item(x).Length - 2)

                Diff = CDbl(TimeAry.Item(x)(y + 1) - TimeAry.Item(x)(y))
                'Different Times
                SubTimeAry(y) = Diff

            Next

            If x > 0 Then
                ' For every pulse after the first, the first spacing is replaced by the second.
                ' This needs at least two slots.
                SubTimeAry(0) = SubTimeAry(1)
            End If

            AvgTime = NMath.Stats.StatsFunctions.Mean(SubTimeAry)
            ' The mean level is crossed twice per cycle, so the spacing is half a period and f = 1
            ' / (2 * spacing). If the times are in microseconds, the result is in Hz. Example: a
            ' spacing of 0.5 gives 1 / 0.5 / 2 = 1, which is stored as 1e6 and listed as "1 MHz".
            dPulseFrequencyArray(x) = ((1 / NMath.Stats.StatsFunctions.Mean(SubTimeAry)) / 2) * (10 ^ 6)
            Globals.FreqList(x) = (dPulseFrequencyArray(x) / (10 ^ 6)) & " MHz"

        Next

        ' i_PulseToUseForAvg is 1-based and must lie between 1 and the pulse count. The stored
        ' value is that single pulse's frequency, not an average across pulses.
        d_AvgFreqForPls = dPulseFrequencyArray(i_PulseToUseForAvg - 1)

    End Sub

#End Region

End Class
