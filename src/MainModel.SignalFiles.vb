' Saves and restores the model's signal data. Captured channel waveforms are written as an SDF
' file through the AgtSdf5xLib library or as a CSV listing. Derived result traces are written as
' X,Y rows, and binary recordings are read back into the channel and detector arrays. All of this
' works on shared fields of the partial class, such as CH1Data to CH4Data, fullScale1 to
' fullScale4, sampleInterval and CHDataX, so a read fills the same arrays that a later write or
' ProcessData uses. The public IMainModel methods at the end forward to these writers and readers;
' RecallRecordingFile reads the RF file, then the detector file, then sets display flags and
' starts processing.
Imports System.IO
Imports System.Environment
Imports CenterSpace.NMath.Core
Imports PresentationLayer_RADAR_Analyzer

Partial Public Class MainModel
    Implements IMainModel

    ''' <summary>
    ''' Writes one channel as an SDF time record. It picks the channel's samples and full-scale
    ''' voltage and converts them to 16-bit counts. It then fills measurement, data, vector and
    ''' channel headers, attaches a single scan and writes the counts. Exceptions raised inside the
    ''' Try are posted through UpdateErrorStatus, and oFile is closed.
    ''' </summary>
    Private Sub SDFFileWriteRecording(ByVal channel As Integer, ByVal FileName As String)
        Dim measXBycut As Boolean = False
        Dim iBlocksize As Integer = 1
        Dim spanHertz As Double
        Dim sFile As String = ""
        Dim pathToStoreFile As String = newpath
        Dim FileNameRecording As String = pathToStoreFile + "\OSA_Capture_Chan" + CStr(channel) + ".sdf"

        Dim centerFreq As Integer = 0
        Dim chan As Integer = 1
        Dim pts As Integer = 0
        Dim numScansToRetrieve As Long = 0
        Dim deltax As Double = 0
        Dim firstXvalue As Double = 0
        Dim maxyScaled As Double = 0
        Dim iMaxY As Short = 0
        Dim yDataScaled(1) As Short
        ' pts is still 0 here, so this array is empty; it is reallocated to the real length once
        ' the channel has been chosen.
        yDataScaled = New Short((pts - 1)) {}
        chan = channel

        deltax = sampleInterval
        ' CHDataX must hold at least one element, or this line throws before the Try. The header
        ' below sets its own first X to 0 instead of using this value.
        firstXvalue = CHDataX(0)

        Dim yDataVY(1) As Double
        Dim SignalPath As Double = 0

        ' Only channels 1 to 4 are matched. Assigning the channel field replaces the ReDim
        ' allocation, so yDataVY then refers to that field's array. Any other channel number
        ' leaves the two-element placeholder and a zero full scale.
        Select Case channel
            Case 1
                ReDim yDataVY(CH1Data.Length - 1)
                yDataVY = CH1Data
                SignalPath = fullScale1
            Case 2
                ReDim yDataVY(CH2Data.Length - 1)
                yDataVY = CH2Data
                SignalPath = fullScale2
            Case 3
                ReDim yDataVY(CH3Data.Length - 1)
                yDataVY = CH3Data
                SignalPath = fullScale3
            Case 4
                ReDim yDataVY(CH4Data.Length - 1)
                yDataVY = CH4Data
                SignalPath = fullScale4
        End Select
        ' The record length is taken from the selected channel array, so the scaled buffer and the
        ' header point count both follow it.
        pts = yDataVY.Length
        maxyScaled = SignalPath
        ReDim yDataScaled(pts - 1)

        Dim i As Integer = 0
        Dim yVALOrig As Double = 0

        For i = 0 To pts - 1
            yVALOrig = yDataVY(i)
            ' Each sample is scaled to signed 16-bit counts relative to the channel's full-scale
            ' voltage. For example, 0.5 V on a 2.0 V full scale gives 0.5 / 2.0 * 32768 = 8192.
            ' The result goes into a Short, so counts outside its range are held at its limits.
            ' This loop runs before the Try, so nothing here catches a conversion error.
            yDataScaled(i) = CShort(Math.Max(-32768, Math.Min(32767, CInt(yVALOrig / maxyScaled * 32768))))
        Next i

        pts = yDataVY.Length
        iBlocksize = 1
        Dim fSpan As Double = 0
        ' The span is the Nyquist frequency of the sample rate. With deltax = 1e-9 s, 1 / (2 *
        ' 1e-9) gives a span of 500 MHz.
        spanHertz = 1 / (2 * deltax)
        fSpan = spanHertz

        Try

            Dim FileName1 As String

            FileName1 = FileName

            ' The SDF objects are class fields rather than locals, which lets the Catch close
            ' oFile. Each call replaces them with new instances before any header is filled.
            oFile = New AgtSdf5xLib.SdfFileClass
            oFileHdr = New AgtSdf5xLib.SdfFileHdrClass
            oMeasHdr = New AgtSdf5xLib.SdfMeasHdrClass
            oDataHdr = New AgtSdf5xLib.SdfDataHdrClass
            oVectHdr = New AgtSdf5xLib.SdfVectHdrClass
            oChanHdr = New AgtSdf5xLib.SdfChanHdrClass

            oFile.Open(FileName1, CType(2, AgtSdf5xLib.Access_type))

            'Assign MeasHeader Properties
            oMeasHdr.blockSize = pts
            ' measXBycut is False throughout, so the record is marked as not zoomed. Further down,
            ' the same flag marks the Y data as real rather than complex.
            oMeasHdr.zoomModeOn = measXBycut
            oMeasHdr.spanFreq = fSpan
            oMeasHdr.centerFreq = CDbl(0)
            oMeasHdr.measType = AgtSdf5xLib.Measure_type.SDF_TIME_MEAS
            oMeasHdr.realTime = True
            oMeasHdr.measTitle = ""

            'Assign Data Header Properties
            oDataHdr.dataTitle = "Capture Time"
            ' The record is declared as time-domain data with seconds on the X axis, which matches
            ' deltax being the sample interval.
            oDataHdr.dataType = AgtSdf5xLib.Data_type.SDF_TIME
            oDataHdr.xUnit.SetUnit(AgtSdf5xLib.Unit_type.SDF_UNIT_SECONDS)
            oDataHdr.Domain = AgtSdf5xLib.Domain.SDF_SINGLE_DOMAIN

            ' The point count and the last index must agree. For 1000 samples, num_of_points is
            ' 1000 and last_valid_index is 999.
            oDataHdr.num_of_points = pts
            oDataHdr.last_valid_index = oDataHdr.num_of_points - 1
            ' X always starts at 0 and steps by deltax, so a reader rebuilds each sample's time as
            ' index * deltax.
            oDataHdr.abscissa_firstX = 0.0#
            oDataHdr.abscissa_deltaX = deltax
            oDataHdr.XResolution_type = AgtSdf5xLib.XResolution_type.SDF_RES_ARB
            ' Y is declared as signed 16-bit with one value per point, which matches the Short
            ' array filled by the scaling loop.
            oDataHdr.ydata_type = AgtSdf5xLib.Number_type.SDF_SINT16
            oDataHdr.yPerPoint = CShort(1)
            oDataHdr.yIsComplex = measXBycut
            oDataHdr.scanData = True

            'Assign Vector Header Properties
            oVectHdr.the_CHANNEL_record(0) = 0
            oVectHdr.the_CHANNEL_record(1) = -1
            oVectHdr.pwrOfChan(0) = 48
            oVectHdr.pwrOfChan(1) = 0

            'Assign Channel Header Properties
            oChanHdr.window.windowType = AgtSdf5xLib.Window_type.SDF_UNIFORM_WINDOW
            oChanHdr.window.wideBandCorr = CSng(1.0)
            oChanHdr.window.narrowBandCorr = CSng(1.0)
            oChanHdr.window.windowBandWidth = CSng(1)
            oChanHdr.window.windowCorrMode = AgtSdf5xLib.Window_corr_mode.SDF_UNCORRECTED
            oChanHdr.pointNum = 1
            Dim maxy As Double = maxyScaled
            Dim maxs As Short = 32767
            ' range is the full scale in dB relative to 1 V, so 2.0 V gives 20 * log10(2) ≈ 6.02.
            ' channelScale turns a count back into volts, so 2.0 / 32767 ≈ 61 µV per count. A full
            ' scale of zero makes Log10 return negative infinity.
            oChanHdr.range = 20 * Math.Log10(maxy)
            oChanHdr.channelScale = maxy / maxs

            'Attach Headers and Draw Buffer to the sdf file
            oFile.SdfMeasHdrs.Add(oMeasHdr)
            oFile.SdfDataHdrs.Add(oDataHdr)
            oFile.SdfVectHdrs.Add(oVectHdr)
            oFile.SdfChanHdrs.Add(oChanHdr)

            Dim elapsedAcqDuration As Double = 0
            elapsedAcqDuration = pts * deltax
            ' iBlocksize is 1, so the file holds one scan that contains the whole record.
            CreateScanBig(iBlocksize)

            Dim iPts As Long = pts
            Dim numPtsToRetrieve As Long = iPts

            ' Scan 0 is the only scan created by CreateScanBig, and selecting it before Write
            ' places the samples in that scan.
            oFile.SdfYData.Scan = 0

            'Write data to file
            oFile.SdfYData.Write(CInt(numPtsToRetrieve), yDataScaled)
            ' The count buffer is shrunk once the write has completed, so the full-length copy is
            ' released.
            ReDim yDataScaled(1)
            oFile.Close()
        Catch ex As Exception
            ' Errors from opening, header assignment or writing all land here. The failure is
            ' reported as a status message rather than rethrown.
            UpdateErrorStatus("Error Writing VSA File: " & ex.Message)
            oFile.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates the scan descriptor for nScans scans, numbered 0 to nScans - 1, and assigns it to
    ''' oFile. oFile must already exist, and this must run before SdfYData.Scan is selected. With
    ''' nScans = 1, num_of_scan is 1 and last_scan_index is 0.
    ''' </summary>
    Private Sub CreateScanBig(ByVal nScans As Long)
        Dim oScanBig As AgtSdf5xLib.SdfScanBig = New AgtSdf5xLib.SdfScanBigClass

        'Update scan info
        oScanBig.num_of_scan = CInt(nScans)
        oScanBig.last_scan_index = CInt(nScans - 1)

        'Attach a scan buffer to the sdf file
        oFile.SdfScanBig = oScanBig

    End Sub

    ''' <summary>
    ''' Writes one channel's raw samples as text. Six header lines (channel, sample interval, first
    ''' sample time, full-scale voltage, point count and a data marker) are followed by one sample
    ''' per line, each ending in a comma. Values come from the same shared arrays as the SDF writer
    ''' but stay in volts rather than counts.
    ''' </summary>
    Private Sub WriteSignalFileCSV(ByVal RFFileName As String, ByVal RFChan As Integer)

        Dim yDataVY(1) As Double
        Dim resolutionInBits As Integer
        Dim pathToStoreFile As String = newpath
        Dim SamplingTime As DateTime
        Dim headerFile As String
        Dim sFile As String = ""
        headerFile = ""
        Dim SignalPath As Double = 0


        ' Channel selection matches the SDF writer. Channels 1 to 4 map to their data array and
        ' full scale; other values leave a two-element placeholder and a full scale of 0.
        Select Case RFChan
            Case 1
                ReDim yDataVY(CH1Data.Length - 1)
                yDataVY = CH1Data
                SignalPath = fullScale1
            Case 2
                ReDim yDataVY(CH2Data.Length - 1)
                yDataVY = CH2Data
                SignalPath = fullScale2
            Case 3
                ReDim yDataVY(CH3Data.Length - 1)
                yDataVY = CH3Data
                SignalPath = fullScale3
            Case 4
                ReDim yDataVY(CH4Data.Length - 1)
                yDataVY = CH4Data
                SignalPath = fullScale4
        End Select

        Dim pts As Integer
        Dim deltax As Double
        ' CHDataX(0) is read before the Try, so an empty X array throws to the caller instead of
        ' being reported here.
        Dim firstXvalue As Double = CHDataX(0)
        deltax = sampleInterval
        pts = yDataVY.Length
        resolutionInBits = 16
        SamplingTime = Now

        Dim i As Integer

        Dim newFile As StreamWriter = Nothing
        Try
            ' CreateText replaces any existing file of that name.
            newFile = File.CreateText(RFFileName)

            i = 0
            newFile.WriteLine("File for Channel: " + CStr(RFChan) + ",")
            newFile.WriteLine("Sample Interval, " + CStr(deltax))
            newFile.WriteLine("First Sample Start Time, " + CStr(firstXvalue))
            newFile.WriteLine("Full Scale Voltage, " + CStr(SignalPath))
            newFile.WriteLine("Number of Points, " + CStr(pts))
            newFile.WriteLine("Data Values,")
            ' The Step 1 loop writes exactly pts lines, one per sample in array order, after the
            ' six header lines.
            For i = 0 To pts - 1 Step 1
                newFile.WriteLine(CStr(yDataVY(i)) + ",")

            Next i
            newFile.Close()
        Catch ex As Exception
            UpdateErrorStatus("Error writing CSV File: " + ex.Message)
            If newFile IsNot Nothing Then
                Try
                    newFile.Close()
                Catch
                End Try
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Writes a derived result trace as CSV. The output is a title line with Name and the current
    ''' time, a line with the point count, an "XY Data" marker, then one "x,y" row per point. FileOK
    ''' is set through ByRef and also returned; it is False only when an exception was caught.
    ''' </summary>
    Private Function WriteCSVFormattedFileData(ByVal Channel As Integer, ByVal signalFile1 As String, ByVal oDataSet As FormattedResults, ByVal Name As String, ByRef FileOK As Boolean)
        Dim loopVar As Integer
        Dim primeLoopVar As Integer
        Dim f As IO.StreamWriter = Nothing
        Dim XData() As Double
        Dim YData() As Double
        Try
            ' These one-element arrays are what remain if CollectXAndYAxisData matches no case,
            ' and the file then holds a single 0,0 row.
            ReDim XData(0)
            ReDim YData(0)

            CollectXAndYAxisData(Channel, oDataSet, XData, YData)

            f = File.CreateText(signalFile1)
            ' AcqAbsoluteTime is a shared field, and it is overwritten with the time of this
            ' export. It is formatted as month/day/year with 24-hour time and milliseconds.
            AcqAbsoluteTime = Now

            f.WriteLine(Name & " :   " & AcqAbsoluteTime.ToString("MM/dd/yyyy HH:mm:ss.fff") & ",")
            f.WriteLine(YData.Length() & ",")
            f.WriteLine("XY Data ,")

            ' The row count comes from YData, so XData must be at least as long. Otherwise the
            ' indexing throws, and the Catch reports the failure.
            Dim fileLength As Integer = YData.Length()
            For primeLoopVar = 0 To fileLength - 1
                f.WriteLine(XData(primeLoopVar) & "," & YData(primeLoopVar))
            Next

            f.Close()
        Catch ex As Exception
            FileOK = False
            UpdateErrorStatus("Error writing text file. " + ex.Message)
            If f IsNot Nothing Then
                Try
                    f.Close()
                Catch
                End Try
            End If
            ' Returning from the Catch skips the success assignment below, so callers see False.
            Return FileOK
        End Try
        FileOK = True
        Return FileOK
    End Function

    ''' <summary>
    ''' Maps a result type and channel to the shared axis vector and trace vector that hold it, then
    ''' copies both into the ByRef arrays with ToArray. Volts vs time covers channels 1 to 4; power,
    ''' frequency and phase, plain and averaged, cover channels 1 and 2. The differential results
    ''' ignore Channel. Unmatched combinations leave XData and YData as they were passed in.
    ''' </summary>
    Private Sub CollectXAndYAxisData(ByVal Channel As Integer, ByVal oData As FormattedResults, ByRef XData() As Double, ByRef YData() As Double)
        ' The 101 zeros only seed the two vectors. Every matched branch replaces both, and nothing
        ' reads them otherwise.
        Dim initialValues(100) As Double
        Dim xAxis As New DoubleVector(initialValues)
        Dim yAxis As New DoubleVector(initialValues)

        Select Case oData
            Case CType(FormattedResults.VoltsVsTime, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmVoltXAxis
                    yAxis = wfmVolt1
                    ' The ToArray results replace the ReDim allocations, so the output lengths are
                    ' those of the axis vector and the trace vector.
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmVoltXAxis
                    yAxis = wfmVolt2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 3) Then
                    xAxis = wfmVoltXAxis
                    yAxis = wfmVolt3
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 4) Then
                    xAxis = wfmVoltXAxis
                    yAxis = wfmVolt4
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            ' Power results exist only for channels 1 and 2; channels 3 and 4 fall through with
            ' the caller's arrays unchanged.
            Case CType(FormattedResults.PowerVsTime, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmPwrXAxis
                    yAxis = wfmPwr1
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmPwrXAxis
                    yAxis = wfmPwr2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            ' The averaged power traces share the same X axis as the unaveraged ones.
            Case CType(FormattedResults.PowerVsTimeAveraged, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmPwrXAxis
                    yAxis = wfmPWR1AvgFinal
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmPwrXAxis
                    yAxis = wfmPWR2AvgFinal
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            Case CType(FormattedResults.FrequencyVsTime, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmFTXAxis
                    yAxis = wfmFT1
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmFTXAxis
                    yAxis = wfmFT2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            ' The averaged frequency traces use wfmFTAvgFinal for channel 1 and wfmFTAvgFinal2 for
            ' channel 2, on the common frequency-time axis.
            Case CType(FormattedResults.FrequencyVsTimeAveraged, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmFTXAxis
                    yAxis = wfmFTAvgFinal
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmFTXAxis
                    yAxis = wfmFTAvgFinal2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            Case CType(FormattedResults.PhaseVsTime, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmPTXAxis
                    yAxis = wfmPT1
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmPTXAxis
                    yAxis = wfmPT2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            Case CType(FormattedResults.PhaseVsTimeAveraged, FormattedResults)
                If (Channel = 1) Then
                    xAxis = wfmPTXAxis
                    yAxis = wfmPTAvgFinal
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

                If (Channel = 2) Then
                    xAxis = wfmPTXAxis
                    yAxis = wfmPTAvgFinal2
                    ReDim XData(xAxis.Length - 1)
                    ReDim YData(yAxis.Length - 1)
                    XData = xAxis.ToArray()
                    YData = yAxis.ToArray()
                End If

            ' The differential results come from a combination of channels, so Channel is not
            ' checked and a separate X axis is used.
            Case CType(FormattedResults.DifferentialFrequency, FormattedResults)
                xAxis = wfmFTDiffXAxis
                yAxis = wfmFTDiff
                ReDim XData(xAxis.Length - 1)
                ReDim YData(yAxis.Length - 1)
                XData = xAxis.ToArray()
                YData = yAxis.ToArray()

            Case CType(FormattedResults.DifferentialFrequencyAveraged, FormattedResults)
                xAxis = wfmFTDiffXAxis
                yAxis = wfmFTDiffAvgFinal
                ReDim XData(xAxis.Length - 1)
                ReDim YData(yAxis.Length - 1)
                XData = xAxis.ToArray()
                YData = yAxis.ToArray()

            Case CType(FormattedResults.DifferentialPhase, FormattedResults)
                xAxis = wfmPTDiffXaxis
                yAxis = wfmPTDiff
                ReDim XData(xAxis.Length - 1)
                ReDim YData(yAxis.Length - 1)
                XData = xAxis.ToArray()
                YData = yAxis.ToArray()

            Case CType(FormattedResults.DifferentialPhaseAveraged, FormattedResults)
                xAxis = wfmPTDiffXaxis
                yAxis = wfmPTDiffAvgFinal
                ReDim XData(xAxis.Length - 1)
                ReDim YData(yAxis.Length - 1)
                XData = xAxis.ToArray()
                YData = yAxis.ToArray()

        End Select

    End Sub

    ''' <summary>
    ''' Reads an RF recording into CH1Data and rebuilds CHDataX. BinaryReader reads little-endian:
    ''' five doubles (two capture-time values, start time, time step and maximum voltage), an Int32
    ''' sample count, then that many doubles. The header is therefore 44 bytes, and 1000 samples
    ''' make an 8044-byte file. FileOK is False after any exception and True otherwise.
    ''' </summary>
    Private Function ReadBinFileData(ByVal FileName As String, ByRef FileOK As Boolean)
        Dim loopVar As Integer = 0
        Dim header As Byte = 0
        Dim captureTime As Double = 0
        Dim deltaTime As Double = 0
        Dim startTime As Double = 0
        Dim maxVoltage As Double = 0
        Dim numberSamples As Integer = 0
        Dim streamRead As FileStream = Nothing
        Try
            loopVar = 0
            captureTime = 0.0
            startTime = 0.0
            deltaTime = 0.0
            maxVoltage = 0.0
            numberSamples = 0

            streamRead = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Dim binStreamReader As BinaryReader = New BinaryReader(streamRead)
            ' The first double is overwritten by the second, but both positions must be consumed
            ' to reach startTime.
            captureTime = binStreamReader.ReadDouble()
            captureTime = binStreamReader.ReadDouble()
            startTime = binStreamReader.ReadDouble()
            deltaTime = binStreamReader.ReadDouble()
            maxVoltage = binStreamReader.ReadDouble()
            numberSamples = binStreamReader.ReadInt32()
            ' A count of 0 gives an empty array and no reads. A negative count, or a file shorter
            ' than the count implies, throws and is reported by the Catch.
            ReDim CH1Data(numberSamples - 1)

            For loopVar = 0 To numberSamples - 1
                CH1Data(loopVar) = binStreamReader.ReadDouble()
            Next

            ' The stream is closed as soon as the samples are read. The second Close in Finally
            ' has no further effect on an already closed stream.
            streamRead.Close()
            Dim DT1Axis As DoubleVector
            ' DoubleVector builds an evenly spaced vector with one value per sample from deltaTime
            ' and startTime. ToArray then replaces the ReDim allocation, so CHDataX lines up with
            ' CH1Data.
            DT1Axis = New DoubleVector(CH1Data.Length, deltaTime, startTime)
            ReDim CHDataX(numberSamples - 1)
            CHDataX = DT1Axis.ToArray
        Catch ex As Exception
            UpdateErrorStatus("Error Opening Recording : " + ex.Message)
            FileOK = False
            Return FileOK
        Finally
            ' Finally runs on both paths, including after the Return in the Catch, so the stream
            ' is released even when reading fails.
            If streamRead IsNot Nothing Then streamRead.Close()
            If (FileOK) Then
                FileClose(1)
            End If
        End Try
        FileOK = True
        Return FileOK
    End Function

    ''' <summary>
    ''' Reads a detector recording with the same layout as ReadBinFileData, but into DT1Data and
    ''' DTDataX, so the RF arrays are left untouched.
    ''' </summary>
    Private Function ReadBinFileDataDET(ByVal FileName As String, ByRef FileOK As Boolean)
        Dim loopVar As Integer = 0
        Dim header As Byte = 0
        Dim captureTime As Double = 0
        Dim deltaTime As Double = 0
        Dim startTime As Double = 0
        Dim maxVoltage As Double = 0
        Dim numberSamples As Integer = 0
        Dim streamRead As FileStream = Nothing
        Try
            loopVar = 0
            captureTime = 0.0
            startTime = 0.0
            deltaTime = 0.0
            maxVoltage = 0.0
            numberSamples = 0

            streamRead = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Dim binStreamReader As BinaryReader = New BinaryReader(streamRead)
            captureTime = binStreamReader.ReadDouble()
            captureTime = binStreamReader.ReadDouble()
            startTime = binStreamReader.ReadDouble()
            deltaTime = binStreamReader.ReadDouble()
            maxVoltage = binStreamReader.ReadDouble()
            numberSamples = binStreamReader.ReadInt32()
            ReDim DT1Data(numberSamples - 1)

            For loopVar = 0 To numberSamples - 1
                DT1Data(loopVar) = binStreamReader.ReadDouble()
            Next

            streamRead.Close()
            Dim DT1Axis As DoubleVector
            DT1Axis = New DoubleVector(DT1Data.Length, deltaTime, startTime)
            ReDim DTDataX(numberSamples - 1)
            DTDataX = DT1Axis.ToArray
        Catch ex As Exception
            UpdateErrorStatus("Error Opening Recording : " + ex.Message)
            FileOK = False
            Return FileOK
        Finally
            If streamRead IsNot Nothing Then streamRead.Close()
            If (FileOK) Then
                FileClose(1)
            End If
        End Try
        FileOK = True
        Return FileOK
    End Function

    Public Sub SaveSignalToFile(ByVal sFileName As String, ByVal iChannelNumber As Integer) Implements IMainModel.SaveSignalToFile
        WriteSignalFile(sFileName, iChannelNumber)

    End Sub

    ''' <summary>
    ''' The SDF writer takes the channel first, matching this interface order.
    ''' </summary>
    Public Sub SaveSignalToFileAsSDF(ByVal iChannelNumber As Integer, ByVal sFileName As String) Implements IMainModel.SaveSignalToFileAsSDF
        SDFFileWriteRecording(iChannelNumber, sFileName)
    End Sub

    Public Sub SaveSignalToFileAsCSV(ByVal iChannelNumber As Integer, ByVal sFileName As String) Implements IMainModel.SaveSignalToFileAsCSV
        ' WriteSignalFileCSV takes the file name first, so the arguments are swapped here.
        WriteSignalFileCSV(sFileName, iChannelNumber)
    End Sub

    Public Sub RecallConfigurationFile(ByVal sFileName As String) Implements IMainModel.RecallConfigurationFile
        RecallConfig(sFileName)
    End Sub

    Public Sub SaveConfigurationToFile(ByVal sFileName As String) Implements IMainModel.SaveConfigurationToFile
        SaveConfig(sFileName)
    End Sub

    ''' <summary>
    ''' Failure is reported twice. WriteCSVFormattedFileData posts the exception text, and this
    ''' method adds a generic message when fileOk comes back False.
    ''' </summary>
    Public Sub SaveFormattedDataToFile(ByVal iChannel As Integer, ByVal sFileName As String, ByVal oDataSet As FormattedResults, ByVal sDataSetName As String) Implements IMainModel.SaveFormattedDataToFile
        Dim fileOk As Boolean = False
        WriteCSVFormattedFileData(iChannel, sFileName, oDataSet, sDataSetName, fileOk)
        If fileOk = False Then
            UpdateErrorStatus("Error Processing Formatted Data File")
        End If
    End Sub

    ''' <summary>
    ''' Loads a recording from an RF file and a detector file. Trace values are cleared first. The
    ''' RF read is required and aborts the load on failure, while a missing detector file only
    ''' limits the view to volts vs time. After the reads, the input source is set to recording, the
    ''' displays are cleared, channel visibility is set and ProcessData runs on the loaded arrays.
    ''' </summary>
    Public Sub RecallRecordingFile(ByVal sFileNameRFData As String, ByVal sFileNameDETData As String) Implements IMainModel.RecallRecordingFile
        Dim fileOk As Boolean = False
        ClearTraceDataValues()

        ' bDetectorFilePresent, set here from the file's existence, chooses which display branch
        ' runs at the end.
        If (File.Exists(sFileNameDETData)) Then
            fileOk = True
            bDetectorFilePresent = True
        Else
            fileOk = False
            UpdateAlertStatus("Detector data missing.  Only Volts vs Time will be available")
            bDetectorFilePresent = False
        End If

        Dim success As Boolean = False
        ' The RF file fills CH1Data and CHDataX, and everything after depends on them, so failure
        ' ends the load before any flags change.
        ReadBinFileData(sFileNameRFData, success)
        If Not success Then
            UpdateErrorStatus("Error Processing Recording File RF")
            Exit Sub
        Else
            success = False
        End If
        ' When the detector file is absent, this read fails to open it and posts an error status.
        ' The load still carries on because the RF data is already in place.
        ReadBinFileDataDET(sFileNameDETData, success)
        If Not success Then
            UpdateErrorStatus("Error Processing Recording File DET")
        End If

        DataInput = DataInputSource.Recording
        ' The RF file name is kept as the recording's name for later storage.
        s_FileNameForStorage = sFileNameRFData

        RaiseEvent ClearDisplays()

        ' Without detector data only RF channel 1 is shown and the measurement is forced to volts
        ' vs time. dataValid was set just above, so ProcessData always runs after ChannelsUpdated
        ' is raised.
        If Not bDetectorFilePresent Then
            NewDataVolt = True
            dataValid = True
            ShowRF1 = True
            ShowRF2 = False
            ShowRF3 = False
            ShowRF4 = False
            ShowDT1 = False
            ShowDT2 = False
            Measurement = Measurements.VoltsVersusTime
            FirstRun = True
            FirstRunY = True
            RaiseEvent ChannelsUpdated()
            If dataValid Then
                NewDataVolt = True
                ProcessData()
            End If
        Else
            dataValid = True
            NewDataVolt = True
            FirstRun = True
            FirstRunY = True
            UpdateStatus("Recording Loaded")
            ' DataInput was set to Recording above, so this block always runs. It shows RF1 and
            ' DT1, and RecordingLoaded is raised before ProcessData.
            If DataInput = DataInputSource.Recording Then
                NewDataVolt = True
                dataValid = True
                ShowRF1 = True
                ShowRF2 = False
                ShowRF3 = False
                ShowRF4 = False
                ShowDT1 = True
                ShowDT2 = False
            End If
            RaiseEvent RecordingLoaded()
            ProcessData()
        End If
    End Sub


End Class
