''' <summary>
''' Displays a topmost splash window with a fixed version and a launch status message.
''' </summary>
Public Class SplashInit

    Private Sub SplashInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub LoadForm()

        TopMost = True

        SplashVersionLbl.Text = "Version: 02.01.0058"
        Me.Show()
        SplashStatusLbl.Text = "Launching Application and Searching for Hardware..."
        ' Repaints at once so the status text appears before the message loop gets a chance to
        ' run.
        Me.Update()
    End Sub
End Class
