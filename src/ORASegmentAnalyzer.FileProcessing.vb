' Reads numbered binary RF and detector segment files for one channel, finds pulses in each
' detector trace, and builds PulseList with a Pulse record for each pulse, holding its timing,
' frequency and amplitude. ProcessFiles drives the run: it counts the files of each type and sets
' the channel buttons. Then, for each segment in turn, it calls ReadFileData, which fills the
' form-level sample arrays and segment start times, and then CalculatePulseTiming, which reads
' those same arrays. After that it calls the frequency and amplitude helpers for each pulse. Once
' all segments are in, a pass sets each pulse's PRI from the next pulse's start and triggers
' PlotTabularData. The background-worker completion handler restores the controls and stamps the
' finish time.
Imports System
Imports System.Math
Imports System.Threading
Imports System.IO
Imports System.Array
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Collections
Imports System.Diagnostics
Imports NineRays.Win.Widgets


Partial Public Class ORASegmentAnalyzer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when oBWManConvert finishes. It re-enables PASProcess, reports completion and writes
    ''' the finish time, to the millisecond, into FileProcBox, calling Me.Update after each change
    ''' so the form repaints straight away.
    ''' </summary>
    Private Sub oBWManConvert_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWManConvert.RunWorkerCompleted
        PASProcess.Enabled = True
        StatusDisplay.Text = "Files Processed"
        Me.Update()
        TimeMark = Now
        FileProcBox.Text = Format(TimeMark, "dd-MMM-yyyy HH:mm:ss.fff")
        Me.Update()
    End Sub

    ''' <summary>
    ''' Builds PulseList from every numbered segment pair of the checked channel. Pulse times are
    ''' made relative to the first segment's reference stamp, so pulses from different segments
    ''' share one time axis. Any exception ends the run and shows its message in StatusDisplay.
    ''' </summary>
    Public Sub ProcessFiles()

        Try

            ' bDataValid stays False until pulses are found. PulseList and the four per-type
            ' counters are reset so that a second run starts from nothing.
            bDataValid = False
            Dim inc As Integer = 0
            Dim i As Integer
            Dim RFDataNumSamples, RFDataDetNumSamples As Integer
            Dim Chan, ChanDet, SegNum1, SegNum2, DetSegNum, DetSegNum2 As Integer 'unique values for segment files
            Dim RFSampleInterval, RFStartTimeVal, RFTimeTagVal, RFXOrigin As Double 'unique values for segment files
            Dim RFSampleIntervalDet, RFStartTimeDetVal, RFTimeTagDetVal, RFXOrigDet As Double  'unique values for segment files
            Dim subFNo As Integer = 0
            Dim MaxPulses As Integer
            PulseList = New ArrayList
            subFileCnt1 = 0 ' initialize subfile counters
            subFileCnt2 = 0
            subFileCnt3 = 0
            subFileCnt4 = 0

            ' In remote mode the directory comes from Globals and also becomes the process current
            ' directory. ReadFileData opens files by bare name, so those names resolve against the
            ' current directory, not against path.
            If Globals.bRemoteSegmentAnalysis = True Then
                path = Globals.sPulseCurrentAnalysisPath
                Directory.SetCurrentDirectory(path)
            End If

            Dim filenames As String
            Dim fn As Integer
            filenames = path
            ' Only the count is used here; an empty directory ends the run before any arrays or
            ' buttons change.
            fn = Directory.GetFiles(filenames).Length
            If fn = 0 Then
                StatusDisplay.Text = "No Segment Files in Directory"
                Beep()
                Exit Sub
            End If

            Dim sFiles(), sFilesA(), sFilesB(), sFilesDetA(), sFilesDetB() As String
            ' Each list gets fn + 1 slots, more than any one file type can need; they are trimmed
            ' after sorting. sFiles is replaced by the GetFiles result a few lines below.
            ReDim sFiles(fn)
            ReDim sFilesA(fn)
            ReDim sFilesB(fn)
            ReDim sFilesDetA(fn)
            ReDim sFilesDetB(fn)
            sFiles = Directory.GetFiles(filenames)
            subFNo = sFiles.Length

            RFAPresent = False  ' set initial status of whether this type of file is present in the selected directory
            RFBPresent = False
            DTAPresent = False
            DTBPresent = False

            Dim cnt1 As Integer
            ' Contains tests the whole path returned by GetFiles, not just the file name. Only the
            ' counts matter later, because ReadFileData builds each name from the loop index, so
            ' files are expected to be numbered from 1 up to the count.
            For cnt1 = 0 To subFNo - 1
                If sFiles(cnt1).Contains("RFAData") = True Then
                    RFAPresent = True
                    sFilesA(subFileCnt1) = sFiles(cnt1)
                    subFileCnt1 = subFileCnt1 + 1
                End If
                If sFiles(cnt1).Contains("RFBData") = True Then
                    RFBPresent = True
                    sFilesB(subFileCnt2) = sFiles(cnt1)
                    subFileCnt2 = subFileCnt2 + 1
                End If
                If sFiles(cnt1).Contains("DETAData") = True Then
                    DTAPresent = True
                    sFilesDetA(subFileCnt3) = sFiles(cnt1)
                    subFileCnt3 = subFileCnt3 + 1
                End If
                If sFiles(cnt1).Contains("DETBData") = True Then
                    DTBPresent = True
                    sFilesDetB(subFileCnt4) = sFiles(cnt1)
                    subFileCnt4 = subFileCnt4 + 1
                End If
            Next

            ' A count of zero gives an empty array, since ReDim Preserve to upper bound -1 is
            ' allowed.
            ReDim Preserve sFilesA(subFileCnt1 - 1)
            ReDim Preserve sFilesB(subFileCnt2 - 1)
            ReDim Preserve sFilesDetA(subFileCnt3 - 1)
            ReDim Preserve sFilesDetB(subFileCnt4 - 1)

            ' Detector files are required; with neither DETA nor DETB files present the run stops
            ' here.
            If subFileCnt3 > 0 Or subFileCnt4 > 0 Then
                bDetectorPresent = True
            Else
                bDetectorPresent = False
                StatusDisplay.Text = "No detector data is present, please select a different directory"
                Exit Sub
            End If


            PlsCount = 0.0
            Dim SegPulseStart1(0), SegPulseEnd1(0), SegPulseStartRF1(0), SegPulseEndRF1(0), SegPulseWidth1(0) As Integer
            Dim PRIforSeg1(0) As Double
            Dim PreviousPulseStartTime, PulsesSeg1, PulseAmplitudeRFVolts, PulseAmplitudeRFDbm As Double
            Dim SegPulseAmplitudeDetVolts, SegPulseAmplitudeDetDbm, InitialDetMeanVolts, InitialDetMeanVolts1 As Double
            Dim EndDetMeanVolts1, AmplitudeInitDetDbm, AmplitudeEndDetVolts, AmplitudeEndDetDbm As Double
            Dim SegPulseFreqStart, SegPulseFrequencyEnd, sFrequencyEnd As Double
            Dim FileError As Boolean = False
            Dim PulseGlobal As Pulse
            MaxPulses = 0
            PulseCountLbl.Text = MaxPulses
            'Read available RF channel and pack array with segments to be read

            If RFAPresent = True And RFBPresent = True Then
                ' With both RF types present, both buttons stay enabled and their current checked
                ' state decides which channels run.
                CH1Button.Enabled = True
                CH2Button.Enabled = True
            Else
                ' Otherwise a channel is enabled and checked only when both its RF and detector
                ' files exist. For example, RFA and DETA alone leave channel 1 checked and channel
                ' 2 unchecked and disabled.
                If RFAPresent = True And DTAPresent = True Then
                    CH1Button.Enabled = True
                    CH1Button.Checked = True
                    CH2Button.Enabled = False
                Else
                    CH1Button.Checked = False
                    CH1Button.Enabled = False
                End If

                If RFBPresent = True And DTBPresent = True Then
                    CH2Button.Enabled = True
                    CH2Button.Checked = True
                    CH1Button.Enabled = False
                Else
                    CH2Button.Checked = False
                    CH2Button.Enabled = False
                End If
            End If


            ' One slot per file of the checked channel. ReadFileData writes
            ' SegStartTime(LoopCount) and SegStartTimeDet(LoopCount), so these arrays must be
            ' sized before the read loop. If both buttons are checked, the channel 2 sizing below
            ' replaces this one.
            If CH1Button.Checked = True Then
                ReDim SegStartTime(subFileCnt1 - 1)
                ReDim SegStopTime(subFileCnt1 - 1)
                ReDim SegStartTimeDet(subFileCnt1 - 1)
                ReDim SegStopTimeDet(subFileCnt1 - 1)
            End If

            If CH2Button.Checked = True Then
                ReDim SegStartTime(subFileCnt2 - 1)
                ReDim SegStopTime(subFileCnt2 - 1)
                ReDim SegStartTimeDet(subFileCnt2 - 1)
                ReDim SegStopTimeDet(subFileCnt2 - 1)
            End If

            ' PulseGlobalIndex numbers pulses from 1; bFirstGreaterThanML lets the plot call in
            ' the pass after the loop fire only once.
            Dim PulseGlobalIndex As Integer = 0
            Dim bFirstGreaterThanML As Boolean = False
            subFNo = 0

            'Process Chan 1 files
            If CH1Button.Checked = True Then
                OverallBarMax = Math.Max(subFileCnt1 - 1, 1) ' the bar divides by it: one file counts as one step
                ' Chan and ChanDet are passed ByRef, and ReadFileData writes them back. Detector
                ' channel 3 makes CalculatePulseTiming and CalculatePulseAmplitude use the channel
                ' A data.
                Chan = 1
                ChanDet = 3
                For i = 0 To subFileCnt1 - 1 ' loop on all files satisfying criteria. Last subfile wrote with do while eof FileStream
                    subFNo = 0
                    OverallBarSet = i
                    OverallBarUpdate()
                    ' For i = 0 this opens RFAData1.bin and DETAData1.bin. It fills RFAData,
                    ' DTAData, SegStartTime(i) and SegStartTimeDet(i), which the calls that follow
                    ' read, so it must come first for each segment.
                    ReadFileData(i, Chan, ChanDet, SegNum1, DetSegNum, RFDataNumSamples, _
                              RFDataDetNumSamples, RFSampleInterval, RFSampleIntervalDet, RFTimeTagVal, _
                              RFTimeTagDetVal, RFXOrigin, RFXOrigDet, FileError)
                    subFNo = subFNo + RFDataNumSamples
                    ' A read failure stops this channel's loop, but pulses from earlier segments
                    ' stay in PulseList.
                    If FileError = True Then Exit For
                    Dim RFSampInterval = 1.0 / RFSampleInterval
                    Dim DetSampInterval = 1.0 / RFSampleIntervalDet
                    Dim PulseRiseTimes(0), PulseFallTimes(0) As Double

                    ' Returns pulse start, end and width as detector-sample indices, the matching
                    ' RF-sample indices, rise and fall times scaled by the detector interval, and
                    ' the pulse count. The count is 0 when the segment's swing is at or below
                    ' MinimumSensitivity.
                    CalculatePulseTiming(RFSampleInterval, RFSampleIntervalDet, SegPulseStart1, SegPulseEnd1, _
                                         SegPulseStartRF1, SegPulseEndRF1, SegPulseWidth1, 3, PRIforSeg1, _
                                         PulsesSeg1, PulseRiseTimes, PulseFallTimes)
                    ' MaxPulses is a running total across every segment, so the label and
                    ' FirstPulseControl follow the pulses found so far.
                    MaxPulses = MaxPulses + PulsesSeg1
                    PulseCountLbl.Text = MaxPulses

                    For j As Integer = 0 To PulsesSeg1 - 1
                        'segment start time should always be the same value because each array of segments is based on that value of segment start
                        PulseGlobal = New Pulse()
                        PulseGlobal.SegStartTime = SegStartTime(i)
                        ' Example: detector segment start 0.002, index 500 and interval 1e-6 give
                        ' a StartTime of 0.0025.
                        PulseGlobal.StartTime = SegStartTimeDet(i) + SegPulseStart1(j) * RFSampleIntervalDet
                        PulseGlobal.EndTime = SegStartTimeDet(i) + SegPulseEnd1(j) * RFSampleIntervalDet
                        PulseGlobal.PulseWidth = SegPulseWidth1(j) * RFSampleIntervalDet ' samples to time
                        PulseGlobal.RiseTime = PulseRiseTimes(j)
                        PulseGlobal.FallTime = PulseFallTimes(j)
                        PulseGlobalIndex = PulseGlobalIndex + 1
                        PulseGlobal.iPulseNumber = PulseGlobalIndex
                        ' RF-sample indices are used because the RF trace has its own sample rate.
                        ' The three outputs are copied by position: the first to FrequencyStart,
                        ' the second to FrequencyMean and the third to FrequencyEnd.
                        CalculatePulseFrequency(1, SegPulseStartRF1(j), SegPulseEndRF1(j), RFSampleInterval, SegPulseFrequencyEnd, SegPulseFreqStart, sFrequencyEnd)
                        PulseGlobal.FrequencyStart = SegPulseFrequencyEnd
                        PulseGlobal.FrequencyEnd = sFrequencyEnd
                        PulseGlobal.FrequencyMean = SegPulseFreqStart
                        ' FrequencyMean is passed back in as an input. Of the outputs,
                        ' InitialDetMeanVolts1 goes to AmplitudeInitDetVolts and
                        ' AmplitudeEndDetVolts goes to AmplitudeEndDetVolts.
                        CalculatePulseAmplitude(3, SegPulseStart1(j), SegPulseEnd1(j), SegPulseStartRF1(j), SegPulseEndRF1(j), SegPulseFreqStart, _
                                      PulseAmplitudeRFVolts, PulseAmplitudeRFDbm, SegPulseAmplitudeDetVolts, SegPulseAmplitudeDetDbm, _
                                      InitialDetMeanVolts, InitialDetMeanVolts1, AmplitudeInitDetDbm, _
                                      EndDetMeanVolts1, AmplitudeEndDetVolts, AmplitudeEndDetDbm)
                        PulseGlobal.AmplitudeRFDbm = PulseAmplitudeRFDbm
                        PulseGlobal.AmplitudeDetDbm = SegPulseAmplitudeDetDbm
                        PulseGlobal.AmplitudeInitDetDbm = AmplitudeInitDetDbm
                        PulseGlobal.AmplitudeEndDetDbm = AmplitudeEndDetDbm
                        PulseGlobal.AmplitudeRFVolts = PulseAmplitudeRFVolts
                        PulseGlobal.AmplitudeDetVolts = SegPulseAmplitudeDetVolts
                        PulseGlobal.AmplitudeInitDetVolts = InitialDetMeanVolts1
                        PulseGlobal.AmplitudeEndDetVolts = AmplitudeEndDetVolts
                        PulseList.Add(PulseGlobal)
                        ' For example, 45 pulses give a maximum of 15. At 30 or fewer pulses the
                        ' control is left alone here.
                        If MaxPulses > 30 Then FirstPulseControl.Maximum = MaxPulses - 30
                    Next
                Next

                Dim pl1 As New Pulse
                Dim pl2 As New Pulse
                For j As Integer = 0 To PulseList.Count - 1
                    ' This fires when j first reaches 31, which only happens if the list holds at
                    ' least 32 pulses. At that moment only pulses 0 to 30 have had their PRI set
                    ' by this pass.
                    If j > 30 And bFirstGreaterThanML = False Then
                        bFirstGreaterThanML = True
                        PlotTabularData()
                        bDataValid = True
                    End If
                    pl1 = DirectCast(PulseList.Item(j), Pulse)
                    ' Example: starts of 0.0025 and 0.0035 give a PRI of 0.001 for the earlier
                    ' pulse.
                    If j + 1 <= PulseList.Count - 1 Then
                        pl2 = DirectCast(PulseList.Item(j + 1), Pulse)
                        ' PRI is the gap to the next pulse's start. This holds across segment
                        ' boundaries because StartTime includes the segment start. The last pulse
                        ' copies the previous pulse's PRI; a lone pulse keeps its own.
                        pl1.PulseRepInterval = pl2.StartTime - pl1.StartTime
                        ' Writing the item back keeps the change even if Pulse is a structure,
                        ' because reading a structure out of an ArrayList yields a copy.
                        PulseList.Item(j) = pl1
                    Else
                        ' Index Count - 2 is the previous pulse, which already got its PRI earlier
                        ' in this pass. Math.Max keeps the index at 0 when the list holds only one
                        ' pulse.
                        pl2 = DirectCast(PulseList.Item(Math.Max(PulseList.Count - 2, 0)), Pulse)
                        pl1.PulseRepInterval = pl2.PulseRepInterval
                        PulseList.Item(j) = pl1
                    End If
                Next
            End If
            'Process channel 2 files
            PulseGlobalIndex = 0
            ' Mirrors channel 1, using the B files and detector channel 4. PulseGlobalIndex was
            ' reset so numbering restarts at 1, but PulseList is not cleared, so the pass after
            ' this loop also covers any pulses already in the list.
            If CH2Button.Checked = True Then
                bFirstGreaterThanML = False
                OverallBarMax = Math.Max(subFileCnt2 - 1, 1) ' the bar divides by it: one file counts as one step
                For i = 0 To subFileCnt2 - 1 ' loop on all files satisfying criteria. Last subfile wrote with do while eof FileStream
                    subFNo = 0
                    OverallBarSet = i
                    OverallBarUpdate()
                    ' Set inside the loop because ReadFileData writes Chan and ChanDet back
                    ' through ByRef, and on channel 2 it sets ChanDet to 1.
                    Chan = 2
                    ChanDet = 4
                    ReadFileData(i, Chan, ChanDet, SegNum1, DetSegNum, RFDataNumSamples, _
                              RFDataDetNumSamples, RFSampleInterval, RFSampleIntervalDet, RFTimeTagVal, _
                              RFTimeTagDetVal, RFXOrigin, RFXOrigDet, FileError)
                    If FileError = True Then Exit For
                    subFNo = subFNo + RFDataNumSamples
                    Dim PulseRiseTimes(0), PulseFallTimes(0) As Double
                    CalculatePulseTiming(RFSampleInterval, RFSampleIntervalDet, SegPulseStart1, SegPulseEnd1, _
                                         SegPulseStartRF1, SegPulseEndRF1, SegPulseWidth1, 4, _
                                         PRIforSeg1, PulsesSeg1, PulseRiseTimes, PulseFallTimes)
                    MaxPulses = MaxPulses + PulsesSeg1
                    PulseCountLbl.Text = MaxPulses
                    For j As Integer = 0 To PulsesSeg1 - 1
                        'segment start time should always be the same value because each array of segments is based on that value of segment start
                        PulseGlobal = New Pulse()
                        PulseGlobal.SegStartTime = SegStartTime(i)
                        PulseGlobal.StartTime = SegStartTimeDet(i) + SegPulseStart1(j) * RFSampleIntervalDet
                        PulseGlobal.EndTime = SegStartTimeDet(i) + SegPulseEnd1(j) * RFSampleIntervalDet
                        PulseGlobal.PulseWidth = SegPulseWidth1(j) * RFSampleIntervalDet ' samples to time
                        PulseGlobal.RiseTime = PulseRiseTimes(j)
                        PulseGlobal.FallTime = PulseFallTimes(j)
                        PulseGlobalIndex = PulseGlobalIndex + 1
                        PulseGlobal.iPulseNumber = PulseGlobalIndex
                        ' PreviousPulseStartTime starts at 0, so the first pulse gets its own
                        ' StartTime as its PRI, and later pulses get the gap to the previous pulse
                        ' across segments. Both branches do the same thing, and the pass after the
                        ' loop assigns PulseRepInterval again for every pulse.
                        If PulsesSeg1 = 1 Then
                            PulseGlobal.PulseRepInterval = PulseGlobal.StartTime - PreviousPulseStartTime
                            PreviousPulseStartTime = PulseGlobal.StartTime
                        Else
                            PulseGlobal.PulseRepInterval = PulseGlobal.StartTime - PreviousPulseStartTime
                            PreviousPulseStartTime = PulseGlobal.StartTime
                        End If

                        ' Same positional copy of the three outputs as for channel 1, with channel
                        ' 2 selected.
                        CalculatePulseFrequency(2, SegPulseStartRF1(j), SegPulseEndRF1(j), RFSampleInterval, SegPulseFrequencyEnd, SegPulseFreqStart, sFrequencyEnd)
                        PulseGlobal.FrequencyStart = SegPulseFrequencyEnd
                        PulseGlobal.FrequencyEnd = sFrequencyEnd
                        PulseGlobal.FrequencyMean = SegPulseFreqStart

                        CalculatePulseAmplitude(4, SegPulseStart1(j), SegPulseEnd1(j), SegPulseStartRF1(j), SegPulseEndRF1(j), SegPulseFreqStart, _
                                      PulseAmplitudeRFVolts, PulseAmplitudeRFDbm, SegPulseAmplitudeDetVolts, SegPulseAmplitudeDetDbm, _
                                      InitialDetMeanVolts, InitialDetMeanVolts1, AmplitudeInitDetDbm, _
                                      EndDetMeanVolts1, AmplitudeEndDetVolts, AmplitudeEndDetDbm)
                        PulseGlobal.AmplitudeRFDbm = PulseAmplitudeRFDbm
                        PulseGlobal.AmplitudeDetDbm = SegPulseAmplitudeDetDbm
                        PulseGlobal.AmplitudeInitDetDbm = AmplitudeInitDetDbm
                        PulseGlobal.AmplitudeEndDetDbm = AmplitudeEndDetDbm
                        PulseGlobal.AmplitudeRFVolts = PulseAmplitudeRFVolts
                        PulseGlobal.AmplitudeDetVolts = SegPulseAmplitudeDetVolts
                        PulseGlobal.AmplitudeInitDetVolts = InitialDetMeanVolts1
                        PulseGlobal.AmplitudeEndDetVolts = AmplitudeEndDetVolts
                        PulseList.Add(PulseGlobal)
                        If MaxPulses > 30 Then FirstPulseControl.Maximum = MaxPulses - 30
                    Next
                Next

                Dim p1 As New Pulse
                Dim p2 As New Pulse
                ' Same PRI assignment and one-time plot trigger as the channel 1 pass.
                For j As Integer = 0 To PulseList.Count - 1
                    If j > 30 And bFirstGreaterThanML = False Then
                        bFirstGreaterThanML = True
                        PlotTabularData()
                        bDataValid = True
                    End If
                    p1 = DirectCast(PulseList.Item(j), Pulse)
                    If j + 1 <= PulseList.Count - 1 Then
                        p2 = DirectCast(PulseList.Item(j + 1), Pulse)
                        p1.PulseRepInterval = p2.StartTime - p1.StartTime
                        PulseList.Item(j) = p1
                    Else
                        p2 = DirectCast(PulseList.Item(Math.Max(PulseList.Count - 2, 0)), Pulse)
                        p1.PulseRepInterval = p2.PulseRepInterval
                        PulseList.Item(j) = p1
                    End If
                Next
            End If
            ' Outside remote mode, 30 or fewer pulses are plotted here with the control maximum
            ' set to 1. bDataValid is set whenever any pulse was found; otherwise the result box
            ' reports none. In remote mode only the plot call in the passes above can run.
            If Globals.bRemoteSegmentAnalysis = False Then
                If MaxPulses <= 30 Then
                    FirstPulseControl.Maximum = 1
                    PlotTabularData()
                End If
                If MaxPulses > 0 Then bDataValid = True Else Me.Res1Box.Text = "No Pulses Found"
            End If

        Catch ex As Exception
            ' Thread.Sleep blocks the calling thread for 2 s. bDataValid keeps whatever value it
            ' had when the exception was thrown.
            StatusDisplay.Text = ex.Message
            Thread.Sleep(2000)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one segment: first the RF file, then the detector file, each named by its type,
    ''' LoopCount + 1 and .bin. Each file holds five Doubles, read in order as VoltageDiv, XOffset,
    ''' SampTime, XOffset1 and the time tag, then an Int32 sample count, then that many Int16
    ''' samples. On any exception bReadError becomes True and a message box is shown.
    ''' </summary>
    Sub ReadFileData(ByVal LoopCount As Integer, ByRef Chan As Integer, ByRef ChanDet As Integer, ByRef Seg As Integer, ByRef SegDet As Integer, ByRef numSamples As Integer, _
                         ByRef numSamplesDet As Integer, ByRef sampTimeVal As Double, ByRef SampTimeValDet As Double, ByRef TimeTagVal As Double, ByRef TimeTagValDet As Double, _
                         ByRef XOrig As Double, ByRef XOrigDet As Double, ByRef bReadError As Boolean)

        Dim data As Int16
        Dim NoOfSamples As Integer
        Dim SampVal, SampVal1, XOffset, XOffset1 As Double
        Dim SampTime, VoltageDiv As Double
        Dim SampCount As Integer

        Try
            ' Cleared first, so a caller sees True only for a failure during this call.
            bReadError = False
            SampVal = 0.0
            SampVal1 = 0.0
            XOffset = 0.0
            XOffset1 = 0.0
            NoOfSamples = 0

            If Chan = 1 Then 'channel 1
                fNameBasic = "RFAData"
                fName1 = fNameBasic + (LoopCount + 1).ToString + ".bin"
                fs = New FileStream(fName1, FileMode.Open, FileAccess.Read)
                rdr = New BinaryReader(fs)
                SampCount = 0
                VoltageDiv = rdr.ReadDouble
                XOffset = rdr.ReadDouble
                SampTime = rdr.ReadDouble
                XOffset1 = rdr.ReadDouble
                TimeTagVal = rdr.ReadDouble
                ' The header count decides how many samples are read; any bytes after them are
                ' ignored. A file shorter than the count throws EndOfStreamException, which the
                ' catch handles.
                NoOfSamples = rdr.ReadInt32()
                numSamples = NoOfSamples
                Chan = 1
                Seg = LoopCount + 1
                sampTimeVal = SampTime
                XOrig = XOffset1
                SampVal = SampTime
                ' A count of zero makes an empty array, because ReDim to 0 To -1 is allowed.
                ReDim RFAData(0 To numSamples - 1) 'dimension arrays
                For SampCount = 0 To numSamples - 1
                    data = rdr.ReadInt16()
                    ' Example: raw 100 with VoltageDiv 0.001 and XOffset -0.05 gives 0.05.
                    RFAData(SampCount) = data * VoltageDiv + XOffset ' convert to actual values
                Next
                rdr.Close()
                fs.Close()

                ' The first segment's XOffset1 becomes the reference for every later segment, and
                ' the field keeps it between calls. Segment 0 must therefore be read before the
                ' others.
                If LoopCount = 0 Then
                    StartTimeStamp = XOffset1
                End If

                ' Example: a time tag of 12.004 with a reference of 12.000 gives a segment start
                ' of 0.004.
                SegStartTime(LoopCount) = TimeTagVal - StartTimeStamp

                fNameBasic = "DETAData"
                fName3 = fNameBasic + (LoopCount + 1).ToString + ".bin"
                fs = New FileStream(fName3, FileMode.Open, FileAccess.Read)
                rdr = New BinaryReader(fs)
                SampCount = 0
                VoltageDiv = rdr.ReadDouble
                XOffset = rdr.ReadDouble
                SampTime = rdr.ReadDouble
                XOffset1 = rdr.ReadDouble
                TimeTagValDet = rdr.ReadDouble
                NoOfSamples = rdr.ReadInt32()
                numSamplesDet = NoOfSamples
                ChanDet = 1
                SegDet = LoopCount + 1
                SampTimeValDet = SampTime
                XOrigDet = XOffset1
                SampVal1 = SampTime
                ReDim DTAData(0 To numSamplesDet - 1) 'dimension arrays
                For SampCount = 0 To numSamplesDet - 1
                    data = rdr.ReadInt16()
                    DTAData(SampCount) = data * VoltageDiv + XOffset ' convert to actual values
                Next
                rdr.Close()
                fs.Close()

                ' The detector trace keeps its own reference, so SegStartTimeDet is measured
                ' against the first detector file, not the first RF file.
                If LoopCount = 0 Then
                    StartTimeStampDet = XOffset1
                End If

                SegStartTimeDet(LoopCount) = TimeTagValDet - StartTimeStampDet
            Else 'Chan = 2
                ' Any Chan other than 1 takes this branch. It reads the same file layout into
                ' RFBData and DTBData.
                fNameBasic = "RFBData"
                fName1 = fNameBasic + (LoopCount + 1).ToString + ".bin"
                fs = New FileStream(fName1, FileMode.Open, FileAccess.Read)
                rdr = New BinaryReader(fs)
                SampCount = 0
                VoltageDiv = rdr.ReadDouble
                XOffset = rdr.ReadDouble
                SampTime = rdr.ReadDouble
                XOffset1 = rdr.ReadDouble
                TimeTagVal = rdr.ReadDouble
                NoOfSamples = rdr.ReadInt32()
                numSamples = NoOfSamples
                Chan = 2
                Seg = LoopCount + 1
                sampTimeVal = SampTime 'used in file read and written to text file
                XOrig = XOffset1
                ReDim RFBData(0 To numSamples - 1) 'dimension arrays
                For SampCount = 0 To numSamples - 1
                    data = rdr.ReadInt16()
                    RFBData(SampCount) = data * VoltageDiv + XOffset ' convert to actual values
                Next
                rdr.Close()
                fs.Close()

                If LoopCount = 0 Then
                    StartTimeStamp = XOffset1
                End If

                SegStartTime(LoopCount) = TimeTagVal - StartTimeStamp

                fNameBasic = "DETBData"
                fName3 = fNameBasic + (LoopCount + 1).ToString + ".bin"
                fs = New FileStream(fName3, FileMode.Open, FileAccess.Read)
                rdr = New BinaryReader(fs)
                SampCount = 0
                VoltageDiv = rdr.ReadDouble
                XOffset = rdr.ReadDouble
                SampTime = rdr.ReadDouble
                XOffset1 = rdr.ReadDouble
                TimeTagValDet = rdr.ReadDouble
                NoOfSamples = rdr.ReadInt32()
                numSamplesDet = NoOfSamples
                ChanDet = 1
                SegDet = LoopCount + 1
                SampTimeValDet = SampTime
                XOrigDet = XOffset1
                ReDim DTBData(0 To numSamplesDet - 1) 'dimension arrays
                For SampCount = 0 To numSamplesDet - 1
                    data = rdr.ReadInt16()
                    DTBData(SampCount) = data * VoltageDiv + XOffset ' convert to actual values
                Next
                rdr.Close()
                fs.Close()

                If LoopCount = 0 Then
                    StartTimeStampDet = XOffset1
                End If

                SegStartTimeDet(LoopCount) = TimeTagValDet - StartTimeStampDet
            End If

        Catch ex As Exception
            ' fs and rdr are form fields, so this closes whichever reader and stream were assigned
            ' most recently. When the RF read fails, the detector file for that segment is not
            ' read.
            bReadError = True
            MsgBox("Error Reading File Segments", MsgBoxStyle.Critical, "File Error")
            rdr.Close()
            fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Finds pulses in the current segment's detector trace by 50% level crossings, maps their
    ''' indices onto the RF trace, and measures edge lengths. It reads DTAData and RFAData for
    ''' detector channel 3 and DTBData and RFBData otherwise, so ReadFileData must already have
    ''' filled them for this segment.
    ''' </summary>
    Sub CalculatePulseTiming(ByVal SampIntvl As Double, ByVal DetSampIntvl As Double, ByRef PulseStart() As Integer, ByRef PulseEnd() As Integer, _
                             ByRef PulseStartRF() As Integer, ByRef PulseEndRF() As Integer, ByRef PulseWidth() As Integer, _
                             ByVal DetectorChannel As Integer, ByRef PRIForPulse() As Double, ByRef PulsesPerSegment As Integer, _
                             ByRef PulseRiseTimes() As Double, ByRef PulseFallTimes() As Double)

        'First layer processing at segment level
        Dim SegDetectorData(0) As Double
        Dim sampleFactorRFtoDet As Double = 0.0
        If DetectorChannel = 3 Then
            ReDim SegDetectorData(DTAData.Length)
            ' Array assignment copies the reference, so SegDetectorData is DTAData itself and the
            ' array made by ReDim just above is discarded.
            SegDetectorData = DTAData
            ' Example: 10000 RF samples and 1000 detector samples give a factor of 10. Using / on
            ' integers gives a Double here.
            sampleFactorRFtoDet = RFAData.Length / DTAData.Length
        Else
            ReDim SegDetectorData(DTBData.Length)
            SegDetectorData = DTBData
            sampleFactorRFtoDet = RFBData.Length / DTBData.Length
        End If

        Dim SegDetMax As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(SegDetectorData)
        Dim SegDetMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(SegDetectorData)
        ' Example: min 0.01 and max 0.51 give a 50% level of 0.26. With reference fractions 0.1
        ' and 0.9, Crossing02 is 0.06 and Crossing09 is 0.46.
        Dim midCrossingP As Double = (SegDetMin + (SegDetMax - SegDetMin) / 2) 'determine 50% pt
        Dim Crossing02 As Double = SegDetMin + (SegDetMax - SegDetMin) * RiseTimeStartReference 'determine rise time 0% reference (user control input - no larger than 30%)
        Dim Crossing09 As Double = SegDetMin + (SegDetMax - SegDetMin) * RiseTimeStopReference 'determine rise time 90% reference (user control input - no less than 70%)
        ' Because SegDetectorData is the form-level array, this also changes that array's last
        ' sample for anything that reads it later. Ending on the minimum lets a pulse that runs to
        ' the end fall below the 50% level. It also lets the forward fall search find a sample
        ' below Crossing02 whenever RiseTimeStartReference is above zero.
        SegDetectorData(SegDetectorData.Length - 1) = SegDetMin 'set end of array to min val to cap method at last array value
        Dim SegAmplitude As Double = SegDetMax - SegDetMin ' used to compare Seg amplitude to see if minimum sensitivity is exceeded

        PulsesPerSegment = 0
        Dim PulseThreshCross As Double = SegAmplitude * 1.0 ' test for threshold crossing
        ' A segment whose full swing is at or below MinimumSensitivity returns zero pulses and
        ' leaves the ByRef arrays as they came in.
        If PulseThreshCross <= MinimumSensitivity Then Exit Sub ' Minimum sensitivity should be set for +/-0.005V

        ' bCounted is a hold-off: after any crossing, samples are skipped until more than
        ' ThresholdRingAdjust have passed, so ringing around the 50% level is not counted as extra
        ' edges.
        Dim bPulse As Boolean = False
        Dim bRiseRefPt As Integer = 0
        Dim bCounted As Boolean = False

        ' Example: with ThresholdRingAdjust 5 and a rise at 100, samples 101 to 105 are skipped.
        ' At 106 the hold-off clears but that sample is not tested, so testing resumes at 107.
        For i As Integer = 0 To SegDetectorData.Length - 1
            If bCounted = False Then
                If bPulse = False And SegDetectorData(i) >= midCrossingP Then
                    bRiseRefPt = i
                    bCounted = True
                    PulsesPerSegment = PulsesPerSegment + 1
                    bPulse = True
                    ' The arrays grow one slot ahead of the count and are trimmed after the loop.
                    ReDim Preserve PulseStart(PulsesPerSegment)
                    ReDim Preserve PulseEnd(PulsesPerSegment)
                    ReDim Preserve PulseWidth(PulsesPerSegment)
                    PulseStart(PulsesPerSegment - 1) = i
                End If
                If bPulse = True And SegDetectorData(i) < midCrossingP Then
                    bRiseRefPt = i
                    bCounted = True
                    bPulse = False
                    PulseEnd(PulsesPerSegment - 1) = i
                    PulseWidth(PulsesPerSegment - 1) = PulseEnd(PulsesPerSegment - 1) - PulseStart(PulsesPerSegment - 1) 'compute pw in samples
                End If
                ' A pulse still high at the last index ends there, and its width is measured to
                ' that index.
                If bPulse = True And i = SegDetectorData.Length - 1 Then
                    bPulse = False
                    PulseEnd(PulsesPerSegment - 1) = i
                    PulseWidth(PulsesPerSegment - 1) = PulseEnd(PulsesPerSegment - 1) - PulseStart(PulsesPerSegment - 1) 'compute pw in samples
                End If
            Else
                If i - bRiseRefPt > ThresholdRingAdjust Then
                    bCounted = False
                End If
            End If
        Next

        ' Trimmed to the pulse count; zero pulses leaves empty arrays.
        ReDim Preserve PulseStart(PulsesPerSegment - 1)
        ReDim Preserve PulseEnd(PulsesPerSegment - 1)
        ReDim Preserve PulseWidth(PulsesPerSegment - 1)
        ReDim PRIForPulse(PulsesPerSegment - 1)
        ' PRI is measured in detector samples between consecutive starts, and element 0 stays 0.
        ' For example, starts of 100, 350 and 600 give 0, 250 and 250.
        For i As Integer = 0 To PulsesPerSegment - 1
            If i > 0 Then PRIForPulse(i) = PulseStart(i) - PulseStart(i - 1)
        Next
        ReDim PulseStartRF(PulsesPerSegment - 1)
        ReDim PulseEndRF(PulsesPerSegment - 1)

        Dim PWRF, PWDet, PRIPointToPoint As Double
        Dim PulseStartTime, PulseEndTime As Double
        Dim SegStartTime1, SegEndTime As Double
        Dim SegStartTimeRF, SegEndTimeRF As Double
        Dim scaleRFtoDetStart, scaleRFtoDetEnd As Double

        For iLoop As Integer = 0 To PulsesPerSegment - 1
            PulseStartTime = PulseStart(iLoop) * DetSampIntvl  'RF interval shorter than det interval
            PulseEndTime = PulseEnd(iLoop) * DetSampIntvl
            ' Round here is Math.Round, which rounds halves to even, so 2.5 becomes 2. Example: a
            ' factor of 10 and a start of 100 give RF index 1000. Starts are kept at 0 or above,
            ' and ends are kept within the RF array.
            scaleRFtoDetStart = Round(sampleFactorRFtoDet * PulseStart(iLoop)) ' calculate based on samples
            If DetectorChannel = 3 Then
                If scaleRFtoDetStart < 0 Then
                    PulseStartRF(iLoop) = 0
                Else
                    PulseStartRF(iLoop) = scaleRFtoDetStart
                End If
            Else
                If scaleRFtoDetStart < 0 Then
                    PulseStartRF(iLoop) = 0
                Else
                    PulseStartRF(iLoop) = scaleRFtoDetStart
                End If
            End If

            scaleRFtoDetEnd = Round(sampleFactorRFtoDet * PulseEnd(iLoop))
            If DetectorChannel = 3 Then
                If scaleRFtoDetEnd > RFAData.Length - 1 Then
                    PulseEndRF(iLoop) = RFAData.Length - 1
                Else
                    PulseEndRF(iLoop) = scaleRFtoDetEnd
                End If
            Else
                If scaleRFtoDetEnd > RFBData.Length - 1 Then
                    PulseEndRF(iLoop) = RFBData.Length - 1
                Else
                    PulseEndRF(iLoop) = scaleRFtoDetEnd
                End If
            End If
        Next

        Dim SampIndex As Integer
        Dim StartExtraSampsReverse, StartExtraSampsForward, EndExtraSampsReverse, EndExtraSampsForward As Integer
        Dim StartExtraSampsOverall, EndExtraSampsOverall As Integer
        SampIndex = 0
        StartExtraSampsReverse = 0
        StartExtraSampsForward = 0
        EndExtraSampsReverse = 0
        EndExtraSampsForward = 0
        StartExtraSampsOverall = 0
        EndExtraSampsOverall = 0
        ReDim PulseRiseTimes(PulsesPerSegment - 1)
        ReDim PulseFallTimes(PulsesPerSegment - 1)

        For iLoop As Integer = 0 To PulsesPerSegment - 1

            ' The rise search runs backward from the 50% start to the first sample below
            ' Crossing02, then forward to the first sample above Crossing09. The fall search
            ' mirrors this around PulseEnd. These variables are reset only before this loop, so
            ' when no sample qualifies the previous pulse's value (0 for the first pulse) is used.
            SampIndex = PulseStart(iLoop)
            Do While SampIndex >= 0
                If SegDetectorData(SampIndex) < Crossing02 Then
                    StartExtraSampsReverse = SampIndex
                    Exit Do
                End If
                SampIndex = SampIndex - 1
            Loop

            For SampIndex = PulseStart(iLoop) To SegDetectorData.Length - 1
                If SegDetectorData(SampIndex) > Crossing09 Then
                    StartExtraSampsForward = SampIndex
                    Exit For
                End If
            Next

            SampIndex = PulseEnd(iLoop)
            Do While SampIndex >= 0
                If SegDetectorData(SampIndex) > Crossing09 Then
                    EndExtraSampsReverse = SampIndex
                    Exit Do
                End If
                SampIndex = SampIndex - 1
            Loop

            For SampIndex = PulseEnd(iLoop) To SegDetectorData.Length - 1
                If SegDetectorData(SampIndex) < Crossing02 Then
                    EndExtraSampsForward = SampIndex
                    Exit For
                End If
            Next

            ' Gaps under 2 samples, including negative ones, are raised to 2. Example: reverse 95
            ' and forward 103 give 8 samples, which with a detector interval of 1e-6 is a rise
            ' time of 8e-6.
            StartExtraSampsOverall = StartExtraSampsForward - StartExtraSampsReverse
            If StartExtraSampsOverall < 2 Then StartExtraSampsOverall = 2
            EndExtraSampsOverall = EndExtraSampsForward - EndExtraSampsReverse
            If EndExtraSampsOverall < 2 Then EndExtraSampsOverall = 2

            PulseRiseTimes(iLoop) = StartExtraSampsOverall * DetSampIntvl
            PulseFallTimes(iLoop) = EndExtraSampsOverall * DetSampIntvl

        Next
    End Sub

End Class
