''' <summary>
''' A user control with three search-criterion rows, each holding an enable checkbox, a parameter
''' list, an operator list, two value boxes and unit options. The checkbox and list handlers keep
''' each row's inputs consistent: operator and values are reset on toggle, the unit follows the
''' chosen parameter, and the second value box is enabled only for one operator. Clicking Search
''' copies every checked row into protected fields, scaled by its unit, and raises
''' SearchCriteriaUpdated. The read-only properties expose those fields, so a host should read them
''' from its handler for that event.
''' </summary>
Public Class SearchControlsCW

#Region " Declarations for Events and Properties "

    ''' <summary>
    ''' Raised only when all three rows were read and converted without an exception, so handlers
    ''' see a complete set of fields.
    ''' </summary>
    Public Event SearchCriteriaUpdated()

    ''' <summary>
    ''' Each flag mirrors its row's checkbox as of the last Search click, and tells a consumer
    ''' whether that row's parameter, operator and values mean anything.
    ''' </summary>
    Protected b_Criteria1 As Boolean
    Protected b_Criteria2 As Boolean
    Protected b_Criteria3 As Boolean

    ''' <summary>
    ''' Parameter and operator fields hold raw SelectedIndex values from the lists, with no mapping
    ''' applied.
    ''' </summary>
    Protected i_Parameter1 As Integer
    Protected i_Parameter2 As Integer
    Protected i_Parameter3 As Integer
    Protected i_Operator1 As Integer
    Protected i_Operator2 As Integer
    Protected i_Operator3 As Integer

    ''' <summary>
    ''' Values stored after unit scaling; the B value is parsed and stored even when the operator
    ''' does not use it.
    ''' </summary>
    Protected d_Val1A As Double
    Protected d_Val1B As Double
    Protected d_Val2A As Double
    Protected d_Val2B As Double
    Protected d_Val3A As Double
    Protected d_Val3B As Double

    ''' <summary>
    ''' These properties change only in SearchBtn_Click. A row's values stay at 0 until its first
    ''' search, and unchecking a row does not clear them, so check the matching bCriteria flag
    ''' first.
    ''' </summary>
    Public ReadOnly Property dVal1A() As Double
        Get
            Return d_Val1A
        End Get
    End Property

    Public ReadOnly Property dVal1B() As Double
        Get
            Return d_Val1B
        End Get
    End Property

    Public ReadOnly Property dVal2A() As Double
        Get
            Return d_Val2A
        End Get
    End Property

    Public ReadOnly Property dVal2B() As Double
        Get
            Return d_Val2B
        End Get
    End Property

    Public ReadOnly Property dVal3A() As Double
        Get
            Return d_Val3A
        End Get
    End Property

    Public ReadOnly Property dVal3B() As Double
        Get
            Return d_Val3B
        End Get
    End Property

    Public ReadOnly Property iOperator1() As Integer
        Get
            Return i_Operator1
        End Get
    End Property

    Public ReadOnly Property iOperator2() As Integer
        Get
            Return i_Operator2
        End Get
    End Property

    Public ReadOnly Property iOperator3() As Integer
        Get
            Return i_Operator3
        End Get
    End Property

    Public ReadOnly Property iParameter1() As Integer
        Get
            Return i_Parameter1
        End Get
    End Property

    Public ReadOnly Property iParameter2() As Integer
        Get
            Return i_Parameter2
        End Get
    End Property

    Public ReadOnly Property iParameter3() As Integer
        Get
            Return i_Parameter3
        End Get
    End Property

    Public ReadOnly Property bCriteria1() As Boolean
        Get
            Return b_Criteria1
        End Get
    End Property

    Public ReadOnly Property bCriteria2() As Boolean
        Get
            Return b_Criteria2
        End Get
    End Property

    Public ReadOnly Property bCriteria3() As Boolean
        Get
            Return b_Criteria3
        End Get
    End Property

#End Region

#Region " Functions and Subs "

    ''' <summary>
    ''' Setting index 0 fires each parameter list's change handler if no item was selected before,
    ''' so every row starts with its unit E option checked.
    ''' </summary>
    Private Sub SearchControlsCW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Parameter1.SelectedIndex = 0
        Parameter2.SelectedIndex = 0
        Parameter3.SelectedIndex = 0

        Criteria1.Enabled = True
        Criteria2.Enabled = True
        Criteria3.Enabled = True

    End Sub

    ''' <summary>
    ''' Both branches reset the operator to index 0 and the boxes to "1" and "2". If the operator
    ''' was at index 4, that reset fires SelectVal1_SelectedIndexChanged and disables Val1B, so
    ''' Val1B always ends disabled. Units1 stays disabled in both branches, so the unit follows the
    ''' chosen parameter.
    ''' </summary>
    Private Sub Criteria1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria1.CheckedChanged
        If Criteria1.Checked Then
            Parameter1.Enabled = True
            SelectVal1.Enabled = True
            Val1A.Enabled = True
            SelectVal1.SelectedIndex = 0
            Units1.Enabled = False
            Val1A.Text = 1.0
            Val1B.Text = 2.0
        Else
            Parameter1.Enabled = False
            SelectVal1.Enabled = False
            Val1A.Enabled = False
            SelectVal1.SelectedIndex = 0
            Units1.Enabled = False
            Val1A.Text = 1.0
            Val1B.Text = 2.0
        End If
    End Sub

    ''' <summary>
    ''' Same reset and enable pattern as row 1, for row 2's controls.
    ''' </summary>
    Private Sub Criteria2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria2.CheckedChanged
        If Criteria2.Checked Then
            Parameter2.Enabled = True
            SelectVal2.Enabled = True
            Val2A.Enabled = True
            SelectVal2.SelectedIndex = 0
            Units2.Enabled = False
            Val2A.Text = 1.0
            Val2B.Text = 2.0
        Else
            Parameter2.Enabled = False
            SelectVal2.Enabled = False
            Val2A.Enabled = False
            SelectVal2.SelectedIndex = 0
            Units2.Enabled = False
            Val2A.Text = 1.0
            Val2B.Text = 2.0
        End If
    End Sub

    ''' <summary>
    ''' Same reset and enable pattern as row 1, for row 3's controls.
    ''' </summary>
    Private Sub Criteria3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria3.CheckedChanged
        If Criteria3.Checked Then
            Parameter3.Enabled = True
            SelectVal3.Enabled = True
            Val3A.Enabled = True
            SelectVal3.SelectedIndex = 0
            Units3.Enabled = False
            Val3A.Text = 1.0
            Val3B.Text = 2.0
        Else
            Parameter3.Enabled = False
            SelectVal3.Enabled = False
            Val3A.Enabled = False
            SelectVal3.SelectedIndex = 0
            Units3.Enabled = False
            Val3A.Text = 1.0
            Val3B.Text = 2.0
        End If
    End Sub

    ''' <summary>
    ''' Index 0 selects unit E, indexes 1 to 3 select unit A, and any higher index selects unit C.
    ''' At search time A scales by 0.000001: with parameter index 2 and 5 typed, 0.000005 is stored.
    ''' </summary>
    Private Sub Parameter1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter1.SelectedIndexChanged
        Select Case Parameter1.SelectedIndex
            Case 0
                Unit1E.Checked = True
            Case 1, 2, 3
                Unit1A.Checked = True
            Case Else
                Unit1C.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Same parameter-to-unit mapping as row 1.
    ''' </summary>
    Private Sub Parameter2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter2.SelectedIndexChanged
        Select Case Parameter2.SelectedIndex
            Case 0
                Unit2E.Checked = True
            Case 1, 2, 3
                Unit2A.Checked = True
            Case Else
                Unit2C.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Same parameter-to-unit mapping as row 1.
    ''' </summary>
    Private Sub Parameter3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter3.SelectedIndexChanged
        Select Case Parameter3.SelectedIndex
            Case 0
                Unit3E.Checked = True
            Case 1, 2, 3
                Unit3A.Checked = True
            Case Else
                Unit3C.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Only operator index 4 uses a second value, so Val1B is editable only then.
    ''' </summary>
    Private Sub SelectVal1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal1.SelectedIndexChanged
        If SelectVal1.SelectedIndex = 4 Then
            'Operator = between
            Val1B.Enabled = True
        Else
            Val1B.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as row 1: only operator index 4 enables Val2B.
    ''' </summary>
    Private Sub SelectVal2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal2.SelectedIndexChanged
        If SelectVal2.SelectedIndex = 4 Then
            'Operator = between
            Val2B.Enabled = True
        Else
            Val2B.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as row 1: only operator index 4 enables Val3B.
    ''' </summary>
    Private Sub SelectVal3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal3.SelectedIndexChanged
        If SelectVal3.SelectedIndex = 4 Then
            'Operator = between
            Val3B.Enabled = True
        Else
            Val3B.Enabled = False
        End If
    End Sub

    Private Sub SearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBtn.Click
        Try
            Dim multi As Integer = 0

            'Criteria 1 - Parameter, Operator, Value 1A, Value 1B
            If Criteria1.Checked = True Then
                b_Criteria1 = True

                i_Operator1 = SelectVal1.SelectedIndex
                i_Parameter1 = Parameter1.SelectedIndex

                ' Starts at 1.0, so if no unit option is checked the typed values pass through
                ' unscaled; among A, C and E only A changes the value.
                Dim multiplier1 As Double = 1.0
                If Unit1A.Checked = True Then multiplier1 = 0.000001
                If Unit1C.Checked = True Then multiplier1 = 1.0
                If Unit1E.Checked = True Then multiplier1 = 1.0

                ' CDbl parses with the current culture. Text that is not numeric throws, which
                ' jumps to the Catch below and skips the rest of the rows and the event.
                d_Val1A = CDbl(Val1A.Text) * multiplier1
                d_Val1B = CDbl(Val1B.Text) * multiplier1
            Else
                ' Only the flag is cleared; the row's last operator, parameter and values are
                ' kept.
                b_Criteria1 = False
            End If

            'Criteria 2 - Parameter, Operator, Value 2A, Value 2B
            If Criteria2.Checked = True Then
                b_Criteria2 = True

                i_Operator2 = SelectVal2.SelectedIndex
                i_Parameter2 = Parameter2.SelectedIndex

                Dim multiplier2 As Double = 1.0
                ' Same unit scaling as row 1: unit A gives 0.000001, the others 1.0.
                If Unit2A.Checked = True Then multiplier2 = 0.000001
                If Unit2C.Checked = True Then multiplier2 = 1.0
                If Unit2E.Checked = True Then multiplier2 = 1.0

                d_Val2A = CDbl(Val2A.Text) * multiplier2
                d_Val2B = CDbl(Val2B.Text) * multiplier2
            Else
                b_Criteria2 = False
            End If

            'Criteria 3 - Parameter, Operator, Value 3A, Value 3B
            If Criteria3.Checked = True Then
                b_Criteria3 = True

                i_Operator3 = SelectVal3.SelectedIndex
                i_Parameter3 = Parameter3.SelectedIndex

                Dim multiplier3 As Double = 1.0
                ' Same unit scaling as row 1: unit A gives 0.000001, the others 1.0.
                If Unit3A.Checked = True Then multiplier3 = 0.000001
                If Unit3C.Checked = True Then multiplier3 = 1.0
                If Unit3E.Checked = True Then multiplier3 = 1.0

                d_Val3A = CDbl(Val3A.Text) * multiplier3
                d_Val3B = CDbl(Val3B.Text) * multiplier3
            Else
                b_Criteria3 = False
            End If
            ' Reached only when every checked row converted without error, after all fields have
            ' been written.
            RaiseEvent SearchCriteriaUpdated()
        Catch ex As Exception
            ' No event is raised, but the fields written before the failing row keep their new
            ' values. For example, with a good row 1 and a bad row 2, row 1's values and
            ' b_Criteria2 are already updated.
            MsgBox("Search Criteria Set Error.  Check Parameters", MsgBoxStyle.Exclamation, "Search Parameter Error")
        End Try
    End Sub

#End Region

End Class
