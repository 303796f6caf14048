''' <summary>
''' Checks the main form before, during and after logging on. Covered are the start-up question
''' about cleaning the database, which menus and panels are open while logged off, the domain tree
''' built from the LDIF directory, and the message for a wrong password.
''' </summary>
Public Class LogOnTests

    <Fact>
    Public Sub StartAsksToCleanTheDatabaseAndWaitsLoggedOff()
        Using session As New Session(logOn:=False)
            Dim form As ADForm1 = Global.ADPG.My.MyProject.Forms.ADForm1
            ' Showing the form first asks about cleaning; No leaves the records, and nothing else
            ' is asked.
            session.Answer(Sub() form.Show(), "No")
            Assert.Equal({"Clean the password database?"}, session.Shown)
            Assert.Equal("Active Directory Password Generator", form.Text)
            Assert.Equal({"Log On ", "Actions", "Options"}, form.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.False(form.ActionsToolStripMenuItem.Enabled)
            Assert.False(form.PreferencesToolStripMenuItem1.Enabled)
            Assert.False(form.AdTV1.Visible Or form.tbBatch.Visible)
            Assert.Equal({"@corp.example.com", "@example.com", "@mail.example.com"}, form.ComboBox1.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub LogOnShowsTheDomainTreeAndLogOffPutsTheStartBack()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            Assert.True(form.AdTV1.Visible And form.tbBatch.Visible And form.ActionsToolStripMenuItem.Enabled And form.PreferencesToolStripMenuItem1.Enabled And form.Button2.Enabled)
            Assert.Equal("Log Off", form.LogOnToolStripMenuItem.Text)
            ' The root node is the domain's DNS name, taken from the all-DC= entry, with its
            ' containers below it in the order shown.
            Assert.Equal({"corp.example.com"}, form.AdTV1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            Assert.Equal({"Users", "Alpha Company", "Bravo Company", "Headquarters"}, form.AdTV1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
            session.SelectNode(Session.Alpha)
            Assert.Equal("Class: CN=Organizational-Unit, Display Name: OU=Alpha Company", form.Label15.Text)
            form.LogOnToolStripMenuItem.PerformClick()
            Assert.Equal("Log On ", form.LogOnToolStripMenuItem.Text)
            Assert.False(form.AdTV1.Visible Or form.tbBatch.Visible Or form.ActionsToolStripMenuItem.Enabled Or form.Button2.Enabled)
            Assert.Equal("", form.Label15.Text)

            ' Logged on again, the tree is new: no node is selected and Create writes nothing.
            session.Answer(Sub() form.LogOnToolStripMenuItem.PerformClick(), Session.LogOnAs("Administrator", "Adm1n!Pass"))
            ' The stub writes the file back on each change, so an identical file proves Create
            ' wrote nothing.
            Dim directory As String = File.ReadAllText(session.Directory)
            session.Type("Amy", "", "Lee", "", "")
            session.Answer(Sub() form.Button2.PerformClick(), "OK")
            Assert.StartsWith("Select a valid class Organizational-Unit, Container, or Domain-DNS", session.Shown.Last)
            Assert.Equal(directory, File.ReadAllText(session.Directory))
        End Using
    End Sub

    <Fact>
    Public Sub LogOnWithAWrongPasswordSaysSoAndStaysLoggedOff()
        Using session As New Session()
            ' The session starts logged on, so this click logs off first.
            session.Form.LogOnToolStripMenuItem.PerformClick()
            ' The stub's bind drops the CORP\ prefix and matches Administrator's sAMAccountName.
            ' The password differs, so the bind fails with a logon error, which the form replaces
            ' with its own message.
            session.Answer(Sub() session.Form.LogOnToolStripMenuItem.PerformClick(), Session.LogOnAs("CORP\Administrator", "wrong"), "OK")
            Assert.Equal("Invalid user name, password, account is locked out or you're currently not on a domain.", session.Shown.Last)
            Assert.Equal("Log On ", session.Form.LogOnToolStripMenuItem.Text)
            Assert.False(session.Form.AdTV1.Visible Or session.Form.ActionsToolStripMenuItem.Enabled)
        End Using
    End Sub
End Class
