Public Class TCalculator

    Public Event ApplyCalculation()

    'My Public Event Used to Update the Holdoff and Time out values.
    'It is raised by the Apply Button

    Dim TimeOutValue As Double
    Dim MemoryValue As Integer
    Dim SampleFrequencyMHz As Double

    Dim ApplyCalc As Boolean = False    'Used to determine if the Update button or the Cancel button is pressed.
    Dim ExitingCalc As Boolean = False

    Public ReadOnly Property TimeOutValueNew() As Double
        Get
            Return TimeOutValue
        End Get
    End Property

    Public ReadOnly Property MemoryValueNew() As Integer
        Get
            Return MemoryValue
        End Get
    End Property

    Public ReadOnly Property SampleRateMHz() As Double
        Get
            Return SampleFrequencyMHz
        End Get
    End Property

    Public ReadOnly Property ApplyChange() As Boolean
        Get
            Return ApplyCalc
        End Get
    End Property

    Public ReadOnly Property CalcExit() As Boolean
        Get
            Return ExitingCalc
        End Get
    End Property

    Private Sub TCalculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PRITerm.SelectedIndex = 2
        Me.Update()
    End Sub


    Private Sub CalcButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcButton.Click
        Dim pulsewidthvalue As Double = 0.0
        Dim prival As Double = 0.0

        Try
            ' With no unit chosen, no case matches and prival stays 0.
            Select Case PRITerm.SelectedIndex         'The Pulse Repetition Interval user can enter data in various terms so they have to be Normalized
                Case 0
                    prival = PRIBox.Text * 1.0
                Case 1
                    prival = PRIBox.Text * (10 ^ -3)
                Case 2
                    prival = PRIBox.Text * (10 ^ -6)
                Case 3
                    prival = PRIBox.Text * (10 ^ -9)
            End Select
            pulsewidthvalue = prival * CInt(Me.NumPulsesBox.Text)
        Catch
            Me.PRIBox.Text = "10.0"
            Me.PRITerm.SelectedIndex = 2
            Me.NumPulsesBox.Text = "100"
            pulsewidthvalue = 10 ^ -3 'For a PRI of 10 us and 100 Pulses
        End Try


        Dim temppw As Double = pulsewidthvalue
        ' A timeout is never below 0.5 s; longer captures get 0.5 s added.
        If pulsewidthvalue < 0.5 Then       'If the Calculation is less than the minimum setting of 0.5 Seconds (Holdoff Setting) set it to that value
            pulsewidthvalue = 0.5
        Else
            pulsewidthvalue = pulsewidthvalue + 0.5
        End If

        TimeOutResult.Text = pulsewidthvalue
        Me.TimeOutValue = pulsewidthvalue

        If Not IsNumeric(SampFreqBox.Text) Then
            SampFreqBox.Text = 1000
        End If

        ' The rate is twice the RF frequency, rounded up to the next step and capped at 2000. For
        ' example, 130 MHz gives 260, which becomes 500.
        SampleFrequencyMHz = (SampFreqBox.Text) * 2
        Select Case (SampleFrequencyMHz)        'Test to assign an appropriate value for the sample rate, based on the timeout and memory size

            Case Is <= 5
                SampleFrequencyMHz = 5
            Case Is <= 10
                SampleFrequencyMHz = 10
            Case Is <= 20
                SampleFrequencyMHz = 20
            Case Is <= 25
                SampleFrequencyMHz = 25
            Case Is <= 50
                SampleFrequencyMHz = 50
            Case Is <= 100
                SampleFrequencyMHz = 100
            Case Is <= 200
                SampleFrequencyMHz = 200
            Case Is <= 250
                SampleFrequencyMHz = 250
            Case Is <= 500
                SampleFrequencyMHz = 500
            Case Is <= 1000
                SampleFrequencyMHz = 1000
            Case Is <= 2000
                SampleFrequencyMHz = 2000
            Case Else
                SampleFrequencyMHz = 2000
        End Select

        SRateValResult.Text = SampleFrequencyMHz

        ' Uses temppw, the capture time before the 0.5 s padding. For example, a PRI of 10 us and
        ' 10 pulses gives 1e-4 s; at 200 MHz that is 20000 samples.
        MemoryValue = Math.Min(Math.Round((temppw * (SampleFrequencyMHz * (10 ^ 6)))), Integer.MaxValue)
        MemValResult.Text = MemoryValue
        ApplyButton.Enabled = True

    End Sub

    Private Sub PRIBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRIBox.KeyPress

        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then            'This Code Sets it so that only numbers can be entered on the text boxes.
            Return
        ElseIf e.KeyChar = "." And PRIBox.Text.IndexOf(".") = -1 Then
            Return
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters: ApplyCalc is set before the event so listeners see True, and Close runs last
    ''' because FormClosing resets it.
    ''' </summary>
    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Me.ApplyButton.Enabled = False
        ApplyCalc = True
        RaiseEvent ApplyCalculation()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing always raises ApplyCalculation again with ApplyChange False and CalcExit True,
    ''' including right after Apply. Listeners must read the new values during the first raise from
    ''' ApplyButton_Click.
    ''' </summary>
    Private Sub TCalculator_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExitingCalc = True
        ApplyCalc = False
        RaiseEvent ApplyCalculation()
    End Sub
End Class
