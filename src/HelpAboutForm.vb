Public Class HelpAboutForm
    Private myVersion As String
    ''' <summary>
    ''' Set this before showing the form, because Load copies the stored text into the label only
    ''' once.
    ''' </summary>
    Public WriteOnly Property myVer() As String
        Set(ByVal value As String)
            myVersion = value
        End Set
    End Property

    Private Sub HelpAboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        HelpVerlbl.Text = myVersion
        Me.Refresh()


    End Sub
End Class
