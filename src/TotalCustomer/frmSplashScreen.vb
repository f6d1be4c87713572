''' <summary>
''' Shown while the side settings button runs its start-up checks.
''' </summary>
Public Class frmSplashScreen

    Private Sub frmSplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblHeader.Text = APP_Globals.App_Name
        lblVersion.Text = "Version " & APP_Common.GetAssemblyVersionString()
    End Sub

End Class
