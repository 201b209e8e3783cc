' A dialog for setting up to three pulse-measurement plots and reporting the choices to its owner.
' The caller sets iChannel, iCount1 and iCount2, then calls InitializePlotForm to reset the
' selectors, pulse-number ranges and flags. While the form is open, the checkbox, selector and
' override handlers enable or show each plot's controls and keep the active and override flags in
' step. PlotBtn_Click copies every control into the private fields and raises GeneratePlot.
' Listeners then read the read-only properties, which hold the values from the last click rather
' than live control values.
Imports System
Imports System.Array
Imports System.Math
Imports System.Drawing.SystemIcons
Imports System.ComponentModel

Public Class PulseCompare

    ''' <summary>
    ''' i_Channel picks the count that bounds all three pulse selectors: 1 selects i_Count1, and any
    ''' other value selects i_Count2. All three must be set before InitializePlotForm runs.
    ''' </summary>
    Private i_Channel, i_Count1, i_Count2 As Integer
    ''' <summary>
    ''' These flags change live through the checkbox handlers and are read again from the checkboxes
    ''' in PlotBtn_Click, so after a click they always match the boxes.
    ''' </summary>
    Private b_Meas1Active, b_Meas2Active, b_Meas3Active As Boolean
    ''' <summary>
    ''' Fields ending in 1, 2 or 3 belong to plot 1, 2 or 3. The selection, pulse and edge-point
    ''' fields are assigned only in PlotBtn_Click, so they stay at 0 until the first click.
    ''' </summary>
    Private i_MeasSelect1, i_SelectedPulse1, i_PulseEdgePoints1 As Integer
    ''' <summary>
    ''' PlotBtn_Click copies the frequency even when override is off, so consumers should check
    ''' bFreqOverRide1 before using it.
    ''' </summary>
    Private d_PhaseFrequency1 As Double
    Private b_FreqOverRide1 As Boolean
    Private i_MeasSelect2, i_SelectedPulse2, i_PulseEdgePoints2 As Integer
    Private d_PhaseFrequency2 As Double
    Private b_FreqOverRide2 As Boolean
    Private i_MeasSelect3, i_SelectedPulse3, i_PulseEdgePoints3 As Integer
    Private d_PhaseFrequency3 As Double
    Private b_FreqOverRide3 As Boolean

    ''' <summary>
    ''' These setters are write-only inputs; InitializePlotForm reads them when it sizes the pulse
    ''' selectors.
    ''' </summary>
    Public WriteOnly Property iChannel() As Integer
        Set(ByVal Value As Integer)
            i_Channel = Value
        End Set
    End Property

    Public WriteOnly Property iCount1() As Integer
        Set(ByVal Value As Integer)
            i_Count1 = Value
        End Set
    End Property

    Public WriteOnly Property iCount2() As Integer
        Set(ByVal Value As Integer)
            i_Count2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Each getter returns the value captured at the last Plot click, or the field default (0 or
    ''' False) if Plot has not been clicked yet.
    ''' </summary>
    Public ReadOnly Property iMeasSelect1() As Integer
        Get
            iMeasSelect1 = i_MeasSelect1
        End Get
    End Property

    Public ReadOnly Property iSelectedPulse1() As Integer
        Get
            iSelectedPulse1 = i_SelectedPulse1
        End Get
    End Property

    Public ReadOnly Property dPhaseFrequency1() As Double
        Get
            dPhaseFrequency1 = d_PhaseFrequency1
        End Get
    End Property

    Public ReadOnly Property iPulseEdgePoints1() As Integer
        Get
            iPulseEdgePoints1 = i_PulseEdgePoints1
        End Get
    End Property

    Public ReadOnly Property bFreqOverRide1() As Boolean
        Get
            bFreqOverRide1 = b_FreqOverRide1
        End Get
    End Property

    Public ReadOnly Property iMeasSelect2() As Integer
        Get
            iMeasSelect2 = i_MeasSelect2
        End Get
    End Property

    Public ReadOnly Property iSelectedPulse2() As Integer
        Get
            iSelectedPulse2 = i_SelectedPulse2
        End Get
    End Property

    Public ReadOnly Property dPhaseFrequency2() As Double
        Get
            dPhaseFrequency2 = d_PhaseFrequency2
        End Get
    End Property

    Public ReadOnly Property iPulseEdgePoints2() As Integer
        Get
            iPulseEdgePoints2 = i_PulseEdgePoints2
        End Get
    End Property

    Public ReadOnly Property bFreqOverRide2() As Boolean
        Get
            bFreqOverRide2 = b_FreqOverRide2
        End Get
    End Property

    Public ReadOnly Property iMeasSelect3() As Integer
        Get
            iMeasSelect3 = i_MeasSelect3
        End Get
    End Property

    Public ReadOnly Property iSelectedPulse3() As Integer
        Get
            iSelectedPulse3 = i_SelectedPulse3
        End Get
    End Property

    Public ReadOnly Property dPhaseFrequency3() As Double
        Get
            dPhaseFrequency3 = d_PhaseFrequency3
        End Get
    End Property

    Public ReadOnly Property iPulseEdgePoints3() As Integer
        Get
            iPulseEdgePoints3 = i_PulseEdgePoints3
        End Get
    End Property

    Public ReadOnly Property bFreqOverRide3() As Boolean
        Get
            bFreqOverRide3 = b_FreqOverRide3
        End Get
    End Property

    Public ReadOnly Property bMeas1Active() As Boolean
        Get
            bMeas1Active = b_Meas1Active
        End Get
    End Property

    Public ReadOnly Property bMeas2Active() As Boolean
        Get
            bMeas2Active = b_Meas2Active
        End Get
    End Property

    Public ReadOnly Property bMeas3Active() As Boolean
        Get
            bMeas3Active = b_Meas3Active
        End Get
    End Property

    ''' <summary>
    ''' Only PhaseBox1 is hidden here; it stays hidden until the first selector moves to index 3.
    ''' </summary>
    Private Sub PulseCompare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PhaseBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Call this after the channel and counts are set and before showing the form. It restores
    ''' every selector to its first entry and clears all override and active flags.
    ''' </summary>
    Public Sub InitializePlotForm()
        DisplaySelectPlot.SelectedIndex = 0
        DisplaySelectPlot2.SelectedIndex = 0
        DisplaySelectPlot3.SelectedIndex = 0

        PulseNumber.Minimum = 1
        PulseNumber2.Minimum = 1
        PulseNumber3.Minimum = 1

        ' For example, with channel 2 and i_Count2 = 40, each pulse selector ranges from 1 to 40
        ' and starts at 1.
        If i_Channel = 1 Then
            PulseNumber.Maximum = i_Count1
            PulseNumber2.Maximum = i_Count1
            PulseNumber3.Maximum = i_Count1
        Else
            PulseNumber.Maximum = i_Count2
            PulseNumber2.Maximum = i_Count2
            PulseNumber3.Maximum = i_Count2
        End If
        ' Each selector starts at the first pulse, whatever was chosen in a previous session.
        PulseNumber.Value = PulseNumber.Minimum
        PulseNumber2.Value = PulseNumber2.Minimum
        PulseNumber3.Value = PulseNumber3.Minimum

        b_FreqOverRide1 = False
        b_FreqOverRide2 = False
        b_FreqOverRide3 = False

        b_Meas1Active = False
        b_Meas2Active = False
        b_Meas3Active = False

        ' Only plot 1's group is re-enabled here; groups 2 and 3 keep whatever state their
        ' checkboxes last set.
        GroupBoxPlot1.Enabled = True
        PhaseBox1.Enabled = True
        GroupBoxPlot1.Visible = True

    End Sub

    ''' <summary>
    ''' Both this handler and SelectedIndexChanged apply the same rule: index 3 shows the phase box,
    ''' and any other index hides it.
    ''' </summary>
    Private Sub DisplaySelectPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot.Click
        If DisplaySelectPlot.SelectedIndex = 3 Then
            PhaseBox1.Visible = True
        Else
            PhaseBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' All fields are assigned before the event is raised, so handlers see one consistent set of
    ''' values. Decimal control values are narrowed to Integer or Double by implicit conversion;
    ''' integer narrowing rounds to nearest, with ties to even.
    ''' </summary>
    Private Sub PlotBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotBtn.Click
        b_Meas1Active = Plot1CheckBox.Checked
        b_Meas2Active = Plot2CheckBox.Checked
        b_Meas3Active = Plot3CheckBox.Checked
        i_MeasSelect1 = DisplaySelectPlot.SelectedIndex
        d_PhaseFrequency1 = FreqSetCtl.Value
        i_SelectedPulse1 = PulseNumber.Value
        i_PulseEdgePoints1 = EdgePointCtl.Value
        b_FreqOverRide1 = FreqOverrideBtn.Checked
        i_MeasSelect2 = DisplaySelectPlot2.SelectedIndex
        d_PhaseFrequency2 = FreqSetCtl2.Value
        i_SelectedPulse2 = PulseNumber2.Value
        i_PulseEdgePoints2 = EdgePointCtl2.Value
        b_FreqOverRide2 = FreqOverrideBtn2.Checked
        i_MeasSelect3 = DisplaySelectPlot3.SelectedIndex
        d_PhaseFrequency3 = FreqSetCtl3.Value
        i_SelectedPulse3 = PulseNumber3.Value
        i_PulseEdgePoints3 = EdgePointCtl3.Value
        b_FreqOverRide3 = FreqOverrideBtn3.Checked

        ' Subscribers run synchronously before this handler returns; if none are attached, nothing
        ' happens.
        RaiseEvent GeneratePlot()
    End Sub

    Private Sub DisplaySelectPlot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot.SelectedIndexChanged
        If DisplaySelectPlot.SelectedIndex = 3 Then
            PhaseBox1.Visible = True
        Else
            PhaseBox1.Visible = False
        End If
    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Neither this handler nor PrevPlsBtn_Click has a Handles clause, so each runs only if wired
    ''' to an event by other means. Both step plot 1's pulse selector back by one.
    ''' </summary>
    Private Sub ShapeLed8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CountDownOne()
    End Sub

    Private Sub PrevPlsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CountDownOne()
    End Sub

    ''' <summary>
    ''' Moves plot 1's pulse number down by one, clamped to the minimum: 5 becomes 4, while 1 stays
    ''' 1 when the minimum is 1. Update repaints at once, and any exception is swallowed so the form
    ''' stays open.
    ''' </summary>
    Private Sub CountDownOne()
        Try
            If (PulseNumber.Value - 1) >= PulseNumber.Minimum Then
                PulseNumber.Value = PulseNumber.Value - 1
            Else
                PulseNumber.Value = PulseNumber.Minimum
            End If

            Me.Update()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of CountDownOne, clamped to the maximum: with a maximum of 40, 39 becomes 40 and
    ''' 40 stays 40.
    ''' </summary>
    Private Sub CountUpOne()
        Try
            If (PulseNumber.Value + 1) <= PulseNumber.Maximum Then
                PulseNumber.Value = PulseNumber.Value + 1
            Else
                PulseNumber.Value = PulseNumber.Maximum
            End If
            Me.Update()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unchecking disables the group but does not hide it, and its values are still copied by
    ''' PlotBtn_Click; only the active flag marks the plot as off.
    ''' </summary>
    Private Sub Plot1CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot1CheckBox.CheckedChanged
        If Plot1CheckBox.Checked = True Then
            GroupBoxPlot1.Enabled = True
            PhaseBox1.Enabled = True
            b_Meas1Active = True
        Else
            GroupBoxPlot1.Enabled = False
            PhaseBox1.Enabled = False
            b_Meas1Active = False
        End If
    End Sub

    Private Sub Plot2CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot2CheckBox.CheckedChanged
        If Plot2CheckBox.Checked = True Then
            GroupBoxPlot2.Enabled = True
            PhaseBox2.Enabled = True
            b_Meas2Active = True
        Else
            GroupBoxPlot2.Enabled = False
            PhaseBox2.Enabled = False
            b_Meas2Active = False
        End If
    End Sub

    Private Sub Plot3CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot3CheckBox.CheckedChanged
        If Plot3CheckBox.Checked = True Then
            GroupBoxPlot3.Enabled = True
            PhaseBox3.Enabled = True
            b_Meas3Active = True
        Else
            GroupBoxPlot3.Enabled = False
            PhaseBox3.Enabled = False
            b_Meas3Active = False
        End If
    End Sub

    ''' <summary>
    ''' Plots 2 and 3 react only to SelectedIndexChanged, not Click, using the same index-3 rule as
    ''' plot 1.
    ''' </summary>
    Private Sub DisplaySelectPlot2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot2.SelectedIndexChanged
        If DisplaySelectPlot2.SelectedIndex = 3 Then
            PhaseBox2.Visible = True
        Else
            PhaseBox2.Visible = False
        End If
    End Sub

    Private Sub DisplaySelectPlot3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplaySelectPlot3.SelectedIndexChanged
        If DisplaySelectPlot3.SelectedIndex = 3 Then
            PhaseBox3.Visible = True
        Else
            PhaseBox3.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The manual frequency control and its label are shown only while override is checked. The
    ''' flag mirrors the check state and is re-read at the Plot click.
    ''' </summary>
    Private Sub FreqOverrideBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOverrideBtn.CheckedChanged
        If FreqOverrideBtn.Checked Then
            FreqSetCtl.Visible = True
            FreqSetManLbl.Visible = True
            b_FreqOverRide1 = True
        Else
            FreqSetCtl.Visible = False
            FreqSetManLbl.Visible = False
            b_FreqOverRide1 = False
        End If
    End Sub

    Private Sub FreqOverrideBtn2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOverrideBtn2.CheckedChanged
        If FreqOverrideBtn2.Checked Then
            FreqSetCtl2.Visible = True
            FreqSetManLbl2.Visible = True
            b_FreqOverRide2 = True
        Else
            FreqSetCtl2.Visible = False
            FreqSetManLbl2.Visible = False
            b_FreqOverRide2 = False
        End If
    End Sub

    Private Sub FreqOverrideBtn3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOverrideBtn3.CheckedChanged
        If FreqOverrideBtn3.Checked Then
            FreqSetCtl3.Visible = True
            FreqSetManLbl3.Visible = True
            b_FreqOverRide3 = True
        Else
            FreqSetCtl3.Visible = False
            FreqSetManLbl3.Visible = False
            b_FreqOverRide3 = False
        End If
    End Sub

    ''' <summary>
    ''' The event carries no arguments; subscribers pull the captured settings through the read-only
    ''' properties.
    ''' </summary>
    Public Event GeneratePlot()
End Class
