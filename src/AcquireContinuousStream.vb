Imports AgtSdf5xLib

''' <summary>
''' Captures long oscilloscope records in segments, writes one .bin file per channel and segment to
''' s_StreamPath, and converts each RF channel's segment set into one SDF file.
''' </summary>
Public Class AcquireContinuousStream
    ''' <summary>
    ''' Each array holds only the most recent segment of its channel and is replaced on every read.
    ''' </summary>
    Private RFData1(1) As Int16                 'Channel 1 RF Data (SAR)
    Private RFData2(1) As Int16                 'Channel 2 RF Data (Ref)
    Private RFData3(1) As Int16                 'Channel 3 RF Data (RF Tx)
    Private RFData4(1) As Int16                 'Channel 4 RF Data (RF Rx)
    Private DTData1(1) As Int16                 'Math Channel 1 Data (Demod)
    Private DTData2(1) As Int16                 'Math Channel 2 Data (Demod)

    Private RFPoints As Integer = 1             'Number of stream points read from each segment (last always small)
    Private StoreRFPoints As Integer = 1        'Number of stream points available for storage (varies with last)
    Private YInc As Double = 0                  'RF Data Y Increment in Volts
    Private XInc As Double = 0                  'RF Data X Increment in Sec
    Private YOrg As Double = 0                  'RF Data Y Origin (offset)
    Private XOrg As Double = 0                  'RF Data X Origin (offset)
    Private TTag As Double = 0                  'RF Time tag of waveform
    Private RFFileName As String = ""           'Name of RFFile written to Disk
    Private s_StreamPath As String = ""         'Directory to store the segments
    ''' <summary>
    ''' Set by each RF segment read and reused by the math channel reads that follow in the same
    ''' pass.
    ''' </summary>
    Private BreakTime As Double = 0             'Time span of one data segment
    Private BreakCount As Integer = 0           'Number of sample points of the Break Time
    Private SegmentTime As Double = 0           'Time span of one full data segment
    Private bReadError As Boolean = False       'Segment file read failed during the current SDF write
    Private bRetrievedAParams As Boolean = False   'Retrieved Channel A -> D params from the A Det
    Private bRetrievedBParams As Boolean = False   'Retrieved Channel A -> D params from the B Det
    Private Xaxis(1) As Double                  'X Axis for Time of Flight RFData0 Graph
    Private ErrorFlag As Boolean = False        'Error flag output from acquire
    Private ErrorMsg As String                  'Error Message output from acquire
    Public TimeOutSetAcqStr As Long             'Time Out Value from Diagnostic Dialog Box
    Public Event AcqCompletedCont()             'Signal Integration has completed event
    Public Event ADCErrorCont()                 'ADC Error event
    Public Event TimeoutEvtCont()
    Public Event DataTransferredCont()
    Public Event UpdateProgressCont()
    Public Event UpdateProgressBarFile()
    Public Event VSAConverted()
    Public BarMaxOut As Integer
    Public BarValOut As Integer
    Public BarValConvOut As Integer
    Public BarMaxConvOut As Integer
    Public WriteOnly Property TimeOutL() As Long
        Set(ByVal val As Long)
            TimeOutSetAcqStr = val
        End Set
    End Property
    Public WriteOnly Property sStreamPath() As String
        Set(ByVal val As String)
            s_StreamPath = val
        End Set
    End Property
    Public ReadOnly Property ErrorMessage() As String          'Error Code
        Get
            Return ErrorMsg
        End Get
    End Property
    Public ReadOnly Property ErrorFlagL() As Boolean           'Error Flag
        Get
            Return ErrorFlag
        End Get
    End Property
    Public ReadOnly Property ProgMax() As Integer          'Progress bar maximum
        Get
            Return BarMaxOut
        End Get
    End Property
    Public ReadOnly Property ProgVal() As Integer           'Progress bar value
        Get
            Return BarValOut
        End Get
    End Property
    Dim LocalSamplePoints As Integer = 0
    Dim LocalSamplePointsDet As Integer = 0
    Dim TimeTagList(0) As String                                'Tag for each segment
    Dim XaxisBuiltFlag As Boolean = False
    Dim XaxisDetBuiltFlag As Boolean = False
    Dim bFileError As Boolean = False
    Public oFile As SdfFile                 'Class variable to hold mail SDF File object
    Public oFileHdr As SdfFileHdr           'Class variable for File Header object
    Public oMeasHdr As SdfMeasHdr           'Class variable for Measurement Header Object
    Public oDataHdr As SdfDataHdr           'Class variable for Data Header object
    Public oVectHdr As SdfVectHdr           'Class variable for Vector Header Object
    Public oChanHdr As SdfChanHdr           'Class variable for Channel Header Object
    'Conversion parameters
    Public BZoom As Boolean = False        'When TRUE indicates a Zoom Band (requires CF be provided)
    Public BlockSize As Integer = 1        'Block size X Domain Slize to be created
    Public NumScans As Integer = 1         'Number of time aligned scans for the BlockSize.
    Public ConvFilePath As String = ""
    Public bAutoConvert As Boolean = False
    ''' <summary>
    ''' Polled only between scans while an SDF file is being written.
    ''' </summary>
    Public ExitRead As Boolean = False
    ''' <summary>
    ''' Runs one capture: start, wait, read each selected channel in segments, then optionally
    ''' convert. Stop is checked before and after the wait.
    ''' </summary>
    Public Sub Acquire()
        AcqStatus = AcqStatusValues.Running
        bOVFire = False
        dataValid = False
        ErrorFlag = False
        ErrorMsg = ""
        dataValid = False
        'Local Variables
        Dim TimeForTimeout As Date
        'Set Time Out Values
        Dim TimeOutSetAcq As Long = TimeOutSetAcqStr
        Dim TimeOutFired As Boolean = False
        ' The VISA timeout is in milliseconds: a setting of 5 gives 5 x 1000 x 2 = 10000 ms.
        oSC.IO.Timeout = TimeOutSetAcq * 1000 * 2    'Global Set 2 times the Sequencing time out on global IO timeout
        'Build the XAxisData
        XaxisBuiltFlag = False
        XaxisDetBuiltFlag = False
        ' The poll deadline adds the setting as milliseconds.
        TimeForTimeout = Now.AddMilliseconds(TimeOutSetAcq)
        If Status = StatusValues.Stopping Then
            dataValid = False
        Else
            AcquireSignal(TimeForTimeout, TimeOutFired)         'Kick off the Acquisition for each waveform
            If Status = StatusValues.Stopping Then
                dataValid = False
            Else
                If bReadData = True Then
                    ReadScopeData(TimeOutFired)                     'Get the data from the DCA segments
                End If
                AcqStatus = AcqStatusValues.Idle
            End If
        End If
    End Sub
    ''' <summary>
    ''' There are two start modes. :DIG with *OPC? blocks until the digitize finishes, bounded only
    ''' by the IO timeout. Otherwise :SINGLE is polled through :ADER? until it reads 1, the deadline
    ''' passes, or a change is requested.
    ''' </summary>
    Private Sub AcquireSignal(ByVal AcqTimeForTimeout As Date, ByRef bTimeOutFired As Boolean)
        Try
            Dim ChannelBufferContent As String = ""
            bReadData = False
            If bUseDigitize = True Then
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                ChannelBufferContent = oSC.ReadString
                bReadData = True
            Else
                ' The register is read once before :SINGLE so a value left from an earlier
                ' acquisition is not taken as this one's completion.
                oSC.WriteString(":ADER?")
                ChannelBufferContent = oSC.ReadString
                oSC.WriteString(":SINGLE")
                Dim ChannelBufferMode As Integer = 0
                oSC.WriteString(":ADER?")
                ' The reply is converted to Integer implicitly; a non-numeric reply throws and
                ' ends in TimeoutEvtCont.
                ChannelBufferMode = oSC.ReadString
                While ChannelBufferMode <> 1
                    oSC.WriteString(":ADER?")
                    ChannelBufferMode = oSC.ReadString
                    If Status = StatusValues.RequestChange OrElse Status = StatusValues.Stopping Then
                        oSC.WriteString(":STOP")
                        dataValid = False
                        ' Leaving here skips AcqCompletedCont and keeps bReadData False, so
                        ' Acquire reads nothing.
                        Exit Sub
                    End If
                    If Now > AcqTimeForTimeout Then
                        bTimeOutFired = True
                        ' A timeout still sets bReadData but does not raise AcqCompletedCont.
                        ' ReadScopeData then reports "Signal Timeout" through the flag passed to
                        ' it.
                        Exit While
                    End If
                End While
                bReadData = True
            End If
            If Not bTimeOutFired Then RaiseEvent AcqCompletedCont()
        Catch ex As Exception
            ' Any IO error here, including a VISA timeout, suppresses the read and is reported as
            ' a timeout.
            bReadData = False
            RaiseEvent TimeoutEvtCont()
        End Try
    End Sub
    ''' <summary>
    ''' Reads every selected channel one segment per pass and writes each segment to its own file,
    ''' then converts RF channels when bAutoConvert is set. dataValid becomes True only when every
    ''' step finishes.
    ''' </summary>
    Private Sub ReadScopeData(ByVal timeOutFlag As Boolean)
        bRetrievedAParams = False
        bRetrievedBParams = False
        If timeOutFlag = False Then
            Try
                BarMaxOut = 100
                BarValOut = 1
                RaiseEvent UpdateProgressCont()
                oSC.WriteString(":WAV:SEGM:ALL OFF")
                Dim RFOverlaped As Boolean = False
                Dim AHorizontalFlag As Boolean = False
                samplePoints = samplePoints
                Dim numReads As Integer = 1
                ' Ceiling division: 4000 points with a limit of 1500 gives 4000 \ 1500 = 2, plus
                ' one for the 1000 left over, so three reads.
                If samplePoints > iMAXSAMPLESCONTSTREAM Then
                    numReads = samplePoints \ iMAXSAMPLESCONTSTREAM
                    If samplePoints Mod iMAXSAMPLESCONTSTREAM <> 0 Then
                        numReads = numReads + 1
                    End If
                Else
                    numReads = 1
                End If
                BarMaxOut = numReads
                Dim TgList(nbrSegments - 1) As Double
                Dim localTimeTag As Double = 0
                For i As Integer = 0 To numReads - 1
                    ' A stop between passes leaves the segment files already written on disk and
                    ' skips conversion.
                    If Status = StatusValues.Stopping Then
                        dataValid = False
                        Exit Sub
                    End If
                    If ShowRF1 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        ' localTimeTag receives the channel's full-scale voltage from GetRFData,
                        ' not a time tag, and it is written into the segment header as FsV.
                        ' StoreSegmentToFile must directly follow its GetRFData because it writes
                        ' the RFFileName, scaling fields and StoreRFPoints left by that read.
                        Me.GetRFData(1, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(1, i + 1, localTimeTag)
                    End If
                    If ShowRF2 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        Me.GetRFData(2, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(2, i + 1, localTimeTag)
                    End If
                    If ShowRF3 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        Me.GetRFData(3, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(3, i + 1, localTimeTag)
                    End If
                    If ShowRF4 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        Me.GetRFData(4, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(4, i + 1, localTimeTag)
                    End If
                    ' Math channels are read after the RF channels in each pass because their read
                    ' length comes from the BreakTime the RF read just set.
                    If ShowDT1 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        Me.GetRFData(5, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(5, i + 1, localTimeTag)
                    End If
                    If ShowDT2 Then                                                                 'Skip unchecked items                                               'Read the RF Waveform Data
                        Me.GetRFData(6, i + 1, numReads, localTimeTag)                              'Get RF Data from one segment
                        StoreSegmentToFile(6, i + 1, localTimeTag)
                    End If
                    BarValOut = i + 1
                    RaiseEvent UpdateProgressCont()
                Next
                oSC.WriteString(":WMEMORY1:CLEAR")                                               'Clear out the memeory segments
                oSC.WriteString(":WMEMORY2:CLEAR")                                               'Clear out the memeory segments
                oSC.WriteString(":WMEMORY3:CLEAR")                                               'Clear out the memeory segments
                oSC.WriteString(":WMEMORY4:CLEAR")                                               'Clear out the memeory segments
                BarValOut = BarMaxOut
                RaiseEvent UpdateProgressCont()
                RaiseEvent DataTransferredCont()
                'Now run thru the channel data and convert it to SDF if requested
                If Status = StatusValues.Stopping Then
                    dataValid = False
                    Exit Sub
                End If
                ' Only RF1 to RF4 are converted; math channel segments stay as .bin files.
                If ShowRF1 Then
                    If bAutoConvert Then
                        ConvertFilesToSDF(1)
                    End If
                End If
                If Status = StatusValues.Stopping Then
                    dataValid = False
                    Exit Sub
                End If
                If ShowRF2 Then
                    If bAutoConvert Then
                        ConvertFilesToSDF(2)
                    End If
                End If
                If Status = StatusValues.Stopping Then
                    dataValid = False
                    Exit Sub
                End If
                If ShowRF3 Then
                    If bAutoConvert Then
                        ConvertFilesToSDF(3)
                    End If
                End If
                If Status = StatusValues.Stopping Then
                    dataValid = False
                    Exit Sub
                End If
                If ShowRF4 Then
                    If bAutoConvert Then
                        ConvertFilesToSDF(4)
                    End If
                End If
                If ErrorFlag Then
                    dataValid = False
                    RaiseEvent ADCErrorCont()
                    Exit Sub
                End If
                If bAutoConvert Then
                    RaiseEvent VSAConverted()
                End If
                dataValid = True
            Catch ex As Exception
                dataValid = False
                ErrorMsg = "Error Collecting Data: " + ex.Message
                ErrorFlag = True
                RaiseEvent ADCErrorCont()
            End Try
        Else
            dataValid = False
            ErrorMsg = "Signal Timeout"
            ErrorFlag = True
            RaiseEvent ADCErrorCont()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' LastSegment is the number of reads, not an index, and SegNum runs from 1 to LastSegment. FsV
    ''' returns the full-scale voltage of the channel, or of the analog channel a math channel is
    ''' mapped to.
    ''' </summary>
    Private Sub GetRFData(ByVal RFChan As Integer, ByVal SegNum As Integer, ByVal LastSegment As Integer, ByRef FsV As Double)
        Dim loc As Integer = 0
        Dim Count As String = ""
        Dim ch1Max As Double
        Dim ch1Min As Double
        Dim arr() As Int16
        Dim ValBuf As String = ""
        Dim ValBuf1 As String = ""
        Dim SegResult As String = ""
        Dim SegTime As String = ""
        Dim XResult As String = ""
        Dim YResult As String = ""
        Dim YMode As String = ""
        Dim Xmode As String = ""
        Dim XIncStr As String = ""
        Dim XOrgStr As String = ""
        Dim YIncStr As String = ""
        Dim YOrgStr As String = ""
        Dim Time1 As String = ""
        Dim Time2 As String = ""
        Dim chan As String = ""
        ch1Max = -100                                       'Local Variable
        ch1Min = 100                                        'Local Variable
        ReDim arr(1)                                        'Local Variable
        Select Case RFChan                            'Set up the RF file naming convention
            Case 1
                chan = "CHAN1"
                RFFileName = "RF1Data" & SegNum
                FsV = fullScale1
            Case 2
                chan = "CHAN2"
                RFFileName = "RF2Data" & SegNum
                FsV = fullScale2
            Case 3
                chan = "CHAN3"
                RFFileName = "RF3Data" & SegNum
                FsV = fullScale3
            Case 4
                chan = "CHAN4"
                RFFileName = "RF4Data" & SegNum
                FsV = fullScale4
            Case 5
                chan = "FUNC2"
                ' When DT1Map is not 1 to 4, FsV keeps whatever the caller passed in.
                RFFileName = "DT1_" & DT1Map & "Data" & SegNum
                Select Case DT1Map
                    Case 1
                        FsV = fullScale1
                    Case 2
                        FsV = fullScale2
                    Case 3
                        FsV = fullScale3
                    Case 4
                        FsV = fullScale4
                End Select
            Case 6
                chan = "FUNC4"
                RFFileName = "DT2_" & DT2Map & "Data" & SegNum
                Select Case DT2Map
                    Case 1
                        FsV = fullScale1
                    Case 2
                        FsV = fullScale2
                    Case 3
                        FsV = fullScale3
                    Case 4
                        FsV = fullScale4
                End Select
        End Select
        oSC.WriteString(":WAV:SOUR " & chan)                 'Set the RF Channel for data transfer
        ' WORD gives 16-bit samples, matching the I2 block read below.
        oSC.WriteString(":WAV:FORM WORD")                   'Short Integer data format
        oSC.WriteString(":WAV:BYT LSBF")                    'Data Transfer LSB First
        '*************** Horizontal Scaling Info For RF and Cum Data **************
        oSC.WriteString(":WAV:YINC?")                       'Get the Y Increment value
        YIncStr = oSC.ReadString                            'Read the Y Increment value
        Me.YInc = CDbl(YIncStr)                             'Store it locally in cDbl format
        oSC.WriteString(":WAV:YOR?")                        'Get the Y Origin value
        YOrgStr = oSC.ReadString                            'Read the Y Origin value
        Me.YOrg = CDbl(YOrgStr)                             'Store it locally in cDbl format
        oSC.WriteString(":WAV:XINC?")                       'Get the X Increment value
        XIncStr = oSC.ReadString                            'Read the X Increment value
        Me.XInc = CDbl(XIncStr)                             'Store it locally in cDbl format
        oSC.WriteString(":WAV:XOR?")                        'Get the X Origin value
        XOrgStr = oSC.ReadString                            'Read the X Origin value
        Me.XOrg = CDbl(XOrgStr)                             'Store it locally in cDbl format
        oSC.WriteString(":WAV:POIN?")
        RFPoints = oSC.ReadString                           'Get the number of points in the analog channel record
        Dim StartLoc As Integer = 0
        Dim ReadCount As Integer = 0
        Dim BreakCountLocal As Integer = 0
        'Moved all of the ":wav:data?" in here, data for RF is read only in blocks of 1500, Demodulates can have larger sets and do not need breaks
        If RFChan <= 4 Then                             'Read the 4 RF Channels with 1500 max size buffers
            ' Segments use 1-based start points. With 4000 points, a limit of 1500 and three
            ' reads, pass 1 starts at 1, pass 2 at 1501, and pass 3 at 3001 with 4000 Mod 1500 =
            ' 1000 points. An exact multiple keeps the full 1500 on the last pass.
            If RFPoints > iMAXSAMPLESCONTSTREAM Then
                ReadCount = iMAXSAMPLESCONTSTREAM
                SegmentTime = ReadCount * XInc
                If SegNum < LastSegment Then
                    StartLoc = (SegNum - 1) * ReadCount + 1
                    ' BreakTime is the span of this segment, e.g. 1500 x 1e-9 s = 1.5e-6 s.
                    BreakTime = ReadCount * XInc
                Else
                    StartLoc = (SegNum - 1) * ReadCount + 1
                    ReadCount = RFPoints Mod iMAXSAMPLESCONTSTREAM
                    If ReadCount = 0 Then
                        ReadCount = iMAXSAMPLESCONTSTREAM
                    End If
                    BreakTime = ReadCount * XInc
                End If
            Else
                ' When the record fits in one read, every segment number starts at point 1 and
                ' reads the whole record.
                StartLoc = 1
                ReadCount = RFPoints               'Read all of the small points out in on set.
            End If
        Else                                                'Read the demodulate Channels with as large set as can be read
            If LastSegment = 1 Then                         'One Segment Set it equal to RFPoints
                StartLoc = 1
                ReadCount = RFPoints
            Else                                            'More than one Segment, so compute the start location and read count
                ' The math channel read length is the time span of the RF segment just read,
                ' converted with this channel's X increment, so both cover the same time even if
                ' their sample intervals differ. For example 1.5e-6 s / 1e-9 s = 1500 points. It
                ' depends on an RF channel being read earlier in the same pass, and on the final
                ' pass that span is the shorter remainder.
                BreakCountLocal = System.Math.Round(BreakTime / XInc)
                StartLoc = (SegNum - 1) * System.Math.Round(SegmentTime / XInc) + 1
                ReadCount = BreakCountLocal
                ' A BreakTime of zero, as when no RF channel has been read yet, rounds to zero
                ' points and the whole record is read instead.
                If ReadCount = 0 Then
                    ReadCount = RFPoints
                End If
            End If
        End If
        ' StoreSegmentToFile writes this many samples from the channel array.
        StoreRFPoints = ReadCount                       'Local Variable to store the number of points read
        ValBuf1 = ":WAV:DATA? " & StartLoc & "," & ReadCount
        oSC.WriteString(ValBuf1)                        'Get the waveform read ready
        ReDim arr(ReadCount - 1)
        arr = oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False)
        ' The header count follows the block actually returned, so the write loop in
        ' StoreSegmentToFile never indexes past the array even if fewer points arrive than asked
        ' for.
        If arr.Length <> StoreRFPoints Then
            StoreRFPoints = arr.Length
        End If
        ' Max and Min throw on an empty block, and that exception reaches the catch in
        ' ReadScopeData.
        ch1Max = arr.Max
        ch1Min = arr.Min
        ' bOVFire is cleared only in Acquire, so once it is set every later channel read in the
        ' same acquisition raises ADCErrorCont again.
        If ch1Max >= 30720 Or ch1Min <= -32736 Then
            bOVFire = True
        End If
        Select Case RFChan
            Case 1
                ReDim RFData1(arr.Length - 1)
                RFData1 = arr
            Case 2
                ReDim RFData2(arr.Length - 1)
                RFData2 = arr
            Case 3
                ReDim RFData3(arr.Length - 1)
                RFData3 = arr
            Case 4
                ReDim RFData4(arr.Length - 1)
                RFData4 = arr
            Case 5
                ReDim DTData1(arr.Length - 1)
                DTData1 = arr
            Case 6
                ReDim DTData2(arr.Length - 1)
                DTData2 = arr
        End Select
        ReDim arr(1)
        If bOVFire = True Then
            ErrorMsg = "Channel Over Voltage"
            RaiseEvent ADCErrorCont()
        End If
    End Sub
    ''' <summary>
    ''' Segment file layout is YInc, YOrg, XInc, XOrg and FsV as five Doubles (40 bytes), then the
    ''' point count as an Int32, then that many Int16 samples. So 1500 points make 44 + 3000 = 3044
    ''' bytes. DetermineTotalSampleCount and ReadRawFileData read the fields back in this exact
    ''' order.
    ''' </summary>
    Private Sub StoreSegmentToFile(ByVal RFChan As Integer, ByVal SegNum As Integer, ByVal FsV As Double)
        Dim temp As Integer = 0                                                 'Cycles thru the points
        Dim FilePath As String = Me.s_StreamPath                                'Get the file path reference
        Dim FileName As String = ""                                             'Build the File Name
        Dim fileNameEx As String = ""
        ' The name comes from the last GetRFData, e.g. "RF1Data3.bin", and FileMode.Create
        ' overwrites a file of the same name from an earlier capture.
        FileName = FilePath + "\" + RFFileName + ".bin"                         'Create the complete file name with appended ext
        Dim PointSize As Integer = 16                                           'Assume "I2" to begin with
        Dim T_time As Date                                                      'Temp Now Time Variable
        T_time = Now
        Dim fs As System.IO.FileStream = Nothing
        Try
            fs = New System.IO.FileStream(FileName, System.IO.FileMode.Create, IO.FileAccess.Write)
            Dim bw As New System.IO.BinaryWriter(fs)
            bw.Write(Me.YInc)
            bw.Write(Me.YOrg)
            bw.Write(Me.XInc)
            bw.Write(Me.XOrg)
            bw.Write(FsV)
            bw.Write(StoreRFPoints)                     'Write out the number of points
            For temp = 0 To (StoreRFPoints - 1)         'Cycles through the values from the Y Info
                Select Case RFChan
                    Case 1
                        bw.Write(RFData1(temp))
                    Case 2
                        bw.Write(RFData2(temp))
                    Case 3
                        bw.Write(RFData3(temp))
                    Case 4
                        bw.Write(RFData4(temp))
                    Case 5
                        bw.Write(DTData1(temp))
                    Case 6
                        bw.Write(DTData2(temp))
                End Select
            Next temp
            bw.Close()
            fs.Close()
            bw = Nothing
            fs = Nothing
            bFileError = False
        Catch ex As Exception
            ' A write failure shows a message, sets bFileError and ends the capture through the
            ' caller's error handling.
            MsgBox("File Storage Error", MsgBoxStyle.Critical, "File Error")
            bFileError = True
            If fs IsNot Nothing Then
                fs.Dispose()
            End If
            Throw
        End Try
    End Sub
    Private Sub ConvertFilesToSDF(ByVal Chan As Integer)
        Dim MyDir As Array
        Dim fsi As System.IO.FileInfo
        Dim MyPath As String = Me.s_StreamPath
        Dim FilePathArray() As String
        Dim objCollection() As System.IO.FileSystemInfo
        Dim ChanFiles() As String
        Dim passCount As Integer
        Dim TotalSamples As Integer
        Dim dirFileCount As Integer
        Dim cname As String = ""
        Select Case Chan
            Case 1
                cname = "RF1Data"
            Case 2
                cname = "RF2Data"
            Case 3
                cname = "RF3Data"
            Case 4
                cname = "RF4Data"
        End Select
        passCount = 0
        Dim strItemPath As String = MyPath
        dirFileCount = System.IO.Directory.GetFiles(strItemPath).Length
        If dirFileCount = 0 Then
            ErrorMsg = "Capture File Read Error"
            RaiseEvent ADCErrorCont()
        Else
            ReDim FilePathArray(dirFileCount - 1)    'Array to contain the file paths
            ReDim ChanFiles(dirFileCount - 1)    'Array to contain the file paths
            Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(MyPath)
            objCollection = di.GetFiles()
            MyDir = di.GetFiles()
            ' Scans follow file creation time, not the number in the name; a name sort would place
            ' RF1Data10 before RF1Data2.
            MyDir = objCollection.OrderBy(Function(f) f.CreationTime).ToArray
            For i As Integer = 0 To MyDir.Length - 1             'Loops through the file controls and adds the files
                fsi = MyDir(i)
                FilePathArray(i) = fsi.FullName
            Next
            Dim fileCount As Integer = FilePathArray.Length         'Number of file names in array
            Dim bArrayElementFound As Boolean = False
            For i As Integer = 0 To fileCount - 1
                ' The match is a substring test on the full path. The output name OSA_Capture_Chan
                ' plus a number does not contain the pattern, so it is not taken as a segment.
                ' Math channel files (DT1_, DT2_) never match.
                If (FilePathArray(i).Contains(cname)) Then
                    bArrayElementFound = True
                    ChanFiles(passCount) = FilePathArray(i)
                    passCount = passCount + 1
                End If
            Next
            ' With no matching file the list becomes empty, and SDFFileWrite then fails on
            ' FileList(0) before its Try, so the exception goes to the caller.
            ReDim Preserve ChanFiles(passCount - 1)
            TotalSamples = 0
            DetermineTotalSampleCount(ChanFiles, TotalSamples)
            'Write all the scans to file
            SDFFileWrite(Chan, ChanFiles, TotalSamples)
        End If
    End Sub
    ''' <summary>
    ''' Reads only each file's header and sums the point counts, e.g. 1500 + 1500 + 1000 = 4000. If
    ''' a file cannot be read, the error is raised and TotalSamples keeps the value passed in.
    ''' </summary>
    Private Sub DetermineTotalSampleCount(ByVal FileList() As String, ByRef TotalSamples As Integer)
        Dim inputFile As System.IO.FileStream
        Dim DReader As System.IO.BinaryReader
        Dim yinc As Double = 0                                                  'Waveform Y Increment (IEEE Format)
        Dim yorg As Double = 0                                                  'Y Axis starting point
        Dim xinc As Double = 0                                                  'Waveform X Increment (IEEE Format)
        Dim xorg As Double = 0                                                  'X Axis starting point
        Dim fsv As Double = 0                                                   'Full scale voltage
        Dim PointCount As Integer = 0
        Try
            PointCount = 0
            For i As Integer = 0 To FileList.Count - 1
                inputFile = New System.IO.FileStream(FileList(i), System.IO.FileMode.Open, System.IO.FileAccess.Read)    'Open the input file
                DReader = New System.IO.BinaryReader(inputFile)                                                           'New Binary File reader
                Dim trashbin As Integer = 0
                yinc = DReader.ReadDouble                               'Get the Y Increment
                yorg = DReader.ReadDouble                               'Get the Y Origin
                xinc = DReader.ReadDouble                               'Get the X Increment
                xorg = DReader.ReadDouble                               'Get the X Origin
                fsv = DReader.ReadDouble                                'Get the FSV
                PointCount = PointCount + DReader.ReadInt32             'Get Total Number of Points
                DReader.Close()
                inputFile.Close()
            Next
            TotalSamples = PointCount
            DReader = Nothing
            inputFile = Nothing
        Catch ex As Exception
            If inputFile IsNot Nothing Then
                inputFile.Close()
            End If
            DReader = Nothing
            inputFile = Nothing
            ErrorMsg = "File IO Error"
            RaiseEvent ADCErrorCont()
        End Try
    End Sub
    ''' <summary>
    ''' Output goes to OSA_Capture_Chan plus the channel number under s_StreamPath.
    ''' </summary>
    Public Sub SDFFileWrite(ByVal channel As Integer, ByVal FileList() As String, ByVal FullFileSamples As Integer)
        Dim MyFolder As String = Me.s_StreamPath
        Dim channelFile As String = "\OSA_Capture_Chan" & channel
        Dim fName As String = MyFolder & channelFile & ".sdf"
        Dim movingtime As Double = 0
        Dim XMovingTime As Double = 0
        Dim count As Integer = 0
        Dim passcount As Integer = 0
        Dim i As Integer = 1                                            'Used as a Counter
        Dim k As Integer = 0                                            'Used as a Counter
        Dim totalnumpts As Integer = 0                                  'Total Number of points from all scans
        Dim actualNumScans As Integer = 0                               'Total Number of scans captured
        Dim PointCount As Integer = 0                                   'Number of points in a scan file
        Dim TotalSamples As Integer = 0                                 'Number of points in the last scan file
        Dim delXabscissa As Double = 0                                  'Delta X abscissa value
        Dim abscissa_firstX As Double = 0                               'Initial X value
        Dim fullscale As Double = 0        'Full scale voltage measured on channel 1 (ADC only)
        Dim yValue1() As Int16                                              'Array of raw Y values in I2 format
        ReDim yValue1(1)                                                    'Resize the array by one
        Dim PointsCount As Integer = 0
        Dim currentfile As String
        bReadError = False
        BarMaxConvOut = FileList.Length
        BarValConvOut = 1
        RaiseEvent UpdateProgressBarFile()
        ' The last segment is the file named "Data" plus the file count, e.g. "Data3.bin" for
        ' three files, and its point count becomes lastScanPoints. If no name matches, the first
        ' file is used.
        currentfile = CStr(FileList.Length)
        For i = 0 To FileList.Length - 1
            If FileList(i).Contains("Data" + currentfile + ".bin") Then
                PointsCount = i
            End If
        Next
        ' These two reads must stay in this order. The first keeps only the last segment's count
        ' in TotalSamples. The second leaves yValue1 holding the first segment's samples for scan
        ' 0 and its count as BlockSize.
        ReadRawFileData(FileList(PointsCount), 1, delXabscissa, abscissa_firstX, PointCount, fullscale, yValue1)            'Read a data file to get some header data
        TotalSamples = PointCount
        ReadRawFileData(FileList(0), 1, delXabscissa, abscissa_firstX, PointCount, fullscale, yValue1)            'Read a data file to get some header data
        Me.BlockSize = PointCount                             'Set the total number of samples for the file
        Me.NumScans = FileList.Count                       'Set the Total number of scan read
        XMovingTime = 0
        ' The span is half the sample rate: a 1e-9 s interval gives 1 / 2e-9 = 500 MHz.
        movingtime = 1 / (2 * delXabscissa)
        Dim nTotalTime As Double = movingtime
        Try
            Dim fileName As String = fName
            oFile = CType(New SdfFile, SdfFile)                         'Create a new SDF object variable
            oFileHdr = CType(New SdfFileHdr, SdfFileHdr)                'Create a new SDF File Header object variable
            oMeasHdr = CType(New SdfMeasHdr, SdfMeasHdr)                'Create a new SDF Measurement Header object variable
            oDataHdr = CType(New SdfDataHdr, SdfDataHdr)                'Create a new SDF Data Header object variable
            oVectHdr = CType(New SdfVectHdr, SdfVectHdr)                'Create a new SDF VectorHeader object variable
            oChanHdr = CType(New SdfChanHdr, SdfChanHdr)                'Create a new SDF ChannelRange object variable
            oFile.Open(fileName, Access_type.access_replace)            'Open the SDF File. We want WRITE access
            If bReadError Then
                Throw New System.IO.IOException(ErrorMsg)
            End If
            'Set the Measurement Header Fields

            oMeasHdr.blockSize = BlockSize                              'Max number of points per scan
            oMeasHdr.zoomModeOn = BZoom                                 'Zoom flag
            oMeasHdr.spanFreq = movingtime                              'Span Frequency Hz
            oMeasHdr.centerFreq = 0                                     'Center Frequency set to 0 for this file
            oMeasHdr.measType = Measure_type.meas_timeDom               'Measurement type is Time DOMAIN (there is no provision for linear)
            oMeasHdr.realTime = True                                    'Real time measurement
            oMeasHdr.measTitle = ""                                     'Null string for the title
            'Set the Data header parameters
            oDataHdr.dataTitle = "Capture Time"                         'Call the title "Capture Time"
            oDataHdr.dataType = Data_type.viHTrace                      'This is the HORIZONTAL TRACE, data lies along a time/frequency axis
            oDataHdr.xUnit.SetUnit(Unit_type.unit_S)                    'Time Units
            oDataHdr.Domain = Domain.td_Time                            'Time Domain
            oDataHdr.num_of_points = BlockSize                          'Setup the number of points per scan
            oDataHdr.last_valid_index = oDataHdr.num_of_points - 1      'Set up the scan point indexes
            oDataHdr.abscissa_firstX = 0                                'Set the first time value
            oDataHdr.abscissa_deltaX = delXabscissa                     'Delta X axis value
            oDataHdr.XResolution_type = XResolution_type.xres_data      'Set how you want delta measured
            oDataHdr.ydata_type = Number_type.viReal                    'Real data values are stored in the file
            oDataHdr.yPerPoint = 1                                      'One Y value per X value
            oDataHdr.yIsComplex = BZoom                                 'This flag set to True in a zoom mode
            oDataHdr.scanData = True                                    'This indicates that there is a scan header record per scan
            oDataHdr.lastScanPoints = TotalSamples                      'Number of points in the last scan
            'Create the Vector Header parameters
            oVectHdr.set_the_CHANNEL_record(0, 0)                       'Populate the wVectorHdr array with the Channel Indexes 0 = Chan1, 1 = Chan2
            oVectHdr.set_the_CHANNEL_record(1, -1)                      'Populate the wVectorHdr array with the Channel Indexes 0 = Chan1, 1 = Chan2
            'The wPowerOfChannel Indexes 0 & 1 are used to zoom in through software.
            'The numbers stored in these arrays found in the array are indexes into the window
            oVectHdr.set_pwrOfChan(0, 48)                            'Set this element to 1 if zoom option enabled
            oVectHdr.set_pwrOfChan(1, 0)                            'Set this element to 1 if zoom option enabled
            oChanHdr.window.windowType = Window_type.windows_Transparent    'Setup a window definition for this file
            oChanHdr.window.wideBandCorr = 1                            'Needed but not used for this file
            oChanHdr.window.narrowBandCorr = 1                          'Needed but not used for this file
            oChanHdr.window.windowBandWidth = 1                         'Needed but not used for this file
            oChanHdr.window.windowCorrMode = Window_corr_mode.windCorr_norm 'Needed but not used for this file
            oChanHdr.pointNum = 1                                       'One point per sample
            ' Set the signal scale factor which converts between raw data values and the value in volts
            'Here 20 * log10(fullscale) = range in dB, fullscale / 32767 = volts per count
            Dim n1 As Double = fullscale
            Dim n2 As Int16 = 32767
            oChanHdr.range = CType(20 * Math.Log10(n1), Single)
            oChanHdr.channelScale = CType(n1 / n2, Double)
            'Now write the headers to the SDF file
            oFile.SdfMeasHdrs.Add(oMeasHdr)                             'Write out the Measurement Header to the file.
            oFile.SdfDataHdrs.Add(oDataHdr)                             'Write out the Data Header to the file.
            oFile.SdfVectHdrs.Add(oVectHdr)                             'Write out the Vector Header to the file.
            oFile.SdfChanHdrs.Add(oChanHdr)                             'Write out the Channel Range Info
            '*********************SDF Writes*********************************
            Dim time As Double = BlockSize * delXabscissa               'Find the total Time in the block
            CreateScanBig(NumScans)                                    'Setup the header for total number of scan to be written
            'Now write the first scan of points to the file
            Dim total As Long = BlockSize                             'For each trace we write the total number of points along the X axis
            ' Scan 0 is written from the samples already read from FileList(0) above, which is why
            ' the loop starts at 1.
            oFile.SdfYData.Scan = 0                                     'Set the current file scan to the current acquired scan index
            oFile.SdfYData.Write(total, yValue1)                        'Write the points in from the variant array
            ReDim yValue1(1)                      'Resize the array by one
            'Now loop through the remaining scan files and write each one to the file
            For i = 1 To NumScans - 1
                If Status = StatusValues.Stopping Then
                    dataValid = False
                    oFile.Close()                                                                   'Close the SDF File
                    Exit Sub        'If user selected stop then get out now cancel picture
                End If
                BarValConvOut = i
                RaiseEvent UpdateProgressBarFile()
                ReadRawFileData(FileList(i), 1, delXabscissa, abscissa_firstX, PointCount, fullscale, yValue1)            'Read a data file
                If bReadError Then
                    Throw New System.IO.IOException(ErrorMsg)
                End If
                oFile.SdfYData.Scan = i                                 'Set the scan number
                ' Each later scan writes its own length, so the shorter last segment matches
                ' lastScanPoints.
                oFile.SdfYData.Write(yValue1.Length, yValue1)           'Update the variables for this scan
                ' ExitRead is checked only after a scan has been written. Leaving here, or on a
                ' stop, skips the final progress update.
                If ExitRead Then
                    oFile.Close()                                                                   'Close the SDF File
                    Exit Sub        'If user selected stop then get out now cancel picture
                End If
            Next
            oFile.Close()                                                                   'Close the SDF File
            ReDim yValue1(1)                      'Resize the array by one
            If Status = StatusValues.Stopping Then
                dataValid = False
                Exit Sub
            End If
            BarValConvOut = BarMaxConvOut
            RaiseEvent UpdateProgressBarFile()
        Catch ex As Exception
            MsgBox("Error Writing VSA  File", MsgBoxStyle.Critical, "File Error")
            ErrorMsg = "Error Writing VSA File"
            ErrorFlag = True
            oFile.Close()                                                                   'Close the SDF File
        End Try
    End Sub
    ''' <summary>
    ''' Reads one segment file into DataV as counts relative to FsV. On an exception the error is
    ''' raised through ADCErrorCont and DataV keeps whatever it held when the read stopped.
    ''' </summary>
    Private Sub ReadRawFileData(ByVal FileName As String, ByRef Chan As Integer, ByRef SampleInterval As Double, ByRef XOrigin As Double, ByRef TotalSamples As Integer, ByRef FsV As Double, ByRef DataV() As Int16)
        Dim inputFile As System.IO.FileStream
        Dim DReader As System.IO.BinaryReader
        Dim yinc As Double = 0                                                  'Waveform Y Increment (IEEE Format)
        Dim xinc As Double = 0                                                  'Waveform X Increment (IEEE Format)
        Dim yorg As Double = 0                                                  'Y Axis starting point
        Dim xorg As Double = 0                                                  'X Axis starting point
        Dim PointCount As Integer = 0                                           'Total Points in the file
        ReDim DataV(1)                                                    'Resize the array by one
        Dim SampleX As Int16 = 0                                                'Raw data X value (could be current value or delta value)
        Dim SampleY As Double = 0                                               'Raw data Y value  (could be current value or delta value)
        Try
            inputFile = New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)    'Open the input file
            DReader = New System.IO.BinaryReader(inputFile)                                                           'New Binary File reader
            Dim trashbin As Integer = 0
            yinc = DReader.ReadDouble                               'Get the Y Increment
            yorg = DReader.ReadDouble                               'Get the Y Origin
            xinc = DReader.ReadDouble                               'Get the X Increment
            xorg = DReader.ReadDouble                               'Get the X Origin
            FsV = DReader.ReadDouble                                'Get the FSV
            PointCount = DReader.ReadInt32                          'Get Total Number of Points
            TotalSamples = PointCount
            ' Chan is always returned as 1, whatever the file holds.
            Chan = 1
            SampleInterval = xinc
            XOrigin = xorg
            ReDim DataV(PointCount - 1)                             'Reset the read voltage sample values
            For i As Integer = 0 To (PointCount - 1)                'Cycles through the values
                SampleX = DReader.ReadInt16
                ' Raw codes become volts, then a fraction of FsV scaled to 32767. Example: raw
                ' 1000 x 1e-4 + 0 = 0.1 V, and with FsV 0.8 that is 0.1 / 0.8 x 32767, stored as 4096. A
                ' value above +FsV gives more than 32767, which does not fit Int16, so CShort
                ' throws and the read is reported as "File IO Error". An FsV of zero also throws.
                SampleY = SampleX * yinc + yorg
                DataV(i) = (CShort(SampleY / FsV * 32767)) 'Scale to Maximum value converter 214 or 16383 AKA fullscale
            Next
            DReader.Close()
            inputFile.Close()
            DReader = Nothing
            inputFile = Nothing
        Catch ex As Exception
            If inputFile IsNot Nothing Then
                inputFile.Close()
            End If
            bReadError = True
            DReader = Nothing
            inputFile = Nothing
            ErrorMsg = "File IO Error"
            RaiseEvent ADCErrorCont()
        End Try
    End Sub
    ''' <summary>
    ''' last_scan_index is zero-based, so 3 scans give indices 0 to 2. It attaches to the current
    ''' oFile, so it must be called after that file is created.
    ''' </summary>
    Public Sub CreateScanBig(ByVal nScans As Long)
        Dim oScanBig As SdfScanBig                          'Class variable to hold mail SDF vect object
        oScanBig = CType(New SdfScanBig, SdfScanBig)        'Create a new SDF object variable
        oScanBig.num_of_scan = CInt(nScans)                 'Total Scans
        oScanBig.last_scan_index = nScans - 1
        oFile.SdfScanBig = oScanBig                         'Pass object to the file
    End Sub
    ''' <summary>
    ''' Converts every RF1 to RF4 segment group found in ConvFilePath; math channel files are
    ''' ignored. SetCurrentDirectory changes the directory for the whole process.
    ''' </summary>
    Public Sub ManConvertFiles()
        Dim FilePath As String
        Dim MyDir As Array
        Dim MyFolder As String = ConvFilePath
        Dim FilePathArray() As String
        Dim objCollection() As System.IO.FileSystemInfo
        Dim dirFileCount As Integer
        Dim tmp As String = ""
        Dim RF1Files() As String
        Dim RF2Files() As String
        Dim RF3Files() As String
        Dim RF4Files() As String
        Dim RF1FilesCount As Integer = 0
        Dim RF2FilesCount As Integer = 0
        Dim RF3FilesCount As Integer = 0
        Dim RF4FilesCount As Integer = 0
        Dim SamplesRF1 As Integer
        Dim SamplesRF2 As Integer
        Dim SamplesRF3 As Integer
        Dim SamplesRF4 As Integer
        Dim fsi As System.IO.FileInfo
        FilePath = MyFolder
        s_StreamPath = MyFolder                  'SDFFileWrite writes the SDF files beside the segments
        System.IO.Directory.SetCurrentDirectory(MyFolder)
        dirFileCount = System.IO.Directory.GetFiles(FilePath).Length
        If dirFileCount = 0 Then
            ErrorMsg = "No Files Present in Directory"
            RaiseEvent ADCErrorCont()
        Else
            ReDim FilePathArray(dirFileCount - 1)    'Array to contain the file paths
            ' Each group array has room for every file plus one and is trimmed to its count below.
            ' An empty group becomes a zero-length array and is skipped by its found flag.
            ReDim RF1Files(dirFileCount)    'Array to contain the file paths
            ReDim RF2Files(dirFileCount)
            ReDim RF3Files(dirFileCount)
            ReDim RF4Files(dirFileCount)
            Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(MyFolder)
            objCollection = di.GetFiles()
            MyDir = di.GetFiles()
            MyDir = objCollection.OrderBy(Function(f) f.CreationTime).ToArray
            For i As Integer = 0 To MyDir.Length - 1             'Loops through the file controls and adds the files
                fsi = MyDir(i)
                FilePathArray(i) = fsi.FullName
            Next
            Dim fileCount As Integer = FilePathArray.Length         'Number of file names in array
            Dim bArrayElementFound1 As Boolean = False
            Dim bArrayElementFound2 As Boolean = False
            Dim bArrayElementFound3 As Boolean = False
            Dim bArrayElementFound4 As Boolean = False
            For i As Integer = 0 To fileCount - 1
                If (FilePathArray(i).Contains("RF1Data")) Then
                    bArrayElementFound1 = True
                    RF1Files(RF1FilesCount) = FilePathArray(i)
                    RF1FilesCount = RF1FilesCount + 1
                End If
                If (FilePathArray(i).Contains("RF2Data")) Then
                    bArrayElementFound2 = True
                    RF2Files(RF2FilesCount) = FilePathArray(i)
                    RF2FilesCount = RF2FilesCount + 1
                End If
                If (FilePathArray(i).Contains("RF3Data")) Then
                    bArrayElementFound3 = True
                    RF3Files(RF3FilesCount) = FilePathArray(i)
                    RF3FilesCount = RF3FilesCount + 1
                End If
                If (FilePathArray(i).Contains("RF4Data")) Then
                    bArrayElementFound4 = True
                    RF4Files(RF4FilesCount) = FilePathArray(i)
                    RF4FilesCount = RF4FilesCount + 1
                End If
            Next
            ReDim Preserve RF1Files(RF1FilesCount - 1)
            ReDim Preserve RF2Files(RF2FilesCount - 1)
            ReDim Preserve RF3Files(RF3FilesCount - 1)
            ReDim Preserve RF4Files(RF4FilesCount - 1)
            ' VSAConverted is raised once after all groups, and not at all when no group file
            ' exists.
            If (RF1FilesCount + RF2FilesCount + RF3FilesCount + RF4FilesCount) < 1 Then
                ErrorMsg = "No Valid Files Present in Directory"
                RaiseEvent ADCErrorCont()
            Else

                If bArrayElementFound1 Then
                    SamplesRF1 = 0
                    DetermineTotalSampleCount(RF1Files, SamplesRF1)
                    SDFFileWrite(1, RF1Files, SamplesRF1)
                End If
                If bArrayElementFound2 Then
                    SamplesRF2 = 0
                    DetermineTotalSampleCount(RF2Files, SamplesRF2)
                    SDFFileWrite(2, RF2Files, SamplesRF2)
                End If
                If bArrayElementFound3 Then
                    SamplesRF3 = 0
                    DetermineTotalSampleCount(RF3Files, SamplesRF3)
                    SDFFileWrite(3, RF3Files, SamplesRF3)
                End If
                If bArrayElementFound4 Then
                    SamplesRF4 = 0
                    DetermineTotalSampleCount(RF4Files, SamplesRF4)
                    SDFFileWrite(4, RF4Files, SamplesRF4)
                End If
                RaiseEvent VSAConverted()
            End If
        End If
    End Sub
End Class
