''' <summary>
''' Lets the user pick a pulse and a measurement view to plot, then hands those choices to the owner
''' through an event. The owner writes the channel and both pulse counts through the write-only
''' properties, then calls InitializePlotForm, which sizes the pulse selector from the chosen
''' channel's count. Clicking Plot copies the current control values into private fields and raises
''' GeneratePlot. The handler reads the choices through the read-only properties, which keep their
''' values until the next Plot click.
''' </summary>
Public Class PulseSelect

    ''' <summary>
    ''' Only the value 1 selects the first count; any other value uses the second count.
    ''' </summary>
    Private i_Channel As Integer
    Private i_Count1 As Integer
    Private i_Count2 As Integer
    Private i_MeasSelect As Integer
    Private i_SelectedPulse As Integer
    Private i_PulseEdgePoints As Integer
    Private d_PhaseFrequency As Double
    Private b_FreqOverRide As Boolean

    Public Event GeneratePlot()

    Public WriteOnly Property iChannel() As Integer
        Set(ByVal value As Integer)
            i_Channel = value
        End Set
    End Property

    Public WriteOnly Property iCount1() As Integer
        Set(ByVal value As Integer)
            i_Count1 = value
        End Set
    End Property
    Public WriteOnly Property iCount2() As Integer
        Set(ByVal value As Integer)
            i_Count2 = value
        End Set
    End Property

    Public ReadOnly Property iMeasSelect() As Integer
        Get
            iMeasSelect = i_MeasSelect
        End Get
    End Property

    Public ReadOnly Property iSelectedPulse() As Integer
        Get
            iSelectedPulse = i_SelectedPulse
        End Get
    End Property

    Public ReadOnly Property dPhaseFrequency() As Double
        Get
            dPhaseFrequency = d_PhaseFrequency
        End Get
    End Property

    Public ReadOnly Property iPulseEdgePoints() As Integer
        Get
            iPulseEdgePoints = i_PulseEdgePoints
        End Get
    End Property

    Public ReadOnly Property bFreqOverRide() As Boolean
        Get
            bFreqOverRide = b_FreqOverRide
        End Get
    End Property

    Private Sub PulseSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default edge point count is set on each load; InitializePlotForm does not reset it.
        EdgePointCtl.Value = 100
        PhaseBox.Visible = False
    End Sub

    ''' <summary>
    ''' Call this after iChannel and the counts are written, or the maximum comes from whatever
    ''' counts were last written. For example, channel 2 with a second count of 40 gives a range of
    ''' 1 to 40, starting at 1.
    ''' </summary>
    Public Sub InitializePlotForm()
        DisplaySelectPlot.SelectedIndex = 0
        PulseNumber.Minimum = 1
        If i_Channel = 1 Then
            PulseNumber.Maximum = i_Count1
        Else
            PulseNumber.Maximum = i_Count2
        End If
        PulseNumber.Value = PulseNumber.Minimum
        ' Only the flag is cleared; the FreqOverrideBtn check state is left as it is, and
        ' PlotBtn_Click reads it again.
        b_FreqOverRide = False
    End Sub

    Private Sub DisplaySelectPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot.Click
        ' Index 3 is the only selection that shows the phase group, the same rule as in the
        ' SelectedIndexChanged handler.
        If DisplaySelectPlot.SelectedIndex = 3 Then
            PhaseBox.Visible = True
        Else
            PhaseBox.Visible = False
        End If
    End Sub

    Private Sub PlotBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotBtn.Click

        ' Values are captured at the click, so the properties reflect the form as it was then, not
        ' as it is now.
        i_MeasSelect = DisplaySelectPlot.SelectedIndex
        ' Captured even when the override is off or the phase box is hidden; the handler decides
        ' whether to use it.
        d_PhaseFrequency = FreqSetCtl.Value
        i_SelectedPulse = PulseNumber.Value
        i_PulseEdgePoints = EdgePointCtl.Value
        b_FreqOverRide = FreqOverrideBtn.Checked
        ' Handlers run before this method returns.
        RaiseEvent GeneratePlot()

    End Sub

    Private Sub DisplaySelectPlot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot.SelectedIndexChanged
        If DisplaySelectPlot.SelectedIndex = 3 Then
            PhaseBox.Visible = True
        Else
            PhaseBox.Visible = False
        End If
    End Sub


    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Clicking this shape acts the same as the previous-pulse button.
    ''' </summary>
    Private Sub ShapeLed8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed8.Click
        CountDownOne()
    End Sub

    Private Sub PrevPlsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevPlsBtn.Click
        CountDownOne()
    End Sub

    ''' <summary>
    ''' Steps back one pulse and clamps at the minimum, so at 1 with a minimum of 1 the value stays
    ''' 1. Any exception from setting the value is caught and ignored, and Me.Update repaints at
    ''' once.
    ''' </summary>
    Private Sub CountDownOne()
        Dim ex As Exception
        Try
            If PulseNumber.Value - 1 >= PulseNumber.Minimum Then
                PulseNumber.Value = PulseNumber.Value - 1
            Else
                PulseNumber.Value = PulseNumber.Minimum
            End If
            Me.Update()
        Catch ex

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors CountDownOne: steps forward and clamps at the maximum, so at 40 of 40 the value
    ''' stays 40.
    ''' </summary>
    Private Sub CountUpOne()
        Dim ex As Exception
        Try
            If PulseNumber.Value + 1 <= PulseNumber.Maximum Then
                PulseNumber.Value = PulseNumber.Value + 1
            Else
                PulseNumber.Value = PulseNumber.Maximum
            End If
            Me.Update()
        Catch ex

        End Try
    End Sub
    ''' <summary>
    ''' Acts the same as the next-pulse button.
    ''' </summary>
    Private Sub ShapeLed7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShapeLed7.Click
        CountUpOne()
    End Sub

    Private Sub NextPlsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextPlsBtn.Click
        CountUpOne()
    End Sub

    ''' <summary>
    ''' Shows the manual frequency control and label only while the box is checked. The check state
    ''' goes into the flag at once, before Plot is clicked.
    ''' </summary>
    Private Sub FreqOverrideBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOverrideBtn.Click

        If FreqOverrideBtn.Checked Then
            FreqSetCtl.Visible = True
            FreqSetManLbl.Visible = True
            b_FreqOverRide = True
        Else
            FreqSetCtl.Visible = False
            FreqSetManLbl.Visible = False
            b_FreqOverRide = False
        End If

    End Sub

End Class
