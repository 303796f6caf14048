''' <summary>
''' Exercises two tabs. The mass-reset tab searches a container, unlocks the checked accounts and
''' can set new passwords with encrypted records. The print tab lists users with waiting records,
''' prints them and enables the accounts. Results are read from the LDIF directory, so each step can
''' be checked attribute by attribute, and the print test first makes its record through a reset.
''' </summary>
Public Class ResetAndPrintTests
    Const Mary As String = "CN=Doe LCpl Mary A," & Session.Alpha
    Const Richard As String = "CN=Doe Cpl Richard," & Session.Alpha

    <Fact>
    Public Sub MassResetFindsUnlocksAndSetsNewPasswords()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            form.tbBatch.SelectedTab = form.TabPage4
            session.SelectNode(Session.Alpha)
            form.Button6.PerformClick()
            ' Each row is the name, a Yes/No column and the description, in the directory's order.
            Assert.Equal({"Doe LCpl Mary A|No|S-1 Admin Clerk", "Doe Cpl Richard|No|S-3 Clerk", "Smith LtCol Jane|Yes|Commanding Officer"},
                         form.ListView3.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
            form.txtFindR.Text = "Doe"
            form.Button6.PerformClick()
            Assert.Equal("Objects Found: 2", form.lblcount1.Text)
            ' A search that the server does not answer says so and gives the buttons back.
            File.Move(session.Directory, session.Directory & ".away")
            session.Answer(Sub() form.Button6.PerformClick(), "OK")
            File.Move(session.Directory & ".away", session.Directory)
            Assert.Equal("The server is not operational.", session.Shown.Last)
            Assert.True(form.Button6.Enabled)
            session.Answer(Sub() form.Button5.PerformClick(), "OK")
            Assert.Equal("No item(s) have been selected", session.Shown.Last)

            form.Button6.PerformClick()
            ' Button4 checks every listed user, here the two Does left by the last search, and its
            ' text becomes Deselect All.
            form.Button4.PerformClick()
            Assert.Equal("Deselect All", form.Button4.Text)
            form.CheckBox1.Checked = True
            Dim oldPassword As String = session.Attr(Mary, "unicodePwd")
            session.Answer(Sub() form.Button5.PerformClick(), "Yes")
            For Each user In {Mary, Richard}
                ' lockoutTime 0 unlocks the account, pwdLastSet 0 forces a change at next logon,
                ' and comment marks the tool's work.
                Assert.Equal("0|0|Automated By Cpl Belvovo's ADPG", session.Attr(user, "lockoutTime") & "|" & session.Attr(user, "pwdLastSet") & "|" & session.Attr(user, "comment"))
                Assert.InRange(session.Attr(user, "unicodePwd").Length, 14, 16)
            Next
            Assert.NotEqual(oldPassword, session.Attr(Mary, "unicodePwd"))
            Assert.Equal({form.Encrypt("mary.doe"), form.Encrypt("richard.doe")}.OrderBy(Function(f) f), Session.Records)
            ' Users that were reset drop off the list.
            Assert.Empty(form.ListView3.Items)

            ' Without Set Password the account is only unlocked and flagged for a change.
            form.txtFindR.Text = "Smith"
            form.Button6.PerformClick()
            form.ListView3.Items(0).Checked = True
            form.CheckBox1.Checked = False
            session.Answer(Sub() form.Button5.PerformClick(), "Yes")
            ' Smith's password is untouched and only pwdLastSet is cleared, so no record is added.
            Assert.Equal("Welcome!2026c|0", session.Attr("CN=Smith LtCol Jane," & Session.Alpha, "unicodePwd") & "|" & session.Attr("CN=Smith LtCol Jane," & Session.Alpha, "pwdLastSet"))
            Assert.Equal(2, Session.Records.Length)

            ' Without the group whose SID makes the key, no record is written and the reset says so.
            File.WriteAllText(session.Directory, File.ReadAllText(session.Directory).Replace("sAMAccountName: Domain Admins", "sAMAccountName: Admins"))
            form.Button6.PerformClick()
            form.ListView3.Items(0).Checked = True
            form.CheckBox1.Checked = True
            ' Yes confirms the reset, and OK closes the error message that follows.
            session.Answer(Sub() form.Button5.PerformClick(), "Yes", "OK")
            Assert.Equal("Smith LtCol Jane: Unable to retrieve encryption key.", session.Shown.Last)
            Assert.Equal(2, Session.Records.Length)
        End Using
    End Sub

    <Fact>
    Public Sub PrintFindsWaitingRecordsAndEnablesTheAccounts()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            form.tbBatch.SelectedTab = form.TabPage5
            session.Answer(Sub() form.Button1.PerformClick(), "OK")
            Assert.Equal("No item(s) have been selected to print.", session.Shown.Last)
            session.SelectNode(Session.Alpha)
            form.tbBatch.SelectedTab = form.TabPage4
            form.Button6.PerformClick()
            ' Item 1 is Doe Cpl Richard, second in the listing order.
            form.ListView3.Items(1).Checked = True
            form.CheckBox1.Checked = True
            session.Answer(Sub() form.Button5.PerformClick(), "Yes")
            form.tbBatch.SelectedTab = form.TabPage5
            ' Only Richard has a waiting record, so only he is found.
            form.btnFindU.PerformClick()
            Assert.Equal({"Doe Cpl Richard"}, form.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal("Objects Found: 1", form.lblcount2.Text)
            form.btnDselect.PerformClick()
            ' A record that does not decrypt is told, and its item stays checked.
            Dim record As String = Path.Combine(Session.Database, form.Encrypt("richard.doe"))
            Dim saved As Byte() = File.ReadAllBytes(record)
            ' Overwriting the record with a single character makes it fail to decrypt.
            File.WriteAllText(record, "x")
            session.Answer(Sub() form.Button1.PerformClick(), "OK")
            Assert.Equal("Doe Cpl Richard: The file you are trying to print was encrypted with a different key other than your own.", session.Shown.Last)
            Assert.True(form.ListView2.Items(0).Checked)
            File.WriteAllBytes(record, saved)
            form.CheckBox2.Checked = True
            ' 514 is 512 plus the disable flag 2, so after the reset with Set Password, Richard is
            ' disabled.
            Assert.Equal("514", session.Attr(Richard, "userAccountControl"))
            ' Printing needs a default printer (see the README).
            Dim told As Integer = session.Shown.Count
            ' No message may appear. Printing sets the account back to 512, keeps the record and
            ' unchecks the item.
            session.Answer(Sub() form.Button1.PerformClick())
            Assert.Empty(session.Shown.Skip(told))
            Assert.Equal("512", session.Attr(Richard, "userAccountControl"))
            Assert.Equal({form.Encrypt("richard.doe")}, Session.Records)
            Assert.False(form.ListView2.Items(0).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub CleaningAtStartKeepsOnlyRecordsOfPasswordsNotYetChanged()
        Using session As New Session(logOn:=False)
            Dim form As ADForm1 = Global.ADPG.My.MyProject.Forms.ADForm1
            For Each user In {"anna.green", "richard.doe", "ghost"}
                ' Empty records are made for three names; answering Yes cleans the database, and
                ' only anna.green's record is kept.
                File.WriteAllText(Path.Combine(Session.Database, form.Encrypt(user)), "")
            Next
            session.Answer(Sub() form.Show(), "Yes")
            Assert.Equal({form.Encrypt("anna.green")}, Session.Records)
        End Using
    End Sub

    <Fact>
    Public Sub CreateMailboxesListsTheStoresAndGivesNewUsersOne()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            ' The stores sit in the configuration partition, which the stub keeps out of searches
            ' based at the domain root, so listing them needs a search based there.
            Const Store As String = "CN=Mailbox Store (EXCH01),CN=Services,CN=Configuration,DC=corp,DC=example,DC=com"
            session.Answer(Sub() form.CreateMailBoxsToolStripMenuItem.PerformClick(), "Yes")
            Assert.Equal({Store, Store.Replace("01", "02")}, form.cbMailStore.Items.Cast(Of String))
            Assert.True(form.cbMailStore.Visible)
            ' The first store listed becomes the saved MailStore setting.
            Assert.Equal(Store, Global.ADPG.My.MySettings.Default.MailStore)
            session.SelectNode(Session.Bravo)
            session.Type("Pat", "", "Lee", "", "")
            form.txtDN.Text = "Lee Pat"
            session.Answer(Sub() form.Button2.PerformClick(), "OK")
            ' The new user gets the chosen store as homeMDB and the login name as mailNickname.
            Assert.Equal(Store & "|pat.lee", session.Attr("CN=Lee Pat," & Session.Bravo, "homeMDB") & "|" & session.Attr("CN=Lee Pat," & Session.Bravo, "mailNickname"))
            ' A second click turns mailboxes off, emptying and hiding the store list.
            form.CreateMailBoxsToolStripMenuItem.PerformClick()
            Assert.Empty(form.cbMailStore.Items)
            Assert.False(form.cbMailStore.Visible)
        End Using
    End Sub
End Class
