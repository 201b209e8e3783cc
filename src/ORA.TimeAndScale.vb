' Turns the form's timing, scale, marker, channel and settings controls into acquisition change
' requests and chart axis changes. Timing changes follow one pattern. The target point count,
' interval and frequency are staged in the *Set fields and checked against the 30 ns minimum
' window and the display point limits. Changes is then set to Timing and Status to RequestChange
' before IMain.RequestChangeToModel is called. When HWRecordSourceStatus contains "Rec", timing
' edits only resize the displayed sub-record (SubRecPts) inside RecData and request no model
' change. Axis edits are wrapped in chart.BeginUpdate/EndUpdate and followed by
' ReadDisplayScalePerDivision so the per-division readouts match the new bounds.
Imports System
Imports System.Threading
Imports System.Math
Imports System.Reflection
Imports System.Windows.Forms
Imports Arction.LightningChartUltimate
Imports NationalInstruments
Imports Ivi.Visa
Imports Ivi.Visa.Interop
Imports Agilent.TMFramework.InstrumentIO
Imports OscopeSignalAnalyzer


Partial Public Class ORA
  Inherits System.Windows.Forms.Form

#Region "Coorindate with Display Control Module"
  ''' <summary>
  ''' Halves the time window. In record mode it halves the shown span: SubRecPts 1000 at 1 ns gives
  ''' 500 ns, which is 500 points. Otherwise it halves samplePoints, but only if the result is still
  ''' at least 30 ns. At 1 ns, 40 points would give 20 ns, so the change is refused, a message is
  ''' shown, and samplePointsSet is restored.
  ''' </summary>
  Public Sub TimeHalf()
    Dim LastPts As Integer
    Dim CurPts As Integer
    Dim MaxAvail As Double
    Dim NewTimeSpan As Double


    'Define New Point Value

    If HWRecordSourceStatus.Contains("Rec") = True Then
      LastPts = 0
      CurPts = 0
      ' The whole recording's duration caps the new span, so the sub-record can never be wider
      ' than RecData.
      MaxAvail = RecData.Length * sampleInterval
      NewTimeSpan = 0
      NewTimeSpan = (SubRecPts * sampleInterval) / 2

      If NewTimeSpan > MaxAvail Then NewTimeSpan = MaxAvail

      ' The span is rounded back to whole points, and TimeWindowVal is rebuilt from those points
      ' so the shown window matches an exact point count.
      SubRecPts = System.Math.Round(NewTimeSpan / sampleInterval)
      sPoints.Text = SubRecPts
      'Define New Time Window Value from points
      TimeWindowVal = sampleInterval * SubRecPts
      'Convert to string for displayed window with user selected time units
      UnitConverter("S", 1, TimeWindowVal, strUnit)
      ' strUnit, filled by the UnitConverter call above, holds the window in display units.
      TimeWindow2.Text = strUnit
    Else

      'Check to make sure setting is at least 30 ns, and if not send error and keep the original setting

      If (samplePoints / 2) * sampleInterval >= 0.00000003 Then

        ' Interval and frequency are carried over unchanged, so the staged request differs from
        ' the current setting only in point count.
        samplePointsSet = samplePoints / 2
        sampleIntervalSet = sampleInterval
        sampleFrequencySet = sampleFrequency
        TimeWindowSet = samplePointsSet * sampleIntervalSet

        Changes = ChangeValues.Timing
        Status = StatusValues.RequestChange
        'Change scope settings and redefine parameters that depend on settings
        IMain.RequestChangeToModel()

      Else
        ' In CaptureToFile mode the message goes to the streaming panel's status box, otherwise to
        ' the main form. Update repaints before Sleep blocks the UI thread for 1.5 s.
        If OperatingMode <> OperatingModes.CaptureToFile Then
          Me.StatusDisplay.Text = "Time Window Must be >= 30 ns."
          Me.Update()
          System.Threading.Thread.Sleep(1500)
          samplePointsSet = samplePoints 'force number back to original setting to prevent time window limit violation
        Else
          oStream.StrStatusDisplay.Text = "Time Window Must be >= 30 ns."
          oStream.Update()
          System.Threading.Thread.Sleep(1500)
          samplePointsSet = samplePoints 'force number back to original setting to prevent time window limit violation
          oStream.Update()
        End If

      End If
      ' The streaming panel is refreshed whether the halving was accepted or refused.
      If bStreamPanelEnabled = True Then
        oStream.ADCStreamingPanelUpdate()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Applies the typed time window from TimeWindVal, scaled by the unit index in TimeSetTerm (0 =
  ''' s, 1 = ms, 2 = us, 3 = ns, 4 = ps). There are four paths: record mode resizes the sub-record;
  ''' CWCapture requests the change with no point-limit check; other modes check segmented point
  ''' limits; CaptureToFile takes its value and unit from StreamTimeSetValue and
  ''' StreamTimeSetTermIndex instead of the form controls.
  ''' </summary>
  Public Sub TimeManSet()

    Dim LastPts As Integer
    Dim CurPts As Integer
    Dim TimeWindowSetManual As Double
    Dim tempPoints As Integer
    Dim tempTermIndex As Integer
    Dim tempwinset As Double


    Dim MaxAvail As Double
    Dim NewTimeSpan As Double

    'Define New Point Value

    If HWRecordSourceStatus.Contains("Rec") = True Then
      LastPts = 0
      CurPts = 0
      MaxAvail = RecData.Length * sampleInterval
      ' Only unit indices 0 to 3 are handled in record mode. Example: 2.5 with index 1 gives
      ' 0.0025 s, which at 1 ns is 2,500,000 points unless MaxAvail caps it.
      Select Case TimeSetTerm.SelectedIndex
        Case 0  'Sec Selected
          NewTimeSpan = Convert.ToDouble(TimeWindVal.Value)

        Case 1  'mSec Selected
          NewTimeSpan = Convert.ToDouble(TimeWindVal.Value) * (0.001)

        Case 2  'uSec Selected
          NewTimeSpan = Convert.ToDouble(TimeWindVal.Value) * (0.000001)

        Case 3  'Nsec Selected
          NewTimeSpan = Convert.ToDouble(TimeWindVal.Value) * (0.000000001)

      End Select
      If NewTimeSpan > MaxAvail Then NewTimeSpan = MaxAvail

      SubRecPts = System.Math.Round(NewTimeSpan / sampleInterval)
      sPoints.Text = SubRecPts
      'Define New Time Window Value from points
      TimeWindowVal = sampleInterval * SubRecPts
      'Convert to string for displayed window with user selected time units
      UnitConverter("S", 1, TimeWindowVal, strUnit)
      TimeWindow2.Text = strUnit
    Else
      ' CWCapture requires the window to be strictly greater than 30 ns and shows no message when
      ' it is not. On success the raw entry and unit index are also stored on IMain.
      If OperatingMode = OperatingModes.CWCapture Then
        'Set time window value in this case
        tempwinset = Convert.ToDouble(TimeWindVal.Value)
        tempTermIndex = TimeSetTerm.SelectedIndex
        Select Case TimeSetTerm.SelectedIndex
          Case 0  'Sec Selected
            TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value)

          Case 1  'mSec Selected
            TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.001)

          Case 2  'uSec Selected
            TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000001)

          Case 3  'nSec Selected
            TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000000001)

          Case 4  'pSec Selected
            TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000000000001)

        End Select
        ' Example: 5 with index 2 is 5 us, which at a 2 ns interval gives 2500 points.
        samplePointsSet = TimeWindowSetManual / sampleInterval 'points loaded
        tempPoints = 1
        If samplePointsSet * sampleInterval > 0.00000003 Then
          sampleIntervalSet = sampleInterval
          sampleFrequencySet = sampleFrequency
          TimeWindowSet = samplePointsSet * sampleIntervalSet
          IMain.dTimeWindowSetting = Convert.ToDouble(TimeWindVal.Value)
          IMain.iTimeWindowSettingTerminator = TimeSetTerm.SelectedIndex
          Changes = ChangeValues.Timing
          Status = StatusValues.RequestChange
          'Change scope settings and redefine parameters that depend on settings
          IMain.RequestChangeToModel()
        End If
      Else
        'Set time window value in this case
        If OperatingMode <> OperatingModes.CaptureToFile Then
          tempwinset = Convert.ToDouble(TimeWindVal.Value)
          tempTermIndex = TimeSetTerm.SelectedIndex
          Select Case TimeSetTerm.SelectedIndex
            Case 0  'Sec Selected
              TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value)

            Case 1  'mSec Selected
              TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.001)

            Case 2  'uSec Selected
              TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000001)

            Case 3  'nSec Selected
              TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000000001)

            Case 4  'pSec Selected
              TimeWindowSetManual = Convert.ToDouble(TimeWindVal.Value) * (0.000000000001)

          End Select
          ' If storing the rounded count throws, the request is clamped to
          ' iNumberOfDisplayPointsLimit. The change is still requested, and the method exits
          ' early.
          Try
            samplePointsSet = Math.Round(TimeWindowSetManual / sampleInterval) 'points loaded
          Catch ex As Exception
            samplePointsSet = samplePoints
            StatusDisplay.Text = "Desired Display Points Exceeds Limit of " & iNumberOfDisplayPointsLimit & " points."
            Me.Update()
            Thread.Sleep(1500)
            Beep()
            samplePointsSet = Globals.iNumberOfDisplayPointsLimit

            sampleIntervalSet = sampleInterval
            sampleFrequencySet = sampleFrequency
            TimeWindowSet = samplePointsSet * sampleIntervalSet

            Changes = ChangeValues.Timing
            Status = StatusValues.RequestChange
            'Change scope settings and redefine parameters that depend on settings
            IMain.RequestChangeToModel()

            Exit Sub
          End Try

          ' tempPoints is a segment multiplier. In CaptureDisplay mode, points per segment times
          ' nbrSegments must fit iNumberOfDisplayPointsLimitSegmented.
          tempPoints = 1
          If OperatingMode = OperatingModes.CaptureDisplay Then
            tempPoints = nbrSegments
          End If
          If samplePointsSet * sampleInterval > 0.00000003 Then
            ' Over the limit, the change is still requested, with points clamped to the
            ' segmented display limit shared across the displayed segments.
            If ((samplePointsSet * tempPoints) <= iNumberOfDisplayPointsLimitSegmented) Then
              sampleIntervalSet = sampleInterval
              sampleFrequencySet = sampleFrequency
              TimeWindowSet = samplePointsSet * sampleIntervalSet
              IMain.dTimeWindowSetting = Convert.ToDouble(TimeWindVal.Value)
              IMain.iTimeWindowSettingTerminator = TimeSetTerm.SelectedIndex
              Changes = ChangeValues.Timing
              Status = StatusValues.RequestChange
              'Change scope settings and redefine parameters that depend on settings
              IMain.RequestChangeToModel()
            Else
              'Too many points are being requested
              samplePointsSet = samplePoints

              StatusDisplay.Text = "Desired Display Points Exceeds Limit of " & iNumberOfDisplayPointsLimit & " points."
              Me.Update()
              Thread.Sleep(1500)
              Beep()
              ' Integer division spreads the limit across segments. A limit of 1,000,000 with 10
              ' segments and 200,000 requested totals 2,000,000, so the request becomes 100,000
              ' per segment.
              samplePointsSet = Globals.iNumberOfDisplayPointsLimitSegmented \ tempPoints

              sampleIntervalSet = sampleInterval
              sampleFrequencySet = sampleFrequency
              TimeWindowSet = samplePointsSet * sampleIntervalSet

              Changes = ChangeValues.Timing
              Status = StatusValues.RequestChange
              'Change scope settings and redefine parameters that depend on settings
              IMain.RequestChangeToModel()

            End If
          Else
            ' Below 30 ns the previous point count is restored and no change is requested.
            samplePointsSet = samplePoints

            StatusDisplay.Text = "Minimum Time Window is 30ns."
            Me.Update()
            Thread.Sleep(1500)

          End If

          ' The streaming panel is refreshed after the request, the clamp or the refusal.
          If bStreamPanelEnabled = True Then
            oStream.ADCStreamingPanelUpdate()
          End If
        Else

          ' CaptureToFile path. It uses the same unit scaling, but all messages go to oStream's
          ' status box.
          tempwinset = StreamTimeSetValue
          tempTermIndex = StreamTimeSetTermIndex
          Select Case StreamTimeSetTermIndex
            Case 0  'Sec Selected
              TimeWindowSetManual = StreamTimeSetValue

            Case 1  'mSec Selected
              TimeWindowSetManual = StreamTimeSetValue * (0.001)

            Case 2  'uSec Selected
              TimeWindowSetManual = StreamTimeSetValue * (0.000001)

            Case 3  'nSec Selected
              TimeWindowSetManual = StreamTimeSetValue * (0.000000001)

            Case 4  'pSec Selected
              TimeWindowSetManual = StreamTimeSetValue * (0.000000000001)

          End Select
          ' Unlike the display path above, an overflow here only reports the limit and exits,
          ' without requesting any change.
          Try
            samplePointsSet = Math.Round(TimeWindowSetManual / sampleInterval) 'points loaded
          Catch ex As Exception
            samplePointsSet = samplePoints
            oStream.StrStatusDisplay.Text = "Desired Display Points Exceeds Limit of " & iNumberOfDisplayPointsLimit & " points."
            oStream.Update()
            Thread.Sleep(1500)
            Exit Sub
          End Try

          tempPoints = 1
          If oStream.SegmentedCaptureBox.Checked = True Then
            tempPoints = nbrSegments
          End If
          ' This path checks only the 30 ns minimum, with no point-limit check.
          If samplePointsSet * sampleInterval > 0.00000003 Then
            sampleIntervalSet = sampleInterval
            sampleFrequencySet = sampleFrequency
            TimeWindowSet = samplePointsSet * sampleIntervalSet
            Changes = ChangeValues.Timing
            Status = StatusValues.RequestChange
            'Change scope settings and redefine parameters that depend on settings
            IMain.RequestChangeToModel()
          Else
            samplePointsSet = samplePoints

            oStream.StrStatusDisplay.Text = "Minimum Time Window is 30ns."
            oStream.Update()
            Thread.Sleep(1500)

          End If

          If bStreamPanelEnabled = True Then
            oStream.ADCStreamingPanelUpdate()
          End If
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Both link labels open the same time setup dialog.
  ''' </summary>
  Private Sub SampFreqBox_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles SampFreqBox.LinkClicked
    AdjustTimeSettings()
  End Sub

  Private Sub sPoints_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles sPoints.LinkClicked
    AdjustTimeSettings()
  End Sub

  ''' <summary>
  ''' Opens the TimeSetup dialog and also handles its ApplySettingsEvt, so this one method both
  ''' shows the dialog and applies its result. The dialog is created on demand, and RefreshFlag
  ''' seeds it with the current rate, interval, points and rate index only when it is new or the
  ''' flag has been set.
  ''' </summary>
  Public Sub AdjustTimeSettings() Handles myTimeSet.ApplySettingsEvt
    Dim NewTimeSpan As Double
    Dim iMultiSegmentCaptureFactor As Integer

    If myTimeSet Is Nothing Then
      myTimeSet = New TimeSetup
      RefreshFlag = True
    End If

    If RefreshFlag = True Then
      UnitConverter("Sa/s", 1, 1 / sampleInterval, strUnit)
      myTimeSet.CurSRate = strUnit
      myTimeSet.CurSampInterval = sampleInterval
      myTimeSet.SetPtsToObj = samplePoints
      myTimeSet.CurIndex = SRateIndex
      RefreshFlag = False
    End If

    ' Show is non-modal, so the fields read below reflect the dialog's state at the moment of the
    ' call.
    myTimeSet.Show()
    ' When the dialog was exited, the reference is dropped so the next call builds a fresh dialog
    ' and reseeds it.
    If myTimeSet.TimeExit Then
      myTimeSet = Nothing
    Else
      If myTimeSet.UseSettings Then

        samplePointsSet = myTimeSet.SetPtsFromObj
        ' SRateSet is used as a sample interval, since the frequency is its reciprocal. 20 points
        ' at 1 ns is 20 ns, which fails the 30 ns test.
        NewTimeSpan = samplePointsSet * myTimeSet.SRateSet
        If NewTimeSpan > 0.00000003 Then
          SRateIndex = myTimeSet.RtnIndex
          If OperatingMode = OperatingModes.CWCapture Then
            iMultiSegmentCaptureFactor = 1
            sampleIntervalSet = myTimeSet.SRateSet
            sampleFrequencySet = 1 / sampleIntervalSet
            Changes = ChangeValues.Timing
            Status = StatusValues.RequestChange
            'Change scope settings and redefine parameters that depend on settings
            IMain.RequestChangeToModel()
          Else
            iMultiSegmentCaptureFactor = 1
            If OperatingMode = OperatingModes.CaptureDisplay Then
              iMultiSegmentCaptureFactor = nbrSegments
            End If
            ' This check uses iNumberOfDisplayPointsLimit rather than the segmented limit used in
            ' TimeManSet. Example: a limit of 500,000 with 4 segments and 200,000 requested totals
            ' 800,000, so the request is clamped to 125,000.
            If (samplePointsSet * iMultiSegmentCaptureFactor) <= iNumberOfDisplayPointsLimit Then
              sampleIntervalSet = myTimeSet.SRateSet
              sampleFrequencySet = 1 / sampleIntervalSet
              Changes = ChangeValues.Timing
              Status = StatusValues.RequestChange
              'Change scope settings and redefine parameters that depend on settings
              IMain.RequestChangeToModel()
            Else
              'Too many points are being requested
              StatusDisplay.Text = "Desired Display Points Exceeds Limit of " & iNumberOfDisplayPointsLimit & " points."
              'Reset ADC sample points to be limited to defined instrument ADC sample points to prevent instrument or program crash
              samplePointsSet = iNumberOfDisplayPointsLimit \ iMultiSegmentCaptureFactor

              sampleIntervalSet = myTimeSet.SRateSet
              sampleFrequencySet = 1 / sampleIntervalSet
              Changes = ChangeValues.Timing
              Status = StatusValues.RequestChange
              'Change scope settings and redefine parameters that depend on settings
              IMain.RequestChangeToModel()
              ' The pause comes after the request so the limit message stays visible while the
              ' change is applied.
              System.Threading.Thread.Sleep(1500)
            End If
          End If
        Else
          ' A window of 30 ns or less restores the previous points and requests nothing.
          samplePointsSet = samplePoints
          StatusDisplay.Text = "Time Window Must Exceed 30ns."
          Me.Update()
          System.Threading.Thread.Sleep(1500)
        End If
        If bStreamPanelEnabled = True Then
          oStream.ADCStreamingPanelUpdate()
        End If

      End If
    End If
  End Sub

#End Region

#Region "Scale Control: Volts and Time"

  ''' <summary>
  ''' bPerDivisionControl decides whether the vertical buttons zoom the Y scale or scroll it.
  ''' </summary>
  Private Sub YAxisUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisUp.Click
    If bPerDivisionControl Then
      ScaleZoomVoltRndUpY()
    Else
      ScrollYUp()
    End If
  End Sub

  Private Sub YAxisDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YAxisDown.Click
    If bPerDivisionControl Then
      ScaleZoomVoltRndDnY()
    Else
      ScrollYDn()
    End If
  End Sub

  ''' <summary>
  ''' Prompts for Y units per division while keeping the current axis center, then sets the bounds
  ''' to five divisions on each side. Example: an axis of -1 to 3 gives 0.4 per division and center
  ''' 1; entering 0.5 gives -1.5 to 3.5.
  ''' </summary>
  Private Sub YPerDivA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles YPerDivA.LinkClicked
    Dim YperDiv As Double
    Dim ResponseVal As String
    Dim YCenterVal As Double 'Retrieve from Y-Axis Maximum and Minimum Values
    Dim TheMeasure As String

    Dim DataDivBy As Double
    DataDivBy = 1
    YperDiv = (chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / 10
    YCenterVal = chart.ViewXY.YAxes(0).Minimum + ((chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / 2)

    TheMeasure = ""

    ' The measurement only chooses the prompt title. DataDivBy stays 1, so the entry is taken in
    ' axis units.
    Select Case Measurement
      Case Measurements.VoltsVersusTime
        TheMeasure = "Manual Volts Scale Set (in V)"
      Case Measurements.FrequencyVersusTime
        TheMeasure = "Manual Frequency Scale Set (in MHz)"
      Case Measurements.PhaseVersusTime
        TheMeasure = "Manual Phase Scale Set (in deg)"
      Case Measurements.PowerVersusTime
        TheMeasure = "Manual Power Scale Set (in dB)"

    End Select

    ' A non-numeric entry, or the empty string InputBox returns on Cancel, makes CDbl throw, which
    ' lands in the alert.
    Try
      ResponseVal = Format(YperDiv, "#0.000")
      YperDiv = CDbl(InputBox("Set Y Axis per Division", TheMeasure, ResponseVal))
      YperDiv = YperDiv / DataDivBy

      'Set Boundary condition to prevent divide by zero
      If YperDiv = 0 Then YperDiv = 0.1

      chart.BeginUpdate()
      chart.ViewXY.YAxes(0).Maximum = YCenterVal + (5 * YperDiv)
      chart.ViewXY.YAxes(0).Minimum = YCenterVal - (5 * YperDiv)
      chart.EndUpdate()
      ReadDisplayScalePerDivision()
    Catch ex As Exception
      DisplayAlert("Enter a valid number")
    End Try
  End Sub


  ''' <summary>
  ''' Sets time per division by keeping the X minimum and moving the maximum to ten divisions above
  ''' it. UnitsBox index 1 scales the shown value by 1000 and index 2 by 1,000,000, and the entry is
  ''' divided back. Example: an axis of 0 to 0.001 with index 2 shows 100.000; entering 50 sets the
  ''' maximum to 0.0005.
  ''' </summary>
  Private Sub XPerDivA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles XPerDivA.LinkClicked
    Dim XperDiv As Double
    Dim ResponseVal As String
    Dim DataDivBy As Double

    DataDivBy = 1

    If UnitsBox.SelectedIndex = 1 Then DataDivBy = 1000
    If UnitsBox.SelectedIndex = 2 Then DataDivBy = 1000000

    XperDiv = (chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / 10


    ResponseVal = Format(XperDiv * DataDivBy, "#0.000")
    Try
      XperDiv = CDbl(InputBox("Set Time per Division (in uSec)", "Manual Time Scale Set", ResponseVal))
      XperDiv = XperDiv / DataDivBy
      ' A zero entry becomes 100 in axis units, after the unit division has already been applied.
      If XperDiv = 0 Then XperDiv = 100

      chart.BeginUpdate()
      chart.ViewXY.XAxis.Maximum = chart.ViewXY.XAxis.Minimum + 10 * XperDiv
      chart.EndUpdate()
      ReadDisplayScalePerDivision()
    Catch ex As Exception
      DisplayAlert("Enter a valid number")
    End Try

  End Sub

  ''' <summary>
  ''' The horizontal buttons zoom the X scale or scroll it, chosen by the same flag as the vertical
  ''' buttons.
  ''' </summary>
  Private Sub ScaleRndVoltsUpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsUpBtn.Click
    If bPerDivisionControl Then
      ScaleZoomVoltRndUp()
    Else
      ScrollXUp()
    End If

  End Sub

  Private Sub ScaleRndVoltsDnBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRndVoltsDnBtn.Click
    If bPerDivisionControl Then
      ScaleZoomVoltRndDn()
    Else
      ScrollXDn()
    End If

  End Sub

  ''' <summary>
  ''' bHoldExecute suppresses this handler while the selection is changed in code. Index 0 maps to
  ''' time units 0 and index 1 to 1; any other index, including -1, maps to 2.
  ''' </summary>
  Private Sub UnitsBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitsBox.SelectedIndexChanged
    If bHoldExecute = True Then
      Exit Sub
    End If

    Select Case UnitsBox.SelectedIndex
      Case 0
        IMain.iTimeUnits = 0
      Case 1
        IMain.iTimeUnits = 1
      Case Else
        IMain.iTimeUnits = 2
    End Select
    ' Averages are reset, and FirstRun/FirstRunY force a rescale, because data in the old units
    ' would otherwise mix with new data.
    If bAverageOn = True Then
      IMain.ResetAverages()
    End If
    FirstRun = True
    FirstRunY = True
    Changes = ChangeValues.Timing
    Status = StatusValues.RequestChange
    'Change scope settings and redefine parameters that depend on settings
    IMain.RequestChangeToModel()
  End Sub

  Private Sub MarkerPanelHide()
    MkrPanelBottom.Visible = False
    MkrPanelTop.Visible = False

  End Sub

  Private Sub VoltsAutoScaleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    RunAutoscale()

  End Sub

  ''' <summary>
  ''' FirstRun/FirstRunY force the next plot to rescale. Outside CWCapture a replot happens here
  ''' only while no acquisition is running; CW mode always replots now.
  ''' </summary>
  Private Sub RunAutoscale()
    FirstRun = True
    FirstRunY = True
    If IMain.eOperatingMode <> OperatingModes.CWCapture Then
      If AcqBegun = False Then
        NewDataVolt = True
        PlotDataInv()
      End If
    Else
      NewDataVolt = True
      PlotDataCWInv()
    End If
  End Sub


  Public Sub RefreshVoltScale()
    If AutoScaleVoltTimeBox.Checked Then Exit Sub

  End Sub
  Private Sub ManScaleSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub
  ''' <summary>
  ''' Seeds a modal scaling dialog with the current axis bounds formatted with sNumFormat, then
  ''' applies the results. X values are multiplied by TimeMult and Y values are used as entered.
  ''' </summary>
  Private Sub ManScale()

    Dim MyScale As New ManScaling

    MyScale.XAxisUnit = "S"
    MyScale.YAxisUnit = "V"
    MyScale.SpectrumTerm = False
    MyScale.XMaxVal = Format(chart.ViewXY.XAxis.Maximum, sNumFormat)
    MyScale.XminVal = Format(chart.ViewXY.XAxis.Minimum, sNumFormat)
    MyScale.YMaxVal = Format(chart.ViewXY.YAxes.Item(0).Maximum, sNumFormat)
    MyScale.YMinVal = Format(chart.ViewXY.YAxes.Item(0).Minimum, sNumFormat)

    MyScale.ShowDialog()
    MyScale.Hide()

    chart.BeginUpdate()
    chart.ViewXY.XAxis.Maximum = MyScale.XMaxSet * TimeMult
    chart.ViewXY.XAxis.Minimum = MyScale.XMinSet * TimeMult
    chart.ViewXY.YAxes(0).Maximum = MyScale.YMaxSet
    chart.ViewXY.YAxes(0).Minimum = MyScale.YMinSet
    ' The dialog is disposed only after its four values have been copied into the axes.
    MyScale.Dispose()

    chart.EndUpdate()
    ReadDisplayScalePerDivision()

  End Sub
#End Region

#Region "Scale Control: Markers"

  Private Sub VoltsMkrCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    MarkerPanelInit()

  End Sub

  ''' <summary>
  ''' Toggles markers based on whether MkrPanel is visible. Cursor controls are switched only when
  ''' CursorYSet's visibility disagrees, so they are never enabled or disabled twice. Markers are
  ''' updated after being shown so they appear with current values.
  ''' </summary>
  Private Sub MarkerPanelInit()
    If MkrPanel.Visible Then
      HideMkrs()
      CentMkrBtn.Text = "Show Markers"
      If CursorYSet.Visible Then
        DisableCursorControls()
      End If
    Else
      ShowMkrs()
      CentMkrBtn.Text = "Hide Markers"
      If CursorYSet.Visible = False Then
        EnableCursorControls()
      End If
      UpdateMarkers()
    End If
  End Sub



#End Region

#Region "Handle Operating Mode Change"

  Private Sub SettingsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsBtn.Click
    AdjustOverallSettings()

  End Sub

  ''' <summary>
  ''' Disposes any existing Controls window and ignores exceptions from that call, so a disposed
  ''' window is replaced by a new instance. bHoldChange is set before Show so it is in place when
  ''' the window loads.
  ''' </summary>
  Public Sub AdjustOverallSettings()
    Try
      myControls.Dispose()
    Catch ex As Exception

    End Try
    If myControls.IsDisposed = True Then
      myControls = New Controls
    End If

    myControls.bHoldChange = True
    myControls.Show()
    myControls.Focus()
  End Sub

#End Region

  ''' <summary>
  ''' Acquisition is stopped before the application exits, so no capture is still running during
  ''' shutdown.
  ''' </summary>
  Private Sub ORA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    IMain.StopAcquisition()
    IMain.ExitApplication()

  End Sub

  Private Sub oBWADCRun_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWADCRun.RunWorkerCompleted

  End Sub

  ''' <summary>
  ''' Clicking the averaging label restarts averaging, but only while averaging is enabled.
  ''' </summary>
  Private Sub AvgLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvgLabel.Click
    If IMain.bAveragingEnable = True Then
      IMain.ResetAverages()
    End If

  End Sub

  ''' <summary>
  ''' Both guards skip the handler before the scope is initialised and while controls are set in
  ''' code. At least one channel must stay checked: if both are cleared, re-checking CH1 raises this
  ''' event again, and that call takes the enable branch.
  ''' </summary>
  Private Sub CH1FreqPhaseBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH1FreqPhaseBtn.CheckedChanged
    'Handles frequency channel enable state (on or off)
    If bScopeInitialized = False Then
      Exit Sub
    End If

    If bHoldExecute = True Then
      Exit Sub
    End If

    If CH1FreqPhaseBtn.Checked = False And CH2FreqPhaseBtn.Checked = False Then 'set at least one button to enable also for this change
      CH1FreqPhaseBtn.Checked = True
    ElseIf CH1FreqPhaseBtn.Checked = True Then
      IMain.bDisplayDetector1ProcessedResults = True
      chart.BeginUpdate()
      lsdt1.Visible = True
      chart.EndUpdate()
      ' The rescale flags are set only when a trace is shown, so the axes take in the added data.
      FirstRun = True
      FirstRunY = True
    Else
      IMain.bDisplayDetector1ProcessedResults = False
      chart.BeginUpdate()
      lsdt1.Visible = False
      chart.EndUpdate()
    End If
  End Sub

  Private Sub CH2FreqPhaseBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH2FreqPhaseBtn.CheckedChanged
    'Handles frequency channel enable state (on or off)
    If bScopeInitialized = False Then
      Exit Sub
    End If

    If bHoldExecute = True Then
      Exit Sub
    End If

    ' Unlike the CH1 handler, this falls through to the next If after re-checking. The enable
    ' branch therefore runs both in the nested event and in this call.
    If CH1FreqPhaseBtn.Checked = False And CH2FreqPhaseBtn.Checked = False Then 'set at least one button to enable also for this change
      CH2FreqPhaseBtn.Checked = True
    End If
    If CH2FreqPhaseBtn.Checked = True Then
      IMain.bDisplayDetector2ProcessedResults = True
      chart.BeginUpdate()
      lsdt2.Visible = True
      chart.EndUpdate()
      FirstRun = True
      FirstRunY = True
    Else
      IMain.bDisplayDetector2ProcessedResults = False
      chart.BeginUpdate()
      lsdt2.Visible = False
      chart.EndUpdate()
    End If

  End Sub

  ''' <summary>
  ''' Turns frequency removal for the phase display on or off. Turning it on in phase mode makes
  ''' sure FBiasControl is non-zero and shows the averaging controls with averaging cleared. Turning
  ''' it off hides them, stops applying frequency to phase, and sets the smoothing factor to 16 with
  ''' smoothing disabled. Afterwards the data is reprocessed or the recording reloaded.
  ''' </summary>
  Private Sub RemoveFreqBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveFreqBox.CheckedChanged
    Dim a As Integer
    If bHoldExecute = True Then
      Exit Sub
    End If
    If bScopeInitialized = False Then
      Exit Sub
    End If
    If RemoveFreqBox.Checked = True Then
      If Measurement = Measurements.PhaseVersusTime Then
        If FBiasControl.Value = 0 Then
          FBiasControl.Value = 100
        End If

        FTavgDisplay.Visible = True
        AvgLabel.Visible = True
        FTavgSet.Visible = True
        IncAvgLED.Visible = True
        IncAvgBtn.Visible = True
        DecAvgBtn.Visible = True
        DecAvgLED.Visible = True
        IMain.iNumberOfSelectedAverages = 0
        IMain.bAveragingEnable = False
      End If

      ' PulseSetForFreq is 1-based, so a value of 1 selects element 0 of dPulseFrequencyArray.
      a = PulseSetForFreq.Value
      IMain.dFrequencySetValueForPhase = IMain.dPulseFrequencyArray(a - 1)

      IMain.ApplyFrequencyToPhase()
    Else
      If Measurement = Measurements.PhaseVersusTime Then
        FTavgDisplay.Visible = False
        FTAveragesBox.Visible = False
        IMain.bAveragingEnable = False
        AvgLabel.Visible = False
        bMultAcq = False
        FTavgSet.Visible = False
        IncAvgLED.Visible = False
        IncAvgBtn.Visible = False
        DecAvgBtn.Visible = False
        DecAvgLED.Visible = False
        IMain.iNumberOfSelectedAverages = 0
        IMain.bAveragingEnable = False
        IMain.bApplyFrequencyToPhase = False
        IMain.iSmoothingFactor = 16
        IMain.bSmoothingEnable = False
      End If
    End If
    FirstRun = True
    FirstRunY = True
    bRefreshAutoscale = True
    ' Stored data is reprocessed here only when no continuous sweep is running.
    If bContinuousSweep = False Then
      IMain.ReProcessDataForPlotting()
    End If

    ' For recorded input, the recording is reloaded with the method that matches its record mode,
    ' so the new frequency setting applies to the recorded data.
    If DataInput = DataInputSource.Recording Then
      Select Case RecordModeInUse
        Case RecordingMode.SingleRecord
          IMain.RecallRecordingFile(sRFRecording, sDETRecording)
        Case RecordingMode.ContinuousCapture
          IMain.UpdateContinuousCaptureRecordingFile(sRFRecording, sDETRecording)
      End Select
    End If

    ' Averages restart after reprocessing so earlier results are not blended with data processed
    ' under the new setting.
    If IMain.bAveragingEnable = True Then
      IMain.ResetAverages()
    End If
  End Sub


End Class
