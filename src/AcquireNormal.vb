' Runs one acquisition cycle on the instrument behind Globals.oSC and turns its waveforms into
' voltage and time arrays held in Globals. Acquire resets the per-cycle flags and works out a
' deadline, then calls AcquireSignal. AcquireSignal either runs a digitize on a BackgroundWorker
' while the calling thread polls, or arms a single capture and polls :ADER? until it reads 1. If
' capture finished, ReadScopeData pulls each enabled channel, its edge measurements and each
' detector function, and the X axes are built once per cycle. A Stopping status is checked between
' steps, marks the data invalid and ends the cycle early, while failures surface through ErrorFlag
' and ErrorMsg.
Option Strict On
Option Explicit On

Public Class AcquireNormal
    Public dataArrayP(1) As Integer
    Public adcArray1(1) As Double
    Public adcArray2(1) As Double
    Public adcArray3(1) As Double
    Public adcArray4(1) As Double
    Public detArray1(1) As Double 'LO voltage
    Public detArray2(2) As Double  'IF Voltage
    Public Xaxis(1) As Double

    ''' <summary>
    ''' Set True by ReadScopeData on a signal timeout or a read exception; Acquire clears it at the
    ''' start of every cycle and ErrorFlagL exposes it.
    ''' </summary>
    Public ErrorFlag As Boolean = False
    Public ExitFlag As Boolean = False
    Public ErrorMsg As String
    ''' <summary>
    ''' Milliseconds: it is added with AddMilliseconds for the deadlines and is also written to the
    ''' IO timeout in RunDIG.
    ''' </summary>
    Public TimeOutSet As Long
    ''' <summary>
    ''' Reset by Acquire so each cycle queries XINC/XOR once for channel data and once for detector
    ''' data, with the result shared by every source read in that cycle.
    ''' </summary>
    Private XaxisBuiltFlag As Boolean = False
    Private XaxisDetBuiltFlag As Boolean = False
    ''' <summary>
    ''' Set by any timeout or exception during capture. ReadScopeData receives it and reports
    ''' "Signal Timeout" instead of reading when it is True.
    ''' </summary>
    Public bTimeOutFired As Boolean = False
    ''' <summary>
    ''' Cleared before the worker starts and set only by the RunWorkerCompleted handler; the
    ''' digitize poll loop spins until it changes or a stop or deadline breaks out.
    ''' </summary>
    Public bExitDig As Boolean = False

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach DoWork and RunWorkerCompleted; a
    ''' new worker is assigned on every digitize, so the handlers follow the newest one.
    ''' </summary>
    Private WithEvents oBWDIG As System.ComponentModel.BackgroundWorker

    Public WriteOnly Property TimeOutL() As Long
        Set(ByVal value As Long)
            TimeOutSet = value
        End Set
    End Property


    Public ReadOnly Property ErrorMessage() As String
        Get
            Return ErrorMsg
        End Get
    End Property

    Public ReadOnly Property ErrorFlagL() As Boolean
        Get
            Return ErrorFlag
        End Get
    End Property

    ''' <summary>
    ''' Order of a cycle: mark running and invalid, reset flags, compute the deadline, capture, then
    ''' read. Reading only happens when AcquireSignal left Globals.bReadData True.
    ''' </summary>
    Public Sub Acquire()
        Dim AcqTimeForTimeout As DateTime
        Dim TimeOutVal As Long

        Globals.AcqStatus = AcqStatusValues.Running
        ExitFlag = False
        Globals.dataValid = False
        ErrorFlag = False
        ErrorMsg = ""
        Globals.dataValid = False

        TimeOutVal = TimeOutSet
        bTimeOutFired = False
        XaxisBuiltFlag = False
        XaxisDetBuiltFlag = False

        ' Example: TimeOutSet = 5000 gives a deadline 5 s from now. Only the single-capture branch
        ' uses it; the digitize branch computes its own deadline.
        AcqTimeForTimeout = Now.AddMilliseconds(TimeOutVal)

        If Globals.Status = StatusValues.Stopping Then
            Globals.dataValid = False
        ElseIf ExitFlag = True Then
            Globals.dataValid = False
        Else
            AcquireSignal(AcqTimeForTimeout)
            If Globals.Status = StatusValues.Stopping Then
                Globals.dataValid = False
            ElseIf ExitFlag = True Then
                Globals.dataValid = False
            Else
                ' bReadData can be True after a timeout too. The :ADER? loop exits on its deadline
                ' and still sets it, so ReadScopeData is called with bTimeOutFired True and
                ' reports the timeout.
                If Globals.bReadData = True Then
                    ReadScopeData(bTimeOutFired)
                End If
                ' AcqStatus returns to Idle only here; the stop exits above leave it Running.
                Globals.AcqStatus = AcqStatusValues.Idle
            End If
        End If
    End Sub

    ''' <summary>
    ''' Captures one record in one of two modes chosen by Globals.bUseDigitize. The only result is
    ''' Globals.bReadData, plus bTimeOutFired and dataValid. Exceptions are caught here and treated
    ''' as timeouts, so Acquire never sees them.
    ''' </summary>
    Private Sub AcquireSignal(ByVal AcqTimeForTimeout As DateTime)
        Dim s1 As String
        Dim tDoneDigTimeOut As DateTime
        Dim ADERCount As Integer
        Try
            s1 = ""
            ' Cleared first so a stopped or failed capture cannot carry a True over from the
            ' previous cycle.
            Globals.bReadData = False
            'Do digitize in 2 separate parts:
            '   1. Do it asyncronously
            '   2. Use "stop and go method" and "look for a dig timeout"
            If Globals.bUseDigitize Then
                bExitDig = False
                ' One second beyond the IO timeout the worker uses, so the worker's own read
                ' normally times out and finishes first. Example: 5000 ms gives a 6000 ms loop
                ' deadline.
                tDoneDigTimeOut = Now.AddMilliseconds(TimeOutSet + 1000)

                oBWDIG = New System.ComponentModel.BackgroundWorker()
                oBWDIG.WorkerSupportsCancellation = True
                ' RunDIG runs on a thread-pool thread; this thread stays in the loop below and
                ' keeps pumping messages.
                oBWDIG.RunWorkerAsync()
                My.Application.DoEvents()
                ' When Acquire runs on a UI thread, RunWorkerCompleted is posted to its message
                ' loop, so the DoEvents calls are what let bExitDig become True. Each pass also
                ' sleeps 10 ms.
                Do While (bExitDig = False)
                    My.Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                    My.Application.DoEvents()
                    If Globals.Status = StatusValues.Stopping Then
                        Globals.dataValid = False       'Let the acquiring thread know that something changed
                        ClearIO()
                        ' Clears the IO and sends :STOP to end the digitize still pending on the
                        ' instrument; the loop does not wait for the worker afterwards.
                        Globals.oSC.WriteString(":STOP")
                        Exit Do
                    End If
                    My.Application.DoEvents()
                    ' On a loop timeout the worker is not waited for; only the IO clear and :STOP
                    ' are sent, and bTimeOutFired makes the read step report a timeout.
                    If Now > tDoneDigTimeOut Then
                        bTimeOutFired = True
                        ClearIO()
                        Globals.oSC.WriteString(":STOP")
                        Exit Do
                    End If
                Loop
                ' A stop returns without touching bReadData, so the value RunDIG set, if any,
                ' stands. The timeout path falls through the same way.
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If
            Else
                'Run Single /NO DIGITIZE and wait for ADER /Averaage DONE /SIngle mode (1 = done)

                Globals.oSC.WriteString(":ADER?")
                ' The reply is read only to consume it; its value is not used before :SINGLE is
                ' sent.
                s1 = Globals.oSC.ReadString()

                Globals.oSC.WriteString(":SINGLE")

                ADERCount = 0
                Globals.oSC.WriteString(":ADER?")
                ' CInt throws on a non-numeric reply, which lands in the Catch below and counts as
                ' a timeout.
                ADERCount = CInt(Globals.oSC.ReadString())

                ' Polls with no sleep, so each pass costs one query round trip; the loop ends on a
                ' reply of 1, a stop request or the deadline.
                Do While ADERCount <> 1
                    Globals.oSC.WriteString(":ADER?")
                    ADERCount = CInt(Globals.oSC.ReadString())
                    ' This loop leaves early on RequestChange or a stop (Stopping, or ExitFlag that
                    ' StopAcquisition sets), sending :STOP and marking the data invalid.
                    If Globals.Status = StatusValues.RequestChange OrElse Globals.Status = StatusValues.Stopping OrElse ExitFlag Then
                        Globals.oSC.WriteString(":STOP")
                        Globals.dataValid = False       'Let the acquiring thread know that something changed
                        Exit Sub
                    End If

                    ' Leaving on the deadline still reaches the bReadData = True below;
                    ' bTimeOutFired is what keeps the data from being read as valid.
                    If Now > AcqTimeForTimeout Then
                        bTimeOutFired = True
                        Exit Do
                    End If
                Loop
                Globals.bReadData = True

            End If

        Catch ex As Exception
            ' Any IO timeout or parse failure is treated as a signal timeout and blocks the read
            ' step.
            ClearIO()
            bTimeOutFired = True
            Globals.bReadData = False
        End Try
    End Sub

    Private Sub oBWDIG_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWDIG.DoWork
        RunDIG()
    End Sub

    ''' <summary>
    ''' Runs whether RunDIG succeeded, failed or timed out; it only ends the polling loop, and the
    ''' outcome is carried by bTimeOutFired and bReadData.
    ''' </summary>
    Private Sub oBWDIG_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWDIG.RunWorkerCompleted
        bExitDig = True
    End Sub

    ''' <summary>
    ''' Worker body: sets the IO timeout, starts :DIG, then blocks on *OPC?, which replies once
    ''' pending operations are complete. A reply starting with "1" means the capture is done and
    ''' sets bReadData.
    ''' </summary>
    Private Sub RunDIG()
        Dim s1 As String

        bTimeOutFired = False
        s1 = ""

        Try
            ' CInt overflows for a TimeOutSet beyond Int32 range; the exception is caught below
            ' and reported as a timeout.
            Globals.oSC.IO.Timeout = CInt(TimeOutSet)
            Globals.oSC.WriteString(":DIG")
            Globals.oSC.WriteString("*OPC?")
            s1 = Globals.oSC.ReadString()

            ' An empty reply makes Substring throw, which is also caught and counted as a timeout.
            If Not s1.Substring(0, 1) = "1" Then
                bTimeOutFired = True
                Exit Sub
            End If

            Globals.bReadData = True
        Catch ex As Exception
            ClearIO()
            bTimeOutFired = True
            Globals.bReadData = False
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads every enabled source in a fixed order: channels 1 to 4, each followed by its edge data
    ''' when Globals.bUseScopeEdges is set, then detectors 1 and 2. A stop is checked between
    ''' sources. The helpers rethrow, so the first failure skips the remaining sources; arrays
    ''' already stored keep the new data.
    ''' </summary>
    Private Sub ReadScopeData(ByVal timeOutFlag As Boolean)
        Dim s1 As String
        Dim s7 As String
        Dim s8 As String

        Dim Ymulti As Double
        Dim XInc As Double
        Dim XOrg As Double
        Dim YOrg As Double
        Dim s4 As String
        Dim s5 As String
        Dim s2 As String

        Dim tempArray() As Double
        Dim numData As Integer
        Dim YScaleFactor As Double
        Dim YOFFSET As Double
        Dim tempDataArray(1) As Short

        Dim FullArray() As Double
        Dim bMemErrorFire As Boolean

        Dim HalfArray() As Double
        Dim bOVFire As Boolean

        'Hardcoded for normal acquisitions

        s1 = ""
        s7 = ""
        s8 = ""
        Ymulti = 0
        s4 = ""
        s5 = ""
        s2 = ""
        XInc = 0
        XOrg = 0
        YOrg = 0
        numData = 0
        YScaleFactor = 0
        YOFFSET = 0
        ReDim tempDataArray(1)
        bMemErrorFire = False
        bOVFire = False

        'There is an Array for each channel (4 Max) In Ultra there are 8 Max
        'There is an Array for each edge. One Edge CSV for each detector (Max of 8)
        'You can Acquire more than one segment.
        'Segment 1 is associated with the first Trigger Event
        'Segment 2 is associated with the second Trigger Event


        If timeOutFlag = False Then
            Try
                'General From Scope Array for Edge Points but allocate max number of segments 
                Dim RearArray(Globals.nbrSegments - 1) As Double
                Dim AprobeBuiltFlag As Boolean = False
                Dim bRearArrayBuiltFlag As Boolean = False

                ' Each ShowRF flag chooses whether its channel is read; a channel that is not
                ' shown keeps its arrays from earlier cycles.
                If Globals.ShowRF1 Then
                    GetChannelData(1)
                    If Globals.bUseScopeEdges = True Then
                        GetChannelEdgeData(1)
                    End If
                End If
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If

                If Globals.ShowRF2 Then
                    GetChannelData(2)
                    If Globals.bUseScopeEdges = True Then
                        GetChannelEdgeData(2)
                    End If
                End If
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If

                If Globals.ShowRF3 Then
                    GetChannelData(3)
                    If Globals.bUseScopeEdges = True Then
                        GetChannelEdgeData(3)
                    End If
                End If
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If

                If Globals.ShowRF4 Then
                    GetChannelData(4)
                    If Globals.bUseScopeEdges = True Then
                        GetChannelEdgeData(4)
                    End If
                End If
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If

                If Globals.ShowDT1 Then
                    GetDetectedData(1)
                End If
                If Globals.Status = StatusValues.Stopping Then
                    Globals.dataValid = False       'Let the acquiring thread know that something changed
                    Exit Sub
                End If

                If Globals.ShowDT2 Then
                    GetDetectedData(2)
                End If
                ' Reached only after every enabled source was read without a stop or exception.
                ' The helpers also set dataValid True after each source, so it may already be True
                ' mid-read.
                Globals.dataValid = True
            Catch ex As Exception
                Globals.dataValid = False
                ErrorMsg = "Error Collecting Data: " & ex.Message
                ErrorFlag = True
                ' Holds the calling thread for one second after an error before returning.
                System.Threading.Thread.Sleep(1000)
            End Try
        Else
            Globals.dataValid = False
            ErrorMsg = "Signal Timeout"
            ErrorFlag = True
            ' Shows the timeout on the ORA status display and turns its indicator yellow directly
            ' from this method.
            ORA.StatusInd.ActiveLedColor = Color.Yellow
            ORA.StatusDisplay.Text = ErrorMsg
            System.Threading.Thread.Sleep(1000)
        End If

    End Sub

    ''' <summary>
    ''' Reads one channel's waveform as 16-bit words, scales them to volts into Globals.CHnData,
    ''' sets Globals.bOVFire if any sample exceeds that channel's full scale, and builds
    ''' Globals.CHDataX on the first channel read in the cycle.
    ''' </summary>
    Private Sub GetChannelData(ByVal ChanNum As Integer)
        Dim tempDataArrayX() As Double
        Dim XInc As Double
        Dim XOrg As Double
        Dim YOrg As Double
        Dim s7 As String
        Dim s8 As String

        Dim Ymulti As Double
        Dim s4 As String
        Dim s5 As String

        Dim tempArray() As Double
        Dim numData As Integer
        Dim YScaleFactor As Double
        Dim YOFFSET As Double
        Dim tempDataArray(1) As Short

        Dim FullArray() As Double
        Dim bMemErrorFire As Boolean

        Dim HalfArray() As Double
        Dim bOVFire As Boolean

        Dim Half, HalfX As Integer
        Dim sChanStr As String

        s7 = ""
        s8 = ""
        Ymulti = 0
        s4 = ""
        s5 = ""
        XInc = 0
        XOrg = 0
        YOrg = 0
        numData = 0
        YScaleFactor = 0
        YOFFSET = 0
        ReDim tempDataArray(1)
        bMemErrorFire = False
        bOVFire = False

        sChanStr = ""
        ReDim FullArray(1)

        'There is an Array for each channel (4 Max) In Ultra there are 8 Max
        'There is an Array for each edge. One Edge CSV for each detector (Max of 8)
        'You can Acquire more than one segment.
        'Segment 1 is associated with the first Trigger Event
        'Segment 2 is associated with the second Trigger Event

        Try
            ' A ChanNum outside 1 to 4 leaves sChanStr empty, so the source command goes out with
            ' no source named.
            Select Case ChanNum
                Case Is = 1
                    sChanStr = "CHAN1"
                Case Is = 2
                    sChanStr = "CHAN2"
                Case Is = 3
                    sChanStr = "CHAN3"
                Case Is = 4
                    sChanStr = "CHAN4"
            End Select

            Globals.oSC.WriteString(":WAV:SOUR " & sChanStr)
            ' WORD with LSBF makes each point a little-endian signed 16-bit integer, which is what
            ' the BinaryType_I2 block read below expects.
            Globals.oSC.WriteString(":WAV:FORM WORD")
            Globals.oSC.WriteString(":WAV:BYT LSBF")
            ' Query for the YINCrement, YORigin
            Globals.oSC.WriteString(":WAV:YINC?")
            s7 = Globals.oSC.ReadString()
            ' The scaling is volts = word * YINC + YOR, applied in ConvertWordToVoltage.
            Ymulti = CDbl(s7)
            Globals.oSC.WriteString(":WAV:YOR?")
            s8 = Globals.oSC.ReadString()
            YOrg = CDbl(s8)

            numData = 0

            Globals.oSC.WriteString(":WAV:POIN?")
            ' The count only sizes tempDataArray, which the block read replaces; stored lengths
            ' follow the block actually returned.
            numData = CInt(Globals.oSC.ReadString())
            If Globals.Status = StatusValues.Stopping Then
                Globals.dataValid = False       'Let the acquiring thread know that something changed
                Exit Sub
            End If

            'Query for the data
            Globals.oSC.WriteString(":WAV:DATA?")


            ReDim tempDataArray(numData - 1)


            ' Reads the IEEE 488.2 binary block as 16-bit integers and replaces tempDataArray with
            ' the returned array.
            tempDataArray = CType(Globals.oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, True), Short())


            ' Example: word 1000 with YINC 0.0002 and YOR -0.1 gives 1000 * 0.0002 - 0.1 = 0.1 V.
            ConvertWordToVoltage(tempDataArray, Ymulti, YOrg, FullArray)

            'Convert From Full Array to Half Array if needed
            Select Case ChanNum
                Case Is = 1
                    ' The assignment after the ReDim makes CH1Data refer to the FullArray instance
                    ' itself, so the ReDim only allocates an array that is immediately replaced.
                    ReDim Globals.CH1Data(FullArray.Length - 1)
                    Globals.CH1Data = FullArray
                    'Check to see if over full scale
                    Dim dMax As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH1Data)
                    Dim dMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH1Data)
                    ' Example: fullScale1 = 0.5 with a peak of 0.52 or a trough of -0.51 sets the
                    ' flag. It is only ever set here, never cleared.
                    If dMax > Globals.fullScale1 Or dMin < -1 * Globals.fullScale1 Then
                        Globals.bOVFire = True
                    End If
                    If Globals.Status = StatusValues.Stopping Then
                        Globals.dataValid = False       'Let the acquiring thread know that something changed
                        Exit Sub
                    End If
                Case Is = 2
                    ReDim Globals.CH2Data(FullArray.Length - 1)
                    Globals.CH2Data = FullArray
                    'Check to see if over full scale
                    Dim dMax As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH2Data)
                    Dim dMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH2Data)
                    If dMax > Globals.fullScale2 Or dMin < -1 * Globals.fullScale2 Then
                        Globals.bOVFire = True
                    End If
                    If Globals.Status = StatusValues.Stopping Then
                        Globals.dataValid = False       'Let the acquiring thread know that something changed
                        Exit Sub
                    End If
                Case Is = 3
                    ReDim Globals.CH3Data(FullArray.Length - 1)
                    Globals.CH3Data = FullArray
                    'Check to see if over full scale
                    Dim dMax As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH3Data)
                    Dim dMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH3Data)
                    If dMax > Globals.fullScale3 Or dMin < -1 * Globals.fullScale3 Then
                        Globals.bOVFire = True
                    End If
                    If Globals.Status = StatusValues.Stopping Then
                        Globals.dataValid = False       'Let the acquiring thread know that something changed
                        Exit Sub
                    End If
                Case Is = 4
                    ReDim Globals.CH4Data(FullArray.Length - 1)
                    Globals.CH4Data = FullArray
                    'Check to see if over full scale
                    Dim dMax As Double = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH4Data)
                    Dim dMin As Double = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH4Data)
                    If dMax > Globals.fullScale4 Or dMin < -1 * Globals.fullScale4 Then
                        Globals.bOVFire = True
                    End If

            End Select

            Globals.dataValid = True
            Globals.NewDataVolt = True

        Catch ex As Exception
            ' Rethrows so ReadScopeData records the message and stops reading further sources.
            Globals.dataValid = False
            Globals.NewDataVolt = False
            Throw
        End Try

        ' The X axis comes from the first channel read and is reused for the others, which
        ' therefore must share its point count and timebase. These queries sit outside the Try, so
        ' a failure here reaches ReadScopeData's handler, which then clears dataValid.
        If XaxisBuiltFlag = False Then
            Globals.oSC.WriteString(":WAV:XINC?")
            s7 = Globals.oSC.ReadString()
            XInc = CDbl(s7)

            Globals.oSC.WriteString(":WAV:XOR?")
            s8 = Globals.oSC.ReadString()
            XOrg = CDbl(s8)

            ReDim Globals.CHDataX(FullArray.Length - 1)
            ' Builds a ramp starting at XOrg and stepping by XInc. Example: 4 points, XOrg -1e-6,
            ' XInc 5e-7 give -1e-6, -5e-7, 0, 5e-7.
            Dim tmp As New CenterSpace.NMath.Core.DoubleVector(FullArray.Length, XOrg, XInc)
            Globals.CHDataX = tmp.ToArray

            XaxisBuiltFlag = True
        End If

        ' Points FullArray at a new one-element array; CHnData still holds the full data because
        ' it refers to the earlier instance.
        ReDim FullArray(0)
        Exit Sub


    End Sub

    ''' <summary>
    ''' Like GetChannelData, but reads a function source instead of a channel, with detector 1
    ''' reading FUNC2 and detector 2 reading FUNC4. The results go to Globals.DT1Data or DT2Data
    ''' with their own X axis in Globals.DTDataX, and there is no over-range check and no stop
    ''' check.
    ''' </summary>
    Private Sub GetDetectedData(ByVal ChanNum As Integer)

        Dim s7 As String
        Dim s8 As String

        Dim Ymulti As Double
        Dim XInc As Double
        Dim XOrg As Double
        Dim YOrg As Double
        Dim s4 As String
        Dim s5 As String

        Dim numData As Integer
        Dim YScaleFactor As Double
        Dim YOFFSET As Double
        Dim tempDataArray(1) As Short

        Dim ShByte As Short

        Dim FullArray() As Double
        Dim bMemErrorFire As Boolean
        Dim FuncNum As String

        s7 = ""
        s8 = ""
        Ymulti = 0
        s4 = ""
        s5 = ""
        XInc = 0
        XOrg = 0
        YOrg = 0
        numData = 0
        YScaleFactor = 0
        YOFFSET = 0
        ReDim tempDataArray(1)
        ShByte = 0
        bMemErrorFire = False
        FuncNum = ""
        ReDim FullArray(1)

        'There is an Array for each channel (4 Max) In Ultra there are 8 Max
        'You can Acquire more than one segment.
        'Segment 1 is associated with the first Trigger Event
        'Segment 2 is associated with the second Trigger Event
        Try
            ' Any ChanNum other than 1 or 2 leaves FuncNum empty.
            Select Case ChanNum
                Case Is = 1
                    FuncNum = "FUNC2"
                Case Is = 2
                    FuncNum = "FUNC4"
            End Select

            Globals.oSC.WriteString(":WAV:SOUR " & FuncNum)
            Globals.oSC.WriteString(":WAV:FORM WORD")
            Globals.oSC.WriteString(":WAV:BYT LSBF")
            ' Query for the YINCrement, YORigin
            Globals.oSC.WriteString(":WAV:YINC?")
            s7 = Globals.oSC.ReadString()
            Ymulti = CDbl(s7)
            Globals.oSC.WriteString(":WAV:YOR?")
            s8 = Globals.oSC.ReadString()
            YOrg = CDbl(s8)

            numData = 0

            Globals.oSC.WriteString(":WAV:POIN?")
            numData = CInt(Globals.oSC.ReadString())

            'Query for the data
            Globals.oSC.WriteString(":WAV:DATA?")
            ReDim tempDataArray(numData - 1)
            tempDataArray = CType(Globals.oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, True), Short())

            ConvertWordToVoltage(tempDataArray, Ymulti, YOrg, FullArray)

            'Convert From Full Array to Half Array if needed
            Select Case ChanNum
                Case Is = 1
                    ReDim Globals.DT1Data(FullArray.Length - 1)
                    Globals.DT1Data = FullArray
                Case Is = 2
                    ReDim Globals.DT2Data(FullArray.Length - 1)
                    Globals.DT2Data = FullArray
            End Select

            Globals.dataValid = True
            Globals.NewDataVolt = True

        Catch ex As Exception
            Globals.dataValid = False
            Globals.NewDataVolt = False
            Throw
        End Try

        ' Built once per cycle from the first detector read; its length follows the data array,
        ' not the point count queried again below.
        If XaxisDetBuiltFlag = False Then

            Globals.oSC.WriteString(":WAV:XINC?")
            s7 = Globals.oSC.ReadString()
            XInc = CDbl(s7)

            Globals.oSC.WriteString(":WAV:XOR?")
            s8 = Globals.oSC.ReadString()
            XOrg = CDbl(s8)

            Globals.oSC.WriteString(":WAV:POIN?")
            numData = CInt(Globals.oSC.ReadString())

            ReDim Globals.DTDataX(FullArray.Length - 1)
            Dim tmp5 As New CenterSpace.NMath.Core.DoubleVector(FullArray.Length, XOrg, XInc)
            Globals.DTDataX = tmp5.ToArray

            XaxisDetBuiltFlag = True
        End If

        ReDim FullArray(1)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Scales each signed word to volts as word * YInc + YOrg. The ByRef output is reallocated to
    ''' the input length, so an empty input gives an empty output. A Short times a Double is
    ''' computed in Double, so the multiply cannot overflow.
    ''' </summary>
    Private Sub ConvertWordToVoltage(ByVal dataIn() As Short, ByVal YInc As Double, ByVal YOrg As Double, ByRef dataOut() As Double)
        Dim i As Integer
        i = 0

        ReDim dataOut(dataIn.Length - 1)
        For i = 0 To dataIn.Length - 1
            dataOut(i) = (dataIn(i) * (YInc)) + YOrg
        Next

    End Sub

    ''' <summary>
    ''' Queries the start and stop times of one channel's MEASn measurement as 8-byte real blocks,
    ''' then interleaves them into Globals.CHnDataEdges as start, stop, start, stop and so on,
    ''' scaled by Globals.TimeMult.
    ''' </summary>
    Private Sub GetChannelEdgeData(ByVal ChanNum As Integer)
        Dim EdgeTimeArrayS() As Double
        Dim EdgeTimeArrayQ() As Double
        Dim s5 As String = ""
        Dim EdgeMargeArray() As Double

        Try
            Select Case ChanNum
                Case Is = 1
                    s5 = "MEAS1"
                Case Is = 2
                    s5 = "MEAS2"
                Case Is = 3
                    s5 = "MEAS3"
                Case Is = 4
                    s5 = "MEAS4"
            End Select

            Globals.oSC.WriteString(":MEAS:START? " & s5)
            EdgeTimeArrayS = CType(Globals.oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_R8, False, True), Double())

            Globals.oSC.WriteString(":MEAS:STOP? " & s5)
            EdgeTimeArrayQ = CType(Globals.oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_R8, False, True), Double())

            ' InterLeaveEdgeData reallocates the ByRef array itself, so this one-element
            ' allocation is only a placeholder.
            ReDim EdgeMargeArray(0)
            InterLeaveEdgeData(EdgeTimeArrayS, EdgeTimeArrayQ, EdgeMargeArray)

            'Now Store in Globals table
            Select Case ChanNum
                Case Is = 1
                    ReDim Globals.CH1DataEdges(EdgeMargeArray.Length - 1)
                    Globals.CH1DataEdges = EdgeMargeArray
                Case Is = 2
                    ReDim Globals.CH2DataEdges(EdgeMargeArray.Length - 1)
                    Globals.CH2DataEdges = EdgeMargeArray
                Case Is = 3
                    ReDim Globals.CH3DataEdges(EdgeMargeArray.Length - 1)
                    Globals.CH3DataEdges = EdgeMargeArray
                Case Is = 4
                    ReDim Globals.CH4DataEdges(EdgeMargeArray.Length - 1)
                    Globals.CH4DataEdges = EdgeMargeArray
            End Select
            ' Assigning a new array here does not affect CHnDataEdges, which still refers to the
            ' merged array.
            ReDim EdgeMargeArray(0)
            If Globals.Status = StatusValues.Stopping Then
                Globals.dataValid = False       'Let the acquiring thread know that something changed
                Exit Sub
            End If
            Globals.dataValid = True
            Globals.NewDataVolt = True
        Catch ex As Exception
            Globals.dataValid = False
            Globals.NewDataVolt = False
            Throw
        End Try
        ReDim EdgeTimeArrayS(0)
        ReDim EdgeTimeArrayQ(0)
    End Sub

    ''' <summary>
    ''' Pairs start and stop times up to the shorter input; extra entries in the longer one are
    ''' dropped. Example: Start [1, 3, 5], Stop [2, 4], TimeMult 1 gives [1, 2, 3, 4]. Two empty
    ''' inputs give useMax 0 and an empty output.
    ''' </summary>
    Private Sub InterLeaveEdgeData(ByVal StartData() As Double, ByVal StopData() As Double, ByRef CombinedData() As Double)
        Dim lenS As Integer
        Dim lenQ As Integer
        Dim i, j As Integer
        Dim Half As Integer

        Dim useMax As Integer

        'Initialize 
        lenS = StartData.Length
        lenQ = StopData.Length
        Half = 0
        j = 0

        'Get least number of data values
        useMax = 0
        ' Together these three tests set useMax to the smaller of the two lengths.
        If lenS > lenQ Then
            useMax = lenQ
        End If
        If lenQ > lenS Then
            useMax = lenS
        End If
        If lenQ = lenS Then
            useMax = lenS
        End If

        ' Twice useMax slots, one start and one stop per pair.
        ReDim CombinedData(useMax * 2 - 1)
        i = 0
        For j = 0 To useMax - 1
            CombinedData(i) = StartData(j) * Globals.TimeMult
            i = i + 1
            CombinedData(i) = StopData(j) * Globals.TimeMult
            i = i + 1
        Next

    End Sub

    ''' <summary>
    ''' Device-clears the IO session and sends *CLS to clear the status registers. Exceptions are
    ''' swallowed, so it can be called from Catch blocks and stop paths without raising a second
    ''' error.
    ''' </summary>
    Private Sub ClearIO()
        Try
            Globals.oSC.IO.Clear()
            Globals.oSC.WriteString("*CLS")
        Catch ex As Exception

        End Try
    End Sub

End Class
