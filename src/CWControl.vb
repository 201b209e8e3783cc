''' <summary>
''' Edits the IF sub-sampling band of the shared MainModel and displays the Nyquist zone results. On
''' load, the form takes the model from ORA.IMain, subscribes to CWNyquistBandUpdated and clears
''' bHoldCW. Clicking CalcNyquist converts the entered band to hertz, stores it in the model and
''' calls CalculateNyquistZone; the model's event then runs UpdateNyquistBandData, which shows the
''' results, pushes new timing settings and requests a model change. Two radio buttons choose
''' whether the numeric boxes show start/stop or center/span in megahertz.
''' </summary>
Public Class CWControl
  Private ICWMain As MainModel
  ''' <summary>
  ''' Starts True so handlers that check it do nothing while the form is loading; Load clears it
  ''' once the model is attached.
  ''' </summary>
  Private bHoldCW As Boolean = True

  Dim fmin, fmax, fcent, fspan As Double

  Private Sub SlicePctSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlicePctSet.ValueChanged

    ' The control holds a percentage, so a value of 1 becomes a factor of 0.01.
    dPtSubSetFactor = Convert.ToDouble(SlicePctSet.Value / 100)
  End Sub

  Private Sub SlicePointsSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlicePointsSet.ValueChanged

    iMAXSAMPLESCONTCW = Convert.ToInt32(SlicePointsSet.Value)

  End Sub
  Private Sub SliceStepSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliceStepSet.ValueChanged

    iSliceStep = CInt(SliceStepSet.Value)
  End Sub

  Private Sub PointAverages_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointAverages.ValueChanged

    'Here for doing data reduciton for point averaging


    If bHoldCW Then
      Exit Sub
    End If
    If Not bScopeInitialized Then
      Exit Sub
    End If

    ICWMain.iSmoothingFactor = Math.Round(Me.PointAverages.Value)

  End Sub

  Private Sub CWControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    ICWMain = CType(ORA.IMain, MainModel)
    AddHandler ICWMain.CWNyquistBandUpdated, AddressOf UpdateNyquistBandData

    ' This still runs with bHoldCW set, so the resulting ValueChanged does not write the value
    ' back to the model.
    PointAverages.Value = ICWMain.iSmoothingFactor
    bHoldCW = False

    RefreshValues()
  End Sub

  Public Sub RefreshValues()

    If bHoldCW Then
      Exit Sub
    End If

    fmin = ICWMain.dIFSubSamplingMinFrequency
    fmax = ICWMain.dIFSubSamplingMaxFrequency
    ' For example, 90e6 to 110e6 Hz gives a center of 100e6 and a span of 20e6, shown as 100 and
    ' 20.
    fcent = (fmax - fmin) / 2 + fmin
    fspan = fmax - fmin

    If CentSpanBtn.Checked Then
      NyqMinSet.Value = CType(fcent / 1000000, Decimal)
      NyqMaxSet.Value = CType(fspan / 1000000, Decimal)
    Else
      NyqMinSet.Value = CType(fmin / 1000000, Decimal)
      NyqMaxSet.Value = CType(fmax / 1000000, Decimal)
    End If

  End Sub
  Private Sub CWAcqResetbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CWAcqResetbtn.Click

    If bHoldCW Then
      Exit Sub
    End If


    ' Setting each control raises its ValueChanged handler, which copies the default into the
    ' shared setting.
    PointAverages.Value = 64
    SliceStepSet.Value = 1
    SlicePointsSet.Value = 500000
    SlicePctSet.Value = 1
  End Sub

  Private Sub CWControl_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

  End Sub

  Private Sub CWControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    If ICWMain IsNot Nothing Then
      RemoveHandler ICWMain.CWNyquistBandUpdated, AddressOf UpdateNyquistBandData
    End If
  End Sub

  Private Sub CalcNyquist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcNyquist.Click

    Dim NyqMin As Double
    Dim NyqMax As Double

    Dim center, span As Double
    center = 0
    span = 0
    If CentSpanBtn.Checked Then
      NyqMin = Convert.ToDouble(NyqMinSet.Value) * 1000000
      NyqMax = Convert.ToDouble(NyqMaxSet.Value) * 1000000
      ' In center/span mode the boxes hold center and span, so center 100 and span 20 give a min
      ' of 90e6 Hz and a max of 110e6 Hz.
      center = NyqMin - NyqMax / 2
      NyqMax = NyqMin + NyqMax / 2

      ICWMain.dIFSubSamplingMinFrequency = center
      ICWMain.dIFSubSamplingMaxFrequency = NyqMax
      If NyqMax <= center Then
        MsgBox("Max Frequency must be greater than Min Frequency", MsgBoxStyle.Information, "Data Entry Error")
        Exit Sub
      End If
    Else

      If NyqMaxSet.Value <= NyqMinSet.Value Then
        MsgBox("Max Frequency must be greater than Min Frequency", MsgBoxStyle.Information, "Data Entry Error")
        Exit Sub
      End If
      ICWMain.dIFSubSamplingMinFrequency = Convert.ToDouble(NyqMinSet.Value) * 1000000
      ICWMain.dIFSubSamplingMaxFrequency = Convert.ToDouble(NyqMaxSet.Value) * 1000000
    End If
    ICWMain.CalculateNyquistZone()

  End Sub
  Private Sub UpdateNyquistBandData()
    NyqMin.Text = CStr(ICWMain.dNyquistBandMinimumFrequency / 1000000)
    NyqCenter.Text = CStr(ICWMain.dNyquistBandCenterFrequency / 1000000)
    NyqMax.Text = CStr(ICWMain.dNyquistBandMaximumFrequency / 1000000)

    ZoneNumBox.Text = CStr(ICWMain.iNyquistZone)
    If ICWMain.bNyquistZoneIsUpper Then
      ZonePolarityBox.Text = "Upper"
    Else
      ZonePolarityBox.Text = "Lower"
    End If
    ' dNyquistSampleRate is used as the sample interval here, so its reciprocal is the alias
    ' sample rate in MHz.
    AliasSRBox.Text = CStr(1 / ICWMain.dNyquistSampleRate / 1000000)

    sampleIntervalSet = ICWMain.dNyquistSampleRate
    sampleFrequencySet = 1 / ICWMain.dNyquistSampleRate
    TimeWindowSet = samplePointsSet * sampleIntervalSet

    ' Marks the change as timing-only, then asks the model to apply the interval, frequency and
    ' window set above.
    Changes = ChangeValues.Timing
    Status = StatusValues.RequestChange
    ICWMain.RequestChangeToModel()

  End Sub

  Private Sub CentSpanBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentSpanBtn.CheckedChanged

    ' CheckedChanged also fires on the button being cleared, so only the newly selected mode
    ' relabels and refreshes.
    If Not CentSpanBtn.Checked Then Exit Sub

    Freq1Label.Text = "Center:"
    Freq2Label.Text = "Span:"
    RefreshValues()

  End Sub

  Private Sub StartStopBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartStopBtn.CheckedChanged

    If Not StartStopBtn.Checked Then Exit Sub


    Freq1Label.Text = "Start:"
    Freq2Label.Text = "Stop:"
    RefreshValues()
  End Sub
End Class
