' Loads continuous-capture recordings that are split into many binary sub-files, and works out an
' undersampling sample interval and Nyquist zone for an IF band; the remaining members pass
' cursor, status and display requests on as events or status calls.
' RecallContinuousCaptureRecordingFile hands a directory to ProcessContFiles, which groups the
' files by channel, picks one detector set and its RF list, and opens a player through
' SetRecordingSignalFiles. UpdateContinuousCaptureRecordingFile reads one RF file into
' CH1Data/CHDataX and one detector file into DT1Data/DTDataX, then RecordingPlotData flags the
' data as new and calls ProcessData. CalculateNyquistZone relies on CalculateNewSampleRate and
' stores its results in class fields that later timing and FFT code reads.
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Matrix
Imports CenterSpace.NMath.Analysis
Imports System.IO
Imports System.IO.MemoryStream
Imports CenterSpace.NMath.Core.NMathFunctions
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports Arction.LightningChartUltimate


Partial Public Class MainModel
    Implements IMainModel

#Region "Class Local Data"  'Class Variables



#End Region 'Class instance variables

#Region "Multiple Subfiles"

    ''' <summary>
    ''' Sorts every file in the directory into RF1–RF4 and DT1/DT2 lists by substrings of the path.
    ''' It picks one detector list and pairs it with the RF list named by the channel digit in that
    ''' detector's first file name, then hands both lists to SetRecordingSignalFiles. It stops with
    ''' an alert if the directory is empty or holds no DT1_/DT2_ file.
    ''' </summary>
    Private Sub ProcessContFiles(ByVal FilePath As String)
        'Indicates wether the file is RF or Digital
        Dim AmISignal As Boolean = False
        Dim AmIDigital As Boolean = False

        Dim i As Integer

        Dim SignalFilesToBeProcessed() As String
        Dim RF2FilesToBeProcessed() As String
        Dim RF3FilesToBeProcessed() As String
        Dim RF4FilesToBeProcessed() As String
        Dim DigitalFilesToBeProcessed() As String
        Dim DT2FilesToBeProcessed() As String

        Dim HaveMultiRF1 As Boolean
        Dim HaveMultiRF2 As Boolean
        Dim HaveMultiRF3 As Boolean
        Dim HaveMultiRF4 As Boolean

        Dim HaveMultiDT1 As Boolean
        Dim HaveMultiDT2 As Boolean

        Dim NumRFRecFiles() As String

        Dim z_count As Integer = 0

        Dim x1_count As Integer = 0
        Dim x2_count As Integer = 0
        Dim x3_count As Integer = 0

        Dim d1_count As Integer = 0
        Dim d2_count As Integer = 0

        Dim DirFilePath As String

        Dim RFChanNumber As String
        Dim DetChanNumber As String
        Dim SampChR As String
        Dim SampChD As String

        Dim RFSampChanNumber As Integer
        Dim DETSampChanNumber As Integer

        Dim StringSCR() As String

        DirFilePath = FilePath
        ' Only the count is needed here; the names are read again below. An empty directory only
        ' raises an alert, and nothing else happens.
        Dim NumDataFiles As Integer = System.IO.Directory.GetFiles(DirFilePath).Length
        If NumDataFiles = 0 Then
            UpdateAlertStatus("No Continuous Capture Sub-Files In Directory")
        Else
            ' ReDim n gives n+1 slots, so each category list can hold every file in the directory
            ' before it is trimmed.
            ReDim NumRFRecFiles(NumDataFiles)
            ReDim SignalFilesToBeProcessed(NumDataFiles)
            ReDim RF2FilesToBeProcessed(NumDataFiles)
            ReDim RF3FilesToBeProcessed(NumDataFiles)
            ReDim RF4FilesToBeProcessed(NumDataFiles)
            ReDim DigitalFilesToBeProcessed(NumDataFiles)
            ReDim DT2FilesToBeProcessed(NumDataFiles)

            Dim ii As Integer
            Dim maxIndex As Integer

            ' Sorting by full path puts each channel's sub-files in name order, and the player
            ' steps through them in that order.
            NumRFRecFiles = System.IO.Directory.GetFiles(DirFilePath)
            Array.Sort(NumRFRecFiles)

            maxIndex = NumRFRecFiles.Length

            HaveMultiRF1 = False
            HaveMultiRF2 = False
            HaveMultiRF3 = False
            HaveMultiRF4 = False
            HaveMultiDT1 = False
            HaveMultiDT2 = False

            ' The checks are independent, so a path that contains two of the markers lands in both
            ' lists. Each counter is both the next free slot and the final length of its list.
            For ii = 0 To maxIndex - 1
                If NumRFRecFiles(ii).Contains("RF1Data") Then
                    HaveMultiRF1 = True
                    SignalFilesToBeProcessed(z_count) = NumRFRecFiles(ii)
                    z_count = z_count + 1


                End If
                If NumRFRecFiles(ii).Contains("RF2Data") Then
                    HaveMultiRF2 = True
                    RF2FilesToBeProcessed(x1_count) = NumRFRecFiles(ii)
                    x1_count = x1_count + 1


                End If
                If NumRFRecFiles(ii).Contains("RF3Data") Then
                    HaveMultiRF3 = True
                    RF3FilesToBeProcessed(x2_count) = NumRFRecFiles(ii)
                    x2_count = x2_count + 1


                End If
                If NumRFRecFiles(ii).Contains("RF4Data") Then
                    HaveMultiRF4 = True
                    RF4FilesToBeProcessed(x3_count) = NumRFRecFiles(ii)
                    x3_count = x3_count + 1


                End If

                If NumRFRecFiles(ii).Contains("DT1_") Then
                    HaveMultiDT1 = True
                    DigitalFilesToBeProcessed(d1_count) = NumRFRecFiles(ii)
                    d1_count = d1_count + 1


                End If
                If NumRFRecFiles(ii).Contains("DT2_") Then
                    HaveMultiDT2 = True
                    DT2FilesToBeProcessed(d2_count) = NumRFRecFiles(ii)
                    d2_count = d2_count + 1


                End If
            Next
            ' Trims each list to the number of files found. With a count of zero, ReDim to -1
            ' leaves an empty array, so later Length checks see 0.
            ReDim Preserve SignalFilesToBeProcessed(z_count - 1)
            ReDim Preserve RF2FilesToBeProcessed(x1_count - 1)
            ReDim Preserve RF3FilesToBeProcessed(x2_count - 1)
            ReDim Preserve RF4FilesToBeProcessed(x3_count - 1)
            ReDim Preserve DigitalFilesToBeProcessed(d1_count - 1)
            ReDim Preserve DT2FilesToBeProcessed(d2_count - 1)

            ' Detector files are required, while RF files are not checked; with no DT1_ or DT2_
            ' file the method exits before any player is created.
            If (d1_count > 0 Or d2_count > 0) Then
                AmIDigital = True
            Else
                AmIDigital = False
                UpdateAlertStatus("No detector data is present, please select a different directory")
                Exit Sub

            End If

            Dim AvailableRFChan As Integer = 0
            Dim AvailDETChan As Integer = 0


            If HaveMultiDT1 Then

                ' The RF channel comes from the fifth character (index 4) of the first DT1 file
                ' name after the last path separator. For example, "DT1_3..." gives channel 3.
                StringSCR = DigitalFilesToBeProcessed(0).Split("\"c, "/"c)
                SampChR = StringSCR(StringSCR.Length - 1)
                RFChanNumber = SampChR.Substring(4, 1)
                AvailableRFChan = CInt(RFChanNumber)

            End If

            ' Uses the same rule as DT1: the character at index 4 of the DT2 file name picks the
            ' RF channel to pair with detector 2.
            If HaveMultiDT2 Then

                StringSCR = DT2FilesToBeProcessed(0).Split("\"c, "/"c)
                SampChD = StringSCR(StringSCR.Length - 1)
                DetChanNumber = SampChD.Substring(4, 1)
                AvailDETChan = CInt(DetChanNumber)

            End If

            Dim inputText As String = "1"
            Dim SelDataSet As Integer = 1


            ' The user is asked to choose only when both detector sets exist. If the text is not a
            ' number, CInt throws before SelDataSet is assigned, so it stays at its initial 1. Any
            ' other number, such as 3, is reset to 1.
            If HaveMultiDT1 And HaveMultiDT2 Then

                Try
                    inputText = InputBox("Signal Data for both detectors are available Choose data set 1 or 2", _
                                         "Select Data Set (1 or 2)", "1")
                    SelDataSet = CInt(inputText)
                    If CInt(inputText) <> 1 Then
                        If (CInt(inputText) <> 2) Then
                            inputText = 1
                            SelDataSet = 1
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("Invalid Choice.  Data set 1 selected", _
                    vbOKOnly + vbInformation, "Input Error")
                    inputText = 1
                End Try
            Else
                ' When only one detector set is present, it is chosen without asking. Both Ifs
                ' can't be true here, because that case is handled above.
                If HaveMultiDT1 Then
                    SelDataSet = 1
                End If
                If HaveMultiDT2 Then
                    SelDataSet = 2
                End If
            End If


            ' Dispatches on the chosen detector and then on the channel digit. For example, a
            ' first DT2 file named "DT2_2..." pairs the RF2 list with the DT2 list. A digit
            ' outside 1–4 matches no Case, so no player opens.
            Select Case SelDataSet

                Case 1
                    Select Case AvailableRFChan
                        Case 1
                            SetRecordingSignalFiles(1, AvailableRFChan, _
                            SignalFilesToBeProcessed, DigitalFilesToBeProcessed)

                        Case 2
                            SetRecordingSignalFiles(1, AvailableRFChan, _
                            RF2FilesToBeProcessed, DigitalFilesToBeProcessed)

                        Case 3
                            SetRecordingSignalFiles(1, AvailableRFChan, _
                            RF3FilesToBeProcessed, DigitalFilesToBeProcessed)

                        Case 4
                            SetRecordingSignalFiles(1, AvailableRFChan, _
                            RF4FilesToBeProcessed, DigitalFilesToBeProcessed)
                    End Select


                Case 2
                    Select Case AvailDETChan
                        Case 1
                            SetRecordingSignalFiles(2, AvailDETChan, _
                            SignalFilesToBeProcessed, DT2FilesToBeProcessed)

                        Case 2
                            SetRecordingSignalFiles(2, AvailDETChan, _
                            RF2FilesToBeProcessed, DT2FilesToBeProcessed)

                        Case 3
                            SetRecordingSignalFiles(2, AvailDETChan, _
                            RF3FilesToBeProcessed, DT2FilesToBeProcessed)

                        Case 4
                            SetRecordingSignalFiles(2, AvailDETChan, _
                            RF4FilesToBeProcessed, DT2FilesToBeProcessed)
                    End Select

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Creates a new player window for one RF/detector file pairing and seeds it at sub-file 1 of
    ''' NumFiles. The count comes from the RF list, so the slider range and the maximum label follow
    ''' the RF files, not the detector files.
    ''' </summary>
    Private Sub SetRecordingSignalFiles(ByVal DetChan As Integer, ByVal RFChan As Integer, ByVal RFSignalFiles() As String, ByVal DETSignalFiles() As String)


        Dim NumFiles As Integer


        ' A new player replaces the reference held in myPlayer on every call, and each new
        ' instance gets its own handler subscription below.
        myPlayer = New RecordMultiListPlayer()

        myPlayer.SignalPathLbl.Text = RecordingPathAndFile

        NumFiles = RFSignalFiles.Length


        myPlayer.MaxFileCountLbl.Text = NumFiles
        myPlayer.CurrentFileCountBox.Text = 1
        ' The player receives both lists and tracks its position 1-based; LocActiveFile and the
        ' slider both start at 1.
        myPlayer.DETFilesToProcess = DETSignalFiles
        myPlayer.RFFilesToProcess = RFSignalFiles
        myPlayer.LocActiveFile = 1
        myPlayer.LocFileMax = NumFiles

        ' When the player raises PlotSignalData, RecordingPlotData runs on this model and plots
        ' whatever data was last loaded into the recording buffers.
        AddHandler myPlayer.PlotSignalData, AddressOf RecordingPlotData

        myPlayer.SubFileSelect.Maximum = NumFiles
        myPlayer.SubFileSelect.Value = 1

        myPlayer.Show()

    End Sub

    ''' <summary>
    ''' Marks the buffers loaded from recording files as new, valid data, restricts the visible
    ''' traces to RF1 and DT1, and redraws through ProcessData.
    ''' </summary>
    Private Sub RecordingPlotData()
        'Graph Data in this model for recording. New recording replaces old one...see Event Handler

        DataInput = DataInputSource.Recording

        ' Handlers of RecordingLoaded run before the flags below are set, so they see the model
        ' just after DataInput was switched to Recording.
        RaiseEvent RecordingLoaded()

        dataValid = True
        NewDataVolt = True  'set new data flag (Either new binary data from A/D converter or new recording
        UpdateStatus("Recording Loaded")

        ' This check comes after the RecordingLoaded event, so the trace selection applies only if
        ' DataInput is still Recording once the handlers have run. Recorded data is always shown
        ' in the RF1 and DT1 slots, whatever channel the files came from.
        If DataInput = DataInputSource.Recording Then
            NewDataVolt = True  'Since we've been looping on old voltage data, set to plot new record just loaded
            dataValid = True
            ShowRF1 = True
            ShowRF2 = False
            ShowRF3 = False
            ShowRF4 = False
            ShowDT1 = True
            ShowDT2 = False

        End If

        ProcessData()   'This process plots the latest data.
    End Sub

    ''' <summary>
    ''' Reads one RF sub-file into CH1Data and builds its time axis in CHDataX. The file layout read
    ''' here is five doubles (scale, offset, time step, start time, and one more double that is read
    ''' but not used), then an Int32 sample count, then that many Int16 samples. The outcome goes to
    ''' the caller through the ByRef FileOK, which UpdateContinuousCaptureRecordingFile checks.
    ''' </summary>
    Private Function ReadContBinFileData(ByVal FileName As String, ByRef FileOK As Boolean)

        Dim sfs As System.IO.FileStream = Nothing
        Try
            ReadContBinFileData = 0.0
            Dim BinReader As System.IO.BinaryReader


            Dim valueV As Double
            Dim valueOffset As Double
            Dim valueDT As Double
            Dim valueT0 As Double
            Dim valueFFTLength As Double
            Dim FFTLength As Integer

            Dim i As Integer

            valueV = 0.0
            valueOffset = 0.0
            valueDT = 0.0
            valueT0 = 0.0

            valueFFTLength = 0.0
            FFTLength = 0

            Dim RFData() As Short
            ReDim RFData(0)

            sfs = New System.IO.FileStream(FileName, FileMode.Open, FileAccess.Read)
            BinReader = New System.IO.BinaryReader(sfs)
            valueV = BinReader.ReadDouble()
            valueOffset = BinReader.ReadDouble()
            valueDT = BinReader.ReadDouble()
            valueT0 = BinReader.ReadDouble()

            valueFFTLength = BinReader.ReadDouble

            FFTLength = BinReader.ReadInt32

            ' Both buffers are sized from the stored count. A file shorter than the count makes
            ' ReadInt16 throw, and the Catch block reports it.
            ReDim CH1Data(FFTLength - 1)
            ReDim RFData(FFTLength - 1)

            For i = 0 To FFTLength - 1
                RFData(i) = BinReader.ReadInt16
                ' Each raw count is scaled to a physical value. For example, a sample of 1000 with
                ' scale 0.001 and offset -0.5 becomes 0.5. Short times Double is evaluated in
                ' Double, so the product can't overflow.
                CH1Data(i) = CDbl(RFData(i) * valueV + valueOffset)

            Next
            ReDim RFData(0)

            sfs.Close()


            Dim Recordx As DoubleVector
            ' Builds an evenly spaced time axis that starts at valueT0 and steps by valueDT, one
            ' entry per sample. For example, a start of 0, a step of 1e-9 and three samples give
            ' 0, 1e-9, 2e-9.
            Recordx = New DoubleVector(CH1Data.Length, valueT0, valueDT)
            ReDim CHDataX(FFTLength - 1)
            CHDataX = Recordx.ToArray

        Catch ex As Exception
            ' A failed read reports the error and sets FileOK to False, so the caller skips the
            ' detector read and the plot.
            ORA.DisplayError("Error Opening Recording : " & ex.Message)
            FileOK = False
            Return FileOK

        Finally
            If sfs IsNot Nothing Then sfs.Close()
            If FileOK Then
                FileClose(1)
            End If
        End Try
        FileOK = True
        Return FileOK

    End Function

    ''' <summary>
    ''' Works the same way as ReadContBinFileData and uses the same file layout, but fills DT1Data
    ''' and DTDataX with the detector sub-file.
    ''' </summary>
    Private Function ReadContBinFileDataDET(ByVal FileName As String, ByRef FileOK As Boolean)
        Dim sfs As System.IO.FileStream = Nothing
        Try
            ReadContBinFileDataDET = 0.0
            Dim BinReader As System.IO.BinaryReader


            Dim valueV As Double
            Dim valueOffset As Double
            Dim valueDT As Double
            Dim valueT0 As Double
            Dim valueFFTLength As Double
            Dim FFTLength As Integer

            Dim i As Integer

            valueV = 0.0
            valueOffset = 0.0
            valueDT = 0.0
            valueT0 = 0.0

            valueFFTLength = 0.0
            FFTLength = 0

            Dim DigData() As Short
            ReDim DigData(0)


            sfs = New System.IO.FileStream(FileName, FileMode.Open, FileAccess.Read)
            BinReader = New System.IO.BinaryReader(sfs)
            valueV = BinReader.ReadDouble()
            valueOffset = BinReader.ReadDouble()
            valueDT = BinReader.ReadDouble()
            valueT0 = BinReader.ReadDouble()

            valueFFTLength = BinReader.ReadDouble

            FFTLength = BinReader.ReadInt32

            ReDim DigData(FFTLength - 1)
            ReDim DT1Data(FFTLength - 1)

            For i = 0 To FFTLength - 1
                DigData(i) = BinReader.ReadInt16
                ' Uses the same scale and offset formula as the RF reader, with the values stored
                ' in this detector file's own header.
                DT1Data(i) = CDbl(DigData(i) * valueV + valueOffset)

            Next
            ReDim DigData(0)

            sfs.Close()


            Dim Recordx As DoubleVector
            ' The detector time axis is built from this file's own start time and step, so it can
            ' differ from the RF axis in CHDataX.
            Recordx = New DoubleVector(DT1Data.Length, valueT0, valueDT)
            ReDim DTDataX(FFTLength - 1)
            DTDataX = Recordx.ToArray

        Catch ex As Exception
            ORA.DisplayError("Error Opening Det Recording : " & ex.Message)
            FileOK = False
            Return FileOK

        Finally
            If sfs IsNot Nothing Then sfs.Close()
            If FileOK Then
                FileClose(1)
            End If
        End Try
        FileOK = True
        Return FileOK
    End Function

    ''' <summary>
    ''' Entry point for the interface: the argument is handled as a directory of sub-files, not as a
    ''' single file.
    ''' </summary>
    Public Sub RecallContinuousCaptureRecordingFile(ByVal sFilePathName As String) Implements IMainModel.RecallContinuousCaptureRecordingFile

        ProcessContFiles(sFilePathName)


    End Sub

    ''' <summary>
    ''' Loads one RF file and one detector file in sequence and plots them. The detector file is
    ''' read only if the RF read succeeded, and the flag and plot are set only if both succeeded. On
    ''' a failure the earlier buffers may already hold partly replaced data, but nothing is redrawn.
    ''' </summary>
    Public Sub UpdateContinuousCaptureRecordingFile(ByVal sRFFileName As String, ByVal sDETFileName As String) Implements IMainModel.UpdateContinuousCaptureRecordingFile


        Dim tmpRecFileOK As Boolean = False
        ReadContBinFileData(sRFFileName, tmpRecFileOK)
        If (Not tmpRecFileOK) Then
        Else
            tmpRecFileOK = False
            ReadContBinFileDataDET(sDETFileName, tmpRecFileOK)
            If (Not tmpRecFileOK) Then
            Else
                bDetectorFilePresent = True
                RecordingPlotData()
            End If
        End If


    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Forces a redraw of the current data by marking it new before ProcessData runs.
    ''' </summary>
    Public Sub ReProcessDataForPlotting() Implements IMainModel.ReprocessDataForPlotting
        NewDataVolt = True  'set new data flag (Either new binary data from A/D converter or new recording
        ProcessData()
    End Sub
    ''' <summary>
    ''' Sets the sample interval and Nyquist band for the IF band between
    ''' d_IFSubSamplingMinFrequency and d_IFSubSamplingMaxFrequency. In a worked example, 100–115
    ''' MHz leads CalculateNewSampleRate to a 25 ns interval (40 MHz) with zone 3 negative, which
    ''' gives a band of 100–120 MHz centred on 110 MHz.
    ''' </summary>
    Public Sub CalculateNyquistZone() Implements IMainModel.CalculateNyquistZone

        Dim d_bw As Double
        Dim d_MaxF As Double
        Dim d_MinF As Double
        Dim d_SetR As Double

        'Calculate sample rate and Nyquist zone
        d_MaxF = d_IFSubSamplingMaxFrequency
        d_MinF = d_IFSubSamplingMinFrequency
        d_bw = d_MaxF - d_MinF

        ' This seed is overwritten inside CalculateNewSampleRate, whose first Select always
        ' assigns SetRate. On return, d_SetR holds a sample interval in seconds, not a rate.
        d_SetR = 1000000000.0

        ' The field b_NyquistZoneIsPositive is passed ByRef, so if the callee sets neither
        ' polarity, it keeps its previous value.
        CalculateNewSampleRate(d_bw, d_MaxF, d_MinF, d_SetR, b_NyquistZoneIsPositive, i_NyquistZone)

        d_NyquistSampleRate = d_SetR



        iNyquistZoneP = i_NyquistZone

        bNyquistZoneIsPositive = b_NyquistZoneIsPositive


        'New Calculations
        If (bNyquistZoneIsPositive) Then
            ' 1/d_SetR is the sample rate, so the band starts at zone × rate and spans half a rate
            ' above it. For example, 40 MHz × 3 gives 120–140 MHz with its centre at 130 MHz.
            d_NyquistBandMin = 1.0 / d_SetR * i_NyquistZone
            d_NyquistBandMax = d_NyquistBandMin + 1 / d_SetR / 2.0
            d_NyquistBandCenter = d_NyquistBandMin + (d_NyquistBandMax - d_NyquistBandMin) / 2.0

        Else
            ' In a negative zone the multiple of the rate is the upper edge, and the band extends
            ' half a rate below it.
            d_NyquistBandMax = 1.0 / d_SetR * i_NyquistZone
            d_NyquistBandMin = d_NyquistBandMax - 1 / d_SetR / 2.0
            d_NyquistBandCenter = d_NyquistBandMin + (d_NyquistBandMax - d_NyquistBandMin) / 2.0
        End If

        d_SetR = d_SetR

        RaiseEvent CWNyquistBandUpdated()

        ' When the CW control panel is not shown, the new interval is applied at once. The sample
        ' frequency is its reciprocal, and the time window is the point count times the interval,
        ' so 1000 points at 25 ns give 25 µs. The change is then requested as a timing change.
        If Not b_ShowCWControlPanelGUI Then
            sampleIntervalSet = dNyquistSampleRate
            sampleFrequencySet = 1.0 / dNyquistSampleRate
            TimeWindowSet = samplePointsSet * sampleIntervalSet
            Changes = ChangeValues.Timing
            Status = StatusValues.RequestChange
            RequestChangeToModel()
        End If


        '
        ' set the max and min valid frequencies to be used in creating
        ' the spectrum after an FFT, and determining where certain signals
        ' exist
        '
        d_MaxValidFrequency = d_NyquistBandMax
        d_MinValidFrequency = d_NyquistBandMin

    End Sub

    ''' <summary>
    ''' Returns a sample interval in SetRate, a zone index and a polarity. It starts from a
    ''' bandwidth-based step on a fixed ladder of intervals and moves to faster steps until the band
    ''' fits on one side of the multiple of the rate nearest its centre, within half a rate.
    ''' </summary>
    Private Sub CalculateNewSampleRate(ByVal BWIn As Double, ByVal dMaxF As Double, ByVal dMinF As Double, _
                                       ByRef SetRate As Double, ByRef bZonePolarityPositive As Boolean, ByRef iNyqZone As Integer)

        Dim MaxS As Boolean
        Dim Center As Double
        Dim dDivRes() As Double
        Dim iMaxD As Double
        Dim iDivCount As Integer
        Dim iSmpl As Integer
        Dim iZone As Integer
        Dim dInF As Double
        Dim dOldDif As Double
        Dim SR As Double
        Dim ii As Integer
        Dim iMaxCnt As Integer
        '  This increases the sample rate to prevent aliasing according to the
        '  actual band width being measured.

        iMaxCnt = 0
        iMaxD = BWIn
        ' The initial step is picked from the bandwidth, and iMaxCnt records its position on the
        ' ladder so later steps can move up from it. For example, 15 MHz falls in 12.5–20 MHz,
        ' which gives 25 ns (40 MHz) and index 3.
        Select Case iMaxD
            Case Is < 5000000.0
                SetRate = 0.0000001     '100 ns
                iMaxCnt = 0
            Case 5000000.0 To 9999999.0
                SetRate = 0.00000005    '20 MHz
                iMaxCnt = 1
            Case 10000000.0 To 12499999.0
                SetRate = 0.00000004    '25 MHz
                iMaxCnt = 2
            Case 12500000.0 To 19999999.0
                SetRate = 0.000000025   '40 MHz
                iMaxCnt = 3
            Case 20000000.0 To 24999999.0
                SetRate = 0.00000002    '50 MHz
                iMaxCnt = 4
            Case 25000000.0 To 49999999.0
                SetRate = 0.00000001
                iMaxCnt = 5
            Case 50000000.0 To 62499999.0
                SetRate = 0.000000008
                iMaxCnt = 6
            Case 62500000.0 To 99999999.0
                SetRate = 0.000000005
                iMaxCnt = 7
            Case 100000000.0 To 124999999.0
                SetRate = 0.000000004
                iMaxCnt = 8
            Case 125000000.0 To 249999999.0
                SetRate = 0.000000002
                iMaxCnt = 9
            Case 250000000.0 To 499999999.0
                SetRate = 0.000000001
                iMaxCnt = 10
            Case 500000000.0 To 999999999.0
                SetRate = 0.0000000005
                iMaxCnt = 11
            Case 1000000000.0 To 1999999999.0
                SetRate = 0.00000000025
                iMaxCnt = 12
            Case 2000000000.0 To 2499999999.0
                SetRate = 0.0000000002
                iMaxCnt = 13
            Case 2500000000.0 To 4999999999.0
                SetRate = 0.0000000001
                iMaxCnt = 14
            Case 5000000000.0 To 9999999999.0
                SetRate = 0.00000000005
                iMaxCnt = 15
            Case 10000000000.0 To 19999999999.0
                SetRate = 0.000000000025
                iMaxCnt = 16
            Case Else
                SetRate = 0.000000000025
                iMaxCnt = 16
        End Select

        'We look for the multiple of the sample rate closest to the center frequency.
        SR = 1 / SetRate
        Center = (dMinF + (BWIn / 2.0))
        ' The number of candidate multiples covers 0 to 40 GHz. At 40 MHz this gives 1001
        ' candidates, 0 to 1000.
        iDivCount = 40000000000 \ SR + 1
        iSmpl = 0
        ReDim dDivRes(iDivCount - 1)
        iZone = 0
        dOldDif = 40000000000.0
        ' Finds the multiple of the rate that is nearest the band centre. The comparison is
        ' strict, so a tie keeps the lower multiple. For a 107.5 MHz centre at 40 MHz, 120 MHz is
        ' 12.5 MHz away and 80 MHz is 27.5 MHz away, so the zone is 3.
        For iSmpl = 0 To iDivCount - 1
            dDivRes(iSmpl) = Abs(Center - iSmpl * SR)
            If dDivRes(iSmpl) < dOldDif Then
                dOldDif = dDivRes(iSmpl)
                iZone = iSmpl
            End If
        Next
        ii = 0
        dInF = SR * iZone
        Dim dTestF1 As Double = 0.0
        Dim dTestF2 As Double = 0.0
        MaxS = False
        For ii = 0 To 500
            dInF = SR * iZone
            'This key part of the loop tests if the signal is within a Nyquist boundary.

            dTestF1 = dInF - (SR / 2)
            dTestF2 = dInF + (SR / 2)

            ' The band fails if it straddles the chosen multiple, or if either edge lies beyond
            ' half a rate from it. For 100–115 MHz around 120 MHz, neither edge lies past 100 or
            ' 140, so the loop exits.
            If dMinF < dInF And dMaxF > dInF Then
                MaxS = True
            End If
            If dMinF < dTestF1 Or dMaxF > dTestF2 Then
                MaxS = True
            End If
            If MaxS Then
                '   sample rate has to be increased again
                MaxS = False
                ' Moves one step up the ladder (index 0 can't be reached because of the +1). At
                ' index 16 the step repeats the same interval, so from there the loop ends only on
                ' a fit or after its 501 passes.
                Select Case iMaxCnt + 1  '  use count Since tSmp could have been set manually
                    Case 0
                        SetRate = 0.0000001
                        iMaxCnt = 0
                    Case 1
                        SetRate = 0.00000005
                        iMaxCnt = 1
                    Case 2
                        SetRate = 0.00000004
                        iMaxCnt = 2
                    Case 3
                        SetRate = 0.000000025
                        iMaxCnt = 3
                    Case 4
                        SetRate = 0.00000002
                        iMaxCnt = 4
                    Case 5
                        SetRate = 0.00000001
                        iMaxCnt = 5
                    Case 6
                        SetRate = 0.000000008
                        iMaxCnt = 6
                    Case 7
                        SetRate = 0.000000005
                        iMaxCnt = 7
                    Case 8
                        SetRate = 0.000000004
                        iMaxCnt = 8
                    Case 9
                        SetRate = 0.000000002
                        iMaxCnt = 9
                    Case 10
                        SetRate = 0.000000001
                        iMaxCnt = 10
                    Case 11
                        SetRate = 0.0000000005
                        iMaxCnt = 11
                    Case 12
                        SetRate = 0.00000000025
                        iMaxCnt = 12
                    Case 13
                        SetRate = 0.0000000002
                        iMaxCnt = 13
                    Case 14
                        SetRate = 0.0000000001
                        iMaxCnt = 14
                    Case 15
                        SetRate = 0.00000000005
                        iMaxCnt = 15
                    Case 16
                        SetRate = 0.000000000025
                        iMaxCnt = 16
                    Case Else
                        SetRate = 0.000000000025
                        iMaxCnt = 16
                End Select
                ' After a step change, the nearest multiple to the centre is searched again, in
                ' the same way as the first search.
                SR = 1 / SetRate
                iDivCount = 40000000000 \ SR + 1
                iSmpl = 0
                ReDim dDivRes(iDivCount - 1)
                iZone = 0
                dOldDif = 40000000000.0
                'After that we test if this is closer to the center frequency than our
                'previous deviations.
                For iSmpl = 0 To iDivCount - 1
                    dDivRes(iSmpl) = Abs(Center - iSmpl * SR)
                    If dDivRes(iSmpl) < dOldDif Then
                        dOldDif = dDivRes(iSmpl)
                        iZone = iSmpl
                    End If
                Next
            Else
                'Otherwise we exit this loop and return this value for the sample rate.
                Exit For
            End If
        Next


        ' A band that lies at or below the zone multiple is marked negative, and one at or above
        ' it is marked positive. If the band still straddles the multiple, neither test matches
        ' and the caller's polarity is left unchanged.
        If dMinF < (iZone * SR) And dMaxF <= (iZone * SR) Then
            bZonePolarityPositive = False
        End If
        If dMinF >= (iZone * SR) And dMaxF > (iZone * SR) Then
            bZonePolarityPositive = True
        End If

        iNyqZone = iZone

        ' Converts the final rate back into an interval in seconds, the same unit the ladder uses.
        SetRate = 1.0 / SR

    End Sub

    Public Sub Ping(ByVal sMsg As String) Implements IMainModel.Ping
        MsgBox(sMsg)
    End Sub

    ''' <summary>
    ''' Shows the message with "Echo" appended and returns that same string, so a caller can check
    ''' the round trip.
    ''' </summary>
    Public Function PingEcho(ByVal sMsg As String) As String Implements IMainModel.PingEcho
        MsgBox(sMsg + "Echo")
        Return (sMsg + "Echo")
    End Function

    ''' <summary>
    ''' Clearing the selection and both positions to 0 means the controls start from a known state
    ''' when they are enabled again. Listeners of UpdateCursorControls read the new state.
    ''' </summary>
    Public Sub DisableCursorControls() Implements IMainModel.DisableCursorControls
        bCursorControlsEnabled = False
        '
        ' reset the values of the cursor controls for when they
        ' are eventually activated
        '
        i_CursorXControlValue = 0
        i_CursorYControlValue = 0
        i_CursorControlSelection = 0

        RaiseEvent UpdateCursorControls()
    End Sub

    ''' <summary>
    ''' Uses the same reset as DisableCursorControls, so enabling also starts from position 0 with
    ''' selection 0.
    ''' </summary>
    Public Sub EnableCursorControls() Implements IMainModel.EnableCursorControls
        bCursorControlsEnabled = True
        '
        ' reset the values of the cursor controls for when they
        ' are activated
        '
        i_CursorXControlValue = 0
        i_CursorYControlValue = 0
        i_CursorControlSelection = 0

        RaiseEvent UpdateCursorControls()
    End Sub

    Public Sub UpdateModelAlertStatus(ByVal sAlertMsg As String) Implements IMainModel.UpdateModelAlertStatus
        UpdateAlertStatus(sAlertMsg)
    End Sub

    Public Sub UpdateModelErrorStatus(ByVal sErrorMsg As String) Implements IMainModel.UpdateModelErrorStatus
        UpdateErrorStatus(sErrorMsg)
    End Sub

    Public Sub UpdateModelStatus(ByVal sMsg As String) Implements IMainModel.UpdateModelStatus
        UpdateStatus(sMsg)
    End Sub

    ''' <summary>
    ''' The selection is stored before UpdateCursorNumber is raised, so handlers read the new
    ''' number.
    ''' </summary>
    Public Sub SelectCursor(ByVal iCursorNumber As Integer) Implements IMainModel.SelectCursor
        i_CursorControlSelection = iCursorNumber
        RaiseEvent UpdateCursorNumber()
    End Sub

    Public Sub AutoScaleDisplay() Implements IMainModel.AutoScaleDisplay
        RaiseEvent UpdateAutoscaleDisplay()
    End Sub

    Public Sub CenterMarkersOnDisplay() Implements IMainModel.CenterMarkersOnDisplay
        RaiseEvent UpdateMarkerDisplay()
    End Sub

    Public Sub SetRemoteMeasurementPreset() Implements IMainModel.SetRemoteMeasurementPreset
        RaiseEvent RemoteMeasurementPresetUpdated()
    End Sub

    Public Sub SetRemoteMeasurement() Implements IMainModel.SetRemoteMeasurement
        RaiseEvent RemoteMeasurementUpdated()
    End Sub

#End Region 'Public Methods

End Class
