Partial Public Class ORA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the per-division labels. Each axis is widened to at least 0.001 per division,
    ''' centred on its current midpoint. Example: with majorGridCount 10 and a 0.004 span, 0.0004
    ''' per division becomes 0.001, so the axis spans midpoint ±0.005.
    ''' </summary>
    Private Sub ReadDisplayScalePerDivision()
        Dim XMult, FreqMult, XMax, XMin, YMax, YMin As Double
        Dim nXdivisions, nYdivisions As Integer
        Dim sUnits, sXscale, sYscale As String
        Dim XVal, XperDiv, YperDiv As Double
        Dim Msmnt As Measurements

        If MkrPanel.Visible = True Then
            UpdateMarkers()
        End If
        ' Batches the axis changes so the chart redraws once at EndUpdate.
        chart.BeginUpdate()
        lsc1.Visible = cl1.Visible
        lsc2.Visible = cl2.Visible
        lsc3.Visible = cl3.Visible
        lsc4.Visible = cl4.Visible

        XPerDivA.Text = ""      'XperDiv label
        YPerDivA.Text = ""      'YperDiv label

        sXscale = ""    'string to hold X axis scale
        sYscale = ""    'string to hold Y axis scale
        XMult = TimeMult      'Current time multiplier
        FreqMult = 1.0      '1 Mhz per division
        XperDiv = chart.ViewXY.XAxis.MajorDiv       'Get Major division of X-axis
        nXdivisions = chart.ViewXY.XAxis.MajorDivCount      'Get Number of Major divisions in X & Y axes

        XMax = chart.ViewXY.XAxis.Maximum       'Get the XY range of the plot
        XMin = chart.ViewXY.XAxis.Minimum
        YMax = chart.ViewXY.YAxes.Item(0).Maximum
        YMin = chart.ViewXY.YAxes.Item(0).Minimum
        nYdivisions = chart.ViewXY.YAxes.Item(0).MajorDivCount

        ' Uses majorGridCount so the labels match the grid count set back at the end.
        XperDiv = (XMax - XMin) / (majorGridCount)
        YperDiv = (YMax - YMin) / (majorGridCount)

        XVal = 0.0
        If XperDiv < 0.001 Then               'Minimum time per division is 1 ms
            XperDiv = 0.001
            XVal = ((chart.ViewXY.XAxis.Maximum - chart.ViewXY.XAxis.Minimum) / 2) + chart.ViewXY.XAxis.Minimum
            chart.ViewXY.XAxis.Maximum = XVal + ((majorGridCount / 2) * 0.001)  'Set X Axis to above limitation
            chart.ViewXY.XAxis.Minimum = XVal - ((majorGridCount / 2) * 0.001)
        End If

        If YperDiv < 0.001 Then                 'Minimum voltage per div = 1 mV
            YperDiv = 0.001
            ' XVal is reused here as the Y axis midpoint.
            XVal = ((chart.ViewXY.YAxes.Item(0).Maximum - chart.ViewXY.YAxes.Item(0).Minimum) / 2) + chart.ViewXY.YAxes.Item(0).Minimum
            chart.ViewXY.YAxes.Item(0).Maximum = XVal + ((majorGridCount / 2) * 0.001)  'Set Y Axis to above limitation
            chart.ViewXY.YAxes.Item(0).Minimum = XVal - ((majorGridCount / 2) * 0.001)
        End If
        sUnits = sBaseUnitsY
        Select Case Measurement
            Case Measurements.VoltsVersusTime
                FreqMult = 1.0
            Case Measurements.PowerVersusTime
                FreqMult = 1.0
                sUnits = "dB"
            Case Measurements.FrequencyVersusTime     'freq unit same, only unit change
                FreqMult = 0.000001
                ' Rounds to the nearest thousandth, e.g. 0.0237 becomes 0.024.
                YperDiv = Format((YperDiv * 1000), "#0") / 1000
                sUnits = "Hz"
            Case Measurements.PhaseVersusTime
                FreqMult = 1.0
            Case Measurements.DifferentialFrequency
                FreqMult = 1.0
            Case Measurements.DifferentialPhase
                FreqMult = 1.0
        End Select
        ' Markers keep the base Y unit even when the label switches to dB or Hz.
        sBaseUnitsYMkr = sBaseUnitsY
        UnitConverter(sBaseUnits, XMult, XperDiv, sXscale)       'Convert Units to desirable magnitude/Div
        UnitConverter(sUnits, FreqMult, YperDiv, sYscale)

        YPerDivA.Text = sYscale     'Display Y and X deisplay division values
        XPerDivA.Text = sXscale

        chart.ViewXY.XAxis.MajorDivCount = majorGridCount       'Set original grid count back
        chart.ViewXY.YAxes.Item(0).MajorDivCount = majorGridCount

        chart.EndUpdate()
    End Sub

    Private Sub UpdateFreqLabel()

    End Sub


End Class
