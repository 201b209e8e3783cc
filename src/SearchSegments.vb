''' <summary>
''' A form for choosing a pulse search parameter and criterion and showing the resulting pulse's
''' measurements. Loading sets both combo boxes to their first entry and creates an empty Pulse. A
''' search click stores both selected indexes, clears the result boxes and raises SearchSelected, so
''' a handler can read iParameter1 and iCriteria1. UpdatePulseParameterBoxes then reads oResultPulse
''' and dResultMatch and fills the boxes with the values converted to display units.
''' </summary>
Public Class SearchSegments

    Public Event SearchSelected()

    ''' <summary>
    ''' These hold the combo-box indexes captured at the last search click and stay 0 until one
    ''' happens.
    ''' </summary>
    Protected i_Parameter1 As Integer
    Protected i_Criteria1 As Integer
    Protected d_StatValue As Double

    Private o_PulseIn As Pulse

    Public ReadOnly Property iParameter1() As Integer
        Get
            Return i_Parameter1
        End Get
    End Property

    Public ReadOnly Property iCriteria1() As Integer
        Get
            Return i_Criteria1
        End Get
    End Property

    Public WriteOnly Property dStatValue() As Double
        Set(ByVal d_Value As Double)
            d_StatValue = d_Value
        End Set
    End Property

    Public Property oPulseIn() As Pulse
        Get
            Return o_PulseIn
        End Get
        Set(ByVal o_PulseIn_PARAM As Pulse)
            o_PulseIn = o_PulseIn_PARAM
        End Set
    End Property


    Private Sub SearchSegments_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Parameter1.SelectedIndex = 0
        Criteria1.SelectedIndex = 0
        ' Gives oPulseIn a non-Nothing value before any result has been shown.
        o_PulseIn = New Pulse
    End Sub

    Private Sub SearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBtn.Click
        i_Parameter1 = Parameter1.SelectedIndex
        i_Criteria1 = Criteria1.SelectedIndex
        ' Clearing here keeps the previous result from staying on screen while the new search
        ' runs.
        ClearBoxResults()
        RaiseEvent SearchSelected()

    End Sub

    Private Sub ClearBoxResults()
        BoxAmpDroop.Text = ""
        BoxAmpPk.Text = ""
        BoxAmpStart.Text = ""
        BoxAmpStop.Text = ""
        BoxFreqAvg.Text = ""
        BoxFreqDev.Text = ""
        BoxFreqExc.Text = ""
        BoxFreqStart.Text = ""
        BoxFreqStop.Text = ""
        BoxStart.Text = ""
        BoxStop.Text = ""
        BoxPRF.Text = ""
        BoxPRI.Text = ""
        BoxPulseWidth.Text = ""
        BoxPNum.Text = ""
    End Sub

    Public Sub UpdatePulseParameterBoxes()

        Dim str_Form1 As String = "#0.000000"
        Dim str_Form2 As String = "#0"

        ' The form's own pulse and statistic are overwritten on every call, so the setters only
        ' matter until the next update.
        o_PulseIn = oResultPulse
        d_StatValue = dResultMatch

        ' Criterion indexes 0 and 1 show full pulse details, and any higher index shows only the
        ' match statistic with the pulse group disabled.
        If i_Criteria1 > 1 Then
            BoxStat.Visible = True
            PulseGroupBox.Enabled = False
            ClearBoxResults()
            BoxStat.Text = Format(d_StatValue, str_Form1)
        Else
            PulseGroupBox.Enabled = True
            BoxStat.Visible = False
            ' Droop is the end amplitude minus the start amplitude, so -3 dBm and -1 dBm give
            ' -2.000000 dB.
            BoxAmpDroop.Text = Format(o_PulseIn.AmplitudeEndDetDbm - o_PulseIn.AmplitudeInitDetDbm, str_Form1) & " dB"
            BoxAmpPk.Text = Format(o_PulseIn.AmplitudeDetDbm, str_Form1) & " dBm"
            BoxAmpStart.Text = Format(o_PulseIn.AmplitudeInitDetDbm, str_Form1) & " dBm"
            BoxAmpStop.Text = Format(o_PulseIn.AmplitudeEndDetDbm, str_Form1) & " dBm"
            BoxFreqAvg.Text = Format(o_PulseIn.FrequencyMean / 1000000, str_Form1) & " MHz"
            BoxFreqDev.Text = Format((o_PulseIn.FrequencyEnd - o_PulseIn.FrequencyStart) / 1000000, str_Form1) & " MHz"
            ' Frequency change in MHz is divided by width in microseconds, so 9400 to 9410 MHz
            ' over 10e-6 s gives 1.000000 MHz/us.
            BoxFreqExc.Text = Format((o_PulseIn.FrequencyEnd / 1000000 - o_PulseIn.FrequencyStart / 1000000) / (o_PulseIn.PulseWidth * 1000000), str_Form1) & " MHz/us"
            BoxFreqStart.Text = Format(o_PulseIn.FrequencyStart / 1000000, str_Form1) & " MHz"
            BoxFreqStop.Text = Format(o_PulseIn.FrequencyEnd / 1000000, str_Form1) & " MHz"
            BoxStart.Text = Format(o_PulseIn.StartTime * 1000000, str_Form1) & " us"
            BoxStop.Text = Format(o_PulseIn.EndTime * 1000000, str_Form1) & " us"
            ' The interval is in seconds, so 0.001 shows as 1000.000000 with no unit suffix.
            BoxPRF.Text = Format(1 / o_PulseIn.PulseRepInterval, str_Form1)
            BoxPRI.Text = Format(o_PulseIn.PulseRepInterval * 1000000, str_Form1) & " us"
            BoxPulseWidth.Text = Format(o_PulseIn.PulseWidth * 1000000, str_Form1) & " us"
            BoxPNum.Text = Format(o_PulseIn.iPulseNumber, str_Form2)

        End If


    End Sub

    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

End Class
