' Connects to the oscilloscope, resets it and brings it to a known default state, then mirrors its
' channel, timing and trigger settings into this model. InitialHWSetup runs the full sequence:
' connect, identify, firmware gate, options, reference clock and defaults. PostAutoscaleHWSetup
' repeats only the reset and default part on an already open session. Both rely on
' GetChannelParams and GetHorizontalParams to read the instrument back into shared fields and
' raise update events. UpdateStatus, UpdateErrorStatus and UpdateAlertStatus store a message in a
' field before raising the event, so listeners read the new text. UnitConverter turns raw numbers
' into engineering-prefixed display strings through the shared sNumFormat and strUnit fields.
Imports System
Imports System.Threading
Imports System.Windows.Forms
Imports System.Math
Imports Agilent.ADSX
Imports Agilent.AgN6030.DSORemote.Remote
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports Arction.WinForms.Charting.Axes

Partial Public Class MainModel
    Implements IMainModel

    'Events for Main Window Visual Updates

    '===================================================================================================
    'Initialize Scope and Set Deafult Settings
    '===================================================================================================
    Private Sub InitialHWSetup(ByRef HWPresent As Boolean, ByRef SerialNumber As String, ByRef sOptionID As String)
        Dim sRevValue As String, sOPT As String
        Dim iRevMain, iRevSub As Integer
        Dim sIDValue() As String = New String(5) {}
        Dim sRevMem() As String = New String(4) {}
        Dim OptList() As String
        Dim errStr, sREFStatus As String
        Dim errInt As Integer

        ' Progress and ADC error notifications from the CW acquisition object are routed to the
        ' progress bar and the alert line.
        AddHandler myCWAcquire.UpdateProgressCont, AddressOf UpdateProgressBarStatus
        AddHandler myCWAcquire.ADCErrorCont, AddressOf CWAcquisitionErrorProcess

        'Connect to scope.
        SerialNumber = "00000"
        ' HWPresent stays False unless a new connection succeeds, including when a session already
        ' exists and the open step below is skipped.
        HWPresent = False
        nbrSegments = 3
        UpdateStatus("")
        oSC.InstrumentBigEndian = False

        'check if scope is present and if not Sim Mode
        If bScopeInitialized = False Then
            Try

                ' Connect to the oscilloscope.
                oSC.IO = rm.Open(sScopeVisa, , 2000)
                HWPresent = True

            Catch ex As Exception
                HWPresent = False
                MsgBox("Unable to connect to an Agilent Infiniium Oscilloscope.  Software will run in Simulation Mode.", MsgBoxStyle.Critical, "Simulation Mode")
                Exit Sub
            End Try

        End If

        ' Cleared during setup and set True only once configuration finishes, so an exception
        ' partway leaves it False and the next call opens the connection again.
        bScopeInitialized = False
        d_IOTimeout = 5
        ' The longer 5 second timeout covers the reset and identification exchange; it is lowered
        ' to 1.5 seconds at the end.
        oSC.IO.Timeout = d_IOTimeout * 1000              'set timeout to 5 seconds

        oSC.IO.Clear()
        ' *RST and *CLS are the standard IEEE 488.2 reset and clear-status commands, so every
        ' later setting starts from factory defaults.
        oSC.WriteString("*RST", True)
        oSC.WriteString("*CLS", True)
        oSC.WriteString("*IDN?", True)                ' IDN request.
        sIDNValue = oSC.ReadString                    ' Read results.
        Array.Resize(sIDValue, 6)
        ' A standard *IDN? reply is comma separated as manufacturer, model, serial number and
        ' firmware revision, so index 2 is the serial and index 3 the revision.
        sIDValue = Split(sIDNValue, ",")            'get revision #
        Try
            ' Drops the first two characters of the serial field, e.g. "AB12345" becomes "12345";
            ' a missing or too short field falls back to "123".
            SerialNumber = sIDValue(2).Substring(2, sIDValue(2).Length - 2)
        Catch ex As Exception
            SerialNumber = "123"
        End Try
        sRevValue = sIDValue(3)
        Array.Resize(sRevMem, 5)
        sRevMem = Split(sRevValue, ".")             'separate memory revision from main and sub
        ' A revision such as "05.70.0012" gives main 5 and sub 70; a non-numeric part makes
        ' Convert.ToInt32 throw, and nothing here catches it.
        iRevMain = Convert.ToInt32(sRevMem(0))
        iRevSub = Convert.ToInt32(sRevMem(1))
        ' Exits when the main revision is below iRevMainMin, or equal to it with the sub revision
        ' below iRevSubMin. End stops the whole application at once.
        If iRevMain <= iRevMainMin Then
            ' Example with a minimum of 5.50: "05.40" exits, "05.70" passes, and "06.00" never
            ' reaches this test because the outer check fails.
            If iRevMain < iRevMainMin OrElse iRevSub < iRevSubMin Then
                MsgBox("Oscilloscope Firmware needs to be: " & sRevMin & " or newer.  Update Scope Firmware.  Program will exit.", MsgBoxStyle.Critical, "Firmware Check Error")
                End
            End If
        End If
        System.Threading.Thread.Sleep(1000)
        'Get Option ID from the Scope and parse
        oSC.WriteString(":OPTIONID?", True)
        sOptionID = oSC.ReadString
        ' Removes the last character of the reply; an empty reply would make Substring throw.
        sOptionID = sOptionID.Substring(0, sOptionID.Length - 1)

        oSC.WriteString("*OPT?", True)                ' OPT? request gives board options.
        sOPT = oSC.ReadString                    ' Read results.
        OptList = Split(sOPT, ",")
        ' Contains matches whole list elements, so only an element equal to "OSA" sets bOPTValid.
        If OptList.Contains(UCase("OSA")) Then
            bOPTValid = True
        Else
            bOPTValid = False
        End If


        ' Acquisition is stopped before the reference and channel settings are changed.
        oSC.WriteString(":STOP", True)

        s_ExtRefStatus = "REF:INT"
        ' iExternalReference equal to 1 requests the external reference clock; any other value
        ' selects the internal one.
        If iExternalReference = 1 Then
            oSC.WriteString(":TIM:REFC 1", True)
        Else
            oSC.WriteString(":TIM:REFC 0", True)
        End If

        errStr = ""
        ' The reference state is read back rather than assumed, because the instrument may stay on
        ' internal when no external signal is present.
        oSC.WriteString(":TIM:REFC?", True)
        sREFStatus = oSC.ReadString
        ' CInt throws if the reply is not numeric; 0 means internal, any other value external.
        errInt = CInt(sREFStatus)

        If errInt = 0 Then
            s_ExtRefStatus = "REF:INT"
        Else
            s_ExtRefStatus = "REF:EXT"
        End If

        If iExternalReference = 1 Then
            ' Only a requested external reference that reads back different produces the warning;
            ' the status string above already reflects the actual state.
            If iExternalReference <> CInt(sREFStatus) Then
                UpdateErrorStatus("External 10 MHz not detected.  Switching to INT reference")
            End If
        End If

        oSC.WriteString(":SYST:HEAD OFF", True)
        ' Front panel lock keeps manual changes from moving the instrument away from the values
        ' cached in this model.
        oSC.WriteString(":SYST:LOCK ON", True)                    'lock front panel for software

        DT1Map = 1
        DT2Map = 2
        ActiveChannel = 1
        ShowRF1Set = True
        ShowRF2Set = False
        ShowRF3Set = False
        ShowRF4Set = False
        ShowDT1Set = True
        ShowDT2Set = False
        ' Reads the instrument's current ranges first, so the lines below can copy them into the
        ' *Set fields; without this read the set values would be stale.
        GetChannelParams()

        fullScale1Set = fullScale1
        fullScale2Set = fullScale2
        fullScale3Set = fullScale3
        fullScale4Set = fullScale4
        offset1Set = 0
        offset2Set = 0
        offset3Set = 0
        offset4Set = 0
        b_Det1BWNormal = True
        b_Det2BWNormal = True

        ' Pushes the copied ranges, the zero offsets and the bandwidth flags back to the
        ' instrument.
        SetChannelParams()


        ' A window of 2.5 with TimeMult 1000000 matches the 2.5e-6 second range written to the
        ' timebase below.
        dTimeWindowSetting = 2.5
        iTimeWindowSettingTerminator = 2
        iTimeUnits = 0
        TimeMult = 1000000


        i_SmoothingFactor = 16
        i_PointLineMode = 0
        'Set Sampling Rate Range for Sub-Sampling Mode
        d_IFSubSamplingMaxFrequency = 150000000
        d_IFSubSamplingMinFrequency = 100000000

        b_DisplayDet1Data = True
        b_DisplayDet2Data = False

        bAverageOn = False
        iCurrentAverageCount = 1

        i_CWSmoothingFactor = 1
        d_CWMarginFactor = 0.01
        d_CWModulationThreshold = 0.5
        i_CWThresholdAnalysis = 20000

        b_PlotCWAnalysisData = True

        i_nbrSegments = 1
        ' nbrSegments ends at 1 here after being set to 3 at the start of the sub.
        nbrSegments = i_nbrSegments

        oSC.WriteString(":TIM:RANG 2.5e-6", True)         ' Set timebase.

        ' Automatic point count and sample rate must be off, or the instrument could override the
        ' point count written next.
        oSC.WriteString(":ACQ:POIN:AUTO OFF", True)       ' Disable automatic point count
        oSC.WriteString(":ACQ:SRAT:AUTO OFF", True)       ' Disable automatic sample rate


        oSC.WriteString(":ACQ:POIN " & CStr(sInitialSamplePoints), True)         ' Set initial sample points

        oSC.WriteString(":TIM:REF LEFT", True)            ' Set to left reference
        oSC.WriteString(":ACQ:AVER OFF", True)

        ' Reads back the actual sample rate and point count the instrument chose, then copies them
        ' into the *Set fields so requested and actual values agree.
        GetHorizontalParams()

        ' sampleInterval is 1 / sampleFrequency, so this restores the rate read back, e.g. 1e-10 s
        ' gives 1e10 Sa/s.
        sampleFrequencySet = 1 / sampleInterval
        sampleFrequency = sampleFrequencySet
        samplePointsSet = samplePoints
        TimeDelaySet = TimeDelay

        ' Default trigger: rising edge on channel 1 at 0 V, auto sweep so traces update without a
        ' trigger, 10 microsecond holdoff and high-sensitivity hysteresis.
        oSC.WriteString(":TRIG:EDGE:SOUR CHAN1;SLOP POS", True)
        oSC.WriteString(":TRIG:LEV CHAN1, 0", True)
        oSC.WriteString(":TRIG:SWE AUTO", True)
        oSC.WriteString(":TRIG:HOLD  10e-6", True)
        oSC.WriteString(":TRIG:HYST HSEN", True)
        GetTriggerParams()

        ' The trigger values read from the instrument become the requested values, are written
        ' back, and are read again so the cache matches the instrument.
        TriggerSlopeSet = TriggerSlope
        TriggerLevelSet = TriggerLevel
        TriggerHoldoffSet = TriggerHoldoff
        TriggerSourceSet = TriggerSource
        SetTriggerParams()
        GetTriggerParams()

        oSC.WriteString(":STOP", True)
        ' Acquisition stays stopped and the display is cleared; capture starts later under the
        ' chosen operating mode.
        oSC.WriteString(":CDIS", True)

        SwTrigger = True
        bScopeInitialized = True
        OVStatus = False
        UpdateStatus("Oscilloscope Initialized")

        DataInput = DataInputSource.Hardware
        s_DataInputSource = "Data Source: HW"

        b_IFSubSamplingEnabled = False

        ' bConfigDefaultCW chooses whether the session starts in CW capture or continuous sweep.
        If bConfigDefaultCW Then
            OperatingMode = OperatingModes.CWCapture
        Else
            OperatingMode = OperatingModes.ContinuousSweep
        End If
        bScopeActive = True

        ' All parameter groups are read again after the mode change so the cached values and their
        ' update events reflect the final configuration.
        GetChannelParams()
        GetHorizontalParams()
        GetTriggerParams()
        SetModeParams()
        GetSystemParams()

        Status = StatusValues.Running        ' Running.
        ShowRF1 = ShowRF1


        FirstRun = True
        FirstRunY = True

        GetMeasParams()

        b_FreezeScale = False

        d_IOTimeout = 1.5
        ' The shorter 1.5 second timeout applies to normal operation after setup.
        oSC.IO.Timeout = d_IOTimeout * 1000 'set timeout to 1.5 seconds

    End Sub

    ''' <summary>
    ''' Reapplies the reset and default channel, timing and trigger setup on the already open
    ''' session, skipping the connection, firmware, option and reference steps, the front panel lock
    ''' and the CW and smoothing defaults; it always ends in ContinuousSweep and leaves the I/O
    ''' timeout unchanged.
    ''' </summary>
    Private Sub PostAutoscaleHWSetup()

        Dim sIDValue() As String = New String(5) {}

        nbrSegments = 3
        UpdateStatus("")
        oSC.IO.Clear()
        oSC.WriteString("*RST", True)
        oSC.WriteString("*CLS", True)

        oSC.WriteString("*IDN?", True)                ' IDN request.
        sIDNValue = oSC.ReadString                    ' Read results.
        Array.Resize(sIDValue, 6)
        sIDValue = Split(sIDNValue, ",")            'get revision #
        ' No local or parameter is named SerialNumber here, so the class-level value is written,
        ' using the same strip-two-characters rule as InitialHWSetup.
        SerialNumber = sIDValue(2).Substring(2, sIDValue(2).Length - 2)


        oSC.WriteString(":SYST:HEAD OFF", True)

        DT1Map = 1
        DT2Map = 2
        ActiveChannel = 1
        ShowRF1Set = True
        ShowRF2Set = False
        ShowRF3Set = False
        ShowRF4Set = False
        ShowDT1Set = True
        ShowDT2Set = False
        GetChannelParams()

        fullScale1Set = fullScale1
        fullScale2Set = fullScale2
        fullScale3Set = fullScale3
        fullScale4Set = fullScale4
        offset1Set = 0
        offset2Set = 0
        offset3Set = 0
        offset4Set = 0

        ' Reapplies the copied ranges with zero offsets, the same sequence as the initial setup.
        SetChannelParams()

        oSC.WriteString(":TIM:RANG 2.5e-6", True)         ' Set timebase.
        oSC.WriteString(":ACQ:POIN:AUTO OFF", True)       ' Disable automatic point count
        oSC.WriteString(":ACQ:SRAT:AUTO OFF", True)       ' Disable automatic sample rate
        oSC.WriteString(":ACQ:POIN " & CStr(sInitialSamplePoints), True)         ' Set initial sample points
        oSC.WriteString(":TIM:REF LEFT", True)            ' Set to left reference
        oSC.WriteString(":ACQ:AVER OFF", True)
        GetHorizontalParams()

        oSC.WriteString(":TRIG:EDGE:SOUR CHAN1;SLOP POS", True)
        oSC.WriteString(":TRIG:LEV CHAN1, 0", True)
        oSC.WriteString(":TRIG:SWE AUTO", True)
        oSC.WriteString(":TRIG:HOLD  10e-6", True)
        oSC.WriteString(":TRIG:HYST HSEN", True)

        GetTriggerParams()
        oSC.WriteString(":STOP", True)
        oSC.WriteString(":CDIS", True)
        SwTrigger = True
        bScopeInitialized = True

        OVStatus = False
        UpdateStatus("Oscilloscope Initialized")

        DataInput = DataInputSource.Hardware
        s_DataInputSource = "Data Source: HW"
        OperatingMode = OperatingModes.ContinuousSweep
        bScopeActive = True

        GetChannelParams()
        GetHorizontalParams()
        GetTriggerParams()

        Status = StatusValues.Running        ' Running.
        ShowRF1 = ShowRF1

        FirstRun = True
        FirstRunY = True

    End Sub

    '=================================================================================================
    '    UPDATE STATUS
    '=================================================================================================
    'update GUI status line

    Private Sub UpdateStatus(ByVal StatusMessage As String)
        ' The field is set before the event is raised, because handlers read s_Status rather than
        ' receive the text.
        s_Status = StatusMessage
        RaiseEvent StatusUpdate()
    End Sub

    ''' <summary>
    ''' Same field-then-event pattern as UpdateStatus, feeding the error line through ErrorUpdate.
    ''' </summary>
    Private Sub UpdateErrorStatus(ByVal ErrorStatusMessage As String)
        s_ErrorStatus = ErrorStatusMessage
        RaiseEvent ErrorUpdate()
    End Sub


    ''' <summary>
    ''' Same pattern for the alert line through AlertUpdated.
    ''' </summary>
    Private Sub UpdateAlertStatus(ByVal AlertStatusMessage As String)
        s_AlertStatus = AlertStatusMessage
        RaiseEvent AlertUpdated()
    End Sub

    ''' <summary>
    ''' Handler for myCWAcquire.ADCErrorCont; it pulls the message from the acquisition object and
    ''' shows it as an alert.
    ''' </summary>
    Private Sub CWAcquisitionErrorProcess()

        UpdateAlertStatus(myCWAcquire.ErrorMessage)

    End Sub

    ''' <summary>
    ''' Builds a display string with an engineering prefix. The output format comes from the shared
    ''' sNumFormat field, so callers set it before calling. Worked example: 2.5e-6 with "S" lands in
    ''' the micro range, 2.5e-6 / 1e-6 = 2.5, giving "2.500 uS" under "#.000".
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)

        'Accepts Number, TimeMult and BaseUnit, and converts to value with appropriate Prefix.  
        'Can be tailored to specific situations by adjusting min and max values
        'Prefixes: p 1E-12, n 1E-9, u 1E-6, m .001, (none) 1, K 1000, M 1e6, G 1e9

        Dim d_Holder, d_Input, d_Result As Double
        Dim d_Pico, d_Nano, d_Micro, d_Milli, d_Base, d_Kilo, d_Mega, d_Giga As Double
        Dim d_Min, d_max As Double

        s_ReturnedUnit = ""

        d_Pico = 0.000000000001
        d_Nano = 0.000000001
        d_Micro = 0.000001
        d_Milli = 0.001
        d_Base = 1
        d_Kilo = 1000
        d_Mega = 1000000
        d_Giga = 1000000000

        ' The input is divided by d_TimeMultFactor first; callers in this document pass 1, so the
        ' value goes through unchanged.
        d_Input = d_NumberIn / d_TimeMultFactor     'adjust number if TimeMult < 1
        d_Holder = 0
        d_max = 1000
        d_Min = 0.0001
        Dim sPaddedReturnVal As String
        sPaddedReturnVal = ""

        ' The branch is chosen on the absolute value while the sign is kept in the result, so
        ' -2000 gives "-2 K" plus the unit.
        Select Case System.Math.Abs(d_Input)
            Case Is < d_Base 'less than
                ' Values below 1 in dBm or dB get no prefix and always use the "#0.000" format,
                ' ignoring sNumFormat.
                If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
                    d_Result = d_Input
                    sPaddedReturnVal = Format(d_Result, "#0.000")
                    s_ReturnedUnit = sPaddedReturnVal & " " & s_BaseUnitVal
                Else
                    Select Case System.Math.Abs(d_Input) 'less than
                        ' Values below 1e-9, zero included, land in the pico branch, so 0 is shown
                        ' with a "p" prefix.
                        Case Is < d_Nano 'pico
                            d_Result = d_Input / d_Pico
                            ' When rounding would show 1000, the value moves up one prefix, e.g.
                            ' 999.7 ns becomes 1.000 u instead of "1000 n".
                            If System.Math.Round(d_Result) < 1000 Then
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " p" & s_BaseUnitVal
                            Else
                                d_Result = d_Result / 1000
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " n" & s_BaseUnitVal
                            End If

                        ' Each range spans a factor of 1000 and starts at its prefix value, so
                        ' 1e-6 itself falls in the micro case.
                        Case d_Nano To d_Micro - (0.0000001 * d_Pico) 'nano
                            d_Result = d_Input / d_Nano
                            If System.Math.Round(d_Result) < 1000 Then
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " n" & s_BaseUnitVal
                            Else
                                d_Result = d_Result / 1000
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " u" & s_BaseUnitVal
                            End If

                        Case d_Micro To d_Milli - (0.0000001 * d_Pico) 'micro
                            d_Result = d_Input / d_Micro
                            If System.Math.Round(d_Result) < 1000 Then
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " u" & s_BaseUnitVal
                            Else
                                d_Result = d_Result / 1000
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " m" & s_BaseUnitVal
                            End If

                        Case d_Milli To d_Base - (0.0000001 * d_Pico) 'milli
                            d_Result = d_Input / d_Milli
                            If System.Math.Round(d_Result) < 1000 Then
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " m" & s_BaseUnitVal
                            Else
                                d_Result = d_Result / 1000
                                sPaddedReturnVal = Format(d_Result, sNumFormat)
                                s_ReturnedUnit = sPaddedReturnVal & " " & s_BaseUnitVal
                            End If

                    End Select
                End If

            Case Else
                Select Case System.Math.Abs(d_Input)
                    ' The giga case has no roll-over step, so 5e12 is shown as 5000 G.
                    Case Is >= d_Giga 'giga
                        d_Result = d_Input / d_Giga
                        sPaddedReturnVal = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = sPaddedReturnVal & " G" & s_BaseUnitVal

                    Case Is >= d_Mega 'mega
                        d_Result = d_Input / d_Mega
                        If System.Math.Round(d_Result) < 1000 Then
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " M" & s_BaseUnitVal
                        Else
                            d_Result = d_Result / 1000
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " G" & s_BaseUnitVal
                        End If

                    Case Is >= d_Kilo 'kilo
                        d_Result = d_Input / d_Kilo
                        If System.Math.Round(d_Result) < 1000 Then
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " K" & s_BaseUnitVal
                        Else
                            d_Result = d_Result / 1000
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " M" & s_BaseUnitVal
                        End If

                    Case Is >= d_Base 'base
                        d_Result = d_Input / d_Base
                        If System.Math.Round(d_Result) < 1000 Then
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " " & s_BaseUnitVal
                        Else
                            d_Result = d_Result / 1000
                            sPaddedReturnVal = Format(d_Result, sNumFormat)
                            s_ReturnedUnit = sPaddedReturnVal & " K" & s_BaseUnitVal
                        End If
                End Select
        End Select

    End Sub

    '===================================================================================================
    'Get Current Data from Scope
    '===================================================================================================
    Private Sub GetChannelParams()
        ' Holds each raw reply in turn; it is not an error string.
        Dim errStr As String

        errStr = ""
        Try
            oSC.WriteString(":CHAN1:DISP?", True)
            errStr = oSC.ReadString
            ' A reply containing "1" counts as displayed, anything else as hidden.
            If UCase(errStr).Contains("1") Then
                ShowRF1 = True
            Else
                ShowRF1 = False
            End If

            oSC.WriteString(":CHAN2:DISP?", True)
            errStr = oSC.ReadString
            If UCase(errStr).Contains("1") Then
                ShowRF2 = True
            Else
                ShowRF2 = False
            End If

            oSC.WriteString(":CHAN3:DISP?", True)
            errStr = oSC.ReadString
            If UCase(errStr).Contains("1") Then
                ShowRF3 = True
            Else
                ShowRF3 = False
            End If

            oSC.WriteString(":CHAN4:DISP?", True)
            errStr = oSC.ReadString
            If UCase(errStr).Contains("1") Then
                ShowRF4 = True
            Else
                ShowRF4 = False
            End If

            oSC.WriteString(":FUNC2:DISP?", True)
            errStr = oSC.ReadString
            If UCase(errStr).Contains("1") Then
                ShowDT1 = True
            Else
                ShowDT1 = False
            End If

            oSC.WriteString(":FUNC4:DISP?", True)
            errStr = oSC.ReadString
            If UCase(errStr).Contains("1") Then
                ShowDT2 = True
            Else
                ShowDT2 = False
            End If

            oSC.WriteString(":CHAN1:RANG?", True)
            ' The range query returns the full vertical span, and half of it is stored, e.g. a
            ' reply of 0.8 gives fullScale1 = 0.4; the string reply is converted implicitly for
            ' the division.
            fullScale1 = oSC.ReadString / 2

            oSC.WriteString(":CHAN2:RANG?", True)
            fullScale2 = oSC.ReadString / 2

            oSC.WriteString(":CHAN3:RANG?", True)
            fullScale3 = oSC.ReadString / 2

            oSC.WriteString(":CHAN4:RANG?", True)
            fullScale4 = oSC.ReadString / 2

            oSC.WriteString(":CHAN1:OFFS?", True)
            offset1 = oSC.ReadString

            oSC.WriteString(":CHAN2:OFFS?", True)
            offset2 = oSC.ReadString

            oSC.WriteString(":CHAN3:OFFS?", True)
            offset3 = oSC.ReadString

            oSC.WriteString(":CHAN4:OFFS?", True)
            offset4 = oSC.ReadString

            ' Listeners are notified only after all six display states, four ranges and four
            ' offsets have been read.
            RaiseEvent ChannelsUpdated()
        Catch ex As Exception
            ' A failed query stops the remaining reads, keeps the values read so far, skips
            ' ChannelsUpdated and reports a status error instead of throwing.
            UpdateErrorStatus("Error Reading Channel Information")
            Exit Sub
        End Try
    End Sub

    Private Sub GetHorizontalParams()
        Dim errStr As String

        errStr = ""

        Try
            oSC.WriteString(":ACQ:POIN?", True)
            samplePoints = oSC.ReadString

            oSC.WriteString(":ACQ:SRAT?", True)
            sampleFrequency = oSC.ReadString
            ' Derived values: at 1e10 Sa/s the interval is 1e-10 s and the highest valid
            ' frequency, half the sample rate, is 5e9 Hz; the minimum is fixed at 0.
            sampleInterval = 1 / sampleFrequency
            d_MaxValidFrequency = sampleFrequency / 2
            d_MinValidFrequency = 0
            dGlobalMaxValidFrequency = d_MaxValidFrequency
            dGlobalMinValidFrequency = d_MinValidFrequency

            oSC.WriteString(":TIM:POS?", True)
            TimeDelay = oSC.ReadString

            ' With 25000 points at 1e-10 s the window is 2.5e-6 s.
            TimeWindow = samplePoints * sampleInterval

            ' sNumFormat is switched to "#0" only for the sample rate text, e.g. 1e10 gives "10
            ' GSa/s", and it is left at "#.000" for later UnitConverter calls.
            sNumFormat = "#0"
            UnitConverter("Sa/s", 1, sampleFrequency, strUnit)
            sNumFormat = "#.000"
            s_SampleFrequencyValue = strUnit
            s_SamplePointsValue = CStr(samplePoints)
            UnitConverter("S", 1, TimeWindow, strUnit)
            s_TimeWindowValue = strUnit


            ' The computed window is written back as the timebase range so the displayed span
            ' matches the acquisition length.
            oSC.WriteString(":TIM:RANG " & TimeWindow, True)          ' Set timebase.
            RaiseEvent TimingUpdated()
        Catch ex As Exception
            ' Any failed read or conversion stops the sequence, skips TimingUpdated and reports a
            ' status error; fields already set keep their new values.
            UpdateErrorStatus("Error Reading Timing Parameters")
            Exit Sub
        End Try
    End Sub

End Class
