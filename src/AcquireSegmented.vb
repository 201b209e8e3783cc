''' <summary>
''' Runs one segmented-memory acquisition on the instrument held in Globals.oSC and converts the
''' result into voltage and time arrays in Globals. Acquire resets the error and build flags and
''' sets a deadline. It calls AcquireSignal to trigger and wait for the capture, then calls
''' ReadScopeData only if AcquireSignal set Globals.bReadData. ReadScopeData reads each shown RF
''' channel and detected function through GetChannelData and GetDetectedData, then builds the shared
''' x axes. The build methods share the segment time tags in TimeTagList, and XaxisBuiltFlag decides
''' which build reads them. A Globals.Status of RequestChange is checked between steps and ends the
''' pass with dataValid False.
''' </summary>
Public Class AcquireSegmented

    Private dataArrayP(1) As Integer
    Private adcArray1(1) As Double
    Private adcArray2(1) As Double
    Private adcArray3(1) As Double
    Private adcArray4(1) As Double

    Private detArray1(1) As Double
    Private detArray2(2) As Double

    Private Xaxis(1) As Double
    ''' <summary>
    ''' Set True only by ReadScopeData when a read fails or the signal times out; Acquire clears it
    ''' at the start of every pass.
    ''' </summary>
    Private ErrorFlag As Boolean = False
    Private ErrorMsg As String
    ''' <summary>
    ''' Milliseconds: Acquire adds it to the current time as the polling deadline, and the :DIG path
    ''' also uses it as the VISA I/O timeout.
    ''' </summary>
    Public TimeOutSetAcq As Long
    ''' <summary>
    ''' Set by AcquireSignal when polling passes the deadline or any instrument call throws; Acquire
    ''' passes it on to ReadScopeData.
    ''' </summary>
    Private bTimeOutFired As Boolean = False

    ''' <summary>
    ''' Per-segment point count from the most recent GetChannelData call; ReadScopeData passes it to
    ''' BuildXAxisSegmentedChannel as the axis length.
    ''' </summary>
    Private LocalSamplePoints As Integer = 0
    ''' <summary>
    ''' Per-segment point count of the detected function, written by both GetDetectedData and
    ''' BuildXaxisSegmentedDetected.
    ''' </summary>
    Private LocalSamplePointsDet As Integer = 0

    ''' <summary>
    ''' Time tag of each segment as the instrument's comma-separated text, trimmed or padded to
    ''' Globals.nbrSegments entries; entry 0 is never added to an offset.
    ''' </summary>
    Private TimeTagList(0) As String

    ''' <summary>
    ''' Once set, later RF axis builds in the same pass are skipped, and the detected build uses
    ''' TimeTagList as it stands instead of querying it again.
    ''' </summary>
    Private XaxisBuiltFlag As Boolean = False
    Private XaxisDetBuiltFlag As Boolean = False

    ' -----------------------------------------------------------------------------------------------------
    ' -----------------------------------------------------------------------------------------------------
    Public WriteOnly Property TimeOutL() As Long
        Set(ByVal value As Long)
            TimeOutSetAcq = value
        End Set
    End Property

    ' ---------------------------------------------------------------------------------------
    '   Read only properties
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

    ' ---------------------------------------------------------------------------------------
    '   Primary Acquire signal function
    Public Sub Acquire()
        ' AcqStatus goes back to Idle only at the end of the normal path, not on the two
        ' RequestChange exits below.
        Globals.AcqStatus = AcqStatusValues.Running

        Globals.dataValid = False
        ErrorFlag = False
        ErrorMsg = ""
        Globals.dataValid = False

        ' Both build flags are cleared so that no axis state carries over from an earlier pass.
        bTimeOutFired = False
        XaxisBuiltFlag = False
        XaxisDetBuiltFlag = False

        ' The deadline is fixed before any instrument traffic, so the polling in AcquireSignal is
        ' bounded by the whole call, not by each query.
        Dim AcqTimeForTimeout As DateTime = DateAndTime.Now.AddMilliseconds(TimeOutSetAcq)
        If Globals.Status = StatusValues.RequestChange Then
            Globals.dataValid = False
            Exit Sub
        End If
        ' On return, Globals.bReadData says whether a capture exists to read and bTimeOutFired
        ' says whether it timed out.
        AcquireSignal(AcqTimeForTimeout)
        If Globals.Status = StatusValues.RequestChange Then
            Globals.dataValid = False
            Exit Sub
        End If

        ' A polling timeout still leaves bReadData True, so ReadScopeData runs and takes its
        ' timeout branch; an exception leaves it False, so nothing is read.
        If Globals.bReadData = True Then ReadScopeData(bTimeOutFired)

        Globals.AcqStatus = AcqStatusValues.Idle
    End Sub

    ' -------------------------------------------------------------------------------------------
    ' -------------------------------------------------------------------------------------------
    Private Sub AcquireSignal(ByVal AcqTimeForTimeout As DateTime)
        'digitize  if used:

        Try
            Dim strptr As String = ""
            Dim BeginCount As Integer
            ' Cleared first so that a throw in either branch leaves no stale permission to read
            ' data.
            Globals.bReadData = False
            bTimeOutFired = False
            If Globals.bUseDigitize = True Then
                'get specified number of averages
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).IO.Timeout = TimeOutSetAcq
                ' :DIG followed by *OPC? makes ReadString block until the instrument reports
                ' completion, bounded by the I/O timeout set just above, so this branch needs no
                ' polling loop.
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":DIG", True)
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString("*OPC?", True)
                strptr = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString()
                'wait until averaged waveform is digitized then read data points of the averaged waveform
                Globals.bReadData = True

            Else
                'get specified number of averages
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ADER?", True)
                ' The first reply is read only to consume the query response; :SINGLE then starts
                ' one capture.
                strptr = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString()
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":SINGLE", True)
                BeginCount = 0
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ADER?", True)
                ' The text reply is converted implicitly to Integer; the loop below ends when the
                ' instrument answers 1.
                BeginCount = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
                ' Each pass re-queries the register, then checks for a user change request (which
                ' stops the instrument) and then the deadline.
                While BeginCount <> 1
                    DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ADER?", True)
                    BeginCount = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
                    If Globals.Status = StatusValues.RequestChange Then
                        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":STOP", True)
                        Globals.dataValid = False
                        Exit Sub
                    End If
                    ' Timing out only sets the flag and leaves the loop; the code after the loop
                    ' still runs.
                    If Now > AcqTimeForTimeout Then
                        bTimeOutFired = True
                        Exit While
                    End If
                End While
                'if no timeout then proceed
                Globals.bReadData = True
            End If
        Catch ex As Exception
            ' Any exception is treated as a timeout; ClearIO resets the interface so the next
            ' command starts with an empty buffer and cleared status.
            bTimeOutFired = True
            ClearIO()
            Globals.bReadData = False
        End Try
    End Sub

    ' -------------------------------------------------------------------------------------------
    ' -------------------------------------------------------------------------------------------
    Private Sub ReadScopeData(ByVal timeOutFlag As Boolean)
        Dim strptr As String = ""

#Region "Initialize Variables"
        Dim Header As String = "", SegmentData() As Short = New Short(1) {}, strScratch As String = "", ChanNum As String = ""
        Dim XInc As Double = 0, ChanBufSize As Integer = 0, strTemp As String = "", strProbeNum As String = ""
        Dim YOrigD As Double = 0, DataArr() As Double
#End Region

        Dim DataBlock() As Double

        Dim blkDataMaxVal As Double = Nothing
        Dim blkDataMinVal As Double = Nothing
        Dim bLastSegment As Boolean
        Dim bFirstSegment As Boolean
        Dim XOffsetTemp As Double() = Nothing

        ' timeOutFlag is the bTimeOutFired value taken after AcquireSignal; True skips every read
        ' and reports "Signal Timeout".
        If timeOutFlag = False Then
            Try
                'Read Channel data from device
                'enable all segments so that single Data command reads in all segments
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SEGM:ALL ON", True)

                XOffsetTemp = New Double(0 To Globals.nbrSegments - 1) {}
                bFirstSegment = False
                bLastSegment = False

                ' RF channels must be read before the detected functions, because GetDetectedData
                ' turns segment-all mode off while GetChannelData relies on the ON set above.
                If Globals.ShowRF1 Then GetChannelData(1)
                If Globals.Status = StatusValues.RequestChange Then
                    Globals.dataValid = False
                    Exit Sub
                End If
                If Globals.ShowRF2 Then GetChannelData(2)
                If Globals.Status = StatusValues.RequestChange Then
                    Globals.dataValid = False
                    Exit Sub
                End If
                If Globals.ShowRF3 Then GetChannelData(3)
                If Globals.Status = StatusValues.RequestChange Then
                    Globals.dataValid = False
                    Exit Sub
                End If
                If Globals.ShowRF4 Then GetChannelData(4)
                If Globals.Status = StatusValues.RequestChange Then
                    Globals.dataValid = False
                    Exit Sub
                End If


                ' GetChannelData and GetDetectedData rethrow their errors, so a failure in any one
                ' channel skips the rest and lands in the Catch below.
                If Globals.ShowDT1 Then GetDetectedData(1)
                If Globals.Status = StatusValues.RequestChange Then
                    Globals.dataValid = False
                    Exit Sub
                End If
                If Globals.ShowDT2 Then GetDetectedData(2)

                'build Xaxis  to RF data
                XaxisBuiltFlag = False
                XaxisDetBuiltFlag = False

                ' LocalSamplePoints now holds the count from whichever RF channel was read last,
                ' and that count is used for the axis built here.
                If Globals.ShowRF1 Then BuildXAxisSegmentedChannel("CHAN1", LocalSamplePoints)

                If Globals.ShowRF2 Then
                    ' Only the first shown RF channel builds Globals.CHDataX; that build sets
                    ' XaxisBuiltFlag and the later channels are skipped.
                    If XaxisBuiltFlag = False Then BuildXAxisSegmentedChannel("CHAN2", LocalSamplePoints)
                End If
                If Globals.ShowRF3 Then
                    If XaxisBuiltFlag = False Then BuildXAxisSegmentedChannel("CHAN3", LocalSamplePoints)
                End If
                If Globals.ShowRF4 Then
                    If XaxisBuiltFlag = False Then BuildXAxisSegmentedChannel("CHAN4", LocalSamplePoints)
                End If

                ' The detected axis takes its per-segment offsets from TimeTagList. When no RF
                ' axis was built in this pass, the detected build reads that list itself.
                If Globals.ShowDT1 Then BuildXaxisSegmentedDetected("FUNC2")
                If Globals.ShowDT2 Then
                    ' BuildXaxisSegmentedDetected sets XaxisDetBuiltFlag, so FUNC4 builds
                    ' Globals.DTDataX only when DT1 is not shown.
                    If XaxisDetBuiltFlag = False Then BuildXaxisSegmentedDetected("FUNC4")
                End If

                ' Set only after every read and axis build has returned without throwing.
                Globals.dataValid = True

                'clear math waveforms
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WMEMORY1:CLEAR", True)
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WMEMORY2:CLEAR", True)
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WMEMORY3:CLEAR", True)
                DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WMEMORY4:CLEAR", True)


            Catch ex As Exception
                'record error and continue
                Globals.dataValid = False
                ErrorMsg = "Error Collecting Data: " & ex.Message
                ErrorFlag = True
                ' The pause applies to both failure paths, which delays the next Acquire by 2.5
                ' seconds after an error.
                Threading.Thread.Sleep(2500)
            End Try
        Else
            Globals.dataValid = False
            ErrorMsg = "Signal Timeout"
            ErrorFlag = True
            ' ORA's status indicator turns yellow and shows the same message that ErrorMessage
            ' returns.
            ORA.StatusInd.ActiveLedColor = Color.Yellow
            ORA.StatusDisplay.Text = ErrorMsg
            Threading.Thread.Sleep(2500)
        End If

    End Sub

    ' -------------------------------------------------------------------------------------------
    ' -------------------------------------------------------------------------------------------
    Private Sub GetChannelData(ByVal ChanNum As Integer)
        Dim Header As String = "", SegmentData(1) As Short, strScratch As String = "", ChanNum1 As String = ""
        Dim XInc As Double = 0, ChanBufSize As Integer = 0, strTemp As String = "", strProbeNum As String = ""
        Dim YOrigD As Double = 0, DataArr(1) As Double
        Dim blkDataMaxVal As Double
        Dim blkDataMinVal As Double

        Dim strScratch1 As String = "", strScratch2 As String = "", ScratchString As String = "", MarkerString As String = ""
        Dim htemp As String = "", YIncD As Double = 0
        Dim chsetupstring As String = "", Chansetupstring2 As String = "", xininterval As Double = 0
        Dim xminmarker As Double = 0, BinArray(1) As Byte, YRes As Double = 0

        Dim MaxBitVal As Double
        Dim ChannelStr As String

        Try 'trap code

            'first setup datasource:
            MaxBitVal = 0 : blkDataMaxVal = 0 : blkDataMinVal = 0 : ChannelStr = "" : ReDim DataArr(1)

            ' Maps 1–4 to CHAN1–CHAN4; callers in this class pass only those values.
            Select Case ChanNum
                Case 1
                    ChannelStr = "CHAN1"
                Case 2
                    ChannelStr = "CHAN2"
                Case 3
                    ChannelStr = "CHAN3"
                Case 4
                    ChannelStr = "CHAN4"
            End Select
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SOUR " & ChannelStr, True)

            ' 16-bit words, least significant byte first, match the BinaryType_I2 block read
            ' below.
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:FORM WORD", True)
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:BYT LSBF", True)

            'increment in volts for current channel
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:YINC?", True)
            htemp = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
            ' YINC and YOR are the scale and offset that ConvertWordToVoltage uses for this
            ' channel.
            YIncD = CDbl(htemp)
            'get origin from YOR
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:YOR?", True)
            strTemp = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
            YOrigD = CDbl(strTemp)

            LocalSamplePoints = 0
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:POIN?", True)
            ' The reply is converted implicitly to Integer; this is the count for one segment, not
            ' for all of them.
            LocalSamplePoints = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString

            'read data for all segments
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:DATA?", True)
            ' The array sized here is replaced by the one ReadIEEEBlock returns, so the data
            ' length comes from the instrument's block; with segment-all on, that block holds
            ' every segment.
            ReDim SegmentData(0 To (LocalSamplePoints * Globals.nbrSegments) - 1)
            SegmentData = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False)

            ' DataArr is ByRef, so the converter allocates a new array of the block's length and
            ' DataArr points to it on return.
            ConvertWordToVoltage(SegmentData, YIncD, YOrigD, DataArr)
            Select Case ChanNum
                Case 1
                    ReDim Globals.CH1Data(DataArr.Length - 1)
                    ' The assignment replaces the array made by the ReDim just above, so
                    ' Globals.CH1Data becomes the converted data itself.
                    Globals.CH1Data = DataArr
                    blkDataMaxVal = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH1Data)
                    blkDataMinVal = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH1Data)
                    ' Example: fullScale1 = 0.5 and a peak of 0.62 V sets bOVFire; it is never
                    ' cleared in this class, so it stays set until other code resets it.
                    If blkDataMaxVal > Globals.fullScale1 Or blkDataMinVal < (-1 * Globals.fullScale1) Then
                        Globals.bOVFire = True
                    End If
                Case 2
                    ReDim Globals.CH2Data(DataArr.Length - 1)
                    Globals.CH2Data = DataArr
                    blkDataMaxVal = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH2Data)
                    blkDataMinVal = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH2Data)
                    If blkDataMaxVal > Globals.fullScale2 Or blkDataMinVal < (-1 * Globals.fullScale2) Then
                        Globals.bOVFire = True
                    End If
                Case 3
                    ReDim Globals.CH3Data(DataArr.Length - 1)
                    Globals.CH3Data = DataArr
                    blkDataMaxVal = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH3Data)
                    blkDataMinVal = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH3Data)
                    If blkDataMaxVal > Globals.fullScale3 Or blkDataMinVal < (-1 * Globals.fullScale3) Then
                        Globals.bOVFire = True
                    End If
                Case 4
                    ReDim Globals.CH4Data(DataArr.Length - 1)
                    Globals.CH4Data = DataArr
                    blkDataMaxVal = CenterSpace.NMath.Stats.StatsFunctions.MaxValue(Globals.CH4Data)
                    blkDataMinVal = CenterSpace.NMath.Stats.StatsFunctions.MinValue(Globals.CH4Data)
                    If blkDataMaxVal > Globals.fullScale4 Or blkDataMinVal < (-1 * Globals.fullScale4) Then
                        Globals.bOVFire = True
                    End If
            End Select

            ' ReDim without Preserve makes a new array for DataArr, so the Globals channel array
            ' assigned above keeps the full data.
            ReDim DataArr(0)

            Globals.dataValid = True
            Globals.NewDataVolt = True

        Catch ex As Exception
            ' Flags are reset before the rethrow so that readers of Globals do not treat a partial
            ' read as new data.
            Globals.dataValid = False
            Globals.NewDataVolt = False
            Throw
        End Try
        'clear data
        ReDim DataArr(0)
    End Sub

    Private Sub GetDetectedData(ByVal ChanNum As Integer)
        Dim Header As String = "", SegmentData(1) As Short, strScratch As String = "", ChanNum1 As String = ""
        Dim XInc As Double = 0, ChanBufSize As Integer = 0, strTemp As String = "", strProbeNum As String = ""
        Dim YOrigD As Double = 0, DataArr(1) As Double

        Dim strscratch1 As String = "", strscratch2 As String = "", ScratchString As String = "", MarkerString As String = ""
        Dim htemp As String = "", YIncD As Double = 0
        Dim chsetupstring As String = "", Chansetupstring2 As String = "", xininterval As Double = 0
        Dim xminmarker As Double = 0, BinArray(1) As Byte, YRes As Double = 0
        Dim ChanNumString As String = ""

        Try
            'first setup datasource:
            ChanNumString = ""
            ' 1 reads FUNC2 and 2 reads FUNC4; any other value leaves the source name empty.
            Select Case ChanNum
                Case 1
                    ChanNumString = "FUNC2" 'func2
                Case 2
                    ChanNumString = "FUNC4"
            End Select
            ' Segment-all is turned off so that each :WAV:DATA? returns only the segment chosen by
            ' :ACQ:SEGM:IND.
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SEGM:ALL OFF", True)
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SOUR " & ChanNumString, True)
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:FORM WORD", True)
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:BYT LSBF", True)

            'increment in volts for current channel
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:YINC?", True)
            htemp = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
            YIncD = CDbl(htemp)
            'get origin from YOR
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:YOR?", True)
            strTemp = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
            YOrigD = CDbl(strTemp)
            LocalSamplePointsDet = 0
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:POIN?", True)
            LocalSamplePointsDet = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString

            ' Segment indexes start at 1 on the instrument; this reads the first segment before
            ' the loop fetches the rest.
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ACQ:SEGM:IND 1", True)

            'read data
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:DATA?", True)
            ' As in GetChannelData, the returned block replaces this array, so its length sets how
            ' many values segment 1 adds.
            ReDim SegmentData(0 To LocalSamplePointsDet - 1)
            SegmentData = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False)
            ConvertWordToVoltage(SegmentData, YIncD, YOrigD, DataArr)

            'get remaining segments

            Dim ix1 As Integer = 0
            ' Segments are joined by Append, which returns a new vector. Example: 3 segments of
            ' 500 points each give 1500 values.
            Dim DataTemp1 As CenterSpace.NMath.Core.DoubleVector = New CenterSpace.NMath.Core.DoubleVector(DataArr)
            Dim DataTemp2 As CenterSpace.NMath.Core.DoubleVector

            ' With one segment the loop is skipped and the result is segment 1 alone.
            If Globals.nbrSegments > 1 Then
                For ix1 = 1 To Globals.nbrSegments - 1
                    ' Arithmetic + binds tighter than &, so ix1 = 1 sends "IND 2", keeping the
                    ' segment numbers 1-based.
                    DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ACQ:SEGM:IND " & ix1 + 1, True)
                    DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:DATA?", True)
                    SegmentData = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False)
                    ConvertWordToVoltage(SegmentData, YIncD, YOrigD, DataArr)
                    DataTemp2 = New CenterSpace.NMath.Core.DoubleVector(DataArr)
                    DataTemp1 = DataTemp1.Append(DataTemp2)
                Next
            End If

            'all data contained in data temp
            ReDim DataArr(Globals.nbrSegments * LocalSamplePointsDet - 1)
            ' ToArray replaces the array sized on the line above, so the length is the sum of the
            ' blocks actually read.
            DataArr = DataTemp1.ToArray()

            Select Case ChanNum
                Case 1
                    ReDim Globals.DT1Data(DataArr.Length - 1)
                    Globals.DT1Data = DataArr
                Case 2
                    ReDim Globals.DT2Data(DataArr.Length - 1)
                    Globals.DT2Data = DataArr
            End Select
            Globals.dataValid = True
            Globals.NewDataVolt = True

        Catch ex As Exception
            Globals.dataValid = False
            Globals.NewDataVolt = False
            Throw
        End Try
        'clear data
        ReDim DataArr(1)
    End Sub

    ''' <summary>
    ''' Scales raw codes into volts as code × YInc + YOrg; dataOut is always reallocated to the
    ''' input's length.
    ''' </summary>
    Private Sub ConvertWordToVoltage(ByVal dataIn() As Short, ByVal YInc As Double, ByVal YOrg As Double, ByRef dataOut() As Double)
        Dim iX As Integer = 0
        ' An empty input gives an empty output and the loop does not run.
        ReDim dataOut(0 To dataIn.Length - 1)
        For iX = 0 To dataIn.Length - 1
            ' Example: code 1000, YInc 0.0001 and YOrg −0.05 give 0.1 − 0.05 = 0.05 V.
            dataOut(iX) = dataIn(iX) * YInc + YOrg
        Next
    End Sub

    ''' <summary>
    ''' The LocalSamplePoints parameter hides the field of the same name, so the length of each
    ''' segment's axis comes from the caller's argument.
    ''' </summary>
    Public Sub BuildXAxisSegmentedChannel(ByVal sChanNumber As String, ByVal LocalSamplePoints As Integer)
        Dim strSpace As CenterSpace.NMath.Core.DoubleVector
        Dim strSpace2 As CenterSpace.NMath.Core.DoubleVector
        Dim strSpaceTemp As CenterSpace.NMath.Core.DoubleVector

        Dim strScratch As String = "" : Dim XInc As Double = 0
        Dim xinitialReadstring As String = ""

        ' The x values below are read for this channel, and the results are written to
        ' Globals.CHDataX.
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SOUR " & sChanNumber, True)

        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:FORM ASC", True)

        ' readsegment times:
        ReDim TimeTagList(Globals.nbrSegments - 1)
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SEGM:XLIST? TTAG", True)
        Dim tempString As String = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString()
        'strip out locations of commas and read into array of numbers
        TimeTagList = tempString.Split(","c)
        ' Preserve keeps the parsed tags and trims or pads the list to Globals.nbrSegments
        ' entries, so indexing by segment cannot run past its end.
        ReDim Preserve TimeTagList(Globals.nbrSegments - 1)

        'get XINC
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:XINC?", True)
        xinitialReadstring = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
        ' XInc is read once and used as the sample spacing for every segment.
        XInc = CDbl(xinitialReadstring)

        'now build segment x values using xinit of each segment and its time tag

        Dim Segment1Value As Double = 0 : Dim Segment2Value As Double : Dim NSegmentValue(LocalSamplePoints - 1) As Double
        strSpace = New CenterSpace.NMath.Core.DoubleVector(NSegmentValue)
        strSpace2 = New CenterSpace.NMath.Core.DoubleVector(NSegmentValue)
        strSpaceTemp = New CenterSpace.NMath.Core.DoubleVector(NSegmentValue)

        Segment2Value = Segment1Value
        For ix1 As Integer = 0 To Globals.nbrSegments - 1

            'move to segment and read XOR
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":ACQ:SEGM:IND " & (ix1 + 1), True)
            'get x for the segment
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:XOR?", True)
            'query x initial
            strScratch = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
            ' Each segment's own XOR is read after selecting it with the 1-based :ACQ:SEGM:IND.
            Segment1Value = CDbl(strScratch)
            ' The tag string is converted implicitly to Double; segment 0 has no offset. Example:
            ' XOR −1e-6 and tag 0.001 give a start of 0.000999.
            If ix1 > 0 Then Segment1Value += TimeTagList(ix1)

            ' An NMath vector of n values starting at Segment1Value and stepping by XInc; for
            ' example, 3 points from 0 with step 1e-9 give 0, 1e-9 and 2e-9.
            strSpace = New CenterSpace.NMath.Core.DoubleVector(NSegmentValue.Length, Segment1Value, XInc)
            strSpace2 = New CenterSpace.NMath.Core.DoubleVector(NSegmentValue.Length, Segment1Value, XInc)
            If ix1 = 0 Then
                strSpaceTemp = strSpace2
            Else
                strSpaceTemp = strSpaceTemp.Append(strSpace2)
            End If
        Next

        ' The result has nbrSegments × LocalSamplePoints values, laid out in the same segment
        ' order as the channel data.
        Globals.CHDataX = strSpaceTemp.ToArray

        ' This flag stops later RF builds in this pass and lets the detected build reuse
        ' TimeTagList.
        XaxisBuiltFlag = True

        strSpace = Nothing
        strSpace2 = Nothing
        strSpaceTemp = Nothing
    End Sub
    ' ----------------------------------------------------------------------
    Public Sub BuildXaxisSegmentedDetected(ByVal sChanNumber As String)
        Dim strSpace As CenterSpace.NMath.Core.DoubleVector
        Dim strSpace2 As CenterSpace.NMath.Core.DoubleVector
        Dim strSpaceTemp As CenterSpace.NMath.Core.DoubleVector

        Dim strScratch As String = "" : Dim XInc As Double = 0 : Dim XInitialStr As String = ""
        Dim xInitial As Double = 0
        'query x increment:
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SOUR " & sChanNumber, True)
        ' The time tags are queried here only when no RF axis was built in this pass.
        If XaxisBuiltFlag = False Then
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:FORM ASC", True)
            DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:SEGM:XLIST? TTAG", True)
            TimeTagList = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString().Split(","c)
            ReDim Preserve TimeTagList(Globals.nbrSegments - 1)
        End If

        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:XINC?", True)
        strScratch = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
        XInc = CDbl(strScratch)

        ' XOR is read only once, for whichever segment index is currently selected, and each later
        ' segment's start is offset from this value.
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:XOR?", True)
        XInitialStr = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString
        xInitial = CDbl(XInitialStr)

        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString(":WAV:POIN?", True)
        ' The point count is re-read here, overwriting the value stored by GetDetectedData.
        LocalSamplePointsDet = DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).ReadString()

        'now build segment x values using xinit from first seg and the time tags
        Dim DetectNSegmentValue(LocalSamplePointsDet - 1) As Double
        strSpace = New CenterSpace.NMath.Core.DoubleVector(DetectNSegmentValue)
        strSpace2 = New CenterSpace.NMath.Core.DoubleVector(DetectNSegmentValue)
        strSpaceTemp = New CenterSpace.NMath.Core.DoubleVector(DetectNSegmentValue)
        Dim Segment1Value As Double

        ' Example: xInitial 2e-6 with tag(1) = 0.01 makes segment 1 start at 0.010002; segment 0
        ' starts at xInitial.
        Segment1Value = xInitial
        For ix1 As Integer = 0 To (Globals.nbrSegments - 1)
            'get x for the segment
            If ix1 > 0 Then xInitial = Segment1Value + TimeTagList(ix1)

            ' Each segment holds LocalSamplePointsDet values spaced by XInc, and the segments are
            ' appended in order.
            strSpace = New CenterSpace.NMath.Core.DoubleVector(DetectNSegmentValue.Length, xInitial, XInc)
            strSpace2 = New CenterSpace.NMath.Core.DoubleVector(DetectNSegmentValue.Length, xInitial, XInc)
            If ix1 = 0 Then
                strSpaceTemp = strSpace2
            Else
                strSpaceTemp = strSpaceTemp.Append(strSpace2)
            End If
        Next

        ' The detected axis is shared by both detected functions, because only one detected build
        ' runs per pass.
        Globals.DTDataX = strSpaceTemp.ToArray
        ' Setting this too means that a later detected build in the same pass would skip the time
        ' tag query.
        XaxisBuiltFlag = True

        strSpace = Nothing
        strSpace2 = Nothing
        strSpaceTemp = Nothing

        XaxisDetBuiltFlag = True

    End Sub

    ' --- sub
    Private Sub ClearIO()
        ' The device clear comes first and *CLS second, so the status clear is sent over an
        ' interface that has already been cleared after the failure.
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).IO.Clear()
        DirectCast(Globals.oSC, VisaComLib.IFormattedIO488).WriteString("*CLS", True)
    End Sub
End Class
