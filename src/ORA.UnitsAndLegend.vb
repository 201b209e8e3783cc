' Turns a raw reading into display text with an SI prefix, and keeps the chart's legend and
' readouts in step with the user. UnitConverter divides the input by a factor, picks a prefix band
' from the magnitude and hands the text back through its ByRef argument rather than as a return
' value. ShowLegend and HideLegend change the shared Globals.chart inside one
' BeginUpdate/EndUpdate pair and relabel LegendBtn to offer the opposite action. The mouse
' handlers re-read the per-division scale after clicks or capture changes, and refresh the marker
' panel only while bCursorActive is set.
Imports System.Threading
Imports System.ComponentModel
Imports System.Decimal
Imports System.Drawing.Point
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.Views.ViewXY
Imports Arction.LightningChartUltimate.SeriesXY
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math

Partial Public Class ORA
    Inherits System.Windows.Forms.Form


#Region " Constructed Custom Events"
    'Raise events to the menu


#End Region

#Region "Legacy Code"

    ''' <summary>
    ''' Reads the StatusMessage of IMain through the IMainModel interface into a local string.
    ''' </summary>
    Private Sub test()
        Dim j As String

        Dim k As IMainModel = IMain
        j = k.StatusMessage
        k = Nothing
    End Sub


#End Region ' End of legacy code

#Region "Oscope Convert Functions"


    ''' <summary>
    ''' Every band except giga rounds the scaled value and, if its magnitude reaches 1000, divides
    ''' once more by 1000 and moves up one prefix. Example: 2500 with factor 1 and unit Hz lands in
    ''' the kilo band, where 2500 / 1000 = 2.5 rounds to 3, so the text is 2.5 in sNumFormat
    ''' followed by " KHz". With 999600, the quotient 999.6 rounds to 1000, so the text becomes
    ''' 0.9996 followed by " MHz".
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)
        Dim d_BaseUnit_SI_Conv As Double
        Dim d_ConvUnit_SI_Conv As Double
        Dim s_SIUnit As String
        Dim d_MinTrigger As Double
        Dim s_Factor As String
        Dim d_MaxTrigger As Double
        Dim d_GTrigger As Double
        Dim d_MTrigger As Double
        Dim d_KMKHzTrigger As Double
        Dim d_MilliTrigger As Double
        Dim d_MicroTrigger As Double
        Dim d_NanoTrigger As Double
        Dim d_PicoTrigger As Double
        Dim d_FemtoTrigger As Double
        Dim sValueStr As String = ""
        Dim d_ExpFactorNum As Double

        ' Cleared first so that a value matching no band comes back as an empty string. A zero
        ' factor over a zero input gives NaN, which fails every comparison below.
        s_ReturnedUnit = ""

        'Processing Block

        d_BaseUnit_SI_Conv = d_NumberIn / d_TimeMultFactor  '1 for analog and 330 for digital (For digital, only triggers on data size)

        ' Step between adjacent prefixes, used by every rollover check.
        d_ExpFactorNum = 1000

        'Time 
        d_FemtoTrigger = 1E-12
        d_PicoTrigger = 1E-09
        d_NanoTrigger = 1E-06
        d_MicroTrigger = 0.001
        d_MilliTrigger = 1
        d_KMKHzTrigger = 1000
        d_MTrigger = 1000000 'Cannot have m in front of m (eg. mmV, mmVpp) M in front of meter is not conventionally possible
        d_GTrigger = 1000000000
        s_Factor = ""

        'Return Value
        d_MinTrigger = 0.0001
        ' The band is chosen on the magnitude while the signed value is scaled, so -0.002 picks
        ' the milli band and is shown as -2 followed by " m" and the unit.
        d_MaxTrigger = System.Math.Abs(d_BaseUnit_SI_Conv)

        ' Below 1 the prefixes go downward, except that dB and dBm take no prefix and use a fixed
        ' three-decimal format.
        If d_MaxTrigger < 1 Then
            If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
                d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv
                ' The converted value is the scaled input unchanged, so -0.5 dB with factor 1 is
                ' shown as -0.500 dB.
                sValueStr = Format(d_ConvUnit_SI_Conv, "#0.000")
                s_ReturnedUnit = sValueStr & " " & s_BaseUnitVal

            Else
                Select Case d_MaxTrigger

                    ' Everything under 1E-09, zero included, is divided by the 1E-12 held in
                    ' d_FemtoTrigger, so zero is shown as 0 followed by " p" and the unit.
                    Case Is < d_PicoTrigger
                        'Pico
                        d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_FemtoTrigger
                        ' Rounding can reach 1000 at the top of a band. For example, 9.996E-10
                        ' gives 999.6 p, which rounds to 1000, so it is shown as 0.9996 n instead.
                        ' Negative inputs are compared by magnitude and roll over to the next
                        ' prefix the same way.
                        If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " p" & s_BaseUnitVal
                        Else
                            d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " n" & s_BaseUnitVal
                        End If

                    ' The upper limit sits 1E-19 below the next trigger, so a value of exactly
                    ' 1E-06 is not taken here and goes to the micro case as 1 u.
                    Case d_PicoTrigger To d_NanoTrigger - 1E-07 * d_FemtoTrigger
                        'Nano
                        d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_PicoTrigger
                        If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " n" & s_BaseUnitVal
                        Else
                            d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " u" & s_BaseUnitVal
                        End If

                    Case d_NanoTrigger To d_MicroTrigger - 1E-07 * d_FemtoTrigger
                        'micro
                        d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_NanoTrigger
                        If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " u" & s_BaseUnitVal
                        Else
                            d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " m" & s_BaseUnitVal
                        End If

                    Case d_MicroTrigger To d_MilliTrigger - 1E-07 * d_FemtoTrigger
                        'milli
                        d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_MicroTrigger
                        If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " m" & s_BaseUnitVal
                        Else
                            d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                            sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                            s_ReturnedUnit = sValueStr & " " & s_BaseUnitVal
                        End If

                End Select

            End If

        Else
            ' From 1 upward the cases are tested from giga down, and the first threshold the
            ' magnitude reaches wins. Giga has no rollover, so 5E+12 is shown as 5000 G.
            Select Case d_MaxTrigger
                Case Is >= d_GTrigger
                    'Giga
                    d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_GTrigger
                    sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                    s_ReturnedUnit = sValueStr & " G" & s_BaseUnitVal

                Case Is >= d_MTrigger
                    'Mega
                    d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_MTrigger
                    If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " M" & s_BaseUnitVal
                    Else
                        d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " G" & s_BaseUnitVal
                    End If

                Case Is >= d_KMKHzTrigger
                    'Kilo
                    d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_KMKHzTrigger

                    If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " K" & s_BaseUnitVal
                    Else
                        d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " M" & s_BaseUnitVal
                    End If

                Case Is >= d_MilliTrigger
                    'No Factor (Base Value)
                    d_ConvUnit_SI_Conv = d_BaseUnit_SI_Conv / d_MilliTrigger
                    If System.Math.Abs(System.Math.Round(d_ConvUnit_SI_Conv)) < d_ExpFactorNum Then
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " " & s_BaseUnitVal
                    Else
                        d_ConvUnit_SI_Conv = d_ConvUnit_SI_Conv / d_ExpFactorNum
                        sValueStr = Format(d_ConvUnit_SI_Conv, sNumFormat)
                        s_ReturnedUnit = sValueStr & " K" & s_BaseUnitVal
                    End If
            End Select

        End If

    End Sub


#End Region

#Region " Legend and Markers "

    Private Sub ShowLegend()
        ' BeginUpdate and EndUpdate bracket the changes, so the chart redraws once with both the
        ' legend visibility and the new margins applied.
        Globals.chart.BeginUpdate()
        Globals.chart.ViewXY.LegendBox.Visible = True
        LegendBtn.Text = "Hide Legend"
        ' The bottom margin is the only one that differs from HideLegend: mbottom here,
        ' mfullbottom there.
        Globals.chart.ViewXY.Margins = New Padding(Mleft, mtop, mright, mbottom)
        Globals.chart.EndUpdate()
    End Sub
    Private Sub HideLegend()
        Globals.chart.BeginUpdate()
        Globals.chart.ViewXY.LegendBox.Visible = False
        LegendBtn.Text = "Show Legend"
        Globals.chart.ViewXY.Margins = New Padding(Mleft, mtop, mright, mfullbottom)
        Globals.chart.EndUpdate()
    End Sub
#End Region

#Region " Chart Status Indicator"

    ''' <summary>
    ''' Sets only the status text and leaves the chart as it is.
    ''' </summary>
    Private Sub ChartErrorHandler()
        StatusDisplay.Text = "Plot Chart Error"
    End Sub

    ''' <summary>
    ''' A click or the end of a mouse capture on the chart follows the chart's own zoom and pan,
    ''' so the per-division labels are read again, as in PostProcessPlot.
    ''' </summary>
    Private Sub chart_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ReadDisplayScalePerDivision()
    End Sub

    Private Sub chartXY_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ReadDisplayScalePerDivision()
    End Sub

    ''' <summary>
    ''' A cursor dragged or clicked on the chart moves, so the marker readouts follow it while the
    ''' markers are active.
    ''' </summary>
    Private Sub chartXY_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The left button must be held, so hovering alone does not refresh the readouts, and
        ' nothing is updated while bCursorActive is False.
        If bCursorActive = True And e.Button = System.Windows.Forms.MouseButtons.Left Then UpdateMarkerPanel()
    End Sub

    Private Sub chart_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Any mouse button counts here, unlike the left-button drag check in chartXY_MouseMove.
        If bCursorActive = True Then UpdateMarkerPanel()
    End Sub

    Private Sub ChartStatus()

    End Sub

#End Region

End Class
