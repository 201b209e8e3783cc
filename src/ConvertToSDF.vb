' Writes one block of double-valued samples into an SDF time-domain file through AgtSdf5xLib on a
' background thread, and reads two raw binary capture layouts. A caller sets FileName,
' NumberOfSamples, SampleInterval, FSV and DataToStore, then calls ConvertRawFiles, which runs
' SDFFileWrite on HThread. SDFFileWrite scales the doubles to 16-bit counts, fills and adds the
' measurement, data, vector and channel headers, sets the scan header, writes the samples and
' closes the file. A failure in those file steps stores a message in ErrorMsg, read through
' ErrorMsgOut, and raises ErrorEvent.
Imports System.Threading
Imports AgtSdf5xLib
Imports System.IO



Public Class ConvertToSDF
    ''' <summary>
    ''' Public so a caller can Join or poll the writer; ConvertRawFiles replaces it on each call, so
    ''' starting a second conversion drops the reference to the first thread.
    ''' </summary>
    Public HThread As Thread
    ''' <summary>
    ''' Raised on the writer thread, not the caller's, so a handler that touches UI controls must
    ''' marshal back itself.
    ''' </summary>
    Public Event ErrorEvent()

    'Input Values
    Public fname As String
    Public ErrorMsg As String
    Public myChannel As Integer
    Public mySamples As Integer
    Public mysampIntvl As Double
    Public myFs As Double
    Public dataIn() As Double
    Public dataV() As Short

    Public oFile As SdfFile
    Public oFileHdr As SdfFileHdr
    Public oMeasHdr As SdfMeasHdr
    Public oDataHdr As SdfDataHdr
    Public oVectHdr As SdfVectHdr
    Public oChanHdr As SdfChanHdr

    ''' <summary>
    ''' Both defaults are overwritten at the start of SDFFileWrite, BlockSize with the sample count
    ''' and NumScans with 1, so setting them beforehand does not change the written file.
    ''' </summary>
    Public NumScans As Integer = 20
    Public BlockSize As Integer = 512
    Public BZoom As Boolean = False
    Public oSdf As SdfFileIO

    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            fname = Value
        End Set
    End Property

    Public WriteOnly Property FileChannel() As Integer
        Set(ByVal Value As Integer)
            myChannel = Value
        End Set
    End Property

    Public WriteOnly Property NumberOfSamples() As Integer
        Set(ByVal Value As Integer)
            mySamples = Value
        End Set
    End Property

    Public WriteOnly Property SampleInterval() As Double
        Set(ByVal Value As Double)
            mysampIntvl = Value
        End Set
    End Property

    Public WriteOnly Property FSV() As Double
        Set(ByVal Value As Double)
            myFs = Value
        End Set
    End Property

    Public WriteOnly Property DataToStore() As Double()
        Set(ByVal Value() As Double)
            dataIn = Value
        End Set
    End Property

    Public ReadOnly Property ErrorMsgOut() As String
        Get
            Return ErrorMsg
        End Get
    End Property

    ''' <summary>
    ''' Returns as soon as the thread starts; the thread reads the input fields while it runs, so
    ''' every setter must be called before this and left alone until writing finishes.
    ''' </summary>
    Public Sub ConvertRawFiles()
        HThread = New Thread(AddressOf SDFFileWrite)
        HThread.Start()
    End Sub

    Public Sub SDFFileWrite()
        Dim Span As Double
        Dim StartTime As Double = 0
        Dim nScans As Long
        Dim nPoints As Long
        Dim StopTime As Double

        BlockSize = mySamples
        NumScans = 1
        ' Half the sample rate: a 1e-6 s interval gives a span of 500,000. A zero interval yields
        ' infinity rather than an exception, since this is Double division.
        Span = 1 / (2 * mysampIntvl)

        ' Runs before the Try, so only the file steps below are covered by the handler that raises
        ' ErrorEvent.
        ConvertDataToShort(dataIn, myFs, dataV)

        Try
            'Sets filename to be written to (includes path)
            Dim filename As String = fname

            'Create instance of FileIO to create tree structure
            oFile = New SdfFile
            oFileHdr = New SdfFileHdr
            oMeasHdr = New SdfMeasHdr
            oDataHdr = New SdfDataHdr
            oVectHdr = New SdfVectHdr
            oChanHdr = New SdfChanHdr

            'Opens file
            oFile.Open(filename, Access_type.SDF_WRITE_ACCESS)

            'Set measurement header
            With oMeasHdr
                .blockSize = BlockSize
                .zoomModeOn = BZoom
                .spanFreq = Span
                .centerFreq = 0
                .measType = Measure_type.SDF_TIME
                .realTime = True
                .measTitle = ""
            End With

            'Set data header
            With oDataHdr
                .dataTitle = "Capture Time"
                .dataType = Data_type.SDF_TIME
                .xUnit.SetUnit(Unit_type.SDF_SECOND)
                .Domain = Domain.SDF_TIME
                .num_of_points = BlockSize
                .last_valid_index = .num_of_points - 1
                .abscissa_firstX = 0
                .abscissa_deltaX = mysampIntvl
                .XResolution_type = XResolution_type.SDF_TIME_SPACING
                .ydata_type = Number_type.SDF_INT16
                .yPerPoint = 1
                ' zoomModeOn and yIsComplex both follow BZoom, so with the default False the data
                ' are marked real.
                .yIsComplex = BZoom
                .scanData = True
            End With

            'Set vector header
            With oVectHdr
                .set_the_CHANNEL_record(0, 0)
                .set_the_CHANNEL_record(1, -1)

                .set_pwrOfChan(0, 48)
                .set_pwrOfChan(1, 0)

            End With

            'Set channel header
            With oChanHdr
                .window.windowType = Window_type.SDF_UNKNOWN_WINDOW

                .window.wideBandCorr = 1
                .window.narrowBandCorr = 1

                .window.windowBandWidth = 1

                .window.windowCorrMode = window_corr_mode.SDF_USE_WINDOW_CORR

                .pointNum = 1

                Dim fy As Double
                Dim dMaxDBV As Integer
                fy = myFs
                dMaxDBV = &H7FFF
                ' Both values derive from FSV: with FSV = 2, range is 20*log10(2), about 6.02, and
                ' channelScale is 2/32767, about 6.1e-5 per count.
                .range = (20.0 * Math.Log10(fy))
                .channelScale = fy / dMaxDBV

            End With

            oFile.SdfMeasHdrs.Add(oMeasHdr)
            oFile.SdfDataHdrs.Add(oDataHdr)
            oFile.SdfVectHdrs.Add(oVectHdr)
            oFile.SdfChanHdrs.Add(oChanHdr)

            StopTime = BlockSize * mysampIntvl

            ' With NumScans forced to 1, the scan header records one scan whose last index is 0;
            ' Scan = 0 below targets that scan.
            CreateScanBig(NumScans)

            nPoints = BlockSize

            ' nScans carries BlockSize, so Write receives the sample count together with the Short
            ' buffer.
            nScans = nPoints

            oFile.SdfYData.Scan = 0

            oFile.SdfYData.Write(nScans, dataV)

            oFile.Close()


        Catch ex As Exception
            ErrorMsg = "Error Writing VSA (SDF) File"
            RaiseEvent ErrorEvent()
        End Try

    End Sub

    Sub CreateScanBig(ByVal nScans As Long)

        ' This subroutine sets the Header element SdfFileHdr.SdfScanBig if the file
        ' is a waveform. SdfScanBig is a SDF Header that allows a file to exceed
        ' the 2 Gig limit for images in the SDF structure. 

        Dim oScanBig As New SdfScanBig

        oScanBig.num_of_scan = nScans
        oScanBig.last_scan_index = nScans - 1
        oFile.SdfScanBig = oScanBig
    End Sub

    ''' <summary>
    ''' Expects an Int32 mode, an Int32 sample count, then that many Int32 samples; Data is resized
    ''' to the count, so a count of 0 gives an empty array, and a file shorter than the count throws
    ''' from ReadInt32 with no handler here.
    ''' </summary>
    Sub ReadRawFile(ByVal FileName As String, ByRef Mode As Integer, ByRef Samples As Integer, ByRef Data() As Integer)
        Dim fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
        Dim br As New BinaryReader(fs)
        Dim i As Integer
        'Read Mode and Samples
        Mode = br.ReadInt32
        Samples = br.ReadInt32

        'Read Data
        ReDim Data(Samples - 1)
        For i = 0 To Samples - 1
            Data(i) = br.ReadInt32
        Next i
        br.Close()
    End Sub

    ''' <summary>
    ''' Expects three Int32 values (channel, sample count, mode), five Doubles (FSV, sample time,
    ''' gain, offset, timestamp), then one signed byte per sample when dataMode is 8, otherwise one
    ''' Int16. A failure shows a message box instead of raising ErrorEvent, and the ByRef outputs
    ''' keep whatever was read before it.
    ''' </summary>
    Sub ReadRawData(ByVal FileName As String, ByRef channel As Integer, ByRef Nsamples As Integer, ByRef dataMode As Integer, ByRef FSV As Double, ByRef sampTime As Double, ByRef VGain As Double, ByRef VOffset As Double, ByRef Tstamp As Double, ByRef data() As Short)
        ' data buffer is length of 1,000,000 Short samples
        Try
            Dim fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Dim br As New BinaryReader(fs)
            Dim i As Integer
            Dim [sByte] As SByte
            Dim sInt As Short
            Dim sYin As Double

            'Read Mode and Samples
            channel = br.ReadInt32
            Nsamples = br.ReadInt32
            dataMode = br.ReadInt32

            FSV = br.ReadDouble
            sampTime = br.ReadDouble
            VGain = br.ReadDouble
            VOffset = br.ReadDouble
            Tstamp = br.ReadDouble

            ReDim data(Nsamples - 1)

            If dataMode = 8 Then
                For i = 0 To Nsamples - 1
                    [sByte] = br.ReadSByte
                    ' Raw count to volts, then scaled as in ConvertDataToShort: a byte of 64 with
                    ' VGain 0.01, VOffset 0 and FSV 1 gives 0.64, then 0.64*32768 = 20971.52,
                    ' stored as 20972.
                    sYin = [sByte] * VGain - VOffset
                    data(i) = sYin / FSV * 32768
                Next
            Else
                For i = 0 To Nsamples - 1
                    sInt = br.ReadInt16
                    sYin = sInt * VGain - VOffset
                    data(i) = sYin / FSV * 32768
                Next
            End If
            br.Close()
        Catch ex As Exception
            MsgBox("Error Reading Streaming Sub File", MsgBoxStyle.Critical, "File Error")
        End Try
    End Sub

    ''' <summary>
    ''' Maps each value by value / FSV * 32768, rounded to the nearest Short: with FSV 2, 1.0
    ''' becomes 16384 and -2.0 becomes -32768, while +2.0 gives 32768, which does not fit in Short
    ''' and throws OverflowException. A Nothing input throws on Length before any output array is
    ''' made.
    ''' </summary>
    Sub ConvertDataToShort(ByVal datainDbl() As Double, ByVal FSV As Double, ByRef dataoutSht() As Short)
        Dim i As Integer

        ReDim dataoutSht(datainDbl.Length - 1)

        For i = 0 To datainDbl.Length - 1
            dataoutSht(i) = datainDbl(i) / FSV * 32768
        Next

    End Sub


End Class
