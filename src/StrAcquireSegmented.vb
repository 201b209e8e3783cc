''' <summary>
''' Captures every segment of a segmented acquisition and writes one RF file and one detector file
''' per segment and per detector trace. Results are reported through events and the ErrorFlagL,
''' ErrorMessage, ProgMax and ProgVal properties.
''' </summary>
Public Class StrAcquireSegmented
    Private RFDataA() As Int16 = New Int16(1) {}
    Private RFDataB() As Int16 = New Int16(1) {}
    Private DETDataA() As Int16 = New Int16(1) {}
    Private DETDataB() As Int16 = New Int16(1) {}
    Private RFPoints As Integer = 1
    Private DETPoints As Integer = 1
    Private YInc As Double = 0.0
    Private XInc As Double = 0.0
    Private YOrg As Double = 0.0
    Private XOrg As Double = 0.0
    Private TTag As Double = 0.0
    Private YIncDet As Double = 0.0
    Private XIncDet As Double = 0.0
    Private YOrgDet As Double = 0.0
    Private XOrgDet As Double = 0.0
    Private TTagDet As Double = 0.0
    Private RFFileName As String = ""
    Private DETFileName As String = ""
    Private bRetrievedAParams As Boolean = False
    Private bRetrievedBParams As Boolean = False
    Private Xaxis() As Double = New Double(1) {}
    Private ErrorFlag As Boolean = False
    Private ErrorMsg As String

    ' Public Events
    Public TimeOutSetAcqStr As Long
    ' Raised as a confirmation once the Acquisition is completed in Run Mode
    Public Event AcqCompleted()
    Public Event ADCError()
    Public Event TimeoutEvt()
    Public Event DataTransferred()
    Public Event UpdateProgress()
    Public BarMaxOut, BarValOut As Integer
    Private LocalSamplePoints As Integer = 0
    Private LocalSamplePointsDet As Integer = 0
    Private TimeTagList() As String = New String(0) {}
    Private XaxisBuiltFlag As Boolean = False
    Private XaxisDetBuiltFlag As Boolean = False
    Private bFileError As Boolean = False


    ' Set the Timeout value before Acquiring
    Public WriteOnly Property TimeOutL() As Long
        Set(ByVal value As Long)
            ' Acquire reads this value as milliseconds. For example, 5000 sets the deadline 5 s
            ' after Acquire starts.
            TimeOutSetAcqStr = value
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

    Public ReadOnly Property ProgMax() As Integer
        Get
            Return BarMaxOut
        End Get
    End Property

    Public ReadOnly Property ProgVal() As Integer
        Get
            Return BarValOut
        End Get
    End Property

    ' Public method to start the Acquisition
    Public Sub Acquire()
        ACQStatus = AcqStatusValues.Running
        bOVFire = False
        dataValid = False
        ErrorFlag = False
        ErrorMsg = ""
        dataValid = False

        Dim AcqTimeForTimeout As DateTime
        Dim tempAcqTime As Long
        Dim bTimeOutFired As Boolean = False
        XaxisBuiltFlag = False
        XaxisDetBuiltFlag = False
        tempAcqTime = TimeOutSetAcqStr
        ' The deadline is fixed before AcquireSignal runs, so it covers the whole completion poll
        ' and not each single query.
        AcqTimeForTimeout = Now.AddMilliseconds(tempAcqTime)
        If Status = StatusValues.Stopping Then
            ' If the status is stopping, exit out of the Acquire method immediately
            dataValid = False
            Exit Sub
        Else
            ' bTimeOutFired is set by reference. ReadScopeData then reports the timeout instead of
            ' reading data.
            AcquireSignal(AcqTimeForTimeout, bTimeOutFired)
            If Status = StatusValues.Stopping Then
                dataValid = False
                Exit Sub
            Else
                'Read and display the data from the scope and it is allowed to do so.
                If bReadData Then
                    ReadScopeData(bTimeOutFired)
                End If
                ' ACQStatus is set back to Idle only here. The two early exits above leave it
                ' Running.
                ACQStatus = AcqStatusValues.Idle
            End If
        End If
    End Sub

    ' Do the Acquisition of work in this Acquire method
    Private Sub AcquireSignal(ByVal AcqTimeForTimeout As DateTime, ByRef bTimeOutFired As Boolean)
        Dim strText As String
        Dim intDigiDone As Integer
        Try
            strText = "" : bReadData = False
            If bUseDigitize = True Then
                ' Use digitize for acquiring the data
                oSC.WriteString(":DIG")
                oSC.WriteString("*OPC?")
                strText = oSC.ReadString
                bReadData = True
            Else
                ' Send and read setup_description variable. String of text that contains recent configuration info
                oSC.WriteString(":ADER?")
                strText = oSC.ReadString
                oSC.WriteString(":SINGLE") ' Start Acq
                intDigiDone = 0 ' set local var
                '** ;ADER? query reads for completion when &FFF is written to ADER register.                    
                oSC.WriteString(":ADER?") 'Check the status of the Acq
                ' The reply is converted implicitly to Integer. A non-numeric reply throws and is
                ' reported as TimeoutEvt.
                intDigiDone = oSC.ReadString 'Read Acq Complete
                ' The loop ends only on a reply of exactly 1, a stop request, or the deadline.
                While intDigiDone <> 1 'Read waveform until complete
                    oSC.WriteString(":ADER?") 'Check the status of the Acq
                    intDigiDone = oSC.ReadString 'Read Acq complete
                    ' If stop button is pressed, then exit the while loop immediately.
                    ' The Status (enumerator) is updated asynchronously with the STOP Button control
                    ' Check for Timeout and exit out of while loop if occurred
                    If Status = StatusValues.RequestChange OrElse Status = StatusValues.Stopping Then
                        ' Returns before bReadData is set and before AcqCompleted is raised, so
                        ' nothing is read for this acquisition.
                        oSC.WriteString(":STOP")
                        dataValid = False
                        Exit Sub
                    ElseIf Now > AcqTimeForTimeout Then
                        bTimeOutFired = True
                        ' A timeout still falls through to bReadData = True but not to AcqCompleted.
                        ' The timeout itself is reported later by ReadScopeData as "Signal Timeout".
                        Exit While
                    End If
                End While
                bReadData = True
            End If
            ' If an acquisition ended normally
            If Not bTimeOutFired Then RaiseEvent AcqCompleted()
        Catch ex As Exception
            ' Every exception here, including instrument I/O and conversion errors, is reported as
            ' TimeoutEvt and not as ADCError.
            bReadData = False
            ' Trigger Timeout event
            RaiseEvent TimeoutEvt()
        End Try
    End Sub

    ' Read the data from the scope into an Array
    Private Sub ReadScopeData(ByVal timeOutFlag As Boolean)
        ' Clear the A and B Record Flags as they are going to hold different records                
        bRetrievedAParams = False
        bRetrievedBParams = False

        ' Read and display the data from the scope only if the Acquire was not timed out
        If Not timeOutFlag Then
            ' Loop through the scope to read the data into an array
            Try
                BarMaxOut = nbrSegments
                BarValOut = 1
                RaiseEvent UpdateProgress()
                ' With ALL OFF, each :WAV:DATA? returns only the segment selected by
                ' :ACQ:SEGM:IND.
                oSC.WriteString(":WAV:SEGM:ALL OFF")
                Dim XArray() As Double = New Double((nbrSegments - 1)) {}
                Dim tFoundWarningDt1, tFoundWarningDt2 As Boolean

                tFoundWarningDt1 = False
                tFoundWarningDt2 = False

                ' Scope segment numbers are 1-based, so the scope is always addressed with
                ' segIndex + 1.
                For segIndex As Integer = 0 To nbrSegments - 1 Step 1
                    If Status = StatusValues.Stopping Then
                        dataValid = False
                        Exit Sub
                    End If
                    ' Reading :WAV Commands needs to be SLOW. If this is not done, code jumps this step
                    If ShowDT1 Then
                        ' DT1Map picks the RF channel and DETChan 1 fixes the detector source to
                        ' FUNC2. A segment is stored only when the matching ShowRF flag is on.
                        Select Case DT1Map
                            Case 1
                                If ShowRF1 Then
                                    GetRFAndDetData(1, 1, segIndex + 1)
                                    ' Must directly follow GetRFAndDetData for the same DETChan.
                                    ' The store reads the shared scaling fields, point counts and
                                    ' file names, which the next Get call overwrites.
                                    StoreSegmentToFile(1, segIndex + 1)
                                End If
                            Case 2
                                If ShowRF2 Then
                                    GetRFAndDetData(2, 1, segIndex + 1)
                                    StoreSegmentToFile(1, segIndex + 1)
                                End If
                            Case 3
                                If ShowRF3 Then
                                    GetRFAndDetData(3, 1, segIndex + 1)
                                    StoreSegmentToFile(1, segIndex + 1)
                                End If
                            Case 4
                                If ShowRF4 Then
                                    GetRFAndDetData(4, 1, segIndex + 1)
                                    StoreSegmentToFile(1, segIndex + 1)
                                End If
                        End Select
                    End If
                    If ShowDT2 Then
                        Select Case DT2Map
                            Case 1
                                If ShowRF1 Then
                                    GetRFAndDetData(1, 2, segIndex + 1)
                                    StoreSegmentToFile(2, segIndex + 1)
                                End If
                            Case 2 ' channel 2
                                If ShowRF2 Then
                                    GetRFAndDetData(2, 2, segIndex + 1)
                                    StoreSegmentToFile(2, segIndex + 1)
                                End If
                            Case 3
                                If ShowRF3 Then
                                    GetRFAndDetData(3, 2, segIndex + 1)
                                    StoreSegmentToFile(2, segIndex + 1)
                                End If
                            Case 4
                                If ShowRF4 Then
                                    GetRFAndDetData(4, 2, segIndex + 1)
                                    StoreSegmentToFile(2, segIndex + 1)
                                End If
                        End Select
                    End If
                    ' Progress is reported every fifth segment. segIndex 0, 5 and 10 give values
                    ' 1, 6 and 11, and the value is set to the maximum after the loop.
                    If (segIndex Mod 5 = 0) Then
                        BarValOut = segIndex + 1
                        RaiseEvent UpdateProgress()
                    End If
                    ' Overvoltage stops the loop after the current segment. DataTransferred is not
                    ' raised, and dataValid stays False from Acquire, but files already written
                    ' remain.
                    If bOVFire Then Exit Sub
                Next segIndex

                BarValOut = BarMaxOut
                RaiseEvent UpdateProgress()
                'Set Data Valid
                RaiseEvent DataTransferred()
                dataValid = True
            Catch ex As Exception
                ' Any failure while reading or converting instrument data ends the whole segment
                ' loop.
                dataValid = False
                ' Trigger ADC Error event for no signal (DC)
                ErrorMsg = "Error Collecting Data: " & ex.Message
                ErrorFlag = True
                RaiseEvent ADCError()
            End Try
        Else
            ' Raise the ADC Error Event 
            dataValid = False
            ErrorMsg = "Signal Timeout"
            ErrorFlag = True
            RaiseEvent ADCError()
        End If
    End Sub

    ' Get Detector and RF data and store in memory 
    Private Sub GetRFAndDetData(ByVal RFChan As Integer, ByVal DETChan As Integer, ByVal SegNum As Integer)
        Dim strX, strXOrg, strTT As String
        Dim strY As String = ""
        Dim strYor As String = ""
        Dim yMaxRF, yMinRF As Double
        Dim data() As Short
        Dim RFString, DetString As String

        strX = ""
        strY = ""
        strXOrg = ""
        strTT = ""
        strYor = ""
        yMaxRF = -100
        yMinRF = 100

        ReDim data(1)
        RFString = "" : DetString = ""
        ' Setting Channel Numbers for RF
        Select Case RFChan
            Case 1
                RFString = "CHAN1"
            Case 2
                RFString = "CHAN2"
            Case 3
                RFString = "CHAN3"
            Case 4
                RFString = "CHAN4"
        End Select

        ' Setting Channel Numbers for Detector and setting file names
        Select Case DETChan
            Case 1
                DetString = "FUNC2"
                ' Example: segment 3 on detector trace 1 gives RFAData3 and DETAData3, and trace 2
                ' gives RFBData3 and DETBData3.
                RFFileName = "RFAData" & SegNum
                DETFileName = "DETAData" & SegNum
            Case 2
                DetString = "FUNC4"
                RFFileName = "RFBData" & SegNum
                DETFileName = "DETBData" & SegNum
        End Select

        ' Set up the Waveform for Read - RF Data
        oSC.WriteString(":WAV:SOUR " & RFString)
        ' WORD with LSBF gives 16-bit little-endian samples, which must match the I2 block read
        ' below.
        oSC.WriteString(":WAV:FORM WORD")
        oSC.WriteString(":WAV:BYT LSBF")
        ' Send command to set active segment to current loop index and read tt
        oSC.WriteString(":ACQ:SEGM:IND " & SegNum)

        oSC.WriteString(":WAV:YINC?")
        strY = oSC.ReadString
        YInc = CDbl(strY)
        oSC.WriteString(":WAV:YOR?")
        strYor = oSC.ReadString
        YOrg = CDbl(strYor)
        oSC.WriteString(":WAV:XINC?")
        strX = oSC.ReadString
        XInc = CDbl(strX)
        oSC.WriteString(":WAV:XOR?")
        strXOrg = oSC.ReadString
        XOrg = CDbl(strXOrg)
        oSC.WriteString(":WAV:POIN?")
        ' Converted implicitly from the reply string. StoreSegmentToFile writes this many samples,
        ' so the data block must hold at least this many values.
        RFPoints = oSC.ReadString

        '' Read RF Timetag
        oSC.WriteString(":WAV:SEGM:TTAG?")
        strTT = oSC.ReadString
        TTag = CDbl(strTT)

        ' Acquire the Data from the scope
        oSC.WriteString(":WAV:DATA?")
        ReDim data(0 To (RFPoints - 1))
        data = DirectCast(oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False), Int16())
        yMaxRF = data.Max
        yMinRF = data.Min
        ' Only the RF trace is checked. bOVFire is cleared only in Acquire, so once set, every
        ' later call in the same acquisition raises ADCError again.
        If ((yMaxRF >= 30720) Or (yMinRF < -32736)) Then
            bOVFire = True
        End If
        If bOVFire Then
            ' ErrorFlag, ErrorMsg and the event report the overvoltage.
            ErrorFlag = True
            ErrorMsg = "Channel Over Voltage"
            RaiseEvent ADCError()
        End If

        Select Case DETChan
            Case 1
                ReDim RFDataA(0 To data.Length - 1)
                RFDataA = data
            Case 2
                ReDim RFDataB(0 To data.Length - 1)
                RFDataB = data
        End Select
        ReDim data(1)
        ' Set up the Waveform for Read - Detector Data
        oSC.WriteString(":WAV:SOUR " & DetString)
        oSC.WriteString(":WAV:FORM WORD")
        oSC.WriteString(":WAV:BYT LSBF")

        ' The segment index is sent again after the source switches to the detector function,
        ' before its scaling and time tag are queried.
        oSC.WriteString(":ACQ:SEGM:IND " & SegNum)
        oSC.WriteString(":WAV:YINC?")
        strY = oSC.ReadString
        YIncDet = CDbl(strY)
        oSC.WriteString(":WAV:YOR?")
        strYor = oSC.ReadString
        YOrgDet = CDbl(strYor)
        oSC.WriteString(":WAV:XINC?")
        strX = oSC.ReadString
        XIncDet = CDbl(strX)
        oSC.WriteString(":WAV:XOR?")
        strXOrg = oSC.ReadString
        XOrgDet = CDbl(strXOrg)
        oSC.WriteString(":WAV:POIN?")
        DETPoints = oSC.ReadString

        '' Read Detector Timetag
        oSC.WriteString(":WAV:SEGM:TTAG?")
        strTT = oSC.ReadString
        TTagDet = CDbl(strTT)

        oSC.WriteString(":WAV:DATA?")
        ReDim data(0 To (DETPoints - 1))
        data = DirectCast(oSC.ReadIEEEBlock(VisaComLib.IEEEBinaryType.BinaryType_I2, False, False), Int16())
        Select Case DETChan
            Case 1
                ReDim DETDataA(0 To data.Length - 1)
                DETDataA = data
            Case 2
                ReDim DETDataB(0 To data.Length - 1)
                DETDataB = data
        End Select
        ReDim data(1)
    End Sub

    Private Sub StoreSegmentToFile(ByVal DETChan As Integer, ByVal SegNum As Integer)
        Dim writer As System.IO.BinaryWriter = Nothing
        Dim stream As System.IO.FileStream = Nothing
        Dim i As Integer
        Dim path As String
        ' FileMode.Create overwrites files of the same name. A new acquisition therefore replaces
        ' earlier segment files in newpath.
        path = newpath
        Dim RFFile, DETFile As String
        RFFile = ""
        DETFile = ""
        ' Open the file
        RFFile = path & "\" & RFFileName & ".bin"
        DETFile = path & "\" & DETFileName & ".bin"
        ' Write to the file
        Dim dataStartPoint As Integer = 16

        Dim Time1 As DateTime = Now
        ' The real time tag, as the scope reports it, is stored for each segment.

        Try
            Dim tFileName As String
            tFileName = RFFile
            ' Write the file name, number of segments and RF channel
            stream = New System.IO.FileStream(tFileName, IO.FileMode.Create, IO.FileAccess.Write)
            writer = New System.IO.BinaryWriter(stream)
            'Write YInc,YOrg, XInc ,Xorg, TTag and Nb of Sample points into the file
            writer.Write(YInc)
            writer.Write(YOrg)
            writer.Write(XInc)
            writer.Write(XOrg)
            writer.Write(TTag)
            writer.Write(RFPoints)
            ' If the stored array is shorter than RFPoints, the write throws. The file is then
            ' left partial and the error is reported as a file error.
            For i = 0 To RFPoints - 1 Step 1
                If DETChan = 1 Then
                    writer.Write(RFDataA(i))
                Else
                    writer.Write(RFDataB(i))
                End If
            Next
            writer.Close()
            stream.Close()

            tFileName = DETFile
            ' Write the file name, number of segments and RF channel
            stream = New System.IO.FileStream(tFileName, IO.FileMode.Create, IO.FileAccess.Write)
            writer = New System.IO.BinaryWriter(stream)
            'Write YInc,YOrg, XInc ,Xorg, TTag and Nb of Sample points into the file
            writer.Write(YIncDet)
            writer.Write(YOrgDet)
            writer.Write(XIncDet)
            writer.Write(XOrgDet)
            writer.Write(TTagDet)
            writer.Write(DETPoints)
            For i = 0 To DETPoints - 1 Step 1
                If DETChan = 1 Then
                    writer.Write(DETDataA(i))
                Else
                    writer.Write(DETDataB(i))
                End If
            Next
            writer.Close()
            stream.Close()
            writer = Nothing
            stream = Nothing
            bFileError = False

        Catch ex As Exception
            ' Raise error message and Set File error flag
            MsgBox("File Storage Error", MsgBoxStyle.Critical, "File Error")
            ' bFileError is reset on each successful store, so it reflects only the last segment
            ' written. The error is passed on and ends the segment loop.
            bFileError = True
            Throw
        Finally
            If writer IsNot Nothing Then writer.Close()
            If stream IsNot Nothing Then stream.Close()
        End Try

    End Sub

End Class
