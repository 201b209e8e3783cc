''' <summary>
''' Windows form that mirrors instrument settings held in a shared model object and sends the user's
''' edits back to it. Each handler the user can reach writes a property on ICMain, sets the global
''' Changes to the kind of change (Trigger, Timing, Channel or Measurement) and Status to
''' RequestChange, then calls ICMain.RequestChangeToModel; several also redraw the streaming panel
''' when capturing to file. In the other direction, Load subscribes GetCurrentStatus and three
''' Update routines to the model's update events, and those routines rewrite the controls from the
''' model. bHoldChange is the guard between the two paths: it starts True, the refresh routines
''' raise it while they set controls so the handlers return early and nothing is echoed back, and
''' GetCurrentStatus at the end of Load is what first clears it. bHoldVerticalSet does the same job
''' for the offset and full-scale controls while the selected channel is switched.
''' </summary>
Public Class Controls
    ''' <summary>
    ''' Shared, so every instance of this form uses the same model reference; it is assigned from
    ''' ORA.IMain in Load and tested for Nothing in Disposed.
    ''' </summary>
    Private Shared ICMain As IMainModel
    ''' <summary>
    ''' Starts True so no handler acts on values the designer or Load put into controls;
    ''' GetCurrentStatus clears it once the controls match the model.
    ''' </summary>
    Public bHoldChange As Boolean = True
    ''' <summary>
    ''' Full scale of the channel last loaded by UpdateLocalAmplitudeValues, or of channel 1 after
    ''' Load; RangeBox displays this value.
    ''' </summary>
    Dim fullScaleSelected As Double
    ''' <summary>
    ''' Channel number 1 to 4 that fullScaleSelected was read from.
    ''' </summary>
    Dim fullScaleChan As Integer
    ''' <summary>
    ''' Pattern used when RangeBox is formatted: 0.5 shows as 0.500 and 12.3456 as 12.346.
    ''' </summary>
    Dim sNumFormatLoc As String = "#0.000"
    ' ========================================================================
    '   Call after changes have been initiated to allow the display to update
    '   its own change parameters.
    ' ========================================================================
    Private Sub SwTrigBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwTrigBtn.CheckedChanged
        ' Every handler checks this flag and bHoldChange first, so a control changed before the
        ' instrument is ready, or during a programmatic refresh, never reaches the model.
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return

        If SwTrigBtn.Checked Then
            ICMain.bAutoTrigger = True
        Else
            ICMain.bAutoTrigger = False
            ' bHoldChange is False here, so this assignment runs TrigChanSel_SelectedIndexChanged,
            ' which sends its own Trigger request before the one below.
            TrigChanSel.SelectedIndex = 0
        End If
        Me.Update()

        ' RequestChangeToModel takes no arguments, so the two globals set here and the ICMain
        ' properties written above are all the request carries; they must be set before the call.
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        ' When capturing to file with the streaming panel visible, the panel is redrawn so it
        ' shows the new trigger mode.
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Change the trigger source
    ' ========================================================================
    Private Sub TrigChanSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigChanSel.SelectedIndexChanged
        Dim Index As Integer
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        Index = TrigChanSel.SelectedIndex
        ' Indices 0 to 3 write CHAN1 to CHAN4 only when that channel's ShowRF flag is set;
        ' choosing a hidden channel leaves sTriggerSource unchanged, yet a Trigger request is
        ' still sent. Indices 4 and 5 always write AUX and LINE, and any other index writes
        ' nothing.
        Select Case Index
            Case 0
                If ShowRF1 Then ICMain.sTriggerSource = "CHAN1"
            Case 1
                If ShowRF2 Then ICMain.sTriggerSource = "CHAN2"
            Case 2
                If ShowRF3 Then ICMain.sTriggerSource = "CHAN3"
            Case 3
                If ShowRF4 Then ICMain.sTriggerSource = "CHAN4"
            Case 4
                ICMain.sTriggerSource = "AUX"
            Case 5
                ICMain.sTriggerSource = "LINE"
        End Select
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ' ========================================================================
    '   Select either a dc or ac trigger coupling
    ' ========================================================================
    Private Sub TrigCoupSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bScopeInitialized = False Or bControlInitialized = False Then Return
        If bHoldChange Then Return
    End Sub

    ' ========================================================================
    '   Select either a positive or negative trigger slope
    ' ========================================================================
    Private Sub TrigSlopeSel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigSlopeSel.SelectedIndexChanged
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' The selected item's text becomes the slope string; UpdateDisplayTriggerInformation maps
        ' only "POS" and "NEG" back to list indices 0 and 1, so only those two strings survive a
        ' round trip.
        ICMain.sTriggerSlope = CStr(TrigSlopeSel.SelectedItem)
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ' ========================================================================
    '   Change the trigger delay setpoint or terminator set value
    ' ========================================================================
    Private Sub DelaySetBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelaySetBox.ValueChanged
        Dim Multipliers As Double
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' DelayTermBox2 index 0 to 4 selects the base unit and then steps of 1000 down to one
        ' millionth of a millionth; an index outside that range keeps the factor 1.0.
        Multipliers = 1.0
        Select Case DelayTermBox2.SelectedIndex
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        ' Example: 25 in the box with unit index 2 stores 25 × 0.000001 = 0.000025; the index is
        ' saved as well, so UpdateControlTimingInformation can divide back to 25 in the same unit.
        ICMain.dTimeDelay = Convert.ToDouble(DelaySetBox.Value) * Multipliers
        ICMain.iTimeDelayTerminator = DelayTermBox2.SelectedIndex
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ''' <summary>
    ''' Runs the same conversion as DelaySetBox_ValueChanged when only the unit changes and the
    ''' number stays, so 25 moved from index 2 to index 1 stores 0.025 rather than rescaling the
    ''' number.
    ''' </summary>
    Private Sub DelayTermBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayTermBox2.SelectedIndexChanged
        Dim Multipliers As Double
        ' This guard on bHoldExecute is not present in the number box's handler.
        If bHoldExecute Then Return
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' The current sample settings are copied into their Set counterparts so those values match
        ' the present ones when the Timing request is made.
        samplePointsSet = samplePoints
        sampleIntervalSet = sampleInterval
        sampleFrequencySet = sampleFrequency
        Multipliers = 1.0
        Select Case DelayTermBox2.SelectedIndex
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        ICMain.dTimeDelay = Convert.ToDouble(DelaySetBox.Value) * Multipliers
        ICMain.iTimeDelayTerminator = DelayTermBox2.SelectedIndex
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ' ========================================================================
    '   Change the video trigger level
    ' ========================================================================
    Private Sub TrigLevSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrigLevSet.ValueChanged
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' The box value is passed through unscaled; the level has no unit selector.
        ICMain.dTriggerLevel = Convert.ToDouble(TrigLevSet.Value)
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ' ========================================================================
    '   Show the trigger level on the display
    ' ========================================================================
    Private Sub ShowTrigLevBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTrigLevBtn.Click
        If bScopeInitialized = False Then Return
    End Sub

    ' ========================================================================
    '   Display the first vertical
    ' ========================================================================
    Private Sub ShowRF1Btn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRF1Btn.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Unchecking channel 1 also disables any detector whose map equals 1, so through this
        ' handler a detector follows the channel it is assigned to.
        If ShowRF1Btn.Checked = False Then
            ICMain.bEnableRF1 = False
            If DT1Map = 1 Then ICMain.bEnableDT1 = False
            If DT2Map = 1 Then ICMain.bEnableDT2 = False
        Else
            ICMain.bEnableRF1 = True
            ' Enabling the channel turns a detector mapped to it back on.
            If DT1Map = 1 Then ICMain.bEnableDT1 = True
            If DT2Map = 1 Then ICMain.bEnableDT2 = True
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Display the second vertical
    ' ========================================================================
    Private Sub ShowRF2Btn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRF2Btn.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Same rule as channel 1, with map value 2.
        If ShowRF2Btn.Checked = False Then
            ICMain.bEnableRF2 = False
            If DT1Map = 2 Then ICMain.bEnableDT1 = False
            If DT2Map = 2 Then ICMain.bEnableDT2 = False
        Else
            ICMain.bEnableRF2 = True
            If DT1Map = 2 Then ICMain.bEnableDT1 = True
            If DT2Map = 2 Then ICMain.bEnableDT2 = True
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Display the third vertical
    ' ========================================================================
    Private Sub ShowRF3Btn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRF3Btn.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Same rule, with map value 3.
        If ShowRF3Btn.Checked = False Then
            ICMain.bEnableRF3 = False
            If DT1Map = 3 Then ICMain.bEnableDT1 = False
            If DT2Map = 3 Then ICMain.bEnableDT2 = False
        Else
            ICMain.bEnableRF3 = True
            If DT1Map = 3 Then ICMain.bEnableDT1 = True
            If DT2Map = 3 Then ICMain.bEnableDT2 = True
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Display the fourth vertical
    ' ========================================================================
    Private Sub ShowRF4Btn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowRF4Btn.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Same rule, with map value 4.
        If ShowRF4Btn.Checked = False Then
            ICMain.bEnableRF4 = False
            If DT1Map = 4 Then ICMain.bEnableDT1 = False
            If DT2Map = 4 Then ICMain.bEnableDT2 = False
        Else
            ICMain.bEnableRF4 = True
            If DT1Map = 4 Then ICMain.bEnableDT1 = True
            If DT2Map = 4 Then ICMain.bEnableDT2 = True
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Update the full scale and offset on the active channel
    ' ========================================================================
    Private Sub Fs1_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fs1.SelectedItemChanged
        Dim tVal As Double
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' UpdateLocalAmplitudeValues raises bHoldVerticalSet while it switches channels, so
        ' programmatic changes there do not overwrite a channel's stored full scale.
        If bHoldVerticalSet Then Return
        ' The item text is parsed as a number and stored in the fullScaleNSet field of each
        ' channel whose selector is checked.
        tVal = CDbl(Fs1.SelectedItem)
        If CH1Sel.Checked Then fullScale1Set = tVal
        If CH2Sel.Checked Then fullScale2Set = tVal
        If CH3Sel.Checked Then fullScale3Set = tVal
        If CH4Sel.Checked Then fullScale4Set = tVal
        ' fullScaleSelected is not changed by this handler; it is set by
        ' UpdateLocalAmplitudeValues, Load and the range routines.
        RangeBox.Text = Format(fullScaleSelected, sNumFormatLoc)
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Use the current state of the scaler to update the display
    ' ========================================================================
    Public Sub ReadChannelParams()
        Dim tVal As Double
        Dim tOff As Double
        Dim tAtoD As Double
        If bHoldChange Then Return
        If ShowRF1 Then
            ShowRF1Btn.Checked = True
            CH1LED.Checked = True
            CH1Sel.Enabled = True
        Else
            ShowRF1Btn.Checked = False
            CH1LED.Checked = False
            CH1Sel.Enabled = False
        End If
        If ShowRF2 Then
            ShowRF2Btn.Checked = True
            CH2LED.Checked = True
            CH2Sel.Enabled = True
            ' When channel 1 is hidden, the first shown channel among 2, 3 and 4 becomes the
            ' selected one; each later test requires all lower channels to be hidden.
            If ShowRF1 = False Then CH2Sel.Checked = True
        Else
            ShowRF2Btn.Checked = False
            CH2LED.Checked = False
            CH2Sel.Enabled = False
        End If
        If ShowRF3 Then
            ShowRF3Btn.Checked = True
            CH3LED.Checked = True
            CH3Sel.Enabled = True
            If ShowRF1 = False And ShowRF2 = False Then CH3Sel.Checked = True
        Else
            ShowRF3Btn.Checked = False
            CH3LED.Checked = False
            CH3Sel.Enabled = False
        End If
        If ShowRF4 Then
            ShowRF4Btn.Checked = True
            CH4LED.Checked = True
            CH4Sel.Enabled = True
            If ShowRF1 = False And ShowRF2 = False And ShowRF3 = False Then CH4Sel.Checked = True
        Else
            ShowRF4Btn.Checked = False
            CH4LED.Checked = False
            CH4Sel.Enabled = False
        End If
        ' The defaults 5.0 and 0.0 apply when no selector is checked; if several are checked, the
        ' highest-numbered one wins because its assignment comes last.
        tVal = 5.0 : tOff = 0.0
        If CH1Sel.Checked Then
            tVal = fullScale1 : tOff = offset1
        End If
        If CH2Sel.Checked Then
            tVal = fullScale2 : tOff = offset2
        End If
        If CH3Sel.Checked Then
            tVal = fullScale3 : tOff = offset3
        End If
        If CH4Sel.Checked Then
            tVal = fullScale4 : tOff = offset4
        End If
        ' The full scale is divided by four and matched exactly against 5.0 at index 0 down to
        ' 0.001 at index 11. Example: fullScale2 = 0.8 gives 0.2 and index 4, while the 5.0
        ' default gives 1.25, which matches nothing and falls to index 0.
        tVal = tVal / 4 : tAtoD = tVal
        If tAtoD = 5.0 Then
            Fs1.SelectedIndex = 0
        ElseIf tAtoD = 2.0 Then
            Fs1.SelectedIndex = 1
        ElseIf tAtoD = 1.0 Then
            Fs1.SelectedIndex = 2
        ElseIf tAtoD = 0.5 Then
            Fs1.SelectedIndex = 3
        ElseIf tAtoD = 0.2 Then
            Fs1.SelectedIndex = 4
        ElseIf tAtoD = 0.1 Then
            Fs1.SelectedIndex = 5
        ElseIf tAtoD = 0.05 Then
            Fs1.SelectedIndex = 6
        ElseIf tAtoD = 0.02 Then
            Fs1.SelectedIndex = 7
        ElseIf tAtoD = 0.01 Then
            Fs1.SelectedIndex = 8
        ElseIf tAtoD = 0.005 Then
            Fs1.SelectedIndex = 9
        ElseIf tAtoD = 0.002 Then
            Fs1.SelectedIndex = 10
        ElseIf tAtoD = 0.001 Then
            Fs1.SelectedIndex = 11
        Else
            Fs1.SelectedIndex = 0
        End If
        VOff1.Value = New Decimal(tOff)
        ' Detector maps are 1-based channel numbers and the lists are 0-based, so a map of 3
        ' selects index 2.
        DT1Set.SelectedIndex = DT1Map - 1
        DT2Set.SelectedIndex = DT2Map - 1
    End Sub

    ' ========================================================================
    '   Use the current state of the trigger parameters
    ' ========================================================================
    Public Sub ReadTriggerParams()
        Dim crTrigSrc As String
        Dim crTrigSlope As String
        If bHoldChange Then Return
        bHoldChange = True
        If SwTrigger Then
            SwTrigBtn.Checked = True
        Else
            HWTrigBtn.Checked = True
        End If
        ' Only the first five characters are compared, so TriggerSource must be at least five
        ' characters long or Substring throws; a source other than CHAN1 to CHAN4 leaves
        ' TrigChanSel as it was.
        crTrigSrc = TriggerSource.Substring(0, 5)
        If crTrigSrc = "CHAN1" Then
            TrigChanSel.SelectedIndex = 0
        ElseIf crTrigSrc = "CHAN2" Then
            TrigChanSel.SelectedIndex = 1
        ElseIf crTrigSrc = "CHAN3" Then
            TrigChanSel.SelectedIndex = 2
        ElseIf crTrigSrc = "CHAN4" Then
            TrigChanSel.SelectedIndex = 3
        End If
        ' Likewise the slope needs at least three characters, and only POS and NEG change the
        ' list.
        crTrigSlope = TriggerSlope.Substring(0, 3)
        If crTrigSlope = "POS" Then
            TrigSlopeSel.SelectedIndex = 0
        ElseIf crTrigSlope = "NEG" Then
            TrigSlopeSel.SelectedIndex = 1
        End If
        TrigLevSet.Value = New Decimal(TriggerLevel)
        ' Holdoff and delay are shown in micro units: dividing by 0.000001 turns 0.00002 into 20,
        ' and both unit lists are forced to index 2 to match.
        HoldoffNumBtn.Value = New Decimal(TriggerHoldoff / 0.000001)
        HodoffTermBtn.SelectedIndex = 2
        TimeDelay = TimeDelay
        DelaySetBox.Value = New Decimal(TimeDelay / 0.000001)
        DelayTermBox2.SelectedIndex = 2
        Me.Update()
        bHoldChange = False
    End Sub

    ' ========================================================================
    '   Update the vertical offset
    ' ========================================================================
    Private Sub VOff1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VOff1.ValueChanged
        Dim tOff As Double
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' Uses the same bHoldVerticalSet guard as Fs1, because UpdateLocalAmplitudeValues writes
        ' VOff1 whenever the selected channel changes.
        If bHoldVerticalSet Then Return
        tOff = Convert.ToDouble(VOff1.Value)
        If CH1Sel.Checked Then offset1Set = tOff
        If CH2Sel.Checked Then offset2Set = tOff
        If CH3Sel.Checked Then offset3Set = tOff
        If CH4Sel.Checked Then offset4Set = tOff
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Manual change of FTDet1 = DT1
    ' ========================================================================
    Private Sub DT1Set_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT1Set.SelectedIndexChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' List index 0 to 3 is stored as channel 1 to 4; no enable flag changes here.
        ICMain.iDT1AssignRFChannel = DT1Set.SelectedIndex + 1
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Manual change FTDet2 = DT2
    ' ========================================================================
    Private Sub DT2Set_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT2Set.SelectedIndexChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ICMain.iDT2AssignRFChannel = DT2Set.SelectedIndex + 1
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Turn on detector 1 (DT1) processing
    ' ========================================================================
    Private Sub ShowDET1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDET1.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Checking detector 1 also turns on the channel it is assigned to (list index plus one)
        ' when that channel's ShowRF flag is off.
        If ShowDET1.Checked Then
            ICMain.bEnableDT1 = True
            Select Case DT1Set.SelectedIndex + 1
                Case 1
                    If ShowRF1 = False Then ICMain.bEnableRF1 = True
                Case 2
                    If ShowRF2 = False Then ICMain.bEnableRF2 = True
                Case 3
                    If ShowRF3 = False Then ICMain.bEnableRF3 = True
                Case 4
                    If ShowRF4 = False Then ICMain.bEnableRF4 = True
            End Select
        Else
            ' In PowerVersusTime mode, unchecking does not simply disable the detector: after the
            ' rule below, the controls are rebuilt from the model and the handler returns without
            ' sending a change request.
            If ICMain.eMeasurementType = Measurements.PowerVersusTime Then
                ' If one but not the other is checked, enable the checked one.
                If ICMain.bDisplayDetector1ProcessedResults = True And ICMain.bDisplayDetector2ProcessedResults = False Then
                    ICMain.bEnableDT1 = True
                End If
                ' Rewrites the controls from the model, which puts ShowDET1 back to the model's
                ' bEnableDT1 and clears bHoldChange on exit.
                UpdateControlChannelInformation()
                Return
            Else
                ICMain.bEnableDT1 = False
            End If
        End If
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Turn on detector 2 (DT2) processing
    ' ========================================================================
    Private Sub ShowDET2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDET2.CheckedChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ' Mirror of ShowDET1_CheckedChanged for detector 2, using DT2Set's assignment.
        If ShowDET2.Checked Then
            ICMain.bEnableDT2 = True
            Select Case DT2Set.SelectedIndex + 1
                Case 1
                    If ShowRF1 = False Then ICMain.bEnableRF1 = True
                Case 2
                    If ShowRF2 = False Then ICMain.bEnableRF2 = True
                Case 3
                    If ShowRF3 = False Then ICMain.bEnableRF3 = True
                Case 4
                    If ShowRF4 = False Then ICMain.bEnableRF4 = True
            End Select
        Else
            ' Same PowerVersusTime rule as detector 1, with the roles of the two display flags
            ' swapped.
            If ICMain.eMeasurementType = Measurements.PowerVersusTime Then
                ' If one but not the other is checked, enable the checked one.
                If ICMain.bDisplayDetector2ProcessedResults = True And ICMain.bDisplayDetector1ProcessedResults = False Then
                    ICMain.bEnableDT2 = True
                End If
                UpdateControlChannelInformation()
                Return
            Else
                ICMain.bEnableDT2 = False
            End If
        End If
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ' ========================================================================
    '   Update the trigger holdoff
    ' ========================================================================
    Private Sub HoldoffNumBtn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HoldoffNumBtn.ValueChanged
        Dim Multipliers As Double
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        ' Multipliers starts at zero here, so an index outside 0 to 4 stores a holdoff of 0.
        Select Case HodoffTermBtn.SelectedIndex
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        ' Example: 50 with index 1 stores 0.05; UpdateDisplayTriggerInformation divides by the
        ' same factor and shows 50 again.
        ICMain.dTriggerHoldoff = Convert.ToDouble(HoldoffNumBtn.Value) * Multipliers
        ICMain.iTriggerHoldoffTerm = HodoffTermBtn.SelectedIndex
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    ''' <summary>
    ''' Recomputes the holdoff when only the unit changes, with the same bHoldExecute guard as the
    ''' delay unit list.
    ''' </summary>
    Private Sub HodoffTermBtn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HodoffTermBtn.SelectedIndexChanged
        Dim Multipliers As Double
        If bHoldExecute Then Return
        If bScopeInitialized = False Then Return
        If bHoldChange Then Return
        Select Case HodoffTermBtn.SelectedIndex
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        ICMain.dTriggerHoldoff = Convert.ToDouble(HoldoffNumBtn.Value) * Multipliers
        ICMain.iTriggerHoldoffTerm = HodoffTermBtn.SelectedIndex
        Changes = ChangeValues.Trigger
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    Private Sub Controls_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Detaches the four handlers that Load attached, so the model's events stop calling into this
    ''' disposed form; it returns when ICMain was never assigned.
    ''' </summary>
    Private Sub Controls_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If ICMain Is Nothing Then Return
        RemoveHandler ICMain.ModelUpdated, AddressOf GetCurrentStatus
        RemoveHandler ICMain.ChannelsUpdated, AddressOf UpdateControlChannelInformation
        RemoveHandler ICMain.TimingUpdated, AddressOf UpdateControlTimingInformation
        RemoveHandler ICMain.TriggerUpdated, AddressOf UpdateDisplayTriggerInformation
    End Sub

    ' ========================================================================
    '   Open the controls display; initiate the change engine
    ' ========================================================================
    Private Sub Controls_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: ICMain is assigned before the AddHandler calls use it, and
        ' GetCurrentStatus runs after them because it is what first clears bHoldChange and lets
        ' the handlers act.
        ICMain = ORA.IMain
        ' Set while bHoldChange is still True, so Fs1_SelectedItemChanged returns without writing
        ' a full scale; index 2 is the 1.0 entry.
        Fs1.SelectedIndex = 2
        fullScaleChan = 1
        fullScaleSelected = fullScale1
        RangeBox.Text = Format(fullScaleSelected, sNumFormatLoc)
        AutoRangeBtn.Enabled = True
        AddHandler ICMain.ModelUpdated, AddressOf GetCurrentStatus
        AddHandler ICMain.ChannelsUpdated, AddressOf UpdateControlChannelInformation
        AddHandler ICMain.TimingUpdated, AddressOf UpdateControlTimingInformation
        AddHandler ICMain.TriggerUpdated, AddressOf UpdateDisplayTriggerInformation
        GetCurrentStatus()
        ' The auto-range button is shown only in VoltsVersusTime measurement mode.
        If Measurement = Measurements.VoltsVersusTime Then
            AutoRangeBtn.Visible = True
        Else
            AutoRangeBtn.Visible = False
        End If
    End Sub

    ' ========================================================================
    '   Get the current status of the scope
    ' ========================================================================
    Private Sub GetCurrentStatus()
        ' Each routine called here also raises bHoldChange on entry and clears it on exit, so the
        ' flag is briefly False between calls; no control is changed in those gaps.
        bHoldChange = True
        UpdateControlChannelInformation()
        UpdateDisplayTriggerInformation()
        UpdateControlTimingInformation()
        ' Runs last, after the channel refresh has set which selector buttons are enabled.
        UpdateFSSelection()

        bHoldChange = False
    End Sub
    ' ========================================================================
    '   If the active channel selection is turned off, turn on the 1st available
    ' ========================================================================
    Private Sub UpdateFSSelection()
        ' If the checked selector belongs to a channel whose ShowRF flag is off, the selection
        ' moves to the lowest-numbered shown channel; if all four are hidden, it is left as it is.
        ' Every exit path clears bHoldChange.
        bHoldChange = True
        ' bHoldChange stops the CH2Sel to CH4Sel handlers, but CH1Sel_CheckedChanged tests only
        ' bScopeInitialized, so moving the selection to channel 1 still loads its offset and full
        ' scale.
        If CH1Sel.Checked = True And ShowRF1 = False Then
            If ShowRF1 Then
                CH1Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF2 Then
                CH2Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF3 Then
                CH3Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF4 Then
                CH4Sel.Checked = True
                bHoldChange = False
                Return
            End If
        End If
        If CH2Sel.Checked = True And ShowRF2 = False Then
            If ShowRF1 Then
                CH1Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF2 Then
                CH2Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF3 Then
                CH3Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF4 Then
                CH4Sel.Checked = True
                bHoldChange = False
                Return
            End If
        End If
        If CH3Sel.Checked = True And ShowRF3 = False Then
            If ShowRF1 Then
                CH1Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF2 Then
                CH2Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF3 Then
                CH3Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF4 Then
                CH4Sel.Checked = True
                bHoldChange = False
                Return
            End If
        End If
        If CH4Sel.Checked = True And ShowRF4 = False Then
            If ShowRF1 Then
                CH1Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF2 Then
                CH2Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF3 Then
                CH3Sel.Checked = True
                bHoldChange = False
                Return
            ElseIf ShowRF4 Then
                CH4Sel.Checked = True
                bHoldChange = False
                Return
            End If
        End If
        bHoldChange = False
    End Sub

    ' ========================================================================
    '   Update the Display or Data Display Trigger Parameters
    ' ========================================================================
    Private Sub UpdateDisplayTriggerInformation()
        ' Model values are copied into the controls with bHoldChange raised, so none of the
        ' trigger handlers send them back.
        bHoldChange = True
        Dim iVal As Double
        Dim sVal As String
        ' A CHANn source is shown only when channel n is shown; otherwise TrigChanSel keeps its
        ' previous entry. AUX and LINE are always shown.
        Select Case ICMain.sTriggerSource
            Case "CHAN1"
                If ShowRF1 Then TrigChanSel.SelectedIndex = 0
            Case "CHAN2"
                If ShowRF2 Then TrigChanSel.SelectedIndex = 1
            Case "CHAN3"
                If ShowRF3 Then TrigChanSel.SelectedIndex = 2
            Case "CHAN4"
                If ShowRF4 Then TrigChanSel.SelectedIndex = 3
            Case "AUX"
                TrigChanSel.SelectedIndex = 4
            Case "LINE"
                TrigChanSel.SelectedIndex = 5
        End Select
        sVal = ICMain.sTriggerSlope
        Select Case sVal
            Case "POS"
                TrigSlopeSel.SelectedIndex = 0
            Case "NEG"
                TrigSlopeSel.SelectedIndex = 1
        End Select
        Dim tVal As Double
        Dim Multipliers As Double
        iVal = ICMain.dTriggerHoldoff
        ' The unit index is applied first and the stored holdoff is divided by that unit's factor,
        ' so 0.000002 with index 2 shows as 2.
        HodoffTermBtn.SelectedIndex = ICMain.iTriggerHoldoffTerm
        Select Case HodoffTermBtn.SelectedIndex
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        tVal = iVal / Multipliers
        HoldoffNumBtn.Value = New Decimal(tVal)
        If ICMain.bAutoTrigger Then
            SwTrigBtn.Checked = True
        Else
            HWTrigBtn.Checked = True
        End If
        TrigLevSet.Value = New Decimal(ICMain.dTriggerLevel)
        Me.Update()
        bHoldChange = False
    End Sub

    ' ========================================================================
    '   Update the Display  or Data Display Timing Parameters
    ' ========================================================================
    Private Sub UpdateControlTimingInformation()
        bHoldChange = True
        Dim Multipliers As Double
        Multipliers = 1.0
        ' Reverses the conversion in DelaySetBox_ValueChanged: with terminator 3 and a dTimeDelay
        ' of 0.00000015, the box shows 150. An index outside 0 to 4 shows the raw value.
        Select Case ICMain.iTimeDelayTerminator
            Case 0
                Multipliers = 1
            Case 1
                Multipliers = 0.001
            Case 2
                Multipliers = 0.000001
            Case 3
                Multipliers = 0.000000001
            Case 4
                Multipliers = 0.000000000001
        End Select
        ' The number is written before the unit index, and both are under bHoldChange, so neither
        ' change handler recomputes dTimeDelay.
        DelaySetBox.Value = New Decimal(ICMain.dTimeDelay / Multipliers)
        DelayTermBox2.SelectedIndex = ICMain.iTimeDelayTerminator
        ' Assigning a value outside the control's Minimum to Maximum range throws, so an
        ' out-of-range dTimeOut is displayed as the minimum; the model's value is not changed.
        Try
            TimeOutSetCtl.Value = New Decimal(ICMain.dTimeOut)
        Catch ex As Exception
            TimeOutSetCtl.Value = TimeOutSetCtl.Minimum
        End Try
        bHoldChange = False
        Return
    End Sub

    ' ========================================================================
    '   Update the Display  or Data Display Channel Parameters
    ' ========================================================================
    Private Sub UpdateControlChannelInformation()
        ' Rebuilds the channel and detector controls from ICMain under bHoldChange, so the ShowRF,
        ' ShowDET, DTnSet, DiffCheckBox and bandwidth handlers all return early. Channels are
        ' applied from 4 down to 1.
        bHoldChange = True
        Dim DetMap1 As Integer
        Dim DetMap2 As Integer
        If ICMain.bEnableRF4 Then
            ShowRF4Btn.Checked = True
            CH4LED.Checked = True
            CH4Sel.Enabled = True
        Else
            ShowRF4Btn.Checked = False
            CH4LED.Checked = False
            CH4Sel.Enabled = False
        End If
        If ICMain.bEnableRF3 Then
            ShowRF3Btn.Checked = True
            CH3LED.Checked = True
            CH3Sel.Enabled = True
        Else
            ShowRF3Btn.Checked = False
            CH3LED.Checked = False
            CH3Sel.Enabled = False
        End If
        If ICMain.bEnableRF2 Then
            ShowRF2Btn.Checked = True
            CH2LED.Checked = True
            CH2Sel.Enabled = True
        Else
            ShowRF2Btn.Checked = False
            CH2LED.Checked = False
            CH2Sel.Enabled = False
        End If
        If ICMain.bEnableRF1 Then
            ShowRF1Btn.Checked = True
            CH1LED.Checked = True
            CH1Sel.Enabled = True
        Else
            ShowRF1Btn.Checked = False
            CH1LED.Checked = False
            CH1Sel.Enabled = False
        End If
        If ICMain.bEnableDT1 Then
            ShowDET1.Checked = True

        Else
            ShowDET1.Checked = False
            ' A disabled detector clears the differential box, but the box is set again from
            ' bDifferentialMode further down, so its final state follows the model.
            If DiffCheckBox.Checked = True Then DiffCheckBox.Checked = False
        End If
        If ICMain.bEnableDT2 Then
            ShowDET2.Checked = True

        Else
            ShowDET2.Checked = False
            If DiffCheckBox.Checked = True Then DiffCheckBox.Checked = False
        End If
        DetMap1 = ICMain.iDT1AssignRFChannel
        DetMap2 = ICMain.iDT2AssignRFChannel
        ' Assigned channel numbers are 1-based: 3 selects list index 2 and names the detector
        ' "RF3".
        DT1Set.SelectedIndex = DetMap1 - 1
        DT2Set.SelectedIndex = DetMap2 - 1
        FTDet1Name = "RF" & DetMap1
        FTDet2Name = "RF" & DetMap2
        ' The checked selector's offset and full scale are loaded into VOff1 and
        ' fullScaleSelected; this is repeated after the differential box is set.
        If CH1Sel.Checked = True Then UpdateLocalAmplitudeValues(1)
        If CH2Sel.Checked = True Then UpdateLocalAmplitudeValues(2)
        If CH3Sel.Checked = True Then UpdateLocalAmplitudeValues(3)
        If CH4Sel.Checked = True Then UpdateLocalAmplitudeValues(4)
        If ICMain.bDifferentialMode Then
            DiffCheckBox.Checked = True
        Else
            DiffCheckBox.Checked = False
        End If
        If CH1Sel.Checked = True Then UpdateLocalAmplitudeValues(1)
        If CH2Sel.Checked = True Then UpdateLocalAmplitudeValues(2)
        If CH3Sel.Checked = True Then UpdateLocalAmplitudeValues(3)
        If CH4Sel.Checked = True Then UpdateLocalAmplitudeValues(4)
        RangeBox.Text = Format(fullScaleSelected, sNumFormatLoc)
        ' Bandwidth list index 0 means the Normal flag is True and index 1 means False, matching
        ' the mapping in DET1BWBtn_SelectedIndexChanged.
        If ICMain.bDet1BWNormal Then
            DET1BWBtn.SelectedIndex = 0
        Else
            DET1BWBtn.SelectedIndex = 1
        End If
        If ICMain.bDet2BWNormal Then
            DET2BWBtn.SelectedIndex = 0
        Else
            DET2BWBtn.SelectedIndex = 1
        End If
        Me.Update()
        bHoldChange = False
    End Sub

    Private Sub HWTrigBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HWTrigBtn.CheckedChanged
    End Sub

    ''' <summary>
    ''' Unlike the other three selectors, this one is guarded by bScopeInitialized rather than
    ''' bHoldChange, so it also runs during programmatic refreshes.
    ''' </summary>
    Private Sub CH1Sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH1Sel.CheckedChanged
        If bScopeInitialized = False Then Return
        If CH1Sel.Checked Then UpdateLocalAmplitudeValues(1)
        ' Unchecking also reaches this line; RangeBox then shows whichever channel's full scale
        ' was last loaded, without the numeric format.
        RangeBox.Text = CStr(fullScaleSelected)
    End Sub
    ''' <summary>
    ''' Guarded only by bHoldChange, so this runs even before bScopeInitialized is set, provided no
    ''' refresh is in progress.
    ''' </summary>
    Private Sub CH2Sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH2Sel.CheckedChanged
        If bHoldChange Then Return
        If CH2Sel.Checked Then UpdateLocalAmplitudeValues(2)
        RangeBox.Text = CStr(fullScaleSelected)
    End Sub

    Private Sub CH3Sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH3Sel.CheckedChanged
        If bHoldChange Then Return
        If CH3Sel.Checked Then UpdateLocalAmplitudeValues(3)
        RangeBox.Text = CStr(fullScaleSelected)
    End Sub

    Private Sub CH4Sel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH4Sel.CheckedChanged
        If bHoldChange Then Return
        If CH4Sel.Checked Then UpdateLocalAmplitudeValues(4)
        RangeBox.Text = CStr(fullScaleSelected)
    End Sub

    ''' <summary>
    ''' Loads one channel's offset and full scale into the shared vertical controls; a channel
    ''' number outside 1 to 4 changes only RangeBox.
    ''' </summary>
    Private Sub UpdateLocalAmplitudeValues(ByVal ChanNum As Integer)
        ' Raised so that the VOff1 assignment below does not run VOff1_ValueChanged, which would
        ' copy the offset into that channel's offsetNSet field and send a Channel request.
        bHoldVerticalSet = True
        Select Case ChanNum
            Case 1
                VOff1.Value = New Decimal(offset1)
                fullScaleChan = 1
                fullScaleSelected = fullScale1
            Case 2
                VOff1.Value = New Decimal(offset2)
                fullScaleChan = 2
                fullScaleSelected = fullScale2
            Case 3
                VOff1.Value = New Decimal(offset3)
                fullScaleChan = 3
                fullScaleSelected = fullScale3
            Case 4
                VOff1.Value = New Decimal(offset4)
                fullScaleChan = 4
                fullScaleSelected = fullScale4
        End Select
        ' Example: fullScale3 = 2 shows as 2.000.
        RangeBox.Text = Format(fullScaleSelected, sNumFormatLoc)
        bHoldVerticalSet = False
    End Sub

    ''' <summary>
    ''' Resets Measurement to VoltsVersusTime and clears bScopeInitialized, after which every
    ''' handler guarded by that flag ignores input; any exception from the second Close is
    ''' discarded.
    ''' </summary>
    Private Sub UpdateVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Measurement = Measurements.VoltsVersusTime
        oSC.IO.Close()
        Try
            bScopeInitialized = False
            oSC.IO.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The button stays disabled until AutoRangeActiveChannels returns.
    ''' </summary>
    Private Sub AutoRangeBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRangeBtn.Click
        AutoRangeBtn.Enabled = False
        ICMain.AutoRangeActiveChannels()
        AutoRangeBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' The numeric value goes to the model unscaled as dTimeOut, with a Timing change.
    ''' </summary>
    Private Sub TimeOutSetCtl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimeOutSetCtl.ValueChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        ICMain.dTimeOut = Convert.ToDouble(TimeOutSetCtl.Value)
        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
    End Sub

    Private Sub DiffCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiffCheckBox.CheckedChanged
        DiffMode()
    End Sub
    ''' <summary>
    ''' Pushes the differential check box state to the model; both first-run flags are set on every
    ''' change that passes the guards, whichever way the box moves.
    ''' </summary>
    Private Sub DiffMode()
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        FirstRun = True ' Reset the phase unwrapper
        FirstRunY = True
        ' Outside CWCapture, turning differential mode on first checks both detector boxes; with
        ' bHoldChange False, those assignments run the ShowDET handlers, which enable the
        ' detectors and send their own Channel requests before this one. In CWCapture only the
        ' flag is written.
        If ICMain.eOperatingMode <> OperatingModes.CWCapture Then
            If DiffCheckBox.Checked Then
                If ShowDET1.Checked = False Then ShowDET1.Checked = True
                If ShowDET2.Checked = False Then ShowDET2.Checked = True
                ICMain.bDifferentialMode = True
            Else
                ICMain.bDifferentialMode = False
            End If
        Else
            If DiffCheckBox.Checked Then
                ICMain.bDifferentialMode = True
            Else
                ICMain.bDifferentialMode = False
            End If
        End If
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        ' Turning differential mode off while a differential measurement type is active also
        ' switches the measurement to VoltsVersusTime, with a second request sent after the
        ' Channel request.
        If ICMain.bDifferentialMode = False Then
            If ICMain.eMeasurementType = Measurements.DifferentialFrequency Or _
            ICMain.eMeasurementType = Measurements.DifferentialPhase Then
                ICMain.eMeasurementType = Measurements.VoltsVersusTime
                Changes = ChangeValues.Measurement
                Status = StatusValues.RequestChange
                ICMain.RequestChangeToModel()
            End If
            Return
        End If
    End Sub

    Private Sub RangeUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeUp.Click
        RangeUpBoth()
    End Sub

    Private Sub RangeUpLed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeUpLed.Click
        RangeUpBoth()
    End Sub

    Private Sub RangeDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeDown.Click
        RangeDownBoth()
    End Sub

    Private Sub RangeDownLed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeDownLed.Click
        RangeDownBoth()
    End Sub
    ''' <summary>
    ''' The Fs1 entries run from the largest range at index 0 to the smallest at 11, so going down
    ''' raises the index and stops at 11; with nothing selected, it starts from index 2. Each index
    ''' change runs Fs1_SelectedItemChanged, which stores the checked channel's full scale and sends
    ''' a Channel request; index 4 (0.2) becomes index 5 (0.1).
    ''' </summary>
    Private Sub RangeDownBoth()
        Dim IndexVal As Integer
        If Fs1.SelectedIndex < 0 Then Fs1.SelectedIndex = 2
        If Fs1.SelectedIndex <> 11 Then Fs1.SelectedIndex = Fs1.SelectedIndex + 1
        IndexVal = Fs1.SelectedIndex
        fullScaleSelected = CDbl(Fs1.SelectedItem)

    End Sub
    ''' <summary>
    ''' Going up lowers the index only while it is above 2, so these buttons never select index 0 or
    ''' 1; as with going down, the new range reaches the model through Fs1_SelectedItemChanged.
    ''' </summary>
    Private Sub RangeUpBoth()
        Dim IndexVal As Integer
        If Fs1.SelectedIndex < 0 Then Fs1.SelectedIndex = 2
        If Fs1.SelectedIndex > 2 Then Fs1.SelectedIndex = Fs1.SelectedIndex - 1
        IndexVal = Fs1.SelectedIndex
        fullScaleSelected = CDbl(Fs1.SelectedItem)
        RangeBox.Text = CStr(fullScaleSelected)
    End Sub


    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    ''' <summary>
    ''' Index 0 sets bDet1BWNormal True and any other index sets it False; a Channel request and a
    ''' streaming panel refresh follow, as in the channel handlers.
    ''' </summary>
    Private Sub DET1BWBtn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DET1BWBtn.SelectedIndexChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        If DET1BWBtn.SelectedIndex = 0 Then
            ICMain.bDet1BWNormal = True
        Else
            ICMain.bDet1BWNormal = False
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If Globals.OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Same mapping for detector 2's bandwidth.
    ''' </summary>
    Private Sub DET2BWBtn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DET2BWBtn.SelectedIndexChanged
        If bHoldChange Then Return
        If bScopeInitialized = False Then Return
        If DET2BWBtn.SelectedIndex = 0 Then
            ICMain.bDet2BWNormal = True
        Else
            ICMain.bDet2BWNormal = False
        End If
        Me.Update()
        Changes = ChangeValues.Channel
        Status = StatusValues.RequestChange
        ICMain.RequestChangeToModel()
        If Globals.OperatingMode = OperatingModes.CaptureToFile Then
            If ORA.oStream.Visible Then ORA.oStream.ADCStreamingPanelUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the label toggles the check box, and the change then goes through DiffMode exactly
    ''' like a direct click.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        If DiffCheckBox.Checked Then
            DiffCheckBox.Checked = False
        Else
            DiffCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A typed unit letter selects the delay unit in either case: m is index 1, u is 2, n is 3 and
    ''' p is 4. The list is first set to a different index so that the second assignment always
    ''' raises SelectedIndexChanged, even when the target is already selected.
    ''' </summary>
    Private Sub DelaySetBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DelaySetBox.KeyPress
        If bHoldExecute Then Return
        ' Each of the two assignments recomputes dTimeDelay: with 25 shown and index already 2,
        ' typing u sends 0.025 and then 0.000025, and the last value stays.
        Select Case e.KeyChar
            Case "u"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 2
            Case "U"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 2
            Case "m"c
                DelayTermBox2.SelectedIndex = 2 : DelayTermBox2.SelectedIndex = 1
            Case "M"c
                DelayTermBox2.SelectedIndex = 2 : DelayTermBox2.SelectedIndex = 1
            Case "n"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 3
            Case "N"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 3
            Case "p"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 4
            Case "P"c
                DelayTermBox2.SelectedIndex = 1 : DelayTermBox2.SelectedIndex = 4

        End Select
    End Sub

    ''' <summary>
    ''' Same two-step scheme for the holdoff unit list, covering only m, u and n.
    ''' </summary>
    Private Sub HoldoffNumBtn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles HoldoffNumBtn.KeyPress
        If bHoldExecute Then Return
        Select Case e.KeyChar
            Case "u"c
                HodoffTermBtn.SelectedIndex = 1 : HodoffTermBtn.SelectedIndex = 2
            Case "U"c
                HodoffTermBtn.SelectedIndex = 1 : HodoffTermBtn.SelectedIndex = 2
            Case "m"c
                HodoffTermBtn.SelectedIndex = 2 : HodoffTermBtn.SelectedIndex = 1
            Case "M"c
                HodoffTermBtn.SelectedIndex = 2 : HodoffTermBtn.SelectedIndex = 1
            Case "n"c
                HodoffTermBtn.SelectedIndex = 1 : HodoffTermBtn.SelectedIndex = 3
            Case "N"c
                HodoffTermBtn.SelectedIndex = 1 : HodoffTermBtn.SelectedIndex = 3
        End Select

    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

End Class
