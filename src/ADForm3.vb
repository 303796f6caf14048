Public Class ADForm3

    ''' <summary>
    ''' Hands the credentials to ADForm1's tree and has it load the domain. When that succeeds
    ''' ADForm1 takes its logged-on state; when it fails the tree's ExceptionThrown has already put
    ''' the logged-off state back (ADForm1.BadLogonInfo).
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ADForm1.AdTV1.UserName = txtUsername.Text
        ADForm1.AdTV1.Password = txtPassword.Text
        If ADForm1.AdTV1.LoadTree() Then
            ADForm1.AdTV1.Visible = True
            ADForm1.tbBatch.Visible = True
            ADForm1.ActionsToolStripMenuItem.Enabled = True
            ADForm1.PreferencesToolStripMenuItem1.Enabled = True
            ADForm1.SetButtons(True)
            ADForm1.BackgroundImage = Nothing
            ADForm1.LogOnToolStripMenuItem.Text = "Log Off"
        End If
    End Sub
End Class
