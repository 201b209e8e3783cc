' This user control collects up to three independent search conditions, one per row. Each row has
' an enable checkbox, a parameter list, an operator list, two value boxes and a group of unit
' radio buttons. The checkbox and list handlers only set which inputs are enabled and which unit
' is selected, and nothing is stored until the search button is clicked. The click handler then
' copies each row into the protected fields, scales the typed values by the row's unit, and raises
' SearchCriteriaUpdated. Listeners should read the read-only properties inside that event, because
' before it they hold defaults or values left from an earlier click.
Option Strict On
Imports System.Windows.Forms

Public Class SearchControls


    ''' <summary>
    ''' Raised only when every checked row's value boxes parse as numbers, after all fields have
    ''' been written.
    ''' </summary>
    Public Event SearchCriteriaUpdated()

    ''' <summary>
    ''' Per-row enabled flags. Clearing a flag leaves that row's operator, parameter and values at
    ''' whatever an earlier click stored.
    ''' </summary>
    Protected b_Criteria1 As Boolean
    Protected b_Criteria2 As Boolean
    Protected b_Criteria3 As Boolean
    ''' <summary>
    ''' Selected list indices, not the item text, so callers must know the order of the items in
    ''' each list.
    ''' </summary>
    Protected i_Parameter1 As Integer
    Protected i_Parameter2 As Integer
    Protected i_Parameter3 As Integer
    ''' <summary>
    ''' Operator list indices. Index 4 is the only choice that enables the second value box, so it
    ''' is the case where both the A and B values apply.
    ''' </summary>
    Protected i_Operator1 As Integer
    Protected i_Operator2 As Integer
    Protected i_Operator3 As Integer
    ''' <summary>
    ''' Values already multiplied by the unit multiplier in SearchBtn_Click. For example, 5 typed
    ''' with Unit1A checked is stored as 0.000005.
    ''' </summary>
    Protected d_Val1A As Double
    Protected d_Val1B As Double
    Protected d_Val2A As Double
    Protected d_Val2B As Double
    Protected d_Val3A As Double
    Protected d_Val3B As Double

    ''' <summary>
    ''' These getters expose the snapshot taken by the last successful or partly completed search
    ''' click, not the live control contents.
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

    ''' <summary>
    ''' Moving each parameter list from no selection to index 0 fires its SelectedIndexChanged
    ''' handler, which checks the E unit button for that row.
    ''' </summary>
    Private Sub SearchControls_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Parameter1.SelectedIndex = 0
        Parameter2.SelectedIndex = 0
        Parameter3.SelectedIndex = 0


        Criteria1.Enabled = True
        Criteria2.Enabled = True
        Criteria3.Enabled = True

    End Sub

    ''' <summary>
    ''' Both branches reset the operator to index 0 and the values to "1" and "2", so ticking or
    ''' unticking a row discards what was typed. When the index really changes,
    ''' SelectVal1_SelectedIndexChanged runs and disables Val1B. The units group stays disabled
    ''' either way, so the unit can only follow the parameter choice.
    ''' </summary>
    Private Sub Criteria1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria1.CheckedChanged
        If Criteria1.Checked = True Then
            Parameter1.Enabled = True
            SelectVal1.Enabled = True
            Val1A.Enabled = True

            'Default to Time - uS units
            SelectVal1.SelectedIndex = 0
            Units1.Enabled = False
            Val1A.Text = CStr(1.0)
            Val1B.Text = CStr(2.0)
        Else
            Parameter1.Enabled = False
            SelectVal1.Enabled = False
            Val1A.Enabled = False

            'Default to Time - uS units
            SelectVal1.SelectedIndex = 0
            Units1.Enabled = False
            Val1A.Text = CStr(1.0)
            Val1B.Text = CStr(2.0)

        End If
    End Sub

    ''' <summary>
    ''' Picks the unit radio button implied by the parameter. For example, index 7 checks Unit1C,
    ''' which SearchBtn_Click turns into a multiplier of 1000000. An index outside 0 to 15 leaves
    ''' the previous unit checked.
    ''' </summary>
    Private Sub Parameter1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter1.SelectedIndexChanged

        Select Case Parameter1.SelectedIndex

            'Change Units based on parameter and available cases
            Case 0
                Unit1E.Checked = True

            Case 1, 2, 3
                Unit1A.Checked = True

            Case 4
                Unit1E.Checked = True

            Case 5, 6, 7, 8, 9
                Unit1C.Checked = True

            Case 10, 11, 12, 13
                Unit1D.Checked = True

            Case 14, 15
                Unit1B.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Only operator index 4 needs the second value, so Val1B is editable only then. Its text is
    ''' still parsed on search whatever its enabled state.
    ''' </summary>
    Private Sub SelectVal1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal1.SelectedIndexChanged
        If SelectVal1.SelectedIndex = 4 Then
            Val1B.Enabled = True
        Else
            Val1B.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Row 2 counterpart of Criteria1_CheckedChanged, with the same resets and the same disabled
    ''' units group.
    ''' </summary>
    Private Sub Criteria2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria2.CheckedChanged
        If Criteria2.Checked = True Then
            Parameter2.Enabled = True
            SelectVal2.Enabled = True
            Val2A.Enabled = True

            'Default to Time - uS units
            SelectVal2.SelectedIndex = 0
            Units2.Enabled = False
            Val2A.Text = CStr(1.0)
            Val2B.Text = CStr(2.0)
        Else
            Parameter2.Enabled = False
            SelectVal2.Enabled = False
            Val2A.Enabled = False

            'Default to Time - uS units
            SelectVal2.SelectedIndex = 0
            Units2.Enabled = False
            Val2A.Text = CStr(1.0)
            Val2B.Text = CStr(2.0)

        End If
    End Sub

    ''' <summary>
    ''' Same parameter-to-unit mapping as row 1, applied to the row 2 buttons.
    ''' </summary>
    Private Sub Parameter2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter2.SelectedIndexChanged

        Select Case Parameter2.SelectedIndex

            'Change Units based on parameter and available cases
            Case 0
                Unit2E.Checked = True

            Case 1, 2, 3
                Unit2A.Checked = True

            Case 4
                Unit2E.Checked = True

            Case 5, 6, 7, 8, 9
                Unit2C.Checked = True

            Case 10, 11, 12, 13
                Unit2D.Checked = True

            Case 14, 15
                Unit2B.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Enables Val2B only for operator index 4.
    ''' </summary>
    Private Sub SelectVal2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal2.SelectedIndexChanged

        If SelectVal2.SelectedIndex = 4 Then
            Val2B.Enabled = True
        Else
            Val2B.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Row 3 counterpart of Criteria1_CheckedChanged.
    ''' </summary>
    Private Sub Criteria3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Criteria3.CheckedChanged
        If Criteria3.Checked = True Then
            Parameter3.Enabled = True
            SelectVal3.Enabled = True
            Val3A.Enabled = True

            'Default to Time - uS units
            SelectVal3.SelectedIndex = 0
            Units3.Enabled = False
            Val3A.Text = CStr(1.0)
            Val3B.Text = CStr(2.0)
        Else
            Parameter3.Enabled = False
            SelectVal3.Enabled = False
            Val3A.Enabled = False

            'Default to Time - uS units
            SelectVal3.SelectedIndex = 0
            Units3.Enabled = False
            Val3A.Text = CStr(1.0)
            Val3B.Text = CStr(2.0)

        End If
    End Sub
    ''' <summary>
    ''' Same parameter-to-unit mapping as row 1, applied to the row 3 buttons.
    ''' </summary>
    Private Sub Parameter3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parameter3.SelectedIndexChanged

        Select Case Parameter3.SelectedIndex

            'Change Units based on parameter and available cases
            Case 0
                Unit3E.Checked = True

            Case 1, 2, 3
                Unit3A.Checked = True

            Case 4
                Unit3E.Checked = True

            Case 5, 6, 7, 8, 9
                Unit3C.Checked = True

            Case 10, 11, 12, 13
                Unit3D.Checked = True

            Case 14, 15
                Unit3B.Checked = True

        End Select

    End Sub
    ''' <summary>
    ''' Enables Val3B only for operator index 4.
    ''' </summary>
    Private Sub SelectVal3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectVal3.SelectedIndexChanged

        If SelectVal3.SelectedIndex = 4 Then
            Val3B.Enabled = True
        Else
            Val3B.Enabled = False

        End If

    End Sub



    ''' <summary>
    ''' Rows are read in order inside one Try block. If CDbl fails on empty or non-numeric text,
    ''' control jumps to the message box and the event is not raised. Rows read before the failure
    ''' keep their newly written fields.
    ''' </summary>
    Private Sub SearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBtn.Click

        Try

            Dim d_multiplier1 As Double
            Dim d_multiplier2 As Double
            Dim d_multiplier3 As Double

            Dim i_validCount As Integer
            i_validCount = 0

            If Criteria1.Checked = True Then
                b_Criteria1 = True

                i_Operator1 = SelectVal1.SelectedIndex
                i_Parameter1 = Parameter1.SelectedIndex

                ' Starts at 1 and then lets whichever unit button is checked override it. Buttons
                ' D and E also give 1, so only A, B and C rescale. For example, 250 with Unit1B
                ' becomes 0.00000025.
                d_multiplier1 = 1.0#
                If Unit1A.Checked = True Then d_multiplier1 = 0.000001
                If Unit1B.Checked = True Then d_multiplier1 = 0.000000001
                If Unit1C.Checked = True Then d_multiplier1 = 1000000.0#
                If Unit1D.Checked = True Then d_multiplier1 = 1.0#
                If Unit1E.Checked = True Then d_multiplier1 = 1.0#

                ' Both values are scaled even when the operator uses only one. CDbl follows the
                ' current culture's number format.
                d_Val1A = CDbl(Val1A.Text) * d_multiplier1
                d_Val1B = CDbl(Val1B.Text) * d_multiplier1

            Else
                ' Only the flag is cleared here. The row's other fields keep their earlier values.
                b_Criteria1 = False
            End If

            ' Row 2 follows the same steps as row 1, with its own multiplier.
            If Criteria2.Checked = True Then
                b_Criteria2 = True

                i_Operator2 = SelectVal2.SelectedIndex
                i_Parameter2 = Parameter2.SelectedIndex

                d_multiplier2 = 1.0#
                If Unit2A.Checked = True Then d_multiplier2 = 0.000001
                If Unit2B.Checked = True Then d_multiplier2 = 0.000000001
                If Unit2C.Checked = True Then d_multiplier2 = 1000000.0#
                If Unit2D.Checked = True Then d_multiplier2 = 1.0#
                If Unit2E.Checked = True Then d_multiplier2 = 1.0#

                d_Val2A = CDbl(Val2A.Text) * d_multiplier2
                d_Val2B = CDbl(Val2B.Text) * d_multiplier2

            Else
                b_Criteria2 = False
            End If

            ' Row 3 follows the same steps as row 1.
            If Criteria3.Checked = True Then
                b_Criteria3 = True

                i_Operator3 = SelectVal3.SelectedIndex
                i_Parameter3 = Parameter3.SelectedIndex

                d_multiplier3 = 1.0#
                If Unit3A.Checked = True Then d_multiplier3 = 0.000001
                If Unit3B.Checked = True Then d_multiplier3 = 0.000000001
                If Unit3C.Checked = True Then d_multiplier3 = 1000000.0#
                If Unit3D.Checked = True Then d_multiplier3 = 1.0#
                If Unit3E.Checked = True Then d_multiplier3 = 1.0#

                d_Val3A = CDbl(Val3A.Text) * d_multiplier3
                d_Val3B = CDbl(Val3B.Text) * d_multiplier3

            Else
                b_Criteria3 = False
            End If


            'Update Search Criteria
            RaiseEvent SearchCriteriaUpdated()

        Catch ex As Exception
            ' Shown for any exception in the block. The fields may already be partly updated at
            ' this point.
            MsgBox("Search Criteria Set Error.  Check Parameters", MsgBoxStyle.Exclamation, "Search Parameter Error")
        End Try

    End Sub
End Class
