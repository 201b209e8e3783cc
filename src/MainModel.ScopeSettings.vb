' Pushes channel, timebase and trigger settings from the model's "Set" fields to the oscilloscope
' through oSC, and reads trigger settings back into the model. Each write is a text command sent
' with WriteString; each read is a query ending in "?" followed by ReadString. Mode and
' measurement changes run SetChannelParams and then GetChannelParams, so the model ends up holding
' what the scope accepted. Failures are caught in each method and reported through
' UpdateErrorStatus, or UpdateAlertStatus for measurement fallbacks, rather than thrown. A
' fixed-order XML configuration file is also read at startup to choose the instrument address,
' plot counts and data folders.
Imports System.IO
Imports System.Math
Imports System.Windows.Forms

Partial Public Class MainModel
    Implements IMainModel

#Region " Events "
#End Region

#Region " Public Members "
#Region " Properties "
#End Region

#End Region

#Region " Protected Members "
#End Region

#Region " Private Members "

#End Region

#Region " Methods "

#Region " Private Methods "
    ''' <summary>
    ''' Queries edge source, slope, level, sweep mode and holdoff in that order and copies each
    ''' reply into the model. The level query reuses the TriggerSource just read, so source must be
    ''' fetched first. If any reply fails to parse, the properties set before the failure keep their
    ''' new values and TriggerUpdated is not raised.
    ''' </summary>
    Private Sub GetTriggerParams()
        Dim sTemp1 As String = ""
        Dim sTemp2 As String = ""
        Try
            oSC.WriteString(":TRIG:EDGE:SOUR?", True)
            sTemp1 = oSC.ReadString
            ' The three Contains checks run in sequence, so a reply matching none of them leaves
            ' TriggerSource at its previous value.
            If sTemp1.Contains("AUX") = True Then TriggerSource = "AUX"
            If sTemp1.Contains("LINE") = True Then TriggerSource = "LINE"
            If sTemp1.Contains("CHAN") = True Then
                ' Keeps only the first five characters, e.g. a reply "CHAN3" plus line terminator
                ' becomes "CHAN3"; a reply shorter than five characters throws and lands in the
                ' Catch.
                TriggerSource = sTemp1.Substring(0, 5)
            End If

            oSC.WriteString(":TRIG:EDGE:SLOP?", True)
            sTemp1 = oSC.ReadString
            ' Keeps the first three characters of the slope reply, e.g. "POS" or "NEG", matching
            ' the three-letter form SetTriggerParams sends back.
            TriggerSlope = sTemp1.Substring(0, 3)

            oSC.WriteString(":TRIG:LEV? " & TriggerSource, True)
            sTemp1 = oSC.ReadString
            ' CDbl needs a bare number, which relies on command headers being off;
            ' SetChannelParams leaves them off after each function block.
            TriggerLevel = CDbl(sTemp1)

            oSC.WriteString(":TRIG:SWE?", True)
            sTemp1 = oSC.ReadString
            TriggerType = sTemp1

            ' Auto sweep maps to software triggering and any other sweep mode to hardware
            ' triggering; b_AutoTrigger is what SetTriggerParams later uses to choose the sweep
            ' command.
            If TriggerType.Contains("AUTO") = True Then
                HwTrigger = False
                SwTrigger = True
                b_AutoTrigger = True
            Else
                HwTrigger = True
                SwTrigger = False
                b_AutoTrigger = False
            End If

            oSC.WriteString(":TRIG:HOLD?", True)
            sTemp1 = oSC.ReadString
            TriggerHoldoff = CDbl(sTemp1)
            RaiseEvent TriggerUpdated()
        Catch ex As Exception
            UpdateErrorStatus("Error Reading Trigger Parameters")
        End Try
    End Sub

    ''' <summary>
    ''' Sends display, range and offset for channels 1 to 4, and builds the two detector traces on
    ''' whichever channel DT1Map or DT2Map names. Detector 1 is FUNC1 (absolute value of the
    ''' channel) feeding FUNC2 (low-pass filter), and detector 2 is FUNC3 feeding FUNC4. Only FUNC2
    ''' and FUNC4 are displayed. A map value outside 1 to 4 never builds its detector, though the
    ''' final blocks can still turn its display off.
    ''' </summary>
    Private Sub SetChannelParams()
        Try
            ' Edge thresholds are set as percentages of the waveform, 70/50/30, for all sources
            ' before any edge-based measurement is added.
            If bUseScopeEdges = True Then
                oSC.WriteString(":MEAS:THR:METH ALL,PERC", True)
                oSC.WriteString(":MEAS:THR:PERC ALL,70,50,30", True)
            End If
            If ShowRF1Set = True Then
                oSC.WriteString(":CHAN1:DISP ON", True)
                ' The range sent is twice the full-scale value, e.g. fullScale1Set = 0.5 gives
                ' ":CHAN1:RANG 1;OFFS " followed by offset1Set, so full scale acts as the
                ' half-span either side of the offset.
                oSC.WriteString(":CHAN1:RANG " & (fullScale1Set * 2) & ";OFFS " & offset1Set, True)
                ' Pulse width and jitter trend are set up only on channel 1, and only while
                ' channel 1 is displayed; the trend's vertical axis is fixed at 400E-9 with zero
                ' offset.
                If bUseScopeEdges = True Then
                    oSC.WriteString(":MEAS:PWID CHAN1", True)
                    oSC.WriteString(":MEAS:JITT:STAT ON", True)
                    oSC.WriteString(":MEAS:JITT:MEAS MEAS1;:MEAS:JITT:TREN ON", True)
                    oSC.WriteString(":MEAS:JITT:TREN:VERT MAN", True)
                    oSC.WriteString(":MEAS:JITT:TREN:VERT:RANG 400E-9", True)
                    oSC.WriteString(":MEAS:JITT:TREN:VERT:OFFS 0", True)
                End If

                If DT1Map = 1 Then 'RF1
                    If ShowDT1Set = True Then
                        ' Headers are switched on only for the function commands and switched off
                        ' again afterwards, so later query replies stay bare for parsing.
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC1:ABS CHAN1", True)
                        ' Normal detector bandwidth filters at 100e6; otherwise the narrower 5e6
                        ' filter is used.
                        If b_Det1BWNormal = True Then
                            oSC.WriteString(":FUNC2:LOWP FUNC1,100e6", True)
                        Else
                            oSC.WriteString(":FUNC2:LOWP FUNC1,5e6", True)
                        End If
                        oSC.WriteString(":FUNC2:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
                If DT2Map = 1 Then
                    If ShowDT2Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC3:ABS CHAN1", True)
                        If b_Det2BWNormal = True Then
                            oSC.WriteString(":FUNC4:LOWP FUNC3,100e6", True)
                        Else
                            oSC.WriteString(":FUNC4:LOWP FUNC3,5e6", True)
                        End If
                        oSC.WriteString(":FUNC4:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
            Else
                ' Hiding a channel also hides any detector mapped to it, even when that detector's
                ' ShowDT flag is True.
                oSC.WriteString(":CHAN1:DISP OFF", True)

                If DT1Map = 1 Then 'RF1
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC2:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
                If DT2Map = 1 Then 'RF2
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC4:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
            End If

            ' Channels 2, 3 and 4 repeat the channel 1 pattern without the edge and jitter setup;
            ' only the channel number in the ABS source changes.
            If ShowRF2Set = True Then
                oSC.WriteString(":CHAN2:DISP ON", True)
                oSC.WriteString(":CHAN2:RANG " & (fullScale2Set * 2) & ";OFFS " & offset2Set, True)
                If DT1Map = 2 Then 'RF1
                    If ShowDT1Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC1:ABS CHAN2", True)
                        If b_Det1BWNormal = True Then
                            oSC.WriteString(":FUNC2:LOWP FUNC1,100e6", True)
                        Else
                            oSC.WriteString(":FUNC2:LOWP FUNC1,5e6", True)
                        End If
                        oSC.WriteString(":FUNC2:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
                If DT2Map = 2 Then 'RF2
                    If ShowDT2Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC3:ABS CHAN2", True)
                        If b_Det2BWNormal = True Then
                            oSC.WriteString(":FUNC4:LOWP FUNC3,100e6", True)
                        Else
                            oSC.WriteString(":FUNC4:LOWP FUNC3,5e6", True)
                        End If
                        oSC.WriteString(":FUNC4:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
            Else
                oSC.WriteString(":CHAN2:DISP OFF", True)
                If DT1Map = 2 Then 'RF1
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC2:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
                If DT2Map = 2 Then 'RF2
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC4:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
            End If

            If ShowRF3Set = True Then
                oSC.WriteString(":CHAN3:DISP ON", True)
                oSC.WriteString(":CHAN3:RANG " & (fullScale3Set * 2) & ";OFFS " & offset3Set, True)
                If DT1Map = 3 Then 'RF1
                    If ShowDT1Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC1:ABS CHAN3", True)
                        If b_Det1BWNormal = True Then
                            oSC.WriteString(":FUNC2:LOWP FUNC1,100e6", True)
                        Else
                            oSC.WriteString(":FUNC2:LOWP FUNC1,5e6", True)
                        End If
                        oSC.WriteString(":FUNC2:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
                If DT2Map = 3 Then 'RF2
                    If ShowDT2Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC3:ABS CHAN3", True)
                        If b_Det2BWNormal = True Then
                            oSC.WriteString(":FUNC4:LOWP FUNC3,100e6", True)
                        Else
                            oSC.WriteString(":FUNC4:LOWP FUNC3,5e6", True)
                        End If
                        oSC.WriteString(":FUNC4:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
            Else
                oSC.WriteString(":CHAN3:DISP OFF", True)
                If DT1Map = 3 Then 'RF1
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC2:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
                If DT2Map = 3 Then 'RF2
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC4:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
            End If

            If ShowRF4Set = True Then
                oSC.WriteString(":CHAN4:DISP ON", True)
                oSC.WriteString(":CHAN4:RANG " & (fullScale4Set * 2) & ";OFFS " & offset4Set, True)
                If DT1Map = 4 Then 'RF1
                    If ShowDT1Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC1:ABS CHAN4", True)
                        If b_Det1BWNormal = True Then
                            oSC.WriteString(":FUNC2:LOWP FUNC1,100e6", True)
                        Else
                            oSC.WriteString(":FUNC2:LOWP FUNC1,5e6", True)
                        End If
                        oSC.WriteString(":FUNC2:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
                If DT2Map = 4 Then
                    If ShowDT2Set = True Then
                        oSC.WriteString(":SYST:HEAD ON", True)
                        oSC.WriteString(":FUNC3:ABS CHAN4", True)
                        If b_Det2BWNormal = True Then
                            oSC.WriteString(":FUNC4:LOWP FUNC3,100e6", True)
                        Else
                            oSC.WriteString(":FUNC4:LOWP FUNC3,5e6", True)
                        End If
                        oSC.WriteString(":FUNC4:DISP ON", True)
                        oSC.WriteString(":SYST:HEAD OFF", True)
                    End If
                End If
            Else
                oSC.WriteString(":CHAN4:DISP OFF", True)
                If DT1Map = 4 Then 'RF1
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC2:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
                If DT2Map = 4 Then 'RF2
                    oSC.WriteString(":SYST:HEAD ON", True)
                    oSC.WriteString(":FUNC4:DISP OFF", True)
                    oSC.WriteString(":SYST:HEAD OFF", True)
                End If
            End If

            ' Runs after all channel blocks so a hidden detector is switched off whatever channel
            ' it is mapped to, overriding nothing that was turned on, since detectors are only
            ' turned on when their ShowDT flag is True.
            If ShowDT1Set = False Then
                oSC.WriteString(":SYST:HEAD ON", True)
                oSC.WriteString(":FUNC2:DISP OFF", True)
                oSC.WriteString(":SYST:HEAD OFF", True)
            End If
            If ShowDT2Set = False Then
                oSC.WriteString(":SYST:HEAD ON", True)
                oSC.WriteString(":FUNC4:DISP OFF", True)
                oSC.WriteString(":SYST:HEAD OFF", True)
            End If
        Catch ex As Exception
            UpdateErrorStatus("Error Setting Channel")
        End Try
    End Sub

    ''' <summary>
    ''' Sends acquisition points and sample rate, then timebase position and range, then refreshes
    ''' time units and tells listeners to rescale time axes. If a command throws, the unit refresh
    ''' and event are skipped.
    ''' </summary>
    Private Sub SetHorizontalParams()
        Try
            oSC.WriteString(":ACQ:POIN " & samplePointsSet, True)
            oSC.WriteString(":ACQ:SRAT " & sampleFrequencySet, True)

            oSC.WriteString(":TIM:POS " & TimeDelaySet, True)

            oSC.WriteString(":TIM:RANG " & TimeWindowSet, True)

            ChangeTimeUnits()
            RaiseEvent UpdateDisplayScalingForTime()
        Catch ex As Exception
            UpdateErrorStatus("Error Setting Timing Parameters")
        End Try
    End Sub

    ''' <summary>
    ''' Pushes sweep mode, edge source, slope, level and holdoff in that order. Empty source or
    ''' slope fields are filled in before use, and the filled values stay in the Set fields for
    ''' later calls.
    ''' </summary>
    Private Sub SetTriggerParams()
        Try
            If b_AutoTrigger = True Then
                oSC.WriteString(":TRIG:SWE AUTO", True)
            Else
                oSC.WriteString(":TRIG:SWE TRIG", True)
            End If
            If TriggerSourceSet = "" Then TriggerSourceSet = TriggerSource	'Default (if not set) to previous Trig Source
            oSC.WriteString(":TRIG:EDGE:SOUR " & TriggerSourceSet, True)
            If TriggerSlopeSet = "" Then TriggerSlopeSet = "POS"        'Default (if not set) to POSITVE slope
            oSC.WriteString(":TRIG:EDGE:SLOP " & TriggerSlopeSet, True)
            ' Level is sent paired with its source, e.g. source "CHAN1" and level 0.2 give
            ' ":TRIG:LEV CHAN1,0.2".
            oSC.WriteString(":TRIG:LEV " & TriggerSourceSet & "," & TriggerLevelSet, True)
            oSC.WriteString(":TRIG:HOLD " & TriggerHoldoffSet, True)
        Catch ex As Exception
            UpdateErrorStatus("Error Setting Trigger Parameters")
        End Try

    End Sub

    ''' <summary>
    ''' Switches operating mode and reconfigures the scope to match. A running continuous sweep is
    ''' stopped first and status forced to Idle so no acquisition runs while channels are rewritten.
    ''' This method has no Try; errors inside SetChannelParams are caught there.
    ''' </summary>
    Private Sub SetModeParams()
        If bContinuousSweep = True Then
            StopAcquisition()
        End If
        Status = StatusValues.Idle
        Select Case eOperatingMode
            ' CW capture measures frequency against time with both detector traces hidden, then
            ' reads the channels back and announces the change.
            Case OperatingModes.CWCapture
                eMeasurementType = Measurements.FrequencyVersusTime
                ShowDT1Set = False
                ShowDT2Set = False

                SetChannelParams()
                GetChannelParams()
                RaiseEvent MeasurementUpdated()
            Case Else       'OperatingModes.PulseCapture
                ' Tests the read-back ShowDT1/ShowDT2 values, not the Set fields. Pulse capture
                ' turns detector 1 on only when neither detector is currently shown; if either is
                ' already on, nothing is sent and no event is raised.
                If Not ShowDT1 And Not ShowDT2 Then   'If both detectors are OFF

                    eMeasurementType = Measurements.VoltsVersusTime
                    ShowDT1Set = True
                    SetChannelParams()
                    GetChannelParams()
                    RaiseEvent MeasurementUpdated()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any differential measurement chosen while differential mode is off falls back to volts
    ''' versus time, with an alert instead of an error.
    ''' </summary>
    Private Sub SetMeasParams()
        If eMeasurementType = Measurements.DifferentialFrequency Then
            'If differential measurements chosen and not enabled in the GUI, then turn OFF the differential measurement
            If Not bDifferentialMode Then
                eMeasurementType = Measurements.VoltsVersusTime
                UpdateAlertStatus("Differential Mode Not Enabled on Control Panel")
            End If
        End If
        If eMeasurementType = Measurements.DifferentialPhase Then
            'If differential measurements chosen and not enabled in the GUI, then turn OFF the differential measurement
            If Not bDifferentialMode Then
                eMeasurementType = Measurements.VoltsVersusTime
                UpdateAlertStatus("Differential Mode Not Enabled on Control Panel")
            End If
        End If

    End Sub

    Private Sub GetSystemParams()
        eOperatingMode = eOperatingMode
        ' Raises SystemUpdated so listeners re-read the current operating mode.
        RaiseEvent SystemUpdated()
    End Sub

    Private Sub GetMeasParams()
        ' Both FirstRun flags are set so the next measurement pass starts over before
        ' MeasurementUpdated is raised.
        FirstRun = True
        FirstRunY = True
        RaiseEvent MeasurementUpdated()
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' The three ByRef arguments are passed straight to InitialHWSetup, which fills them in for the
    ''' caller.
    ''' </summary>
    Public Sub InitialHardwareSetup(ByRef HWPresent As Boolean, ByRef SerialNumber As String, ByRef OptionIDNum As String) Implements IMainModel.InitialHardwareSetup
        InitialHWSetup(HWPresent, SerialNumber, OptionIDNum)
    End Sub

    ''' <summary>
    ''' The public Update and Read methods below expose the private Set and Get routines through
    ''' IMainModel and add no logic of their own.
    ''' </summary>
    Public Sub UpdateChannelSettings() Implements IMainModel.UpdateChannelSettings
        SetChannelParams()
    End Sub

    Public Sub UpdateTimingSettings() Implements IMainModel.UpdateTimingSettings
        SetHorizontalParams()
    End Sub

    Public Sub UpdateTriggerSettings() Implements IMainModel.UpdateTriggerSettings
        SetTriggerParams()
    End Sub

    Public Sub UpdateGUISettings() Implements IMainModel.UpdateGUISettings
        ApplyUIUpdates()
    End Sub

    Public Sub ReadChannelSettings() Implements IMainModel.ReadChannelSettings
        GetChannelParams()
    End Sub

    Public Sub ReadTimingSettings() Implements IMainModel.ReadTimingSettings
        GetHorizontalParams()
    End Sub

    Public Sub ReadTriggerSettings() Implements IMainModel.ReadTriggerSettings
        GetTriggerParams()
    End Sub
#End Region

#Region " Configuration File Read / Write "

    ''' <summary>
    ''' The file name is appended directly to sPathConfig, so that path must already end with a
    ''' folder separator.
    ''' </summary>
    Private Sub LoadConfigurationFile()
        Dim FileName As String
        FileName = sPathConfig &
            "OSA Configuration File.xml"
        ReadConfiguration(FileName)
    End Sub

    ''' <summary>
    ''' Reads the configuration with a forward-only reader, so every element must appear in exactly
    ''' the order read below. A missing, reordered or malformed element throws, shows the error box
    ''' and ends the application through End. The values go into local variables first and are
    ''' copied to the model only after the reader is closed.
    ''' </summary>
    Private Sub ReadConfiguration(ByVal FileName As String)
        Dim xr As New Xml.XmlTextReader(FileName) With {.WhitespaceHandling = Xml.WhitespaceHandling.None}

        Try
            ' This first read is what fails when the file cannot be opened, so the message says
            ' the file was not found and the program stops.
            xr.Read()
        Catch ex As Exception
            MsgBox(FileName & ":: file not found", MsgBoxStyle.Critical, "OSA Config File Error")
            End
        End Try

        Dim iModeCW As Integer
        Dim iExternalReference As Integer
        Dim iStreamPoints As Integer
        Dim iPlotCount As Integer
        Dim iPlotCountLAN As Integer
        Dim sLocalVisaAddress As String
        Dim sLANVisaAddress As String
        Dim sModeLAN As String
        Dim rPhaseReset As Double
        Dim rZeroDBCal As Double
        Dim sName As String
        Dim sDefaultRootPath As String

        Try
            ' Together with the first read, these steps move the reader onto the node carrying the
            ' Name attribute, so the file layout ahead of that node must stay fixed.
            xr.Read()
            xr.Read()

            sName = ""                'must read the configuration file name first
            sName = xr.GetAttribute("Name")

            ' Steps to the first child element; each ReadElementString after this consumes its
            ' element and advances to the next one.
            xr.Read()
            'get the Scope operating mode (LAN or LOCAL) and the visa address
            sModeLAN = xr.ReadElementString("OperatingModeLAN")
            sLANVisaAddress = xr.ReadElementString("LANVisaAddress")
            sLocalVisaAddress = xr.ReadElementString("LocalVisaAddress")

            rZeroDBCal = xr.ReadElementString("RFCalFactor")

            iStreamPoints = CInt(xr.ReadElementString("StreamPointFactor"))

            sDefaultRootPath = xr.ReadElementString("DefaultRootPath")

            'Get the phase reset value
            rPhaseReset = CDbl(xr.ReadElementString("PhaseReset"))
            'get Default cofig value for CW mode
            iModeCW = CInt(xr.ReadElementString("DefaultConfigurationCW"))
            'get the Agilent oscilloscope Ext Ref state
            iExternalReference = CInt(xr.ReadElementString("External10MHz"))
            'get the Number of plots to be shown for Scope mode
            iPlotCount = CInt(xr.ReadElementString("NumberOfScopePlots"))
            'get the Number of plots to be shown for PC mode
            iPlotCountLAN = CInt(xr.ReadElementString("NumberOfPCPlots"))

            xr.Close()

            ' A value of 1 selects the LAN address and the PC plot count; any other value selects
            ' the local address and the scope plot count. Both plot-count fields get the same
            ' starting value.
            If sModeLAN = 1 Then
                sScopeVisa = sLANVisaAddress
                bModeLan = True
                oPlotCount = iPlotCountLAN
                oPlotCountCompare = iPlotCountLAN
            Else
                sScopeVisa = sLocalVisaAddress
                bModeLan = False
                oPlotCount = iPlotCount
                oPlotCountCompare = iPlotCount
            End If
            ZerodBCalValue = rZeroDBCal
            iMAXSAMPLESCONTSTREAM = iStreamPoints
            Globals.iExternalReference = iExternalReference
            sPathUser = sDefaultRootPath

            ' Subfolders are appended directly to the user root path, so it must end with a
            ' backslash, e.g. root "X\" gives "X\States\".
            sPathStates = sPathUser & "States\"
            sPathRecordings = sPathUser & "Recordings\"
            sPathCaptures = sPathUser & "Streaming Captures\"
            sPathFormattedResults = sPathUser & "Results\"

            'Set the phase reset value for the Agilent oscilloscope
            PhaseReset = rPhaseReset
            ' Only the value 1 makes CW the default configuration; every other value leaves it
            ' off.
            If iModeCW = 1 Then
                bConfigDefaultCW = True
            Else
                bConfigDefaultCW = False
            End If

        Catch ex As Exception
            MsgBox(FileName & ":: file not found", MsgBoxStyle.Critical, "OSA Config File Error")
            End
        End Try
    End Sub

#End Region

#End Region

End Class
