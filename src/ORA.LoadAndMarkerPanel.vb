' Handles axis rescaling, per-division readouts, marker readout panels and startup for the ORA
' form. The round-up and round-down zoom methods pick a new X major division from the current one,
' set the X axis to ten such divisions from zero, and then refresh the readouts. The ScaleZoom
' methods turn the visible axis spans into per-division strings. The marker methods turn marker
' positions and levels into label text. Both rely on UnitConverter writing into the shared strUnit
' field, which each call overwrites, so every result is copied out before the next call. ORA_Load
' creates the model, remoting setup and chart, wires their events, then runs InitializeMainForm,
' IMain.InitializeORA and InitiateAllDisplays in that order before the form is shown.
Imports System.Runtime.Remoting
Imports CenterSpace.NMath.Core

Partial Public Class ORA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps the X major division up to the next round value and shows exactly ten divisions from
    ''' zero. The new division is read back from nMaj after NextRoundScale; for example, an nMaj of
    ''' 0.5 gives an X axis from 0 to 5.
    ''' </summary>
    Public Sub ScaleZoomVoltRndUp()
        Dim currentMajor As Double = chart.ViewXY.XAxis.MajorDiv
        Dim nMaj As Double = 0
        Dim xMaxCurrent As Double = 0
        Dim xMinCurrent As Double = chart.ViewXY.XAxis.Maximum
        Dim nMax As Double = 0

        NextRoundScale(currentMajor, nMaj)
        nMax = nMaj * 10

        ' The maximum, minimum and division changes are made between BeginUpdate and EndUpdate, so
        ' the chart takes them as a single update instead of redrawing after each property.
        chart.BeginUpdate()
        chart.ViewXY.XAxis.Maximum = nMax
        chart.ViewXY.XAxis.Minimum = 0
        chart.ViewXY.XAxis.MajorDiv = nMaj
        chart.EndUpdate()

        ' The per-division readouts are refreshed only after the new axis range is in place, so
        ' they describe the rescaled view.
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' Mirrors the round-up method, but takes the previous round division from PrevRoundScale, so
    ''' the X span shrinks to ten of the smaller divisions starting at zero.
    ''' </summary>
    Public Sub ScaleZoomVoltRndDn()
        Dim currentMajor As Double = chart.ViewXY.XAxis.MajorDiv
        Dim nMaj As Double = 0
        Dim xMaxCurrent As Double = 0
        Dim xMinCurrent As Double = chart.ViewXY.XAxis.Maximum
        Dim nMax As Double = 0

        PrevRoundScale(currentMajor, nMaj)
        nMax = nMaj * 10

        chart.BeginUpdate()
        chart.ViewXY.XAxis.Maximum = nMax
        chart.ViewXY.XAxis.Minimum = 0
        chart.ViewXY.XAxis.MajorDiv = nMaj
        chart.EndUpdate()

        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' Volts view: each axis span is divided by majorGridCount to get one division. With X from 0
    ''' to 2.5 and ten grid divisions, X is 0.25 axis units per division, and that is divided by
    ''' TimeMult before it is formatted as seconds.
    ''' </summary>
    Public Sub ScaleZoomA()
        Try
            Dim val As Double
            val = (chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / Globals.majorGridCount
            ' strUnit holds only the latest conversion, so it is copied to the label and to IMain
            ' before the Y conversion reuses it.
            UnitConverter("S", 1, val / Globals.TimeMult, strUnit)
            XPerDivA.Text = strUnit
            IMain.sXAxisPerDivision = strUnit
            val = (chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / Globals.majorGridCount
            UnitConverter("V", 1, val, strUnit)
            YPerDivA.Text = strUnit
            IMain.sYAxisPerDivision = strUnit
        Catch ex As Exception
            Dim errorVariableNotUsed As Exception
            errorVariableNotUsed = ex
        End Try
    End Sub

    ''' <summary>
    ''' Same X handling as the volts view, with the Y division formatted in dB.
    ''' </summary>
    Public Sub ScaleZoomPwrT()
        Try
            Dim val As Double
            val = (chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / Globals.majorGridCount
            UnitConverter("S", 1, val / Globals.TimeMult, strUnit)
            XPerDivA.Text = strUnit
            IMain.sXAxisPerDivision = strUnit
            val = (chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / Globals.majorGridCount
            UnitConverter("dB", 1, val, strUnit)
            YPerDivA.Text = strUnit
            IMain.sYAxisPerDivision = strUnit
        Catch ex As Exception
            Dim errorVariableNotUsed As Exception
            errorVariableNotUsed = ex
        End Try
    End Sub

    ''' <summary>
    ''' The Y division is multiplied by 1e6 before it is formatted in Hz, so Y-axis values are read
    ''' as MHz. For example, 0.5 per division becomes 500000 Hz.
    ''' </summary>
    Public Sub ScaleZoomFT()
        Try
            Dim val As Double
            val = (chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / Globals.majorGridCount
            UnitConverter("S", 1, val / Globals.TimeMult, strUnit)
            XPerDivA.Text = strUnit
            IMain.sXAxisPerDivision = strUnit
            val = (chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / Globals.majorGridCount
            UnitConverter("Hz", 1, val * 1000000.0, strUnit)
            YPerDivA.Text = strUnit
            IMain.sYAxisPerDivision = strUnit
        Catch ex As Exception
            Dim errorVariableNotUsed As Exception
            errorVariableNotUsed = ex
        End Try
    End Sub

    ''' <summary>
    ''' Same X handling as the volts view, with the Y division formatted in degrees.
    ''' </summary>
    Public Sub ScaleZoomPT()
        Try
            Dim val As Double
            val = (chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / Globals.majorGridCount
            UnitConverter("S", 1, val / Globals.TimeMult, strUnit)
            XPerDivA.Text = strUnit
            IMain.sXAxisPerDivision = strUnit
            val = (chart.ViewXY.YAxes(0).Maximum - chart.ViewXY.YAxes(0).Minimum) / Globals.majorGridCount
            UnitConverter("deg", 1, val, strUnit)
            YPerDivA.Text = strUnit
            IMain.sYAxisPerDivision = strUnit
        Catch ex As Exception
            Dim errorVariableNotUsed As Exception
            errorVariableNotUsed = ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills both marker readout groups for every measurement except frequency versus time, which
    ''' is handed to its own formatter because its Y values need MHz, GHz and kHz scaling.
    ''' </summary>
    Public Sub UpdateMarkerPanel()

        Try

            If Measurement = Measurements.FrequencyVersusTime Then
                UpdateMarkerPanelFreqVsTime()
                Exit Sub
            End If

            ' Markers 1 and 2, then 3 and 4 (the B readouts): X in seconds, Y in the axis units.
            Dim dVMinX As Double = lsc1.ValueAtXAxis / TimeMult
            Dim dVMaxX As Double = lsc2.ValueAtXAxis / TimeMult
            Dim dVMinY As Double = lsc3.ValueAtXAxis / TimeMult
            Dim dVMaxY As Double = lsc4.ValueAtXAxis / TimeMult
            Dim dVChaY As Double = cl1.Value
            Dim dVChbY As Double = cl2.Value
            Dim dVChcY As Double = cl3.Value
            Dim dVChdY As Double = cl4.Value

            Dim dvchx As Double
            Dim dvchxb As Double
            ' Deltas are absolute, so the order of the markers does not matter: marker 1 at 3 and
            ' marker 2 at 1 give a delta of 2 either way.
            dvchx = NMathFunctions.Abs(dVMaxX - dVMinX)
            dvchxb = NMathFunctions.Abs(dVChbY - dVChaY)

            Dim sX1 As String
            Dim sX2 As String
            Dim sY1 As String
            Dim sY2 As String
            Dim sdX As String
            Dim sdY As String

            Dim sX1b As String
            Dim sX2b As String
            Dim sY1b As String
            Dim sY2b As String
            Dim sdXb As String
            Dim sdYb As String


            ' The Y levels are also passed with the "S" unit. The measurement-specific suffix is
            ' appended further down, once Measurement has been checked.
            UnitConverter("S", 1, dVMinX, strUnit)
            sX1 = strUnit
            UnitConverter("S", 1, dVChaY, strUnit)
            sY1 = strUnit

            VMkr1X.Text = sX1

            UnitConverter("S", 1, dVMaxX, strUnit)
            sX2 = strUnit

            UnitConverter("S", 1, dVChbY, strUnit)
            sY2 = strUnit

            VMkr2X.Text = sX2

            UnitConverter("S", 1, dvchx, strUnit)
            sdX = strUnit

            UnitConverter("S", 1, dvchxb, strUnit)
            sdY = strUnit

            VMkrXDelta.Text = sdX


            'FOR CH B VMARKERS
            Dim dvchayb As Double
            ' The B group repeats the same steps using markers 3 and 4 and levels cl3 and cl4.
            Dim dvchbx As Double = NMathFunctions.Abs(dVMaxY - dVMinY)
            dvchayb = NMathFunctions.Abs(dVChdY - dVChcY)

            UnitConverter("S", 1, dVMinY, strUnit)
            sX1b = strUnit

            UnitConverter("S", 1, dVChcY, strUnit)
            sY1b = strUnit

            VMkr1Xb.Text = sX1b

            UnitConverter("S", 1, dVMaxY, strUnit)
            sX2b = strUnit

            UnitConverter("S", 1, dVChdY, strUnit)
            sY2b = strUnit

            VMkr2Xb.Text = sX2b

            UnitConverter("S", 1, dvchbx, strUnit)
            sdXb = strUnit

            UnitConverter("S", 1, dvchayb, strUnit)
            sdYb = strUnit

            VMkrDXB.Text = sdXb + "S"


            ' Power shows absolute levels in dBm and their difference in dB. A Measurement value
            ' with no matching case leaves the six Y labels unchanged.
            Select Case Measurement
                Case Measurements.VoltsVersusTime
                    VMkrDYB.Text = sdYb + "V"
                    VMkr2Yb.Text = sY2b + "V"
                    VMkr1Yb.Text = sY1b + "V"
                    VMkrYDelta.Text = sdY + "V"
                    VMkr2Y.Text = sY2 + "V"
                    VMkr1Y.Text = sY1 + "V"
                Case Measurements.PhaseVersusTime
                    VMkrDYB.Text = sdYb + "deg"
                    VMkr2Yb.Text = sY2b + "deg"
                    VMkr1Yb.Text = sY1b + "deg"
                    VMkrYDelta.Text = sdY + "deg"
                    VMkr2Y.Text = sY2 + "deg"
                    VMkr1Y.Text = sY1 + "deg"
                Case Measurements.PowerVersusTime
                    VMkrDYB.Text = sdYb + "dB"
                    VMkr2Yb.Text = sY2b + "dBm"
                    VMkr1Yb.Text = sY1b + "dBm"
                    VMkrYDelta.Text = sdY + "dB"
                    VMkr2Y.Text = sY2 + "dBm"
                    VMkr1Y.Text = sY1 + "dBm"
            End Select


        Catch ex As Exception
            Dim errorVariableNotUsed As Exception
            errorVariableNotUsed = ex
        End Try

    End Sub

    ''' <summary>
    ''' Formats the marker readouts when the Y axis holds frequency in MHz. Each level is rounded to
    ''' three decimals, which is 1 kHz resolution, and then shown in MHz, GHz or kHz depending on
    ''' its size.
    ''' </summary>
    Public Sub UpdateMarkerPanelFreqVsTime()

        ' Markers 1 and 2, then 3 and 4 (the B readouts): X in seconds, Y in the axis units.
        Dim dVMinX As Double = lsc1.ValueAtXAxis / TimeMult
        Dim dVMaxX As Double = lsc2.ValueAtXAxis / TimeMult
        Dim dVMinY As Double = lsc3.ValueAtXAxis / TimeMult
        Dim dVMaxY As Double = lsc4.ValueAtXAxis / TimeMult
        Dim dVChaY As Double = cl1.Value
        Dim dVChbY As Double = cl2.Value
        Dim dVChcY As Double = cl3.Value
        Dim dVChdY As Double = cl4.Value

        Dim dvchx As Double
        Dim dvchxb As Double
        ' X positions and deltas are converted to seconds as in UpdateMarkerPanel, and the X
        ' labels are filled from the same strings.
        dvchx = NMathFunctions.Abs(dVMaxX - dVMinX)
        dvchxb = NMathFunctions.Abs(dVChbY - dVChaY)

        Dim sX1 As String
        Dim sX2 As String
        Dim sY1 As String
        Dim sY2 As String
        Dim sdX As String
        Dim sdY As String

        Dim sX1b As String
        Dim sX2b As String
        Dim sY1b As String
        Dim sY2b As String
        Dim sdXb As String
        Dim sdYb As String

        UnitConverter("S", 1, dVMinX, strUnit)
        sX1 = strUnit
        UnitConverter("S", 1, dVChaY, strUnit)
        sY1 = strUnit

        ' Rounding happens after the UnitConverter call, so only the MHz/GHz/kHz labels below use
        ' the rounded value. For example, 123.45678 becomes 123.457.
        dVChaY = Math.Round((dVChaY * 1000)) / 1000

        VMkr1X.Text = sX1

        UnitConverter("S", 1, dVMaxX, strUnit)
        sX2 = strUnit

        UnitConverter("S", 1, dVChbY, strUnit)
        sY2 = strUnit

        dVChbY = Math.Round((dVChbY * 1000)) / 1000

        VMkr2X.Text = sX2

        UnitConverter("S", 1, dvchx, strUnit)
        sdX = strUnit

        UnitConverter("S", 1, dvchxb, strUnit)
        sdY = strUnit

        dvchxb = Math.Round((dvchxb * 1000)) / 1000

        VMkrXDelta.Text = sdX


        'FOR CH B VMARKERS
        Dim dvchayb As Double
        Dim dvchbx As Double = NMathFunctions.Abs(dVMaxY - dVMinY)
        ' As in the A group, the frequency delta is absolute, so the marker 4 label minus marker 3
        ' ordering does not affect the sign.
        dvchayb = NMathFunctions.Abs(dVChdY - dVChcY)

        UnitConverter("S", 1, dVMinY, strUnit)
        sX1b = strUnit

        UnitConverter("S", 1, dVChcY, strUnit)
        sY1b = strUnit

        dVChcY = Math.Round((dVChcY * 1000)) / 1000

        VMkr1Xb.Text = sX1b

        UnitConverter("S", 1, dVMaxY, strUnit)
        sX2b = strUnit

        UnitConverter("S", 1, dVChdY, strUnit)
        sY2b = strUnit

        dVChdY = Math.Round((dVChdY * 1000)) / 1000

        VMkr2Xb.Text = sX2b

        UnitConverter("S", 1, dvchbx, strUnit)
        sdXb = strUnit

        UnitConverter("S", 1, dvchayb, strUnit)
        sdYb = strUnit

        dvchayb = Math.Round((dvchayb * 1000)) / 1000

        VMkrDXB.Text = sdXb

        Select Case Measurement
            Case Measurements.FrequencyVersusTime
                ' Values of 1000 MHz and above are rounded to whole MHz and then divided by 1000.
                ' For example, 1234.568 becomes 1235, which shows as 1.235 GHz.
                If dvchayb < 1000.0 Then
                    VMkrDYB.Text = dvchayb & " MHz"
                Else
                    dvchayb = dvchayb
                    VMkrDYB.Text = Math.Round(dvchayb) / 1000.0 & " GHz"
                End If


                ' This check runs after the MHz/GHz choice and overwrites it. For example, 0.25
                ' first shows as "0.25 MHz" and then as "250 KHz". Negative levels also fall here,
                ' so -5 shows as "-5000 KHz".
                If dvchayb < 1.0 Then
                    VMkrDYB.Text = dvchayb * 1000 & " KHz"
                End If

                ' The same three-step choice of unit is repeated for each remaining level and
                ' delta, and the order of the checks matters in each case.
                If dVChdY < 1000.0 Then
                    VMkr2Yb.Text = dVChdY & " MHz"
                Else
                    VMkr2Yb.Text = Math.Round(dVChdY) / 1000.0 & " GHz"
                End If

                If dVChdY < 1.0 Then
                    VMkr2Yb.Text = dVChdY * 1000 & " KHz"
                End If

                If dVChcY < 1000.0 Then
                    VMkr1Yb.Text = dVChcY & " MHz"
                Else
                    VMkr1Yb.Text = Math.Round(dVChcY) / 1000.0 & " GHz"
                End If

                If dVChcY < 1.0 Then
                    VMkr1Yb.Text = dVChcY * 1000 & " KHz"
                End If

                If dvchxb < 1000.0 Then
                    VMkrYDelta.Text = dvchxb & " MHz"
                Else
                    VMkrYDelta.Text = Math.Round(dvchxb) / 1000.0 & " GHz"
                End If

                If dvchxb < 1.0 Then
                    VMkrYDelta.Text = dvchxb * 1000 & " KHz"
                End If

                If dVChbY < 1000.0 Then
                    VMkr2Y.Text = dVChbY & " MHz"
                Else
                    VMkr2Y.Text = Math.Round(dVChbY) / 1000.0 & " GHz"
                End If

                If dVChbY < 1.0 Then
                    VMkr2Y.Text = dVChbY * 1000 & " KHz"
                End If

                If dVChaY < 1000.0 Then
                    VMkr1Y.Text = dVChaY & " MHz"
                Else
                    VMkr1Y.Text = Math.Round(dVChaY) / 1000.0 & " GHz"
                End If

                If dVChaY < 1.0 Then
                    VMkr1Y.Text = dVChaY * 1000 & " KHz"
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Me.Update forces an immediate repaint, so the yellow LED and the "Measuring ..." text appear
    ''' even if the UI thread stays busy afterwards.
    ''' </summary>
    Private Sub UpdatingDisplay()
        StatusInd.ActiveLedColor = Color.Yellow
        StatusDisplay.Text = "Measuring ..."
        TrigLed.Checked = True
        Me.Update()
    End Sub

    ''' <summary>
    ''' The repaint happens before TrigLed is cleared, so the LED change is shown on the next normal
    ''' paint.
    ''' </summary>
    Private Sub DisplayDone()
        StatusInd.ActiveLedColor = Color.LimeGreen
        StatusDisplay.Text = "Done"
        Me.Update()
        TrigLed.Checked = False
    End Sub

    Private Sub G1PauseLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Cursor.Current is reset to the control's own cursor as the mouse moves, which is why
    ''' MouseMove applies the hand cursor again on every move.
    ''' </summary>
    Private Sub G1PauseLbl_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        Windows.Forms.Cursor.Current = Cursors.Hand
    End Sub

    Private Sub G1PauseLbl_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub G1PauseLbl_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Windows.Forms.Cursor.Current = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Startup order matters: the model must exist before remoting and event wiring, the chart must
    ''' exist before PlotCreate and InitializeMainForm use it, and the form is shown only at the
    ''' end.
    ''' </summary>
    Private Sub ORA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Hide Oscope_RADAR_Analyzer Form until all initialization is complete, then show at end of load
        Me.Hide()

        MkrSelect.SelectedIndex = 0
        MkrSelect.Visible = False

        CursorXSet.Visible = True
        CursorYSet.Visible = True
        MarkerAdvancebtn.Visible = True


        bCursorControlsEnabled = True
        IfSubSampleBox.Visible = True
        IfSubSampleBox.Visible = False

        Dim configFileName As String

        ' Create and display Splash Form.
        Dim s As New SplashInit()
        s.Show()
        s.LoadForm()

        ' Cross-thread checks are turned off for all controls, so handlers for model events can
        ' set control properties from whichever thread raises the event.
        Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        ClearDisplayTraces() 'Clear data after Splash Screen has moved from top so that background thread will recognize that it can process data


        ' Instantiate the main model
        IMain = New MainModel()

        ' The model instance is assigned to RemotingModel before the remoting configuration file
        ' is loaded.
        RemotingModel.RealMainModel = IMain

        ' Setup the Remoting Configuration
        configFileName = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name & ".exe.config"
        ' The configuration file name is derived from the running assembly. An assembly named ORA
        ' reads "ORA.exe.config".
        RemotingConfiguration.Configure(configFileName, False)

        chart = New Arction.LightningChartUltimate.LightningChartUltimate
        AddHandler chart.Click, AddressOf chart_Click
        AddHandler chart.MouseCaptureChanged, AddressOf chartXY_MouseCaptureChanged
        AddHandler chart.ChartError, AddressOf ChartErrorHandler
        AddHandler chart.MouseMove, AddressOf chartXY_MouseMove
        AddHandler chart.MouseClick, AddressOf chart_MouseClick

        ' Every model event handler is attached before InitializeORA runs, so events raised during
        ' model initialization reach the form.
        AddHandler IMain.ClearDisplays, AddressOf ClearDisplayTraces

        ' Hook into the events on the Main Model
        AddHandler IMain.StatusUpdated, AddressOf DisplayStatusFromModel
        AddHandler IMain.ErrorUpdated, AddressOf DisplayErrorStatusFromModel
        AddHandler IMain.AlertUpdated, AddressOf DisplayAlertStatusFromModel
        AddHandler IMain.AcquiringUpdated, AddressOf GetTrigStatus
        AddHandler IMain.OVUpdated, AddressOf GetOVStatus
        AddHandler IMain.ModelUpdated, AddressOf UpdateModelInv
        AddHandler IMain.DataReadyToPlot, AddressOf PlotDataInv
        AddHandler IMain.DataReadyToPlotCW, AddressOf PlotDataCW
        AddHandler IMain.AverageReset, AddressOf GetAveragingStatus
        AddHandler IMain.FrequencyAppliedToPhase, AddressOf GetPhaseFreqStatus
        AddHandler IMain.UpdateDisplayScalingAndCursors, AddressOf GetDisplayScalingAndCursors
        AddHandler IMain.UpdateDisplayScalingForTime, AddressOf UpdateDisplayScalingForTime
        AddHandler IMain.RecordingLoaded, AddressOf GetRecordingStatus
        AddHandler IMain.UpdateCWAcquisitionProgress, AddressOf UpdateLocalProgressBar
        AddHandler IMain.UpdateCursorControls, AddressOf UpdateCursorControlValues
        AddHandler IMain.UpdateCursorNumber, AddressOf SetUpMkrNumberRemote
        AddHandler IMain.UpdateAutoscaleDisplay, AddressOf RunAutoscale
        AddHandler IMain.UpdateMarkerDisplay, AddressOf MarkerPanelInit
        AddHandler IMain.SystemUpdated, AddressOf UpdateGUIFromStatus
        AddHandler IMain.MeasurementUpdated, AddressOf UpdateGUIForMeas
        AddHandler IMain.RemoteMeasurementPresetUpdated, AddressOf UpdateGUIRemoteMeasPreset
        AddHandler IMain.RemoteMeasurementUpdated, AddressOf UpdateGUIRemoteMeasSet

        ' Hook into the CW Updated Event
        AddHandler IMain.CWAnalysisDataReady, AddressOf RunCWAnalysisDisplay
        AddHandler IMain.PresetComplete, AddressOf InitializeMainForm
        AddHandler IMain.PresetForm, AddressOf PresetForm
        AddHandler IMain.TimingUpdated, AddressOf UpdateDisplayTimingInformation

        ' If chart setup fails, the user is told to install the Slim DX runtime, and End stops the
        ' whole application at once.
        Try
            PlotCreate()
        Catch ex As Exception
            MsgBox("Problem with DirectX.  Navigate to: " & Globals.sPathMain & "Slim DX\  and install the Slim DX Runtime program first", MsgBoxStyle.Critical, "Slim DX Needed")
            End
        End Try


        ' InitializeMainForm is also the PresetComplete handler, so the same reset runs again
        ' after every preset.
        InitializeMainForm()
        IMain.InitializeORA()
        InitiateAllDisplays()

        ' A MaximumSize of 0 by 0 removes the form's size limit.
        Me.MaximumSize = New Size(0, 0)

        If DataInput <> DataInputSource.Simulated Then
            StartBtn.Enabled = True
        End If
        s.Hide()
        s = Nothing
        Me.Show()

        If CursorYSet.Visible = True Then
            DisableCursorControls() 'added to disable if set visible
        End If

    End Sub

    ''' <summary>
    ''' Resets the traces, markers, axes and controls to a default view: X from 0 to 2.5 and Y from
    ''' -2 to 2. It then refreshes the per-division readouts for the current measurement.
    ''' </summary>
    Public Sub InitializeMainForm()
        ClearLineSeries()
        EnableHWInput()

        If CursorYSet.Visible = True Then
            DisableCursorControls()
        End If
        HideLegend()
        HideMkrs()
        CentMkrBtn.Text = "Show Markers"

        Dim xRange As Double
        Dim yrange As Double

        Dim nMaj As Double

        chart.BeginUpdate()

        chart.ViewXY.XAxis.Maximum = 2.5
        chart.ViewXY.XAxis.Minimum = 0
        chart.ViewXY.YAxes(0).Maximum = 2.0
        chart.ViewXY.YAxes(0).Minimum = -2.0
        XMaxValue = 2.5
        XMinValue = 0
        xRange = 4
        yrange = 2.5

        ' The names are swapped relative to the axes, but the values fit them. The X division is
        ' 2.5/10 = 0.25, matching the X span, and the Y division below is 4/10 = 0.4, matching the
        ' Y span.
        nMaj = yrange / 10
        chart.ViewXY.XAxis.MajorDivCount = majorGridCount
        chart.ViewXY.XAxis.MajorDiv = nMaj


        nMaj = xRange / 10
        chart.ViewXY.YAxes(0).MajorDivCount = majorGridCount
        chart.ViewXY.YAxes(0).MajorDiv = nMaj

        chart.EndUpdate()

        ' The formatter is chosen from Measurement. Only the first case matching each value runs,
        ' so phase uses ScaleZoomPT and power uses ScaleZoomPwrT.
        Select Case Measurement
            Case Measurements.VoltsVersusTime
                ScaleZoomA()
            Case Measurements.FrequencyVersusTime
                ScaleZoomFT()
            Case Measurements.PhaseVersusTime
                ScaleZoomPT()
            Case Measurements.PowerVersusTime
                ScaleZoomPwrT()
            Case Measurements.PhaseVersusTime
                ScaleZoomFT()
            Case Measurements.PowerVersusTime
                ScaleZoomPT()
        End Select

        StartBtn.Enabled = True
        StopBtn.Select()
        StopBtn.Visible = True
        PresetBtn.Visible = True
        StatusInd.Checked = True

        DisplaySelect.SelectedIndex = 0
        ContDisplay.Checked = True

        MkrPanelBottom.Visible = False
        MkrPanelTop.Visible = False

        CWAnalyzerToolStripMenuItem.Enabled = False

        ' At least one of the CH1 and CH2 frequency-phase buttons stays checked, with CH1 chosen
        ' when neither is.
        If CH1FreqPhaseBtn.Checked = False And CH2FreqPhaseBtn.Checked = False Then
            CH1FreqPhaseBtn.Checked = True
        End If

        ' This blocks the UI thread for one second before the repaint and before the control
        ' buttons are enabled.
        System.Threading.Thread.Sleep(1000)
        Me.Update()
        StartBtn.Enabled = True
        StopBtn.Enabled = True
        PresetBtn.Enabled = True
        ' bFormInitialized is set only after every control and axis has been reset.
        bFormInitialized = True

    End Sub

    ''' <summary>
    ''' Selects each display index from 0 to 3 in turn and then returns to 0, which matches the
    ''' index that InitializeMainForm sets.
    ''' </summary>
    Private Sub InitiateAllDisplays()


        ' Go through all of the displays
        DisplaySelect.SelectedIndex = 0
        ' DoEvents after each selection lets the selection-change handling and painting finish
        ' before the next index is chosen.
        My.Application.DoEvents()

        DisplaySelect.SelectedIndex = 1
        My.Application.DoEvents()

        DisplaySelect.SelectedIndex = 2
        My.Application.DoEvents()

        DisplaySelect.SelectedIndex = 3
        My.Application.DoEvents()

        DisplaySelect.SelectedIndex = 0
        My.Application.DoEvents()


    End Sub

End Class
