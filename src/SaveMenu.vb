''' <summary>
''' A dialog of checkboxes picks which measurements to save. Clicking the select button copies each
''' checked box into its matching public flag and ends the dialog with OK, so the caller reads the
''' flags from this same instance afterward.
''' </summary>
Public Class SaveMenu

    ''' <summary>
    ''' Each flag starts False and becomes True only if its box is checked when the select button is
    ''' clicked.
    ''' </summary>
    Public bPRI As Boolean = False
    Public bPW As Boolean = False
    Public bPRF As Boolean = False
    Public bAmpPeakRF As Boolean = False
    Public bAmpPeakDET As Boolean = False
    Public bAmpDroop As Boolean = False
    Public bFreqAvg As Boolean = False
    Public bFreqStart As Boolean = False
    Public bFreqStop As Boolean = False
    Public bFreqDeviation As Boolean = False
    Public bFreqExcursion As Boolean = False
    Public bInitAmp As Boolean = False
    Public bEndAmp As Boolean = False
    Public bRiseTime As Boolean = False
    Public bFallTime As Boolean = False

    Private Sub SaveMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Flags are only ever set to True here, never cleared, so if this instance is shown again, an
    ''' unchecked box leaves an earlier True in place.
    ''' </summary>
    Private Sub SelectSaveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectSaveBtn.Click

        If (PRIBox.Checked) Then bPRI = True
        If (PWBox.Checked) Then bPW = True
        If (PRFBox.Checked) Then bPRF = True

        If (FAvgBox.Checked) Then bFreqAvg = True
        If (FStaBox.Checked) Then bFreqStart = True
        If (FStoBox.Checked) Then bFreqStop = True

        ' Each box maps to exactly one flag, so the order of these checks has no effect.
        If (APeakRFbox.Checked) Then bAmpPeakRF = True
        If (APeakDetBox.Checked) Then bAmpPeakDET = True
        If (ADroopBox.Checked) Then bAmpDroop = True

        If (FDevBox.Checked) Then bFreqDeviation = True
        If (FExcBox.Checked) Then bFreqExcursion = True

        If (InitAmpBox.Checked) Then bInitAmp = True
        If (EndAmpBox.Checked) Then bEndAmp = True

        If (RiseBox.Checked) Then bRiseTime = True
        If (FallBox.Checked) Then bFallTime = True

        ' Ending the dialog with a result keeps this instance alive, so the caller can still read the
        ' public flags after the dialog closes. (Hide would leave the other windows disabled under
        ' Mono.)
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
