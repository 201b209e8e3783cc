' Drives an oscilloscope through the VISA COM session in Globals.oSC to take one acquisition. It
' then reads each shown channel in fixed-size chunks and turns every chunk into frequency versus
' time. Acquire is the entry point: AcquireSignal starts the acquisition and waits for it to
' finish, then ReadScopeData walks the chunks. For each shown channel it calls GetRFData,
' ConvertRFDataToVoltage and ProcessFreqVsTime in that order, and appends the results to
' Globals.FreqListN and TimeListN. These steps pass data through class fields (RFDataN, YInc,
' YOrg, XInc, XOrg, StoreRFPoints, BreakTime) and through Globals flags such as Status, dataValid
' and bOVFire. Outcome and progress are reported by events, and listeners read them back through
' ErrorMessage, ErrorFlagL, ProgMax and ProgVal.
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats
Imports CenterSpace.NMath.Analysis
Imports CenterSpace.NMath.Core.Windows
Imports System.Threading

Public Class AcquireLongFreqVsTime
    'Transfer data function used for Continuous Acquire mode
    Dim RFData1() As Int16 = New Int16(1) {}
    Dim RFData2() As Int16 = New Int16(1) {}
    Dim RFData3() As Int16 = New Int16(1) {}
    Dim RFData4() As Int16 = New Int16(1) {}
    ''' <summary>
    ''' These are filled by GetRFData when it is called with source numbers 5 and 6, which read
    ''' FUNC2 and FUNC4.
    ''' </summary>
    Dim DTData1() As Int16 = New Int16(1) {}
    Dim DTData2() As Int16 = New Int16(1) {}
    ''' <summary>
    ''' RFPoints is the total point count the scope reports. StoreRFPoints is the length of the
    ''' latest chunk, and it is the count ConvertRFDataToVoltage walks.
    ''' </summary>
    Dim RFPoints As Integer = 1
    Dim StoreRFPoints As Integer = 1
    ''' <summary>
    ''' These scaling values come from the waveform preamble of the last GetRFData call. The next
    ''' channel's call overwrites them, so they must be used before it.
    ''' </summary>
    Dim YInc As Double = 0
    Dim XInc As Double = 0
    Dim YOrg As Double = 0
    Dim XOrg As Double = 0
    Dim TTag As Double = 0
    Dim RFFileName As String = ""
    Dim iSmoothingFactor As Integer
    ''' <summary>
    ''' This is the time span of a full chunk, set during analog channel reads. Source numbers 5 and
    ''' 6 later divide it by XInc to get their own chunk length.
    ''' </summary>
    Dim BreakTime As Double = 0
    Dim BreakCount As Integer = 0
    ''' <summary>
    ''' This keeps the over-voltage ADCErrorCont event to at most one per Acquire call; Acquire
    ''' clears it together with Globals.bOVFire.
    ''' </summary>
    Dim bLocOVFire As Boolean = False
    Dim bRetrievedAParams As Boolean = False
    Dim bRetrievedBParams As Boolean = False
    Dim Xaxis(1) As Double
    Dim ErrorFlag As Boolean = False
    Dim ErrorMsg As String
    Dim LocalSamplePoints As Integer = 0
    Dim LocalSamplePointsDet As Integer = 0
    Dim TimeTagList(0) As String
    Dim XaxisBuiltFlag As Boolean = False
    Dim XaxisDetBuiltFlag As Boolean = False
    Dim bFileError As Boolean = False
    Public ConvFilePath As String = ""
    Public bAutoConvert As Boolean = False
    Public ExitRead As Boolean = False

    ''' <summary>
    ''' These subsampling settings are set through the write-only properties below and are read only
    ''' in ProcessFreqVsTime, to shift or mirror the measured frequencies.
    ''' </summary>
    Dim b_ZoneUpper As Boolean = False
    Dim d_NyqSRate As Double = 0
    Dim i_NyqZone As Integer = 0
    Dim b_SubSamplingEnabled As Boolean = False

    ''' <summary>
    ''' This sets the block size for frequency averaging. ReadScopeData may raise it for one
    ''' acquisition and then put the entered value back after its segment loop.
    ''' </summary>
    Public WriteOnly Property iSmoothing() As Integer
        Set(ByVal Value As Integer)
            iSmoothingFactor = Value
        End Set
    End Property

    Public TimeOutSetAcqStr As Int64
    ''' <summary>
    ''' Acquire uses this value twice: the I/O timeout becomes the value times 2000, and the polling
    ''' deadline is the value in milliseconds added to the current time.
    ''' </summary>
    Public WriteOnly Property TimeOutL() As Int64
        Set(ByVal Value As Int64)
            TimeOutSetAcqStr = Value
        End Set
    End Property

    Public WriteOnly Property bZoneUpper As Boolean
        Set(value As Boolean)
            b_ZoneUpper = value
        End Set
    End Property

    Public WriteOnly Property bSubSamplingEnabled As Boolean
        Set(value As Boolean)
            b_SubSamplingEnabled = value
        End Set
    End Property

    Public WriteOnly Property dNyqSRate As Double
        Set(value As Double)
            d_NyqSRate = value
        End Set
    End Property

    Public WriteOnly Property iNyqZone As Integer
        Set(value As Integer)
            i_NyqZone = value
        End Set
    End Property

    ' <summary>
    ' routine will put analyzer in Single Mode, wait for the acquisition and then read the data
    '</summary>
    Public Sub Acquire()

        ' Acquire resets the shared flags before anything is sent, so a result left from an
        ' earlier run can't look valid.
        Globals.AcqStatus = AcqStatusValues.Running
        Globals.bOVFire = False
        bLocOVFire = False
        Globals.dataValid = False
        ErrorFlag = False
        ErrorMsg = ""
        Dim bTimeoutFired As Boolean = False
        Globals.dataValid = False

        'set timeout
        Dim myVal As Int64 = TimeOutSetAcqStr
        ' compute timeout with factor of safety

        Globals.oSC.IO.Timeout = myVal * 1000 * 2
        XaxisBuiltFlag = False
        XaxisDetBuiltFlag = False
        ' This deadline bounds the :ADER? polling loop in AcquireSignal. For example, a value of
        ' 5000 gives up polling five seconds after this line.
        Dim TimeForTimeout As Date = Now.AddMilliseconds(myVal)

        'set up to start the trace
        If Globals.Status = StatusValues.Stopping Then
            Globals.dataValid = False
        Else
            ' AcquireSignal reports a deadline overrun through the ByRef flag. Status is checked
            ' again afterwards because a stop can arrive while the instrument is acquiring.
            AcquireSignal(TimeForTimeout, bTimeoutFired)
            If Globals.Status = StatusValues.Stopping Then
                Globals.dataValid = False
            Else
                ' AcquireSignal leaves bReadData True both on normal completion and on deadline
                ' overrun. In the overrun case ReadScopeData gets the timeout flag and only
                ' reports "Signal Timeout".
                If Globals.bReadData = True Then
                    ReadScopeData(bTimeoutFired)
                End If
                Globals.AcqStatus = AcqStatusValues.Idle
            End If
        End If

    End Sub
    ''' <summary>
    ''' AcquireSignal triggers the acquisition and waits for it, either with :DIG plus a blocking
    ''' *OPC? query or with :SINGLE plus polling of :ADER?. It sets Globals.bReadData to say whether
    ''' Acquire should go on to read data.
    ''' </summary>
    Private Sub AcquireSignal(AcqTimeForTimeout As Date, ByRef bTimeOutFired As Boolean)
        Try

            Dim szOPC As String = ""
            Dim iOpc As Integer
            Globals.bReadData = False

            ' On the digitize path the *OPC? read blocks until the instrument replies or the I/O
            ' timeout expires. There is no stop check or deadline check on this path.
            If Globals.bUseDigitize Then
                'use old :Digitize Command
                Globals.oSC.WriteString(":DIG", True)

                Globals.oSC.WriteString("*OPC?", True)
                szOPC = Globals.oSC.ReadString
                Globals.bReadData = True
            Else
                'start trace for acquisition
                Globals.oSC.WriteString(":ADER?", True)
                ' The first :ADER? reply is read and thrown away before :SINGLE starts the
                ' acquisition. The loop below then waits for a reply equal to 1.
                szOPC = Globals.oSC.ReadString
                Globals.oSC.WriteString(":SINGLE", True)
                iOpc = 0 'Assume acq not complete
                Globals.oSC.WriteString(":ADER?", True)
                ' The string reply is converted implicitly to Integer. The loop ends only on a
                ' reply of 1, a stop request, or the deadline passing.
                iOpc = Globals.oSC.ReadString
                While iOpc <> 1
                    Globals.oSC.WriteString(":ADER?", True)
                    iOpc = Globals.oSC.ReadString

                    'catch STOP condition
                    If Globals.Status = StatusValues.RequestChange Then
                        Globals.oSC.WriteString(":STOP", True)
                        Globals.dataValid = False
                        Exit Sub
                    End If

                    'check timeout on acquisition time
                    If Now > AcqTimeForTimeout Then
                        bTimeOutFired = True
                        Exit While
                    End If
                End While
                Globals.bReadData = True
            End If
            RaiseEvent AcqCompletedCont()

        Catch ex As Exception
            ' Any I/O or conversion failure lands here. TimeoutEvtCont is raised, and bReadData is
            ' False so nothing is read.
            Globals.bReadData = False
            RaiseEvent TimeoutEvtCont()
        End Try
    End Sub
    ''' <summary>
    ''' ReadScopeData splits the record into chunks of at most Globals.iMAXSAMPLESCONTCW points. For
    ''' each chunk it reads and processes every shown channel, then clears the four waveform
    ''' memories and sets Globals.dataValid from the final Status.
    ''' </summary>
    Private Sub ReadScopeData(ByVal timeOutFlag As Boolean)
        bRetrievedAParams = False
        bRetrievedBParams = False

        'if time out just clean up and exit
        If timeOutFlag = False Then
            Try
                ' Progress shows 1 of 100 until the chunk count is known; after that BarMaxOut
                ' becomes the chunk count.
                BarMaxOut = 100
                BarValOut = 1

                'Raise Event
                RaiseEvent UpdateProgressCont()

                'turn off :WAVeform:SEGMented
                Globals.oSC.WriteString(":WAV:SEGM:ALL OFF", True)
                Dim bExitNow As Boolean = False
                Dim bOVFire As Boolean = False
                Dim iNumSegsForSingle As Integer


                'see how many waveforms for cycling through
                iNumSegsForSingle = 1
                ' This is a ceiling division. For example, 2,500,000 points with a maximum of
                ' 1,000,000 gives 2 full chunks plus 1 for the remainder, so 3 chunks.
                If Globals.samplePoints > Globals.iMAXSAMPLESCONTCW Then
                    iNumSegsForSingle = Globals.samplePoints \ Globals.iMAXSAMPLESCONTCW
                    If Globals.samplePoints Mod Globals.iMAXSAMPLESCONTCW <> 0 Then
                        iNumSegsForSingle += 1
                    End If
                Else
                    iNumSegsForSingle = 1
                End If

                'reset max for progress bar
                BarMaxOut = iNumSegsForSingle
                ' This is the duration of one full chunk. Chunk i's crossing times are shifted by
                ' i times this value so that all chunks share one time axis. It uses the sample
                ' interval from before GetRFData refreshes it.
                Dim dSingleSegSwpTime As Double = Globals.sampleInterval * Globals.iMAXSAMPLESCONTCW

                Dim dAdvancedSwpTime As Double
                Dim bTrueError As Boolean = False
                Dim indexarray(Globals.nbrSegments - 1) As Double
                Dim dPtSubSetFactor As Double = 0.0

                'To avoid exception handler if invalid item set to nothing
                Dim Tmp_VoltageOut(0) As Double
                ' These variables can be reused across chunks because ProcessFreqVsTime ReDims its
                ' ByRef outputs on every call. Each call therefore allocates new arrays, and each
                ' list entry is a separate array.
                Dim F1Ary(0) As Double
                Dim F2Ary(0) As Double
                Dim F3Ary(0) As Double
                Dim F4Ary(0) As Double
                Dim Tmp_TimeData(0) As Double

                If Globals.ShowRF1 Then
                    ' Only the lists of shown channels are recreated; a hidden channel keeps
                    ' whatever list Globals already held.
                    Globals.FreqList1 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF2 Then
                    Globals.FreqList2 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF3 Then
                    Globals.FreqList3 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF4 Then
                    Globals.FreqList4 = New System.Collections.ArrayList
                End If

                If Globals.ShowRF1 Then
                    Globals.TimeList1 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF2 Then
                    Globals.TimeList2 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF3 Then
                    Globals.TimeList3 = New System.Collections.ArrayList
                End If
                If Globals.ShowRF4 Then
                    Globals.TimeList4 = New System.Collections.ArrayList
                End If

                'Calculate Point Subset Factor to increase Smoothing so that the
                'phase discrimination spacing, as a % of the saved sample interval, remains approximately constant
                Dim i_RFChanSet As Integer = 0
                ' The number of shown channels goes into the divisor of the smoothing floor
                ' computed below.
                If Globals.ShowRF1 Then
                    i_RFChanSet += 1
                End If
                If Globals.ShowRF2 Then
                    i_RFChanSet += 1
                End If

                If Globals.ShowRF3 Then
                    i_RFChanSet += 1
                End If

                If Globals.ShowRF4 Then
                    i_RFChanSet += 1
                End If

                Dim i_DefaultNumSegments As Integer = 3
                Dim i_DefaultSegLength As Integer = 200000
                Dim i_SaveUserSmoothing As Integer = iSmoothingFactor
                ' The floor is the point count divided by 600,000 per shown channel. For example,
                ' 6,000,000 points on 2 channels gives 6,000,000 / 1,200,000 = 5.
                Dim d_InitiallyEnteredSmoothing As Double = Globals.samplePoints / (i_DefaultNumSegments * i_DefaultSegLength * i_RFChanSet)

                'Raise Smoothing if too small
                If d_InitiallyEnteredSmoothing > iSmoothingFactor Then
                    ' A user smoothing of 2 would become 5 here. The Double is rounded to the
                    ' nearest Integer when assigned, and the entered value is put back after the
                    ' loop.
                    iSmoothingFactor = d_InitiallyEnteredSmoothing
                End If

                Dim i As Integer
                ' Chunk numbers passed on are 1-based (i + 1), while i itself scales the time
                ' offset. The loop advances by Globals.iSliceStep chunks each pass.
                For i = 0 To iNumSegsForSingle - 1 Step Globals.iSliceStep
                    'Check Globals.Status to see if in Stopping state
                    If Globals.Status <> StatusValues.Running Then
                        Globals.dataValid = False
                        ErrorMsg = "Acquisition Terminated"
                        ErrorFlag = True
                        Globals.oSC.WriteString(":WMEMORY1:CLEAR", True)
                        Globals.oSC.WriteString(":WMEMORY2:CLEAR", True)
                        Globals.oSC.WriteString(":WMEMORY3:CLEAR", True)
                        Globals.oSC.WriteString(":WMEMORY4:CLEAR", True)
                        'Raise to force cleanup form end
                        RaiseEvent ADCErrorCont()
                        BarValOut = 0
                        'Raise Event
                        RaiseEvent UpdateProgressCont()

                        Exit Sub
                    End If
                    'read data for Plot 1
                    If Globals.ShowRF1 Then
                        ' GetRFData fills RFData1 and the scaling fields that the next two calls
                        ' read, so this order must hold. Its last argument receives the channel's
                        ' full-scale value; PointSubset is Globals.dPtSubSetFactor.
                        GetRFData(1, i + 1, iNumSegsForSingle, Globals.dPtSubSetFactor, dPtSubSetFactor)
                        ConvertRFDataToVoltage(RFData1, YInc, YOrg, StoreRFPoints, Tmp_VoltageOut)
                        ProcessFreqVsTime(Tmp_VoltageOut, XInc, XOrg, dSingleSegSwpTime * i, F1Ary, Tmp_TimeData, bTrueError)

                        'if error or over range condition discard rest of data
                        If bTrueError Then
                            'Raise to force cleanup
                            Globals.dataValid = False
                            ' bTrueError is set only when the averaging output can't be sized.
                            ' Chunks already added stay in the lists, and DataTransferredCont is
                            ' raised with dataValid False.
                            BarValOut = BarMaxOut
                            'Raise Event
                            RaiseEvent UpdateProgressCont()
                            RaiseEvent DataTransferredCont()
                            Exit Sub
                        End If

                        ' Each chunk appends one frequency array and one matching time array, so
                        ' entry k of FreqList1 pairs with entry k of TimeList1.
                        Globals.FreqList1.Add(F1Ary)
                        Globals.TimeList1.Add(Tmp_TimeData)
                    End If

                    'read data for Plot 2
                    If Globals.ShowRF2 Then
                        ' Channel 2 follows the same fetch, convert and process order, using
                        ' RFData2 and the fields just refreshed by this GetRFData call.
                        GetRFData(2, i + 1, iNumSegsForSingle, Globals.dPtSubSetFactor, dPtSubSetFactor)
                        ConvertRFDataToVoltage(RFData2, YInc, YOrg, StoreRFPoints, Tmp_VoltageOut)
                        ProcessFreqVsTime(Tmp_VoltageOut, XInc, XOrg, dSingleSegSwpTime * i, F2Ary, Tmp_TimeData, bTrueError)

                        'if error or over range condition discard rest of data
                        If bTrueError Then
                            'Raise to force cleanup
                            Globals.dataValid = False
                            BarValOut = BarMaxOut
                            'Raise Event
                            RaiseEvent UpdateProgressCont()
                            RaiseEvent DataTransferredCont()
                            Exit Sub
                        End If

                        Globals.FreqList2.Add(F2Ary)
                        Globals.TimeList2.Add(Tmp_TimeData)
                    End If

                    'read data for Plot 3
                    If Globals.ShowRF3 Then
                        ' Channel 3 uses the same sequence, with RFData3.
                        GetRFData(3, i + 1, iNumSegsForSingle, Globals.dPtSubSetFactor, dPtSubSetFactor)
                        ConvertRFDataToVoltage(RFData3, YInc, YOrg, StoreRFPoints, Tmp_VoltageOut)
                        ProcessFreqVsTime(Tmp_VoltageOut, XInc, XOrg, dSingleSegSwpTime * i, F3Ary, Tmp_TimeData, bTrueError)

                        'if error or over range condition discard rest of data
                        If bTrueError Then
                            'Raise to force cleanup
                            Globals.dataValid = False
                            BarValOut = BarMaxOut
                            'Raise Event
                            RaiseEvent UpdateProgressCont()
                            RaiseEvent DataTransferredCont()
                            Exit Sub
                        End If

                        Globals.FreqList3.Add(F3Ary)
                        Globals.TimeList3.Add(Tmp_TimeData)
                    End If

                    'read data for Plot 4
                    If Globals.ShowRF4 Then
                        ' Channel 4 uses the same sequence, with RFData4.
                        GetRFData(4, i + 1, iNumSegsForSingle, Globals.dPtSubSetFactor, dPtSubSetFactor)
                        ConvertRFDataToVoltage(RFData4, YInc, YOrg, StoreRFPoints, Tmp_VoltageOut)
                        ProcessFreqVsTime(Tmp_VoltageOut, XInc, XOrg, dSingleSegSwpTime * i, F4Ary, Tmp_TimeData, bTrueError)

                        'if error or over range condition discard rest of data
                        If bTrueError Then
                            'Raise to force cleanup
                            Globals.dataValid = False
                            BarValOut = BarMaxOut
                            'Raise Event
                            RaiseEvent UpdateProgressCont()
                            RaiseEvent DataTransferredCont()
                            Exit Sub
                        End If

                        Globals.FreqList4.Add(F4Ary)
                        Globals.TimeList4.Add(Tmp_TimeData)
                    End If

                    ' Progress counts finished chunks, so it reaches iNumSegsForSingle when the
                    ' step is 1.
                    BarValOut = i + 1
                    'Raise Event
                    RaiseEvent UpdateProgressCont()
                Next

                'memories were cleared before final pass now re-clear (routine does no harm)
                Globals.oSC.WriteString(":WMEMORY1:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY2:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY3:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY4:CLEAR", True)

                ' The smoothing entered through iSmoothing is restored here after any raise to the
                ' floor above.
                iSmoothingFactor = i_SaveUserSmoothing

                BarValOut = BarMaxOut
                'Raise Event
                RaiseEvent UpdateProgressCont()
                ' dataValid is assigned only after this event, so handlers see the False value
                ' that Acquire set at the start.
                RaiseEvent DataTransferredCont()

                'if break set state indicates stopping data not valid
                'otherwise set data valid flag
                If Globals.Status = StatusValues.Stopping Then
                    Globals.oSC.WriteString(":WMEMORY1:CLEAR", True)
                    Globals.oSC.WriteString(":WMEMORY2:CLEAR", True)
                    Globals.oSC.WriteString(":WMEMORY3:CLEAR", True)
                    Globals.oSC.WriteString(":WMEMORY4:CLEAR", True)
                    Globals.dataValid = False
                Else
                    Globals.dataValid = True
                End If

            Catch ex As Exception
                ' Any exception, such as a bad numeric reply, an index error on too few crossings,
                ' or an I/O failure, ends collection with ErrorMsg set and ADCErrorCont raised.
                Globals.dataValid = False
                ErrorMsg = "Error Collecting Data: " & ex.Message
                ErrorFlag = True
                ' repeat call for safety
                Globals.oSC.WriteString(":WMEMORY1:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY2:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY3:CLEAR", True)
                Globals.oSC.WriteString(":WMEMORY4:CLEAR", True)
                'Raise to force cleanup
                RaiseEvent ADCErrorCont()
            End Try

        Else
            ' The deadline in AcquireSignal passed, so nothing is read.
            Globals.dataValid = False
            ErrorMsg = "Signal Timeout"
            ErrorFlag = True
            'Raise to force cleanup
            RaiseEvent ADCErrorCont()
        End If
    End Sub
    ''' <summary>
    ''' GetRFData selects the source, reads the waveform preamble into the shared fields, and works
    ''' out the start point and point count of chunk SegNum. It then reads those points as signed
    ''' 16-bit words, flags over-range, and stores the block in the matching RFDataN or DTDataN
    ''' array.
    ''' </summary>
    Private Sub GetRFData(ByVal RFChan As Integer, ByVal SegNum As Integer, ByVal LastSegment As Integer, ByVal PointSubset As Double, ByRef FsV As Double)
        Dim RFPoints1 As Integer = 0
        Dim szRF1Mem As String = ""
        Dim dDelTime1 As Double
        Dim dBinSizeT1 As Double
        Dim szCurT1 As String
        Dim szDelT1 As String
        Dim iRFynAdd As Integer
        Dim szRetrieveData1 As String
        Dim bOVFire1 As Boolean
        Dim szFsV1 As String = ""
        Dim dTmp1 As Double
        Dim dTmp2 As Double
        Dim szRFYOffset1 As String = ""
        Dim szRFXIncrement1 As String = ""
        Dim szRFXOffset1 As String = ""
        Dim dBinXOffsetT11 As Double = 0.0
        Dim Tmp_ReadData1(1) As Int16
        Dim szSourceChan As String = ""
        Dim i As Integer
        szRF1Mem = ""
        Dim StartPt1 As Integer
        Dim Stoppt1 As Integer
        dTmp1 = -100
        dTmp2 = 100
        ' Sources 1 to 4 read CHAN1 to CHAN4 with their own full scale. Sources 5 and 6 read FUNC2
        ' and FUNC4 and take full scale from the channel named by Globals.DT1Map or DT2Map; FsV
        ' returns the chosen value.
        Select Case RFChan
            Case 1
                szSourceChan = "CHAN1"
                RFFileName = "RF1Data" & SegNum
                FsV = Globals.fullScale1
            Case 2
                szSourceChan = "CHAN2"
                RFFileName = "RF2Data" & SegNum
                FsV = Globals.fullScale2
            Case 3
                szSourceChan = "CHAN3"
                RFFileName = "RF3Data" & SegNum
                FsV = Globals.fullScale3
            Case 4
                szSourceChan = "CHAN4"
                RFFileName = "RF4Data" & SegNum
                FsV = Globals.fullScale4
            Case 5
                szSourceChan = "FUNC2"
                RFFileName = "DT1_" & Globals.DT1Map & "Data" & SegNum
                Select Case Globals.DT1Map
                    Case 1
                        FsV = Globals.fullScale1
                    Case 2
                        FsV = Globals.fullScale2
                    Case 3
                        FsV = Globals.fullScale3
                    Case 4
                        FsV = Globals.fullScale4
                End Select
            Case 6
                szSourceChan = "FUNC4"
                RFFileName = "DT2_" & Globals.DT2Map & "Data" & SegNum
                Select Case Globals.DT2Map
                    Case 1
                        FsV = Globals.fullScale1
                    Case 2
                        FsV = Globals.fullScale2
                    Case 3
                        FsV = Globals.fullScale3
                    Case 4
                        FsV = Globals.fullScale4

                End Select
        End Select

        'Set up info preamble

        Globals.oSC.WriteString(":WAV:SOUR " & szSourceChan, True)
        'READ IN RF data
        Globals.oSC.WriteString(":WAV:FORM WORD", True)
        ' WORD format sent LSB first matches the BinaryType_I2 block read below, so each point
        ' arrives as one Int16 code.
        Globals.oSC.WriteString(":WAV:BYT LSBF", True)

        'get volts per bin
        Globals.oSC.WriteString(":WAV:YINC?", True)
        szRFYOffset1 = Globals.oSC.ReadString
        ' The reply string is converted implicitly to Double; a non-numeric reply throws, and
        ' ReadScopeData's handler catches it.
        YInc = szRFYOffset1

        'get voltage offset
        Globals.oSC.WriteString(":WAV:YOR?", True)
        szDelT1 = Globals.oSC.ReadString
        YOrg = szDelT1

        'get time per bin
        Globals.oSC.WriteString(":WAV:XINC?", True)
        szRFXIncrement1 = Globals.oSC.ReadString
        XInc = szRFXIncrement1

        'record sample interval if necessary
        If XInc <> Globals.sampleInterval Then
            ' Writing the scope's own interval and point count back to Globals keeps the chunk
            ' sizing and time offsets in line with what the instrument holds.
            Globals.sampleInterval = XInc
        End If

        'get time offset
        Globals.oSC.WriteString(":WAV:XOR?", True)
        szRFXOffset1 = Globals.oSC.ReadString
        XOrg = szRFXOffset1

        'Get number of points
        Globals.oSC.WriteString(":WAV:POIN?", True)

        RFPoints = CInt(Globals.oSC.ReadString)

        'set current number of points
        If RFPoints <> Globals.samplePoints Then
            Globals.samplePoints = RFPoints
        End If

        'process RF data
        'find out how many data points to request
        Dim StartPt As Integer = 0
        Dim Stoppt As Integer = 0
        Dim iBreakPts As Integer = 0
        Dim iBreakCount As Integer = 0

        'DT Channels cannot be segmented since :WMEM do not have this capability
        If RFChan <= 4 Then
            'normal mode (non-sampled data for RF channels)
            If RFPoints > Globals.iMAXSAMPLESCONTCW Then
                'chunk based on the subset factor
                Stoppt = Globals.iMAXSAMPLESCONTCW * PointSubset
                ' With a point subset factor of 1 and a maximum of 1,000,000 on a 2,500,000-point
                ' record, chunk 1 starts at 1, chunk 2 at 1,000,001 and chunk 3 at 2,000,001.
                ' Stoppt is sent as the number of points to read.
                iBreakCount = Globals.iMAXSAMPLESCONTCW

                ' Every chunk before the last reads a full chunk, and BreakTime records its
                ' duration for the FUNC sources.
                If SegNum < LastSegment Then

                    'determine segment start point
                    StartPt = (SegNum - 1) * iBreakCount + 1
                    'determine break time for display purposes
                    BreakTime = Stoppt * XInc

                Else
                    'last pass

                    'determine segment start point
                    StartPt = (SegNum - 1) * iBreakCount + 1
                    'determine the stop point for this pass
                    Stoppt = RFPoints Mod Globals.iMAXSAMPLESCONTCW

                    ' When the record is an exact multiple of the maximum, the remainder is 0. For
                    ' example, 3,000,000 mod 1,000,000 = 0, so the last chunk reads a full chunk
                    ' instead.
                    If Stoppt = 0 Then Stoppt = Globals.iMAXSAMPLESCONTCW * PointSubset

                    BreakTime = iBreakCount * XInc

                End If
            Else
                StartPt = 1
                'if segment less than MaxNumber of memory segments take all
                Stoppt = RFPoints
            End If
        Else
            'break time for DT channel data
            If LastSegment = 1 Then
                StartPt = 1
                'if segment less than MaxNumber of memory segments take all
                Stoppt = RFPoints
            Else
                ' This reuses BreakTime from an earlier analog read. For example, 0.001 s / 1e-9 s
                ' gives 1,000,000 points per chunk.
                iBreakPts = BreakTime / XInc
                StartPt = (SegNum - 1) * iBreakPts + 1
                Stoppt = iBreakPts
            End If
        End If
        ' StoreRFPoints is first set to the requested count and then corrected below to the length
        ' the instrument actually returned.
        StoreRFPoints = Stoppt



        'Read the chunk of datapoints starting at StartPt
        szRetrieveData1 = ":WAV:DATA? " & StartPt & "," & Stoppt
        Globals.oSC.WriteString(szRetrieveData1, True)


        'size variable
        ReDim Tmp_ReadData1(Stoppt - 1)
        Tmp_ReadData1 = Globals.oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False)
        ' All later code sizes its loops from this value, so a short block can't be read past its
        ' end.
        If Tmp_ReadData1.Length <> StoreRFPoints Then StoreRFPoints = Tmp_ReadData1.Length

        'search for function (RF & DT) over range
        dTmp1 = Tmp_ReadData1.Max
        dTmp2 = Tmp_ReadData1.Min
        ' The raw codes are tested against fixed limits. A hit sets the global flag, which Acquire
        ' clears again only on the next call.
        If (dTmp1 >= 30720) Or (dTmp2 <= -32736) Then
            Globals.bOVFire = True
        End If

        'put in scratch
        Select Case RFChan
            Case 1
                ' The ReDim is replaced at once by the assignment, so RFData1 simply refers to the
                ' block just read.
                ReDim RFData1(Tmp_ReadData1.Length - 1)
                RFData1 = Tmp_ReadData1
            Case 2
                ReDim RFData2(Tmp_ReadData1.Length - 1)
                RFData2 = Tmp_ReadData1
            Case 3
                ReDim RFData3(Tmp_ReadData1.Length - 1)
                RFData3 = Tmp_ReadData1
            Case 4
                ReDim RFData4(Tmp_ReadData1.Length - 1)
                RFData4 = Tmp_ReadData1
            Case 5
                ReDim DTData1(Tmp_ReadData1.Length - 1)
                DTData1 = Tmp_ReadData1
            Case 6
                ReDim DTData2(Tmp_ReadData1.Length - 1)
                DTData2 = Tmp_ReadData1
        End Select

        'clear temp array
        ReDim Tmp_ReadData1(1)


        'record Over voltage firing
        If (Globals.bOVFire = True) And (bLocOVFire = False) Then
            ' The over-voltage report fires only once per acquisition. ErrorFlag is not set, and
            ' processing continues with the clipped data.
            ErrorMsg = "Channel Over Voltage"
            'Raise Event to force cleanup
            RaiseEvent ADCErrorCont()
            bLocOVFire = True
        End If

    End Sub
    ''' <summary>
    ''' Each code becomes code * YIncIn + YOrgIn. For example, 1000 * 0.0001 + 0.05 = 0.15 V.
    ''' NumPointsIn must not exceed the length of RFData.
    ''' </summary>
    Private Sub ConvertRFDataToVoltage(ByVal RFData() As Int16, ByVal YIncIn As Double, ByVal YOrgIn As Double, ByVal NumPointsIn As Integer, ByRef RFValsOut() As Double)
        Dim i As Integer = 0
        ReDim RFValsOut(NumPointsIn - 1)
        For i = 0 To NumPointsIn - 1
            RFValsOut(i) = RFData(i) * YIncIn + YOrgIn
        Next
    End Sub

    ''' <summary>
    ''' ProcessFreqVsTime builds the time of each sample, finds where the voltage crosses its mean,
    ''' and turns crossing spacing into block-averaged frequencies. With subsampling enabled, it
    ''' then shifts or mirrors the results about the Nyquist frequency.
    ''' </summary>
    Private Sub ProcessFreqVsTime(ByVal RFDataIn() As Double, ByVal XIncIn As Double, ByVal XOrgIn As Double, ByVal TimeForLoop As Double, ByRef FreqDataOut() As Double, ByRef NewTimeData() As Double, ByRef bErrorState As Boolean)

        Globals.bFreqDataValid = False
        'Process Raw Voltage Data
        Dim Revised_TimeData() As Double = New Double(0) {}
        Dim Tmp_FreqData() As Double = New Double(0) {}
        Dim TimeInterval As Double
        Dim FreqTimeInterval As Double

        Dim dbTmpTime As Double = 0.0
        Dim dbFreqTime As Double = 0.5

        ReDim NewTimeData(RFDataIn.Length - 1)

        'create DoubleVector on time base
        Dim xVec As New DoubleVector(RFDataIn.Length, XOrgIn, XIncIn)
        ' The NMath ramp vector gives sample k the time XOrgIn + k * XIncIn.
        NewTimeData = xVec.ToArray

        'Simulate (:MTIME) command with time offset for freq/phase calculation
        ReDim Revised_TimeData(RFDataIn.Length - 1)
        ' The chunk's time offset is added to every crossing here, so later chunks continue the
        ' time axis instead of restarting at XOrgIn.
        CalcTimeData(NewTimeData, RFDataIn, TimeForLoop, Revised_TimeData)

        'Calculate Phase discriminate (Freq) in zero crossing
        ReDim NewTimeData(Revised_TimeData.Length - 1)
        ReDim FreqDataOut(Revised_TimeData.Length - 1)
        ReDim Tmp_FreqData(Revised_TimeData.Length - 1)
        ' The class field iSmoothingFactor, possibly raised by ReadScopeData, sets the block size.
        CalcFreqPhaseWithRunningAvg(Revised_TimeData, iSmoothingFactor, Tmp_FreqData, NewTimeData, FreqDataOut, bErrorState)

        If b_SubSamplingEnabled = True Then
            'upper zone: freqDataOut + NyquistFreq, lower zone: NyquistFreq - freqDataOut
            Dim dOutVec As New DoubleVector(FreqDataOut)
            ' For example, zone 1 with d_NyqSRate 0.5e-9 gives 1 / 0.5e-9 = 2e9. The lower zone
            ' maps 3e8 to 2e9 - 3e8 = 1.7e9, while the upper zone gives 2.3e9.
            Dim dNyqFreq As Double = i_NyqZone * (1 / d_NyqSRate)

            If b_ZoneUpper = True Then
                dOutVec = DoubleVector.Add(dOutVec, dNyqFreq)
            Else
                dOutVec = DoubleVector.Multiply(dOutVec, -1.0)
                dOutVec = DoubleVector.Add(dOutVec, dNyqFreq)
            End If
            FreqDataOut = dOutVec.ToArray
        End If
    End Sub

    ''' <summary>
    ''' CalcTimeData uses the mean voltage of the chunk as the crossing level. Any exception is
    ''' caught and discarded, leaving TimeData holding whatever array it had at that point.
    ''' </summary>
    Private Sub CalcTimeData(ByVal XAxis() As Double, ByVal RFData() As Double, ByVal TimeBias As Double, ByRef TimeData() As Double)

        '   Simulate (:TIME) command to get the time crossing data

        Try
            'Calculate for negative and positive time
            Dim d_Mean As Double = StatsFunctions.Mean(RFData)
            Call BuildZeroCrossingsWithInterpolation(RFData, XAxis, d_Mean, TimeBias, TimeData)

        Catch myex As Exception
            Dim ex As Exception = myex
            ex = ex
        End Try
    End Sub
    ''' <summary>
    ''' BuildZeroCrossingsWithInterpolation records the interpolated time of every rising or falling
    ''' pass through MeanValue, each shifted by TimeBiastoAdjust. TimeData is then cut to the number
    ''' of crossings found, and is empty when there are none.
    ''' </summary>
    Private Sub BuildZeroCrossingsWithInterpolation(ByVal YAxisAry() As Double, ByVal XAxisAry() As Double, ByVal MeanValue As Double, ByVal TimeBiastoAdjust As Double, ByRef TimeData() As Double)

        '  Simulate (:TIME) command

        Dim CurrentY As Double = 0.0
        Dim CurrentX As Double = 0.0
        Dim LastY As Double = 0.0
        Dim LastX As Double = 0.0
        Dim XCrossing As Double = 0.0
        Dim CurrentDelta As Double = 0.0
        Dim LastDelta As Double = 0.0

        Dim arraycount As Integer = 0
        Dim CrossingCount As Integer = 0
        Dim IsThereCrossing As Boolean = False
        ' An n-sample input has at most n - 1 crossings, so n slots always suffice before the trim
        ' at the end.
        ReDim TimeData(YAxisAry.Length - 1)
        'get first point to get started
        LastY = YAxisAry(0)
        LastX = XAxisAry(0)
        LastDelta = Math.Abs(LastY - MeanValue)
        'Detect positive-going and negative-going crossing
        For arraycount = 1 To YAxisAry.Length - 1
            CurrentY = YAxisAry(arraycount)
            CurrentX = XAxisAry(arraycount)
            CurrentDelta = Math.Abs(CurrentY - MeanValue)
            ' Both tests are strict, so a sample exactly equal to the mean is never an end point
            ' of a recorded crossing. This also keeps Y1 and Y2 different in the interpolation.
            If LastY < MeanValue And CurrentY > MeanValue Then
                InterpolateXValue(LastX, LastY, CurrentX, CurrentY, MeanValue, XCrossing)
                TimeData(CrossingCount) = XCrossing + TimeBiastoAdjust
                CrossingCount += 1
            ElseIf LastY > MeanValue And CurrentY < MeanValue Then
                InterpolateXValue(LastX, LastY, CurrentX, CurrentY, MeanValue, XCrossing)
                TimeData(CrossingCount) = XCrossing + TimeBiastoAdjust
                CrossingCount += 1
            End If
            LastY = CurrentY
            LastDelta = CurrentDelta
            LastX = CurrentX
        Next arraycount

        'resize the arrays to contain the actual number of crossing trace only
        ReDim Preserve TimeData(CrossingCount - 1)
    End Sub

    ''' <summary>
    ''' This is a straight line between the two samples. For example, (0, -1) and (2, 1) with target
    ''' 0 give a slope of 1, so NewX = 0 + 1 / 1 = 1.
    ''' </summary>
    Private Sub InterpolateXValue(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal TargetY As Double, ByRef NewX As Double)
        Dim Slope As Double = 0.0
        Slope = (Y2 - Y1) / (X2 - X1)
        NewX = X1 + ((TargetY - Y1) / Slope)
    End Sub


    ''' <summary>
    ''' Crossings alternate between rising and falling, so each gap between them is half a period.
    ''' Gaps become frequencies clamped to Globals' valid range, and every block of iSmoothingFactor
    ''' values is then averaged into one point, dated at the block's first crossing.
    ''' </summary>
    Private Sub CalcFreqPhaseWithRunningAvg(ByVal TData() As Double, ByVal iSmoothingFactor As Integer, ByRef TIData() As Double, ByRef NTimeData() As Double, ByRef FAvgData() As Double, ByRef bError As Boolean)
        Dim Theta As Double = 0.0
        Dim LastPhase As Double = TData(0)
        Dim TDiff As Double = 0.0
        Dim PhaseSub As Double = 0.0
        Dim Cnt As Double = 0.0
        Dim CntIndex As Integer = iSmoothingFactor

        'the frequency of each half period is averaged over iRunningAvg points,
        'one averaged point is kept for each block of iRunningAvg points
        Dim PosSum As Double = 0
        Dim Positions As Double = 0
        Dim iRunningAvg As Integer = iSmoothingFactor
        Dim FreqSum As Double = 0.0

        Try

            ' The output capacity is the crossing count minus the smoothing. A smoothing equal to
            ' the count gives empty arrays; a larger one makes ReDim throw, which is reported as
            ' an error.
            ReDim FAvgData(TData.Length - CntIndex - 1)
            ReDim NTimeData(TData.Length - CntIndex - 1)

        Catch ex As Exception
            'If the array size out of bound then set the data to be invalid for display
            Globals.dataValid = False
            ErrorMsg = "Point Averages Too Large for Collection Size"
            ErrorFlag = True
            'Raise to force cleanup
            RaiseEvent ADCErrorCont()
            bError = True
            Exit Sub
        End Try

        Dim iLoop As Integer
        Dim RawFreqData(TData.Length - 1) As Double
        Theta = 0.0
        iLoop = 0
        Dim fRawFreq As Double = 0.0
        For iLoop = 0 To TData.Length - 2
            ' For example, crossings at 0 and 5 ns give a gap of 5e-9 s, so the frequency is 1 /
            ' (2 * 5e-9) = 1e8 Hz.
            TIData(iLoop) = TData(iLoop + 1) - TData(iLoop)
            PhaseSub = 1 / (2 * TIData(iLoop))
            'Check validity Frequency against the First Nyquist Span
            fRawFreq = PhaseSub

            ' Values outside the valid band are clamped to its edge rather than dropped, so every
            ' gap still contributes to its block.
            If fRawFreq > Globals.dGlobalMaxValidFrequency Then
                RawFreqData(iLoop) = Globals.dGlobalMaxValidFrequency
            ElseIf fRawFreq < Globals.dGlobalMinValidFrequency Then
                RawFreqData(iLoop) = Globals.dGlobalMinValidFrequency
            Else
                RawFreqData(iLoop) = PhaseSub
            End If

            TDiff = TData(iLoop) - LastPhase

        Next
        'tack on last value which is lost in the time difference calculations
        TIData(TData.Length - 1) = TIData(TData.Length - 2)
        ' n crossings give only n - 1 gaps, so the last gap is copied into slot n - 1 to keep the
        ' arrays full length.
        RawFreqData(TData.Length - 1) = RawFreqData(TData.Length - 2)

        ' For example, 10 crossings with smoothing 3 give index values 0, 3 and 6, so 3 averages;
        ' the last one uses raw values 6 to 8.
        For index As Integer = 0 To TData.Length - CntIndex - 1 Step iRunningAvg
            For index2 As Integer = 0 To iRunningAvg - 1
                PosSum = PosSum + (RawFreqData(index + index2))
            Next
            FAvgData(Cnt) = PosSum / iRunningAvg
            NTimeData(Cnt) = TData(index)
            Cnt += 1
            PosSum = 0
        Next

        ' The arrays are trimmed from their initial capacity to the number of blocks actually
        ' averaged.
        ReDim Preserve FAvgData(Cnt - 1)
        ReDim Preserve NTimeData(Cnt - 1)

    End Sub

    'Scope Properties
    Public ReadOnly Property ErrorMessage() As String
        Get
            ' This returns the last message set by any error path; Acquire clears it at the start.
            Return ErrorMsg
        End Get
    End Property
    Public ReadOnly Property ErrorFlagL() As Boolean
        Get
            Return ErrorFlag
        End Get
    End Property

    ''' <summary>
    ''' ReadScopeData sets these progress values just before it raises UpdateProgressCont, so
    ''' handlers read ProgMax and ProgVal at that moment.
    ''' </summary>
    Public BarMaxOut As Integer
    Public ReadOnly Property ProgMax() As Integer
        Get
            Return BarMaxOut
        End Get
    End Property
    Public BarValOut As Integer
    Public ReadOnly Property ProgVal() As Integer
        Get
            Return BarValOut
        End Get
    End Property
    Public BarValConvOut As Integer
    Public BarMaxConvOut As Integer

    'Event defined
    Public Event AcqCompletedCont()
    ''' <summary>
    ''' ADCErrorCont covers stops, over-voltage, data errors and the timeout report. TimeoutEvtCont
    ''' is raised only when AcquireSignal throws.
    ''' </summary>
    Public Event ADCErrorCont()
    Public Event TimeoutEvtCont()
    Public Event DataTransferredCont()
    Public Event UpdateProgressCont()
    Public Event UpdateProgressBarFile()
    Public Event VSAConverted()

End Class
