''' <summary>
''' Splash screen of the application framework (OnCreateSplashScreen). The framework hides it once
''' frmMain has loaded; Timer2 waits for that before showing the update popup.
''' </summary>
Public Class frmSplash

    Private Sub frmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub

End Class
