''' <summary>
''' A modal dialog where the user picks a sample interval from an 18-entry list (index 0 is 12.5 ps,
''' index 17 is 100 ns) and a point count, then hands both back to the caller. The caller sets
''' CurSRate, CurIndex, SetPtsToObj and CurSampInterval before showing it, and Load copies them into
''' the controls. Changing the list rescales the point count so the record spans about the same
''' time. A valid SetTimeParms click raises ApplySettingsEvt with UseSettings True, then closes.
''' Closing raises the event again with TimeExit True and UseSettings False, so a listener must read
''' the results on the first raise.
''' </summary>
Public Class TimeSetup
    Public Event ApplySettingsEvt()
    ''' <summary>
    ''' Text shown in SRateLabel at load; it is not parsed.
    ''' </summary>
    Dim SRateCur As String
    Dim DelayCur As String
    ''' <summary>
    ''' Holds seconds per sample, not samples per second; the label shows its reciprocal.
    ''' </summary>
    Dim SetRate As Double
    Dim SetDelay As Double
    Dim SetUserRate As Double
    Dim SRateThresh As Double
    Dim SetIndex As Integer
    Dim ReadIndex As Integer
    Dim SetExtClkFrequency As Double
    Dim ExtClkFreqInUse As Double
    Dim ExtClkThreshCurrent As Double
    Dim maxPoints As Integer
    Dim sPoints As Integer
    Dim UserDelaySamples As Integer
    Dim ExtDivRatio As Integer
    Dim ExtDly As Integer
    Dim UserRateSelect As Boolean = False
    Dim UsingExt As Boolean = False
    Dim ApplySettings As Boolean = False
    Dim ExitingRoutine As Boolean = False
    ''' <summary>
    ''' Reference interval for rescaling points; it is divided into SetRate, so it must use the same
    ''' units (seconds per sample).
    ''' </summary>
    Dim SampIntervalIn As Double
    ''' <summary>
    ''' Set by SetPtsBox_KeyDown and read by SetPtsBox_KeyPress for the same keystroke.
    ''' </summary>
    Dim nonNumberEntered As Boolean = False

    Public WriteOnly Property CurSRate() As String
        Set(ByVal value As String)
            SRateCur = value

        End Set
    End Property

    Public WriteOnly Property CurSampInterval() As Double
        Set(ByVal value As Double)
            SampIntervalIn = value
        End Set
    End Property

    ''' <summary>
    ''' Must be -1 or a valid SRateBox index, or Load throws when it assigns SelectedIndex.
    ''' </summary>
    Public WriteOnly Property CurIndex() As Integer
        Set(ByVal value As Integer)
            ReadIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Also the base for every rescale in SRateBox_SelectedIndexChanged. After a valid click it
    ''' holds the parsed box value.
    ''' </summary>
    Public WriteOnly Property SetPtsToObj() As Integer
        Set(ByVal value As Integer)
            sPoints = value
        End Set
    End Property


    ''' <summary>
    ''' Returns seconds per sample. It follows the last list selection even if the dialog was closed
    ''' without applying.
    ''' </summary>
    Public ReadOnly Property SRateSet() As Double
        Get
            Return SetRate
        End Get
    End Property

    Public ReadOnly Property TimeExit() As Boolean
        Get
            Return ExitingRoutine
        End Get
    End Property

    Public ReadOnly Property DelaySet() As Double
        Get
            Return SetDelay

        End Get
    End Property

    ''' <summary>
    ''' Holds the list index from the last click, even when parsing the point count then failed.
    ''' </summary>
    Public ReadOnly Property RtnIndex() As Integer
        Get
            Return SetIndex
        End Get
    End Property

    Public ReadOnly Property SetPtsFromObj() As Integer
        Get
            Return sPoints
        End Get
    End Property

    Public ReadOnly Property UseSettings() As Boolean
        Get
            Return ApplySettings
        End Get
    End Property

    ''' <summary>
    ''' Order matters: parse the points, map the index to an interval, update the label, raise the
    ''' event, and only then close.
    ''' </summary>
    Private Sub SetTimeParms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTimeParms.Click
        ' Set before parsing so listeners see True when the event is raised; the catch resets it.
        ApplySettings = True
        'on click, the normal return sampling interval seconds per sample
        Try
            Dim temp As Double = 0

            SetIndex = SRateBox.SelectedIndex
            ' Throws on empty or non-numeric text. The catch skips the rate update and the event,
            ' and keeps the form open.
            sPoints = CType(SetPtsBox.Text, Integer)
            ' Example: index 13 gives 20 ns, so 1 / SetRate = 5e7 and the label reads 50 with the
            ' M prefix and Sa/s.
            Select Case SRateBox.SelectedIndex
                Case 17
                    SetRate = 0.0000001 'every 100 ns
                Case 16
                    SetRate = 0.00000005
                Case 15
                    SetRate = 0.00000004
                Case 14
                    SetRate = 0.000000025
                Case 13
                    SetRate = 0.00000002
                Case 12
                    SetRate = 0.00000001
                Case 11
                    SetRate = 0.000000008
                Case 10
                    SetRate = 0.000000005
                Case 9
                    SetRate = 0.000000004
                Case 8
                    SetRate = 0.000000002
                Case 7
                    SetRate = 0.000000001
                Case 6
                    SetRate = 0.0000000005
                Case 5
                    SetRate = 0.00000000025
                Case 4
                    SetRate = 0.0000000002
                Case 3
                    SetRate = 0.0000000001
                Case 2
                    SetRate = 0.00000000005
                Case 1
                    SetRate = 0.000000000025
                Case 0
                    SetRate = 0.0000000000125
                Case Else
                    ' Reached when nothing is selected (-1) or the index is past 17; it gives 25
                    ' ps, the same as index 1.
                    SetRate = 0.000000000025
            End Select
            UnitConverter("Sa/s", 1, 1 / SetRate, strUnit)
            SRateLabel.Text = strUnit
            ' Listeners must read SRateSet, RtnIndex, SetPtsFromObj and UseSettings here, because
            ' the close that follows sets UseSettings back to False.
            RaiseEvent ApplySettingsEvt()
        Catch ex As Exception
            MessageBox.Show("Enter a whole number of points.")
            ApplySettings = False
            Exit Sub
        End Try
        ' Runs only if the try succeeded, and raises FormClosing.
        Me.Close()
    End Sub

    Private Sub TimeSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SRateLabel.Text = SRateCur
        ' Assigning SelectedIndex can fire SRateBox_SelectedIndexChanged, which rewrites
        ' SetPtsBox.
        SRateBox.SelectedIndex = ReadIndex
        ' Runs after the index assignment so the caller's point count replaces the rescaled value
        ' written by that handler.
        SetPtsBox.Text = sPoints


    End Sub

    ''' <summary>
    ''' Scales d_NumberIn / d_TimeMultFactor to an SI prefix so the number shown is mostly between 1
    ''' and 1000, formatted with sNumFormat. If the rounded value reaches 1000, it moves up one
    ''' prefix. For example, 999.6e-9 rounds to 1000 n and is shown as 0.9996 with the u prefix.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)


        ' Cleared first, so a value that matches no branch, such as NaN, returns an empty string.
        s_ReturnedUnit = ""
        Dim actual As Double = d_NumberIn / d_TimeMultFactor
        Dim temp As Double = 0


        'this has to do with formatting the display of a number with an appropriate SI prefix
        Dim kiloStep As Double = 1000.0#
        Dim threshold1p As Double = 0.000000000001
        Dim threshold1n As Double = 0.000000001
        Dim threshold1u As Double = 0.000001
        Dim threshold1m As Double = 0.001
        Dim threshold1 As Double = 1.0#
        Dim threshold1K As Double = 1000.0#
        Dim threshold1Mega As Double = 1000000.0#
        Dim threshold1G As Double = 1000000000.0#

        Dim sSciNotation As String = "" 'format a number as either sci notation or as a double to 3 places
        Dim dPexpN9 As Double = 0.0001
        ' The absolute value picks the branch, while temp keeps the sign, so negative inputs get
        ' the same prefix as positive ones.
        Select Case Math.Abs(actual)
            Case Is < 1
                ' Decibel units below 1 in magnitude are never prefixed and always get three
                ' decimals.
                If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then
                    temp = actual
                    sSciNotation = Format(temp, "#0.000")
                    s_ReturnedUnit = sSciNotation + " " + s_BaseUnitVal
                Else
                    Select Case Math.Abs(actual)
                        ' Zero lands here and is shown with the p prefix.
                        Case Is < threshold1n
                            temp = actual / threshold1p
                            If Math.Round(temp) < 1000 Then
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " p" + s_BaseUnitVal
                            Else
                                temp = temp / 1000
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " n" + s_BaseUnitVal
                            End If
                        ' The upper bound sits 1e-19 below the next threshold, so an exact power
                        ' of 1000 falls into the next range.
                        Case threshold1n To threshold1u - 0.0000001 * threshold1p
                            temp = actual / threshold1n
                            If Math.Round(temp) < 1000 Then
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " n" + s_BaseUnitVal
                            Else
                                temp = temp / 1000
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " u" + s_BaseUnitVal
                            End If
                        Case threshold1u To threshold1m - 0.0000001 * threshold1p
                            temp = actual / threshold1u
                            If Math.Round(temp) < 1000 Then
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " u" + s_BaseUnitVal
                            Else
                                temp = temp / 1000
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " m" + s_BaseUnitVal
                            End If
                        Case threshold1m To threshold1 - 0.0000001 * threshold1p
                            temp = actual / threshold1m
                            If Math.Round(temp) < 1000 Then
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " m" + s_BaseUnitVal
                            Else
                                temp = temp / 1000
                                sSciNotation = Format(temp, sNumFormat)
                                s_ReturnedUnit = sSciNotation + " " + s_BaseUnitVal
                            End If
                    End Select
                End If

            ' Magnitudes of 1 and above, with decibel units treated like any other unit.
            Case Else
                Select Case Math.Abs(actual)
                    ' Gigascale is the top prefix, so large values are never promoted beyond G.
                    Case Is >= threshold1G
                        temp = actual / threshold1G
                        sSciNotation = Format(temp, sNumFormat)
                        s_ReturnedUnit = sSciNotation + " G" + s_BaseUnitVal
                    Case Is >= threshold1Mega
                        temp = actual / threshold1Mega
                        If Math.Round(temp) < 1000 Then
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " M" + s_BaseUnitVal
                        Else
                            temp = temp / 1000
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " G" + s_BaseUnitVal
                        End If
                    Case Is >= threshold1K
                        temp = actual / threshold1K
                        If Math.Round(temp) < 1000 Then
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " K" + s_BaseUnitVal
                        Else
                            temp = temp / 1000
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " M" + s_BaseUnitVal
                        End If
                    Case Is >= threshold1
                        temp = actual / threshold1
                        If Math.Round(temp) < 1000 Then
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " " + s_BaseUnitVal
                        Else
                            temp = temp / 1000
                            sSciNotation = Format(temp, sNumFormat)
                            s_ReturnedUnit = sSciNotation + " K" + s_BaseUnitVal
                        End If
                End Select


        End Select


    End Sub

    Private Sub UserSRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SRateBox.Visible = True

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'this is supposed to act as a user entry filter so that the user can not enter in anything but a numerical value
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Return
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, both from the title bar and from Me.Close after a valid click.
    ''' Listeners can tell an exit from an apply because TimeExit is True and UseSettings is False.
    ''' </summary>
    Private Sub TimeSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ExitingRoutine = True
        ApplySettings = False
        RaiseEvent ApplySettingsEvt()
    End Sub

    ''' <summary>
    ''' Keeps the record length: newPoints = sPoints * SampIntervalIn / SetRate, at least 10.
    ''' Example: 1000 points at 1e-9 s with index 13 (20 ns) gives 50; index 17 would give 10. It
    ''' always scales from sPoints, not from the box text, so repeated selections do not compound.
    ''' </summary>
    Private Sub SRateBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SRateBox.SelectedIndexChanged
        Dim pointsIn As Integer = CType(sPoints, Integer)
        Dim sampInterIn As Double = CType(SampIntervalIn, Double)
        Select Case SRateBox.SelectedIndex
            Case 17
                SetRate = 0.0000001 'every 100 ns
            Case 16
                SetRate = 0.00000005
            Case 15
                SetRate = 0.00000004
            Case 14
                SetRate = 0.000000025
            Case 13
                SetRate = 0.00000002
            Case 12
                SetRate = 0.00000001
            Case 11
                SetRate = 0.000000008
            Case 10
                SetRate = 0.000000005
            Case 9
                SetRate = 0.000000004
            Case 8
                SetRate = 0.000000002
            Case 7
                SetRate = 0.000000001
            Case 6
                SetRate = 0.0000000005
            Case 5
                SetRate = 0.00000000025
            Case 4
                SetRate = 0.0000000002
            Case 3
                SetRate = 0.0000000001
            Case 2
                SetRate = 0.00000000005
            Case 1
                SetRate = 0.000000000025
            Case 0
                SetRate = 0.0000000000125
            Case Else
                SetRate = 0.000000000025
        End Select
        Try
            Dim newSPs As Double = SetRate / sampInterIn
            ' Math.Round rounds halves to even. A result too large for Integer throws, and the
            ' empty catch then leaves the box unchanged. A zero SampIntervalIn gives infinity
            ' here, which ends as 0 points and is raised to 10.
            Dim newPoints As Integer = Math.Round(sPoints / newSPs)
            If newPoints < 10 Then
                newPoints = 10
            End If
            SetPtsBox.Text = (newPoints)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Suppresses the character that KeyDown flagged. Keys that produce no character, such as
    ''' arrows, still work. Pasted text skips this filter, and the catch in the click handler deals
    ''' with it.
    ''' </summary>
    Private Sub SetPtsBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SetPtsBox.KeyPress
        If nonNumberEntered = True Then
            e.Handled = True
        End If
    End Sub

    Private Sub SetPtsBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SetPtsBox.KeyDown
        nonNumberEntered = False

        ' Top-row digits, keypad digits and Backspace are allowed; any other key is flagged.
        If e.KeyCode < Keys.D0 OrElse e.KeyCode > Keys.D9 Then
            If e.KeyCode < Keys.NumPad0 OrElse e.KeyCode > Keys.NumPad9 Then
                If e.KeyCode <> Keys.Back Then
                    nonNumberEntered = True
                End If
            End If
        End If

        ' Holding Shift alone flags even a digit key, which blocks the symbols on the top-row
        ' digits.
        If ModifierKeys = Keys.Shift Then
            nonNumberEntered = True
        End If
    End Sub
End Class
