''' <summary>
''' A dialog form where the user picks up to three measurements to plot, and for each one a
''' parameter from a list, a source channel and a histogram bin spacing. The caller sets the two
''' channel flags before the form loads, and Load uses them to enable or disable each channel's
''' radio buttons and to set the defaults. PlotBtn_Click copies the control states into the private
''' fields, turning each list index into a parameter code through FindDataSource, and only then
''' raises GeneratePlot. Handlers of that event can therefore read a consistent set of values
''' through the read-only properties. The checkbox handlers keep each plot's group box and its
''' active flag in step with the checkbox.
''' </summary>
Public Class ParameterCompareSelect
    ''' <summary>
    ''' These flags are only read in Load, so they must be set before the form is shown to affect
    ''' the radio buttons.
    ''' </summary>
    Private b_Channel1Active As Boolean
    Private b_Channel2Active As Boolean

    Private b_Meas1Active As Boolean
    Private b_Meas2Active As Boolean
    Private b_Meas3Active As Boolean

    ''' <summary>
    ''' Each holds 1 or 2. It is written only for measurements that are active when Plot is clicked,
    ''' so an inactive measurement keeps its earlier value, which is 0 before any click.
    ''' </summary>
    Private i_ChanForMeas1 As Integer
    Private i_ChanForMeas2 As Integer
    Private i_ChanForMeas3 As Integer

    ''' <summary>
    ''' These hold the codes returned by FindDataSource, not the list positions.
    ''' </summary>
    Private i_Parameter1 As Integer
    Private i_Parameter2 As Integer
    Private i_Parameter3 As Integer

    ''' <summary>
    ''' PlotBtn_Click always sets this to False, so callers reading bHistogramEnable after a plot
    ''' always get False.
    ''' </summary>
    Private b_HistogramEnable As Boolean
    Private d_HistogramSpacing1 As Double
    Private d_HistogramSpacing2 As Double
    Private d_HistogramSpacing3 As Double

    Private s_MeasurementName1 As String
    Private s_MeasurementName2 As String
    Private s_MeasurementName3 As String


    ''' <summary>
    ''' The event carries no arguments, so handlers must pull the selections from the properties.
    ''' </summary>
    Event GeneratePlot()

    ''' <summary>
    ''' Write-only, because it is an input the caller sets before loading rather than a result to
    ''' read back.
    ''' </summary>
    Public WriteOnly Property bChannel1Active() As Boolean
        Set(ByVal value As Boolean)
            b_Channel1Active = value
        End Set
    End Property

    Public WriteOnly Property bChannel2Active() As Boolean
        Set(ByVal value As Boolean)
            b_Channel2Active = value
        End Set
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

    Public ReadOnly Property iChanForMeas1() As Integer
        Get
            iChanForMeas1 = i_ChanForMeas1
        End Get
    End Property
    Public ReadOnly Property iChanForMeas2() As Integer
        Get
            iChanForMeas2 = i_ChanForMeas2
        End Get
    End Property
    Public ReadOnly Property iChanForMeas3() As Integer
        Get
            iChanForMeas3 = i_ChanForMeas3
        End Get
    End Property

    Public ReadOnly Property iParameter1() As Integer
        Get
            iParameter1 = i_Parameter1
        End Get
    End Property
    Public ReadOnly Property iParameter2() As Integer
        Get
            iParameter2 = i_Parameter2
        End Get
    End Property
    Public ReadOnly Property iParameter3() As Integer
        Get
            iParameter3 = i_Parameter3
        End Get
    End Property
    Public ReadOnly Property bHistogramEnable() As Boolean
        Get
            bHistogramEnable = b_HistogramEnable
        End Get
    End Property
    Public ReadOnly Property dHistogramSpacing1() As Double
        Get
            dHistogramSpacing1 = d_HistogramSpacing1
        End Get
    End Property
    Public ReadOnly Property dHistogramSpacing2() As Double
        Get
            dHistogramSpacing2 = d_HistogramSpacing2
        End Get
    End Property
    Public ReadOnly Property dHistogramSpacing3() As Double
        Get
            dHistogramSpacing3 = d_HistogramSpacing3
        End Get
    End Property


    Public ReadOnly Property sMeasurementName1() As String
        Get
            sMeasurementName1 = s_MeasurementName1
        End Get
    End Property
    Public ReadOnly Property sMeasurementName2() As String
        Get
            sMeasurementName2 = s_MeasurementName2
        End Get
    End Property
    Public ReadOnly Property sMeasurementName3() As String
        Get
            sMeasurementName3 = s_MeasurementName3
        End Get
    End Property

    ''' <summary>
    ''' Turns each channel's three radio buttons on or off together, then sets the defaults.
    ''' </summary>
    Private Sub ParameterCompareSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If b_Channel1Active = True Then
            CH1ButtonA.Enabled = True
            CH1ButtonB.Enabled = True
            CH1ButtonC.Enabled = True
        Else
            CH1ButtonA.Enabled = False
            CH1ButtonB.Enabled = False
            CH1ButtonC.Enabled = False

        End If

        If b_Channel2Active = True Then
            CH2ButtonA.Enabled = True
            CH2ButtonB.Enabled = True
            CH2ButtonC.Enabled = True
        Else
            CH2ButtonA.Enabled = False
            CH2ButtonB.Enabled = False
            CH2ButtonC.Enabled = False

        End If

        'Set default states
        Plot1CheckBox.Checked = True
        ' Changing Checked here raises the CheckedChanged handlers, but only if the value actually
        ' changes, so the group box states follow these defaults.
        Plot2CheckBox.Checked = False
        Plot3CheckBox.Checked = False
        ' Each box starts on its first item, which FindDataSource maps to code 2.
        ParameterBox1.SelectedIndex = 0
        ParameterBox2.SelectedIndex = 0
        ParameterBox3.SelectedIndex = 0

    End Sub

    Private Sub PlotBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotBtn.Click

        Dim Plot1Para As String
        Dim Plot2Para As String
        Dim Plot3Para As String
        Dim iDataSource1 As Integer
        Dim iDataSource2 As Integer
        Dim iDataSource3 As Integer

        ' The flags are read again from the checkboxes so that the captured state matches the
        ' screen at the moment of the click.
        b_Meas1Active = Plot1CheckBox.Checked
        b_Meas2Active = Plot2CheckBox.Checked
        b_Meas3Active = Plot3CheckBox.Checked
        'Force Histogram to always false
        b_HistogramEnable = False

        ' The zero start matters because FindDataSource assigns nothing for indexes outside 0 to
        ' 13, such as -1 when nothing is selected, so such a box yields code 0.
        iDataSource1 = 0
        iDataSource2 = 0
        iDataSource3 = 0

        ' The item text itself becomes the measurement name that is exposed to the caller.
        Plot1Para = ParameterBox1.SelectedItem
        Plot2Para = ParameterBox2.SelectedItem
        Plot3Para = ParameterBox3.SelectedItem

        ' Each code comes back through the ByRef argument.
        FindDataSource(ParameterBox1.SelectedIndex, iDataSource1)
        FindDataSource(ParameterBox2.SelectedIndex, iDataSource2)
        FindDataSource(ParameterBox3.SelectedIndex, iDataSource3)

        i_Parameter1 = iDataSource1
        i_Parameter2 = iDataSource2
        i_Parameter3 = iDataSource3

        s_MeasurementName1 = Plot1Para
        s_MeasurementName2 = Plot2Para
        s_MeasurementName3 = Plot3Para

        'Find Histogram Bin Spacing
        d_HistogramSpacing1 = HistBinCtl1.Value
        ' The spacings are captured even though the histogram flag is forced off.
        d_HistogramSpacing2 = HistBinCtl2.Value
        d_HistogramSpacing3 = HistBinCtl3.Value

        ' The channel is 1 only when the CH1 button is checked and 2 otherwise. That includes the
        ' case where neither button is checked, for example when both channel groups were disabled
        ' in Load.
        If b_Meas1Active Then
            If CH1ButtonA.Checked = True Then
                i_ChanForMeas1 = 1
            Else
                i_ChanForMeas1 = 2
            End If
        End If
        If b_Meas2Active Then
            If CH1ButtonB.Checked = True Then
                i_ChanForMeas2 = 1
            Else
                i_ChanForMeas2 = 2
            End If
        End If
        If b_Meas3Active Then
            If CH1ButtonC.Checked = True Then
                i_ChanForMeas3 = 1
            Else
                i_ChanForMeas3 = 2
            End If
        End If

        ' The event is raised last, after every field has been written, so handlers never see a
        ' half-updated selection.
        RaiseEvent GeneratePlot()

    End Sub

    ''' <summary>
    ''' Converts a list position into a parameter code through a fixed table. For example, index 3
    ''' gives code 6 and index 8 gives code 5. Any other index leaves iDataSource unchanged, so the
    ''' caller's starting value stands.
    ''' </summary>
    Private Sub FindDataSource(ByVal iInput As Integer, ByRef iDataSource As Integer)

        Select Case iInput

            Case 0
                iDataSource = 2     'Pulse Width
            Case 1
                iDataSource = 1     'Pulse Repetition Interval
            Case 2
                iDataSource = 3     'Pulse Repetition Frequency
            Case 3
                iDataSource = 6     'Frequency Average
            Case 4
                iDataSource = 7     'Frequency Start
            Case 5
                iDataSource = 8     'Frequency Stop
            Case 6
                iDataSource = 11    'Frequency Sweep Rate
            Case 7
                iDataSource = 9     'Frequency Deviation
            Case 8
                iDataSource = 5     'Amplitude Peak
            Case 9
                iDataSource = 14    'Amplitude Start
            Case 10
                iDataSource = 15    'Amplitude Stop
            Case 11
                iDataSource = 10    'Amplitude Droop
            Case 12
                iDataSource = 12    'Pulse Rise Time
            Case 13
                iDataSource = 13    'Pulse Fall Time
        End Select

    End Sub

    ''' <summary>
    ''' Closing the form raises no event, so the caller's plot state is left as it was after the
    ''' last Plot click.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The flag is set here as well as at the Plot click, so bMeas1Active reflects the checkbox
    ''' even before Plot is pressed.
    ''' </summary>
    Private Sub Plot1CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot1CheckBox.CheckedChanged
        If Plot1CheckBox.Checked = True Then
            GroupBoxPlot1.Enabled = True
            b_Meas1Active = True
        Else
            GroupBoxPlot1.Enabled = False
            b_Meas1Active = False
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as plot 1, but for the second measurement's group box and flag.
    ''' </summary>
    Private Sub Plot2CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot2CheckBox.CheckedChanged
        If Plot2CheckBox.Checked = True Then
            GroupBoxPlot2.Enabled = True
            b_Meas2Active = True
        Else
            GroupBoxPlot2.Enabled = False
            b_Meas2Active = False
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as plot 1, but for the third measurement's group box and flag.
    ''' </summary>
    Private Sub Plot3CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Plot3CheckBox.CheckedChanged
        If Plot3CheckBox.Checked = True Then
            GroupBoxPlot3.Enabled = True
            b_Meas3Active = True
        Else
            GroupBoxPlot3.Enabled = False
            b_Meas3Active = False
        End If
    End Sub

End Class
