' Restores a saved instrument setup from an XML file and writes captured channel and detector
' traces to binary files. RecallConfig first reads every element, in a fixed order, into locals
' and closes the reader. It then maps the values onto Globals and model fields group by group,
' calling each group's Set and Get routines and raising that group's update event. WriteSignalFile
' takes the RF trace for one channel from Globals and checks whether a detector mapped to that
' channel has data. It writes one or two binary files, each a fixed header followed by the
' samples, and both routines report failures through a status call and return without rethrowing.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.Math
Imports System.IO
Imports System.Xml
Partial Public Class MainModel
    Implements IMainModel

    'This module includes root level routines

    Private Sub RecallConfig(ByVal FileName As String)
        'This routine recalls a previously saved configuration file and makes it the current setup
        b_FreezeScale = True  'Set Freeze Scale so display does not change
        ' These IF sub-sampling values are filled from the last group of elements and copied to
        ' model fields only after the trigger, timing and averaging settings have been applied.
        Dim bIFSubSampLowerZone, bIFSubSamplingOn As Boolean
        Dim dNyquistSampleRate, dFreqMaxSubSampIF, dFreqMinSubSampIF As Double
        Dim iNyquistZone As Integer
        Dim ReaderInst As XmlTextReader
        ' Reading starts at the first Read below, which is wrapped on its own so that a failure
        ' there, such as a missing file, is reported as "not found" rather than as a parse error.
        ReaderInst = New XmlTextReader(FileName)
        ' Whitespace nodes are dropped so that each Read and ReadElementString lands on an element
        ' rather than on indentation text; otherwise the fixed read sequence below would fall out
        ' of step.
        ReaderInst.WhitespaceHandling = System.Xml.WhitespaceHandling.None
        ' With no resolver, the reader does not fetch external resources such as DTDs or entities
        ' that the file might reference.
        ReaderInst.XmlResolver = Nothing
        Try
            ReaderInst.Read()
        Catch ex As Exception
            ' b_FreezeScale was already set True above and stays True on this early exit.
            UpdateErrorStatus("Configuration file not found. " + ex.Message)
            Exit Sub
        End Try
        Try
            ' The two extra Reads step over leading nodes to reach the element that carries the
            ' Name attribute; the count assumes the exact node layout that the save routine
            ' produces.
            ReaderInst.Read()
            ReaderInst.Read()
            Dim RecFileName As String = ""
            Dim DataInputStri As String = ReaderInst.GetAttribute("Name")
            'Read full scale values
            ReaderInst.Read()
            ' ReadElementString requires the current element to have the given name, returns its
            ' text and moves past it, so the elements must appear in exactly this order; a
            ' missing, renamed or reordered element throws, and the outer Catch reports it.
            Dim OperatingModeStr As Integer = CInt(ReaderInst.ReadElementString("OperatingMode"))
            Dim DataInputStr As Integer = CInt(ReaderInst.ReadElementString("DataInput"))
            ' The recording file name is read in every case but applied only when the data input
            ' code is 2.
            RecFileName = ReaderInst.ReadElementString("RecordingFileName")
            Dim MeasurementModeStr As Integer = CInt(ReaderInst.ReadElementString("Measurement"))
            'Display settings
            Dim XScaleMin As Double = CDbl(ReaderInst.ReadElementString("XScaleMin"))
            Dim XScaleMax As Double = CDbl(ReaderInst.ReadElementString("XScaleMax"))
            Dim YScaleMin As Double = CDbl(ReaderInst.ReadElementString("YScaleMin"))
            Dim YScaleMax As Double = CDbl(ReaderInst.ReadElementString("YScaleMax"))
            Dim YPerDivision As Double = CDbl(ReaderInst.ReadElementString("YPerDivision"))
            Dim XPerDivision As Double = CDbl(ReaderInst.ReadElementString("XPerDivision"))
            'Globals frzscl,seg,rfon,fs,offset,dto,sampint, etc.
            Dim frzscl1Read As Integer = CInt(ReaderInst.ReadElementString("ScaleFreeze"))
            Dim Segments As Integer = CInt(ReaderInst.ReadElementString("Segments"))
            Dim RF1Read As Integer = CInt(ReaderInst.ReadElementString("RF1On"))
            Dim fsVolt1Read As Double = CDbl(ReaderInst.ReadElementString("FSVolt1"))
            Dim vOffset1Read As Double = CDbl(ReaderInst.ReadElementString("VOffset1"))
            Dim RF2Read As Integer = CInt(ReaderInst.ReadElementString("RF2On"))
            Dim fsVolt2Read As Double = CDbl(ReaderInst.ReadElementString("FSVolt2"))
            Dim vOffset2Read As Double = CDbl(ReaderInst.ReadElementString("VOffset2"))
            Dim RF3Read As Integer = CInt(ReaderInst.ReadElementString("RF3On"))
            Dim fsVolt3Read As Double = CDbl(ReaderInst.ReadElementString("FSVolt3"))
            Dim vOffset3Read As Double = CDbl(ReaderInst.ReadElementString("VOffset3"))
            Dim RF4Read As Integer = CInt(ReaderInst.ReadElementString("RF4On"))
            Dim fsVolt4Read As Double = CDbl(ReaderInst.ReadElementString("FSVolt4"))
            Dim vOffset4Read As Double = CDbl(ReaderInst.ReadElementString("VOffset4"))
            Dim Det1MapRead As Integer = CInt(ReaderInst.ReadElementString("DT1Map"))
            Dim Det2MapRead As Integer = CInt(ReaderInst.ReadElementString("DT2Map"))
            Dim Det1On As Integer = CInt(ReaderInst.ReadElementString("DT1On"))
            Dim Det2On As Integer = CInt(ReaderInst.ReadElementString("DT2On"))
            Dim AutoTrig As Integer = CInt(ReaderInst.ReadElementString("AutoTrigger"))
            Dim TriSou As String = ReaderInst.ReadElementString("TrigSource")
            Dim TrigHo As Double = CDbl(ReaderInst.ReadElementString("TrigHoldoff"))
            Dim TrigHoTerm As Integer = CInt(ReaderInst.ReadElementString("TrigHoldoffTerm"))
            Dim TrigSl As String = ReaderInst.ReadElementString("TrigSlope")
            Dim TrigLe As Double = CDbl(ReaderInst.ReadElementString("TrigLevel"))
            Dim dTimeout As Double = CDbl(ReaderInst.ReadElementString("TimeOut"))
            Dim TimeDel As Double = CDbl(ReaderInst.ReadElementString("TimeDelay"))
            Dim TimeDelayTerm As Integer = CInt(ReaderInst.ReadElementString("TimeDelayTerm"))
            Dim DispPoints As Integer = CInt(ReaderInst.ReadElementString("DisplayPoints"))
            Dim sampIntRead As Double = CDbl(ReaderInst.ReadElementString("SampleInterval"))
            Dim sampIntSet As Double = CDbl(ReaderInst.ReadElementString("SampleIntervalSet"))
            Dim sampIntSetTerminator As Integer = CInt(ReaderInst.ReadElementString("SampleIntervalSetTerm"))
            Dim TimeUni As Integer = CInt(ReaderInst.ReadElementString("TimeUnits"))
            Dim Ext10 As Integer = CInt(ReaderInst.ReadElementString("External10MHz"))
            Dim Cur1X As Double = CDbl(ReaderInst.ReadElementString("Cursor1X"))
            Dim Cur2X As Double = CDbl(ReaderInst.ReadElementString("Cursor2X"))
            Dim Cur3X As Double = CDbl(ReaderInst.ReadElementString("Cursor3X"))
            Dim Cur4X As Double = CDbl(ReaderInst.ReadElementString("Cursor4X"))
            Dim Cur1Y As Double = CDbl(ReaderInst.ReadElementString("Cursor1Y"))
            Dim Cur2Y As Double = CDbl(ReaderInst.ReadElementString("Cursor2Y"))
            Dim Cur3Y As Double = CDbl(ReaderInst.ReadElementString("Cursor3Y"))
            Dim Cur4Y As Double = CDbl(ReaderInst.ReadElementString("Cursor4Y"))
            Dim Ch1AvgOnRead As Integer = CInt(ReaderInst.ReadElementString("CH1FTON"))
            Dim Ch2AvgOnRead As Integer = CInt(ReaderInst.ReadElementString("CH2FTON"))
            Dim Det1On_UseFreq As Integer = CInt(ReaderInst.ReadElementString("RemoveFrequency"))
            Dim Det1Freq As Double = CDbl(ReaderInst.ReadElementString("FrequencyBias"))
            Dim SmoothingFactorStored As Integer = CInt(ReaderInst.ReadElementString("Smoothing"))
            Dim PulseSet As Integer = CInt(ReaderInst.ReadElementString("PulseSet"))
            Dim FTAveragesSet As Integer = CInt(ReaderInst.ReadElementString("FTAverages"))
            Dim DiffMode As Integer = CInt(ReaderInst.ReadElementString("DiffMode"))
            ' CBool on text accepts "True"/"False" or numeric strings; any other text throws and
            ' ends the recall.
            bIFSubSamplingOn = CBool(ReaderInst.ReadElementString("IFSubSampOn"))
            ' The value of the element named ZoneUpper goes into bIFSubSampLowerZone and is later
            ' copied to b_NyquistZoneIsPositive, so the flag's meaning follows that later
            ' assignment.
            bIFSubSampLowerZone = CBool(ReaderInst.ReadElementString("IFSubSampZoneUpper"))
            iNyquistZone = CInt(ReaderInst.ReadElementString("IFSubSampNyquistZone"))
            dNyquistSampleRate = CDbl(ReaderInst.ReadElementString("IFSubSampNyquistSampleRate"))
            dFreqMaxSubSampIF = CDbl(ReaderInst.ReadElementString("IFSubSampFreqMax"))
            dFreqMinSubSampIF = CDbl(ReaderInst.ReadElementString("IFSubSampFreqMin"))
            ' The ExtraNInt and ExtraNDbl elements are generic slots whose meaning comes only from
            ' the locals they fill here: cursor controls, CW analysis settings and point or line
            ' mode; Extra3Dbl carries the detector video bandwidth code used below.
            Dim iCursorCheckBoxEnabled As Integer = CInt(ReaderInst.ReadElementString("Extra2Int"))
            Dim iCursorXControlValue As Integer = CInt(ReaderInst.ReadElementString("Extra3Int"))
            Dim iCursorYControlValue As Integer = CInt(ReaderInst.ReadElementString("Extra4Int"))
            Dim iCursorControlSelection As Integer = CInt(ReaderInst.ReadElementString("Extra5Int"))
            Dim iCWThresholdAnalysis As Integer = CInt(ReaderInst.ReadElementString("Extra6Int"))
            Dim CWSmoothingFactor As Integer = CInt(ReaderInst.ReadElementString("Extra7Int"))
            Dim PointLineMode As Integer = CInt(ReaderInst.ReadElementString("Extra8Int"))
            Dim CWMarginFactor As Double = CDbl(ReaderInst.ReadElementString("Extra1Dbl"))
            Dim CWModulationThreshold As Double = CDbl(ReaderInst.ReadElementString("Extra2Dbl"))
            Dim Extra3Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra3Dbl"))
            Dim Extra4Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra4Dbl"))
            Dim Extra5Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra5Dbl"))
            Dim Extra6Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra6Dbl"))
            Dim Extra7Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra7Dbl"))
            Dim Extra8Dbl As Double = CDbl(ReaderInst.ReadElementString("Extra8Dbl"))
            ' All reads finish before anything is applied, so an unreadable or malformed element
            ' leaves Globals and the model fields as they were.
            ReaderInst.Close()
            'Now that input from configuration file has been read, set parameters
            Select Case CInt(OperatingModeStr)
                ' Codes 1 to 5 select an operating mode; any other code matches no Case and leaves
                ' Globals.OperatingMode unchanged, and the next two Selects treat unknown codes
                ' the same way.
                Case 1
                    Globals.OperatingMode = OperatingModes.SingleSweep
                Case 2
                    Globals.OperatingMode = OperatingModes.ContinuousSweep
                Case 3
                    Globals.OperatingMode = OperatingModes.CaptureDisplay
                Case 4
                    Globals.OperatingMode = OperatingModes.CaptureToFile
                Case 5
                    Globals.OperatingMode = OperatingModes.CWCapture
            End Select
            Select Case CInt(DataInputStr)
                Case 1
                    Globals.DataInput = DataInputSource.Hardware
                Case 2
                    Globals.DataInput = DataInputSource.Recording
                    ' Only the Recording input stores the file name; with code 1 or 3 the previous
                    ' RecordingFileName is kept.
                    Globals.RecordingFileName = RecFileName
                Case 3
                    Globals.DataInput = DataInputSource.Simulated
            End Select
            Select Case CInt(MeasurementModeStr)
                Case 1
                    Globals.Measurement = Measurements.VoltsVersusTime
                Case 2
                    Globals.Measurement = Measurements.PowerVersusTime
                Case 3
                    Globals.Measurement = Measurements.FrequencyVersusTime
                Case 4
                    Globals.Measurement = Measurements.PhaseVersusTime
                Case 5
                    Globals.Measurement = Measurements.DifferentialFrequency
                Case 6
                    Globals.Measurement = Measurements.DifferentialPhase
            End Select
            ' These three calls come after the mode, input and measurement globals have been
            ' assigned, so they run with the recalled values.
            GetSystemParams()
            GetMeasParams()
            SetRemoteMeasurement()
            i_TimeUnits = TimeUni
            Globals.nbrSegments = Segments

            ' The channel values go into the *Set globals first because SetChannelParams below
            ' runs after them.
            Globals.fullScale1Set = fsVolt1Read
            Globals.fullScale2Set = fsVolt2Read
            Globals.fullScale3Set = fsVolt3Read
            Globals.fullScale4Set = fsVolt4Read
            Globals.offset1Set = vOffset1Read
            Globals.offset2Set = vOffset2Read
            Globals.offset3Set = vOffset3Read
            Globals.offset4Set = vOffset4Read

            ' Only the exact value 1 turns a channel display on; 0, 2 or any other number turns it
            ' off, and the detector, trigger, clock and display flags below follow the same rule.
            If RF1Read = 1 Then Globals.ShowRF1Set = True Else Globals.ShowRF1Set = False


            If RF2Read = 1 Then Globals.ShowRF2Set = True Else Globals.ShowRF2Set = False


            If RF3Read = 1 Then Globals.ShowRF3Set = True Else Globals.ShowRF3Set = False


            If RF4Read = 1 Then Globals.ShowRF4Set = True Else Globals.ShowRF4Set = False

            'Determine which detector data is displayed for each chan
            Globals.DT1Map = Det1MapRead
            ' The map values are channel numbers; WriteSignalFile compares them with 1 to 4 to
            ' decide which detector trace belongs to an RF channel.
            Globals.DT2Map = Det2MapRead
            If Det1On = 1 Then Globals.ShowDT1Set = True Else Globals.ShowDT1Set = False
            If Det2On = 1 Then Globals.ShowDT2Set = True Else Globals.ShowDT2Set = False

            'Determine Video BW for each detector
            Select Case (Extra3Dbl)
                ' Extra3Dbl acts as a two-flag code: 0 keeps both detectors normal, 1 makes only
                ' detector 2 not normal, 2 only detector 1, 3 both; a Double such as 1.5 matches
                ' no Case and leaves both flags unchanged.
                Case 0
                    b_Det1BWNormal = True
                    b_Det2BWNormal = True
                Case 1
                    b_Det1BWNormal = True
                    b_Det2BWNormal = False
                Case 2
                    b_Det1BWNormal = False
                    b_Det2BWNormal = True
                Case 3
                    b_Det1BWNormal = False
                    b_Det2BWNormal = False
            End Select

            'Send commands to disable or enable channels on scope
            SetChannelParams()
            ' The channel group runs Set, then Get, then its update event, and the trigger and
            ' horizontal groups below keep the same order.
            GetChannelParams()
            RaiseEvent ChannelsUpdated()

            ' Exactly one of the software and hardware trigger flags ends up True: 1 selects the
            ' software trigger, and any other value selects the hardware trigger.
            If AutoTrig = 1 Then
                Globals.SwTriggerSet = True 'Set software trigger on
                Globals.HwTriggerSet = False 'Set hardware trigger off
                b_AutoTrigger = True
            Else
                Globals.SwTriggerSet = False 'Set software trigger off
                Globals.HwTriggerSet = True 'Set hardware trigger on
                b_AutoTrigger = False
            End If
            Globals.TriggerSourceSet = TriSou
            Globals.TriggerHoldoffSet = TrigHo
            Globals.TriggerSlopeSet = TrigSl
            Globals.TriggerLevelSet = TrigLe
            d_IOTimeout = dTimeout
            Globals.TimeDelaySet = TimeDel
            i_TimeDelayTerm = TimeDelayTerm
            i_TriggerHoldoffTerm = TrigHoTerm
            ' All trigger values and terms, plus the I/O timeout, are assigned before
            ' SetTriggerParams runs.
            SetTriggerParams()
            GetTriggerParams()
            RaiseEvent TriggerUpdated()

            ' The time window setting comes from the SampleIntervalSet element, while the global
            ' sample interval comes from the SampleInterval element.
            d_TimeWindowSetting = sampIntSet
            i_TimeWindowSetTerminator = sampIntSetTerminator
            Globals.samplePointsSet = DispPoints
            Globals.sampleIntervalSet = sampIntRead

            ' The frequency is the reciprocal of the interval, e.g. 1e-9 s gives 1e9 Hz; a zero
            ' interval gives Double infinity rather than an exception.
            Globals.sampleFrequencySet = 1 / sampIntRead
            If Ext10 = 1 Then Globals.External10MHz = True Else Globals.External10MHz = False
            SetHorizontalParams()
            GetHorizontalParams()

            RaiseEvent TimingUpdated()

            ' These two flags are applied after the horizontal settings and TimingUpdated, so the
            ' timing event is raised before they change.
            If Ch1AvgOnRead = 1 Then b_DisplayDet1Data = True Else b_DisplayDet1Data = False

            If Ch2AvgOnRead = 1 Then b_DisplayDet2Data = True Else b_DisplayDet2Data = False

            ' bHoldExecute stays True from here until the averaging settings below are applied,
            ' and ResetAverages runs while it is set.
            Globals.bHoldExecute = True


            'Determine if Frequency value is to be used to remove each DET's phase
            If Det1On_UseFreq = 1 Then b_ApplyFreqToPhase = True Else b_ApplyFreqToPhase = False

            d_FreqSetValueForPhase = Det1Freq
            ' The slope is the stored frequency divided by 1,000,000, e.g. 2,500,000 gives 2.5.
            d_FreqSlopeValue = d_FreqSetValueForPhase / 1000000
            i_SmoothingFactor = SmoothingFactorStored
            i_PulseToUseForAvg = PulseSet
            Globals.FTAverages = FTAveragesSet

            ' Averaging is turned on, and the averages reset, only for more than one average; 0 or
            ' 1 turns it off without a reset.
            If Globals.FTAverages > 1 Then
                Globals.bAverageOn = True
                ResetAverages()
            Else
                Globals.bAverageOn = False
            End If


            Globals.bHoldExecute = False
            b_FreezeScale = True 'Show new scale
            ' b_FreezeScale is assigned True again here, as it was at the start.
            If DiffMode = 1 Then b_DiffMode = True Else b_DiffMode = False

            b_IFSubSamplingEnabled = bIFSubSamplingOn
            ' A True value stands for Nyquist zone 1 and a False value for zone -1, as noted on
            ' this line.
            b_NyquistZoneIsPositive = bIFSubSampLowerZone 'True - Zone 1 , False - Zone -1
            i_NyquistZone = iNyquistZone
            d_NyquistSampleRate = dNyquistSampleRate
            d_IFSubSamplingMaxFrequency = dFreqMaxSubSampIF
            d_IFSubSamplingMinFrequency = dFreqMinSubSampIF

            ' When the cursor controls are disabled, the stored control values are ignored and all
            ' three are set to 0.
            If iCursorCheckBoxEnabled = 1 Then
                Globals.bCursorControlsEnabled = True
                i_CursorXControlValue = iCursorXControlValue
                i_CursorYControlValue = iCursorYControlValue
                i_CursorControlSelection = iCursorControlSelection
            Else
                Globals.bCursorControlsEnabled = False
                i_CursorXControlValue = 0
                i_CursorYControlValue = 0
                i_CursorControlSelection = 0
            End If

            ' With sub-sampling on, the CW panel flag is cleared and the limits are copied into a
            ' second pair of fields before CalculateNyquistZone runs; the flag is set True again
            ' near the end whether or not sub-sampling is on.
            If b_IFSubSamplingEnabled = True Then
                b_ShowCWControlPanelGUI = False
                dIFSubSamplingMinFrequency = dFreqMinSubSampIF
                dIFSubSamplingMaxFrequency = dFreqMaxSubSampIF
                Me.CalculateNyquistZone()
            End If
            'Read control values for CW gating and display
            If Not (iCWThresholdAnalysis = 0) Then i_CWThresholdAnalysis = iCWThresholdAnalysis
            i_CWSmoothingFactor = CWSmoothingFactor
            If Not (CWMarginFactor = 0.0) Then d_CWMarginFactor = CWMarginFactor
            If Not (CWModulationThreshold = 0.0) Then d_CWModulationThreshold = CWModulationThreshold
            i_PointLineMode = PointLineMode

            ' ModelUpdated is raised before the scale limits and cursors are assigned; those get
            ' their own event below.
            RaiseEvent ModelUpdated()

            d_XMaxVal = XScaleMax
            d_XMinVal = XScaleMin
            d_YMaxVal = YScaleMax
            d_YMinVal = YScaleMin
            YPerDivision = YPerDivision
            XPerDivision = XPerDivision
            ' The cursor positions are restored after the scale limits, just before
            ' UpdateDisplayScalingAndCursors is raised.
            d_Cursor1X = Cur1X 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor1Y = Cur1Y 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor2X = Cur2X 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor2Y = Cur2Y 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor3X = Cur3X 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor3Y = Cur3Y 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor4X = Cur4X 'Position Horizontal Display Cursors to limit FT and Avg Areas
            d_Cursor4Y = Cur4Y 'Position Horizontal Display Cursors to limit FT and Avg Areas

            RaiseEvent UpdateDisplayScalingAndCursors()

            b_ShowCWControlPanelGUI = True

            ' The first-run flags are cleared only when the whole recall succeeds.
            Globals.FirstRun = False
            Globals.FirstRunY = False

        Catch ex As Exception
            ' A failure during the apply phase leaves in place every setting already assigned, and
            ' any Set routine already called, before the exception.
            UpdateErrorStatus("Error reading or processing state file. " + ex.Message)
            Exit Sub
        End Try

    End Sub ' RecallConfig

    ''' <summary>
    ''' Writes the trace of RF channel RFChan to RFFileName and, when a detector is mapped to that
    ''' channel and has data, writes the detector trace to a second file named from it.
    ''' </summary>
    Private Sub WriteSignalFile(ByVal RFFileName As String, ByVal RFChan As Integer)
        'Added extra select command to read correct channel card cables
        Dim SaveDT1, SaveDT2, SaveRFData As Boolean
        Dim xarr(1) As Double, yarr(1) As Double
        Dim detFileName As String
        Dim dblResidualMean As Double
        Dim path As String = Globals.newpath
        Dim startTime As Date
        Dim sCfileName As String
        Dim sDFileName As String = ""
        sCfileName = ""
        ReDim xarr(1)
        Dim fullScale_Y As Double = 0.0
        ReDim yarr(1)
        ' xarr takes the same array reference as the chosen Globals channel array; an RFChan
        ' outside 1 to 4 leaves xarr as the two-element zero array and fullScale_Y as 0, so two
        ' zero samples are written.
        Select Case RFChan
            Case 1
                ReDim xarr(Globals.CH1Data.Length - 1)
                xarr = Globals.CH1Data
                fullScale_Y = Globals.fullScale1
            Case 2
                ReDim xarr(Globals.CH2Data.Length - 1)
                xarr = Globals.CH2Data
                fullScale_Y = Globals.fullScale2
            Case 3
                ReDim xarr(Globals.CH3Data.Length - 1)
                xarr = Globals.CH3Data
                fullScale_Y = Globals.fullScale3
            Case 4
                ReDim xarr(Globals.CH4Data.Length - 1)
                xarr = Globals.CH4Data
                fullScale_Y = Globals.fullScale4
        End Select
        SaveDT1 = False
        SaveDT2 = False
        SaveRFData = False
        Dim iNumber_of_Samples_Ch1, iNumber_of_Samples_Ch2 As Integer
        Dim sampleInterval, Yincrement, RFXorigin, Xorigin As Double
        Dim Fstream As FileStream
        Dim lines As Integer
        Dim writer As BinaryWriter
        ' The detector file name is the path without its extension plus "DET.bin". For example,
        ' "run1.bin" gives "run1DET.bin", and a name with no extension gives the whole name
        ' followed by "DET.bin".
        detFileName = System.IO.Path.ChangeExtension(RFFileName, Nothing) + "DET.bin"

        ' For each channel DT1Map is checked first; if detector 1 maps to the channel, detector 2
        ' is never considered, even when detector 1 has too few points. For example, with RFChan
        ' 2, DT1Map 2, DT2Map 2 and DT1Data of length 1, no detector file is written.
        Select Case RFChan
            Case 1
                If Globals.DT1Map = 1 Then
                    ' More than one point is required because the detector time step is taken from
                    ' the first two entries of DTDataX.
                    If Globals.DT1Data.Length > 1 Then
                        SaveDT1 = True
                        SaveRFData = True
                    End If
                ElseIf Globals.DT2Map = 1 Then
                    If Globals.DT2Data.Length > 1 Then
                        SaveDT2 = True
                        SaveRFData = True
                    End If
                Else : SaveRFData = False
                End If
            Case 2
                If Globals.DT1Map = 2 Then
                    If Globals.DT1Data.Length > 1 Then
                        SaveDT1 = True
                        SaveRFData = True
                    End If
                ElseIf Globals.DT2Map = 2 Then
                    If Globals.DT2Data.Length > 1 Then
                        SaveDT2 = True
                        SaveRFData = True
                    End If
                Else : SaveRFData = False
                End If
            Case 3
                If Globals.DT1Map = 3 Then
                    If Globals.DT1Data.Length > 1 Then
                        SaveDT1 = True
                        SaveRFData = True
                    End If
                ElseIf Globals.DT2Map = 3 Then
                    If Globals.DT2Data.Length > 1 Then
                        SaveDT2 = True
                        SaveRFData = True
                    End If
                Else : SaveRFData = False
                End If
            Case 4
                If Globals.DT1Map = 4 Then
                    If Globals.DT1Data.Length > 1 Then
                        SaveDT1 = True
                        SaveRFData = True
                    End If
                ElseIf Globals.DT2Map = 4 Then
                    If Globals.DT2Data.Length > 1 Then
                        SaveDT2 = True
                        SaveRFData = True
                    End If
                Else : SaveRFData = False
                End If

        End Select
        Xorigin = 0.0
        Yincrement = 0.0
        iNumber_of_Samples_Ch2 = 0
        ' Without a mapped detector the RF file is still written; only the detector file is
        ' skipped.
        If SaveRFData = False Then
            UpdateAlertStatus("Detector Signal Not Present. Only RF Data will be saved.")
        Else 'Save data
            If SaveDT1 = True Then
                ReDim yarr(Globals.DT1Data.Length - 1)
                yarr = Globals.DT1Data
                Xorigin = Globals.DTDataX(0)
                ' The step is the gap between the first two detector time points, e.g. 0.0 and
                ' 5e-9 give 5e-9; this value goes into the header's interval slot of the detector
                ' file.
                Yincrement = Globals.DTDataX(1) - Globals.DTDataX(0)
                iNumber_of_Samples_Ch2 = yarr.Length
            End If
            If SaveDT2 = True Then
                ReDim yarr(Globals.DT2Data.Length - 1)
                yarr = Globals.DT2Data
                Xorigin = Globals.DTDataX(0)
                Yincrement = Globals.DTDataX(1) - Globals.DTDataX(0)
                iNumber_of_Samples_Ch2 = yarr.Length
            End If
        End If
        'Save RF to Ch1 file, Det to ch2 file
        RFXorigin = Globals.CHDataX(0)
        sampleInterval = Globals.sampleInterval
        iNumber_of_Samples_Ch1 = xarr.Length
        dblResidualMean = 0.0
        startTime = Now
        Try
            ' FileMode.Create replaces any existing file of that name.
            Fstream = New FileStream(RFFileName, FileMode.Create, FileAccess.Write)
            writer = New BinaryWriter(Fstream)
            ' Each file has a 44-byte header: two zero Doubles, the interval, the origin and the
            ' full scale as Doubles, then the sample count as a 32-bit Integer. The samples follow
            ' as 8-byte Doubles, so 1000 samples give 44 + 8000 = 8044 bytes.
            writer.Write(dblResidualMean)
            writer.Write(dblResidualMean)
            writer.Write(sampleInterval) 'Write to BinaryWriter object sampleInterval in seconds
            writer.Write(RFXorigin) 'Write to BinaryWriter object time at first sample
            writer.Write(fullScale_Y) 'Write to binaryWriter object FS Volt for first input
            writer.Write(iNumber_of_Samples_Ch1)  'Write number of samples to binaryWriter object for first input. 
            lines = 0
            For lines = 0 To (iNumber_of_Samples_Ch1 - 1) Step 1
                writer.Write(xarr(lines))
            Next
            writer.Close()
            Fstream.Close()
            ' The detector file uses the same header layout and the RF channel's full-scale value.
            If SaveRFData = True Then 'Save data only if detector data exists
                Fstream = New FileStream(detFileName, FileMode.Create, FileAccess.Write)
                writer = New BinaryWriter(Fstream)
                writer.Write(dblResidualMean)
                writer.Write(dblResidualMean)
                writer.Write(Yincrement) 'Write to BinaryWriter object sampleInterval in seconds
                writer.Write(Xorigin) 'Write to BinaryWriter object time at first sample
                writer.Write(fullScale_Y) 'Write to binaryWriter object FS Volt for first input
                writer.Write(iNumber_of_Samples_Ch2) 'Write number of samples to binaryWriter object for first input. 
                lines = 0
                For lines = 0 To (iNumber_of_Samples_Ch2 - 1) Step 1
                    writer.Write(yarr(lines))
                Next
                writer.Close()
                Fstream.Close()
            End If
            writer = Nothing
            Fstream = Nothing
        Catch ex As Exception
            ' If the failure comes after the RF file was closed, that file stays on disk while the
            ' detector file may be missing or partly written.
            UpdateErrorStatus(ex.Message + " Error Storing Signal File")
            If writer IsNot Nothing Then writer.Close()
            Exit Sub
        End Try
    End Sub 'WriteSignalFile
End Class ' MainModel
