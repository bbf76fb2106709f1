''' <summary>
''' Edits My.Settings.UserName, the name that heads every report ("by UserName"). Opened at start
''' when the name is "" or "0", and by the ribbon's User button.
''' </summary>
Public Class frmUser

    ''' <summary>
    ''' The default instance is shown again and again, so the saved name is loaded each time it
    ''' becomes visible; Cancel leaves the setting as it was.
    ''' </summary>
    Private Sub frmUser_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then txtUserName.Text = My.Settings.UserName
    End Sub

    ''' <summary>
    ''' The name heads every report ("by <UserName>").
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.UserName = txtUserName.Text
    End Sub

End Class
