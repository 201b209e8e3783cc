' Implements a dialog for entering axis limits by hand. The caller sets the unit, display-string
' and spectrum-mode properties before the form loads, because the Load handler copies them into
' the boxes and picks which multiplier lists to show. The Apply click validates the four boxes,
' scales both X limits by the chosen multipliers, and stores all four limits. It then sets
' ExitFlag and closes the form, so the caller reads XMinSet through YMaxSet and ExitFlagScaling
' afterwards. KeyPress filters on each box limit what can be typed, and UnitConverter renders a
' number with an SI prefix.
Imports System.Math
Public Class ManScaling

    ''' <summary>
    ''' The four display strings are the caller's current limits, shown as-is in both the editable
    ''' boxes and the read-only display labels when the form loads.
    ''' </summary>
    Dim YmaxDisp As String

    Dim YminDisp As String

    Dim XmaxDisp As String

    Dim XminDisp As String

    Dim xUnit, yUnit As String

    ''' <summary>
    ''' Results of the last successful Apply; they stay 0 if the form closes without one.
    ''' </summary>
    Private YMaxSetValue, YMinSetValue, XMaxSetValue, XMinSetValue As Double

    ''' <summary>
    ''' Becomes True only after Apply has passed validation and stored new limits, so the caller can
    ''' tell an applied dialog from a cancelled one.
    ''' </summary>
    Dim ExitFlag As Boolean = False

    Dim UpdateFlag As Boolean = False

    Dim ShowSpecTerm As Boolean = False

    Dim LoopThread As System.Threading.Thread

    Dim str As String = ""

    ''' <summary>
    ''' Selects which X multiplier lists Load shows: True uses SpecXMin/SpecXMax, and False uses
    ''' XMinTerm/XMaxTerm. It must be set before the form loads.
    ''' </summary>
    Public WriteOnly Property SpectrumTerm() As Boolean

        Set(ByVal value As Boolean)

            ShowSpecTerm = value

        End Set

    End Property
    Public WriteOnly Property YAxisUnit() As String

        Set(ByVal value As String)

            yUnit = value

        End Set

    End Property

    Public WriteOnly Property XAxisUnit() As String

        Set(ByVal value As String)

            xUnit = value

        End Set

    End Property

    Public WriteOnly Property YMaxVal() As String
        Set(ByVal value As String)
            YmaxDisp = value
        End Set

    End Property

    Public WriteOnly Property YMinVal() As String
        Set(ByVal value As String)
            YminDisp = value
        End Set

    End Property

    Public WriteOnly Property XMaxVal() As String
        Set(ByVal value As String)
            XmaxDisp = value
        End Set

    End Property

    Public WriteOnly Property XminVal() As String
        Set(ByVal value As String)
            XminDisp = value
        End Set

    End Property

    Public ReadOnly Property YMaxSet() As Double

        Get
            Return YMaxSetValue
        End Get

    End Property

    Public ReadOnly Property YMinSet() As Double

        Get
            Return YMinSetValue
        End Get

    End Property

    Public ReadOnly Property XMaxSet() As Double

        Get
            Return XMaxSetValue
        End Get

    End Property

    Public ReadOnly Property XMinSet() As Double

        Get
            Return XMinSetValue
        End Get

    End Property

    Public ReadOnly Property ExitFlagScaling() As Boolean

        Get
            Return ExitFlag
        End Get

    End Property

    Public ReadOnly Property UpdateScaling() As Boolean

        Get
            Return UpdateFlag
        End Get

    End Property

    Sub WaitForSelection()


    End Sub


    ''' <summary>
    ''' Both pairs of multiplier lists start at index 2 whichever pair is visible. In time mode that
    ''' is the 1.0E-6 factor, so an entry of 5 becomes 5E-06; in spectrum mode it is 1000000, so 5
    ''' becomes 5000000.
    ''' </summary>
    Private Sub ManScaling_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SpecXMin.SelectedIndex = 2
        SpecXMax.SelectedIndex = 2

        If ShowSpecTerm = True Then
            SpecXMin.Visible = True
            SpecXMax.Visible = True

            XMinTerm.Visible = False
            XMaxTerm.Visible = False

            XMinBox.Text = XminDisp
            XMaxBox.Text = XmaxDisp
        Else
            SpecXMin.Visible = False
            SpecXMax.Visible = False

            XMinTerm.Visible = True
            XMaxTerm.Visible = True

            XMinBox.Text = XminDisp
            XMaxBox.Text = XmaxDisp
        End If
        XMinTerm.SelectedIndex = 2
        XMaxTerm.SelectedIndex = 2

        XMinDisplay.Text = XminDisp
        XMaxDisplay.Text = XmaxDisp

        YMinDisplay.Text = YminDisp
        YMaxDisplay.Text = YmaxDisp

        YMinBox.Text = YminDisp
        YMaxBox.Text = YmaxDisp

    End Sub

    ''' <summary>
    ''' dT scales the X minimum and dF scales the X maximum; each comes from its own list, so the
    ''' two limits can use different multipliers. Only the lists matching ShowSpecTerm are read. If
    ''' a list's index matches no case, its factor stays 0 and that X limit becomes 0.
    ''' </summary>
    Private Sub ManTimeSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManTimeSet.Click

        Dim dT, dF As Double

        If (ShowSpecTerm = False) Then

            Select Case XMinTerm.SelectedIndex

                Case 0
                    dT = 1.0


                Case 1
                    dT = 0.001 '1.0E-3


                Case 2
                    dT = 0.000001 '1.0E-6


                Case 3
                    dT = 0.000000001 '1.0E-9
            End Select

            Select Case XMaxTerm.SelectedIndex

                Case 0
                    dF = 1.0

                Case 1

                    dF = 0.001 '1.0E-3

                Case 2
                    dF = 0.000001 '1.0E-6

                Case 3
                    dF = 0.000000001 '1.0E-9

            End Select
        Else

            ' Spectrum mode offers only three factors (1, 1000, 1000000), while time mode offers
            ' four, from 1 down to 1.0E-9.
            Select Case SpecXMin.SelectedIndex
                Case 0
                    dT = 1.0

                Case 1
                    dT = 1000.0

                Case 2
                    dT = 1000000.0

            End Select

            Select Case SpecXMax.SelectedIndex

                Case 0
                    dF = 1.0

                Case 1
                    dF = 1000.0

                Case 2
                    dF = 1000000.0
            End Select

        End If

        Dim sXmin, sXmax, sYmin, sYmax As String
        ' Text is converted to Double implicitly, so Apply does nothing until each box holds a
        ' complete number.
        If Not (IsNumeric(XMinBox.Text) And IsNumeric(XMaxBox.Text) And IsNumeric(YMinBox.Text) And IsNumeric(YMaxBox.Text)) Then
            Exit Sub
        End If
        ' Y values are stored unscaled; only the X limits pass through the multipliers.
        Dim dXmin As Double = XMinBox.Text * dT
        Dim dXmax As Double = XMaxBox.Text * dF
        Dim dYmin As Double = YMinBox.Text
        Dim dYmax As Double = YMaxBox.Text

        ' Implicit Double-to-String conversion, so the labels show the scaled value, for example
        ' 5E-06, and not the typed text.
        sXmin = dXmin
        sXmax = dXmax
        sYmin = dYmin
        sYmax = dYmax

        ' The unit is appended with no separator.
        XMinDisplay.Text = sXmin & xUnit
        XMaxDisplay.Text = sXmax & xUnit

        YMinDisplay.Text = sYmin & yUnit
        YMaxDisplay.Text = sYmax & yUnit

        XMinSetValue = dXmin
        XMaxSetValue = dXmax
        YMinSetValue = dYmin
        YMaxSetValue = dYmax


        ' Repaints the labels before closing; ExitFlag is set only on this path, after the values
        ' are stored.
        Me.Refresh()

        ExitFlag = True

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returning early lets a digit or control key through. The duplicate checks look at the whole
    ''' current text, so a second "." or "-" is refused even when the first one is selected and
    ''' would be replaced. The "-" may land at any position; the IsNumeric check in Apply rejects
    ''' any resulting text that is not a number.
    ''' </summary>
    Private Sub YMinBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles YMinBox.KeyPress

        ' allow only digits, control keys, one decimal point and one minus sign.
        If (Char.IsDigit(e.KeyChar) = True) Or (Char.IsControl(e.KeyChar) = True) Then
            Exit Sub
        End If

        'decimal point
        If (e.KeyChar.ToString() = ".") And (YMinBox.Text.IndexOf(".") = -1) Then

        ElseIf (e.KeyChar.ToString() = "-") And (YMinBox.Text.IndexOf("-") = -1) Then

        Else

            ' Marking the key handled stops the TextBox from inserting the character.
            e.Handled = True

        End If


    End Sub

    ''' <summary>
    ''' Same filter as YMinBox_KeyPress, applied to YMaxBox.
    ''' </summary>
    Private Sub YMaxBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles YMaxBox.KeyPress
        ' allow only digits, control keys, one decimal point and one minus sign.
        If (Char.IsDigit(e.KeyChar) = True) Or (Char.IsControl(e.KeyChar) = True) Then
            Exit Sub
        End If

        'decimal point
        If (e.KeyChar.ToString() = ".") And (YMaxBox.Text.IndexOf(".") = -1) Then
        ElseIf (e.KeyChar.ToString() = "-") And (YMaxBox.Text.IndexOf("-") = -1) Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as YMinBox_KeyPress, applied to XMinBox.
    ''' </summary>
    Private Sub XMinBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XMinBox.KeyPress
        ' allow only digits, control keys, one decimal point and one minus sign.
        If (Char.IsDigit(e.KeyChar) = True) Or (Char.IsControl(e.KeyChar) = True) Then
            Exit Sub
        End If

        'decimal point
        If (e.KeyChar.ToString() = ".") And (XMinBox.Text.IndexOf(".") = -1) Then
        ElseIf (e.KeyChar.ToString() = "-") And (XMinBox.Text.IndexOf("-") = -1) Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as YMinBox_KeyPress, applied to XMaxBox.
    ''' </summary>
    Private Sub XMaxBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XMaxBox.KeyPress
        ' allow only digits, control keys, one decimal point and one minus sign.
        If (Char.IsDigit(e.KeyChar) = True) Or (Char.IsControl(e.KeyChar) = True) Then
            Exit Sub
        End If

        'decimal point
        If (e.KeyChar.ToString() = ".") And (XMaxBox.Text.IndexOf(".") = -1) Then
        ElseIf (e.KeyChar.ToString() = "-") And (XMaxBox.Text.IndexOf("-") = -1) Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The result comes back only through the ByRef s_ReturnedUnit, which holds the formatted
    ''' number, a space, a prefix letter and the base unit. For example, an input of 0.0025 with
    ''' factor 1 falls in the milli band and gives 2.5 formatted with Globals.sNumFormat, followed
    ''' by " m" and the base unit.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)

        Dim d_ReturnedNumber, d_ConvertedNumber As Double
        Dim _picoSec As Double = 1.0E-12
        Dim _nanoSec As Double = 1.0E-9
        Dim _microSec As Double = 1.0E-6
        Dim _milliSec As Double = 1.0E-3
        Dim _baseUnit As Double = 1.0
        Dim _kiloUnit As Double = 1.0E+3
        Dim _megaUnit As Double = 1.0E+6
        Dim _gigaUnit As Double = 1.0E+9
        Dim s_ReturnedNumber As String = ""


        ' Cleared first, so an input that matches no band, such as NaN where every comparison is
        ' false, returns an empty string.
        s_ReturnedUnit = ""
        ' The input is divided by, not multiplied by, the factor, reversing the scaling applied in
        ' Apply.
        d_ConvertedNumber = d_NumberIn / d_TimeMultFactor
        d_ReturnedNumber = 0.0

        ' Anything below 1.0E-9 in magnitude, including 0, is shown in pico; there is no smaller
        ' prefix.
        If Abs(d_ConvertedNumber) < _nanoSec Then
            d_ReturnedNumber = d_ConvertedNumber / _picoSec
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " p" & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _nanoSec) And (Abs(d_ConvertedNumber) <= (_microSec - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _nanoSec
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " n" & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _microSec) And (Abs(d_ConvertedNumber) <= (_milliSec - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _microSec
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " u" & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _milliSec) And (Abs(d_ConvertedNumber) <= (_baseUnit - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _milliSec
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " m" & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _baseUnit) And (Abs(d_ConvertedNumber) <= (_kiloUnit - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _baseUnit
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " " & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _kiloUnit) And (Abs(d_ConvertedNumber) <= (_megaUnit - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _kiloUnit
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " K" & s_BaseUnitVal
        ElseIf (Abs(d_ConvertedNumber) >= _megaUnit) And (Abs(d_ConvertedNumber) <= (_gigaUnit - 0.0000001 * _picoSec)) Then
            d_ReturnedNumber = d_ConvertedNumber / _megaUnit
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " M" & s_BaseUnitVal
        ElseIf Abs(d_ConvertedNumber) >= _gigaUnit Then
            d_ReturnedNumber = d_ConvertedNumber / _gigaUnit
            s_ReturnedNumber = Format(d_ReturnedNumber, Globals.sNumFormat)
            s_ReturnedUnit = s_ReturnedNumber & " G" & s_BaseUnitVal
        End If

    End Sub

End Class
