' Drives the main Active Directory window: it shows which directory object is selected in the
' tree, logs the user on and off, lists Exchange mailbox databases, and finds users under the
' selected node so that checked ones can be unlocked and have their passwords reset in bulk. Every
' directory bind uses the user name and password held in ADForm3's text boxes, so clearing those
' on log off cuts off every later bind. Find buttons check the tree selection, clear the list and
' fill it through MassFind or getuserinfo. MassReset reads ListView3's checks and item Tags, and
' WriteRecord stores each new password as an encrypted file under StartupPath\database.
' ClearDatabase later prunes those files and decrypt turns one back into readable text.
Imports System.DirectoryServices
Imports System.IO

Partial Public Class ADForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the first part of the selected node's distinguishedName and objectCategory, e.g.
    ''' "OU=Sales,DC=corp,DC=local" gives "OU=Sales" and "CN=Organizational-Unit,CN=Schema,..."
    ''' gives "CN=Organizational-Unit". Any bind or property failure is swallowed, which leaves
    ''' Label15 showing the previous selection.
    ''' </summary>
    Private Sub AdTV1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles AdTV1.AfterSelect
        Dim objectclass() As String
        Dim names() As String
        Dim node As New DirectoryEntry("LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)
        Try
            Dim eName As String = node.Properties("distinguishedName").Value
            Dim eClass As String = node.Properties("objectCategory").Value
            names = eName.Split(","c)
            objectclass = eClass.Split(","c)
            Label15.Text = "Class: " & objectclass(0) & ", Display Name: " & names(0)
        Catch ex As Exception

        End Try
        ' Runs on both the success and the failure path, since the Catch does not rethrow.
        node.Dispose()
    End Sub


    Private Sub PasswordSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ADForm4.ShowDialog()
    End Sub
    Private Sub cbMailStore_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMailStore.SelectedIndexChanged
        ' Keeps the chosen mailbox database's distinguished name in the application settings, and
        ' this also runs when the list is filled and index 0 is selected.
        My.Settings.MailStore = cbMailStore.Text
    End Sub
    Private Sub LogOnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOnToolStripMenuItem.Click
        ' The menu text is the log-on state, and "Log On " must match exactly, trailing space
        ' included, because the log-off branch writes that same string back.
        If LogOnToolStripMenuItem.Text = "Log On " Then
            ADForm3.ShowDialog()
        ElseIf LogOnToolStripMenuItem.Text = "Log Off" Then
            AdTV1.Visible = False
            tbBatch.Visible = False
            ActionsToolStripMenuItem.Enabled = False
            ' Emptying the shared credential boxes means any later bind in this form has no
            ' credentials to send until the user logs on again.
            ADForm3.txtUsername.Text = ""
            ADForm3.txtPassword.Text = ""
            Label15.Text = ""
            SetButtons(False)
            cbMailStore.Visible = False
            PreferencesToolStripMenuItem1.Enabled = False
            CreateMailBoxsToolStripMenuItem.Checked = False
            EnableAToolStripMenuItem.Checked = True
            ' Restores the saved background only when it was removed at log on, so a background
            ' that is still set is not replaced.
            If Me.BackgroundImage Is Nothing Then
                Me.BackgroundImage = SavedBackground
            End If
            LogOnToolStripMenuItem.Text = "Log On "
        End If
    End Sub
    ''' <summary>
    ''' Setting Checked to False inside this handler raises CheckedChanged again, and that re-entry
    ''' runs the clearing branch below. A failed load therefore also empties any databases already
    ''' added.
    ''' </summary>
    Private Sub CreateMailBoxsToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateMailBoxsToolStripMenuItem.CheckedChanged
        If CreateMailBoxsToolStripMenuItem.Checked = True Then
            ' If the user answers No, the item stays checked and nothing is loaded.
            If MsgBox("This is only supported by Exchange 2003, are you sure you want to use it?" & vbNewLine & "Exchange 2010 is coming soon.", MsgBoxStyle.YesNo, "Are you sure?") = vbYes Then
                With cbMailStore
                    Dim sr As SearchResult
                    Dim src As SearchResultCollection
                    Dim de As System.DirectoryServices.DirectoryEntry
                    Dim ds As DirectorySearcher
                    Dim base As DirectoryEntry
                    Dim config As String
                    Try
                        de = New DirectoryEntry("LDAP://rootDSE", ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)
                        ' rootDSE gives the configuration partition's name, and Exchange mailbox
                        ' database objects (msExchMDB) are searched for under that partition
                        ' rather than the domain partition.
                        config = de.Properties("configurationNamingContext").Value.ToString
                        base = New DirectoryEntry("LDAP://" & config, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)

                        ds = New DirectorySearcher(base)
                        With ds
                            .Filter = "(objectClass=msExchMDB)"
                        End With

                        src = ds.FindAll
                        If src.Count >= 1 Then
                            For Each sr In src
                                ' Each database is listed by its full distinguished name, which is
                                ' also what the settings keep.
                                cbMailStore.Items.Add(sr.GetDirectoryEntry.Properties("distinguishedName").Value)
                            Next
                            cbMailStore.Visible = True
                            ' Selecting the first entry raises SelectedIndexChanged, so a default
                            ' database is stored right away.
                            cbMailStore.SelectedIndex = 0
                        Else
                            cbMailStore.Visible = False
                            CreateMailBoxsToolStripMenuItem.Checked = False
                            MsgBox("There are currently no mailbox database(s) in your domain.", MsgBoxStyle.Information)
                        End If
                        src.Dispose()
                        ds.Dispose()
                        base.Dispose()
                        de.Dispose()


                    Catch ex As Exception
                        cbMailStore.Visible = False
                        CreateMailBoxsToolStripMenuItem.Checked = False
                        MsgBox(ex.Message, MsgBoxStyle.Information)
                    End Try
                End With
            End If
        ElseIf CreateMailBoxsToolStripMenuItem.Checked = False Then
            ' i is never incremented and stays 0, so the loop keeps removing the first item until
            ' Count reaches 0 and the list is empty. The next check then starts from a clean list
            ' with no duplicates.
            If cbMailStore.Items.Count >= 1 Then
                Dim i As Integer
                While Not (i = cbMailStore.Items.Count)
                    cbMailStore.Items.RemoveAt(i)
                End While
                cbMailStore.Visible = False
                CreateMailBoxsToolStripMenuItem.Checked = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps a record file only while its account still exists and has pwdLastSet at 0, meaning the
    ''' user has not yet replaced the temporary password. Files for accounts that are gone or
    ''' already changed are deleted. The directory is always left existing for WriteRecord.
    ''' </summary>
    Private Sub ClearDatabase()
        ' A DirectoryEntry with no path binds to the default domain with the process's own
        ' identity, not the credentials entered in ADForm3.
        Dim dirsearch As New DirectorySearcher(New DirectoryEntry)
        dirsearch.SearchScope = SearchScope.Subtree
        If MsgBox("Clean the password database?", MsgBoxStyle.YesNo, "Clean Password Database") = vbYes Then
            If Directory.Exists(StartupPath & "\database") = True Then
                For Each strfile As String In Directory.GetFiles(StartupPath & "\database")
                    Try
                        Dim myfile As New FileInfo(strfile)
                        ' File names are written as Encrypt(username) by WriteRecord, and the
                        ' account searched for is Encrypt applied to that file name.
                        dirsearch.Filter = "(&(objectCategory=person)(objectClass=user)(sAMAccountName=" & Encrypt(myfile.Name) & "))"
                        dirsearch.PropertiesToLoad.Add("pwdLastSet")
                        Dim resultscol As SearchResultCollection = dirsearch.FindAll
                        If resultscol.Count > 0 Then
                            For Each obj As Object In resultscol
                                Dim pwdLastSet As Object = obj.GetDirectoryEntry.Properties("pwdLastSet").Value
                                Dim lastset As DateTime = DateTime.FromFileTimeUtc(GetInt64FromLargeInteger(pwdLastSet))
                                ' pwdLastSet of 0 converts to midnight on 1 January 1601 UTC, the
                                ' file-time origin, so only that value keeps the file.
                                If Not lastset = "1/1/1601" Then File.Delete(strfile)
                            Next
                        Else : File.Delete(strfile)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If

        End If
        If Directory.Exists(StartupPath & "\database") = False Then Directory.CreateDirectory(StartupPath & "\database")
        dirsearch.Dispose()
    End Sub

    Private Sub MassFind(ByVal username As String)
        Dim dirsearch As New DirectorySearcher(New DirectoryEntry("LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure))
        ' Matches any user whose displayName contains the text, its filter characters escaped. An
        ' empty search instead lists every user under the selected node.
        dirsearch.Filter = "(&(objectCategory=person)(objectClass=user)(displayName=*" & EscapeFilter(username) & "*))"
        If username = "" Then
            dirsearch.Filter = "(&(objectCategory=person)(objectClass=user))"
        End If
        dirsearch.SearchScope = SearchScope.Subtree
        ' Any nonzero PageSize turns on paged searching, so results past the server's per-query
        ' size limit are still returned.
        dirsearch.PageSize = 999999999
        dirsearch.PropertiesToLoad.Add("displayName")
        dirsearch.PropertiesToLoad.Add("admincount")
        dirsearch.PropertiesToLoad.Add("description")
        dirsearch.PropertiesToLoad.Add("distinguishedName")
        ' Fills ListView3 with columns for name, whether admincount is 1, and description, and
        ' keeps each user's LDAP path in the item's Tag for MassReset to bind to.
        Dim resultscol As SearchResultCollection = dirsearch.FindAll
        If resultscol.Count > 0 Then
            For Each ent As SearchResult In resultscol
                Try
                    ' A user with no displayName throws here, and the outer Catch skips it without
                    ' adding a row.
                    Dim listitem1 As ListViewItem = ListView3.Items.Add(ent.Properties("displayName")(0))
                    Try
                        ' An admincount other than 1 is "No"; with no admincount value, indexing it
                        ' throws and the item is marked "No" too.
                        If ent.Properties("admincount")(0) = 1 Then listitem1.SubItems.Add("Yes") Else listitem1.SubItems.Add("No")
                    Catch ex As Exception
                        listitem1.SubItems.Add("No")
                    End Try
                    ' The description column is only added when a value exists, so such rows have
                    ' one fewer sub-item.
                    If ent.GetDirectoryEntry.Properties("description").Value > Nothing Then listitem1.SubItems.Add(ent.Properties("description")(0))
                    listitem1.Tag = "LDAP://" & ent.GetDirectoryEntry.Properties("distinguishedName").Value
                Catch ex As Exception

                End Try
            Next
        Else
            MsgBox("No user(s) were found in selected Organizational Unit" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
        End If
        SetButtons(True)
        ' Button5 starts the mass reset, so it is only enabled when there is at least one user to
        ' check.
        If resultscol.Count = 0 Then Button5.Enabled = False Else Button5.Enabled = True
        lblcount1.Text = "Objects Found: " & resultscol.Count
        resultscol.Dispose()
        dirsearch.Dispose()
    End Sub

    Private Sub MassReset()
        ' Only checked rows are handled, and a new password is made for each one, either random
        ' within the configured length range or the single password from the preferences.
        Dim indexes As ListView.CheckedIndexCollection = ListView3.CheckedIndices
        If indexes.Count = 0 Then
            MsgBox("No item(s) have been selected", MsgBoxStyle.Information)
        Else
            If MsgBox("Are you sure you want to do this?", MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.Yes Then
                SetButtons(False)
                Dim password As String
                For Each index As Object In indexes
                    ' A failure on one user is told and the loop moves on to the next checked item.
                    Try
                        If ADForm4.CheckBox1.Checked = False Then
                            password = RandomPassword.Generate(My.Settings.MinPassword, My.Settings.MaxPassword)
                        Else
                            password = My.Settings.SinglePassword
                        End If

                        If ListView3.Items(index).Checked = True Then

                            Dim dm As String = ListView3.Items(index).Tag
                            Dim de As New DirectoryEntry(dm, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)
                            Dim username As String = de.Properties.Item("sAMAccountName").Value

                            de.Properties("comment").Value = "Automated By Cpl Belvovo's ADPG"
                            ' The comment is committed on its own before the unlock and password
                            ' changes, so it stays even if the later commit fails.
                            de.CommitChanges()
                            ' LockOutTime 0 unlocks the account, and PwdLastSet 0 makes the user
                            ' change the password at the next logon, which is also the state that
                            ' ClearDatabase keeps records for.
                            de.Properties("LockOutTime").Value = 0
                            de.Properties("PwdLastSet").Value = 0

                            ' With this box cleared the account is only unlocked and flagged, and
                            ' no password is set or recorded.
                            If CheckBox1.Checked = True Then
                                de.Invoke("SetPassword", New Object() {password})
                                WriteRecord(username, password)
                            End If
                            de.CommitChanges()
                        End If
                    Catch ex As Exception
                        MsgBox(ListView3.Items(index).Text & ": " & ex.Message, MsgBoxStyle.Critical)
                    End Try
                Next
                ' The list is emptied after a confirmed run, so the user has to search again
                ' before another reset.
                ClearList(ListView3)
                lblcount1.Text = "Objects Found: 0"
            End If
            ' Unchecks whatever is still checked, which matters when the confirmation was declined
            ' and the list was kept.
            Dim indexes1 As ListView.CheckedIndexCollection = ListView3.CheckedIndices
            For Each index As Object In indexes1
                ListView3.Items(index).Checked = False
            Next
        End If
        Button5.Enabled = False
    End Sub

    ' Writes the encrypted record file of a new password, database\Encrypt(username), for MassReset
    ' and SpeedAdd alike.
    Private Sub WriteRecord(ByVal username As String, ByVal password As String)
        ' Deleting any earlier file before AppendText means each user has exactly one record,
        ' which holds the latest password. Each line is encrypted on its own so that decrypt can
        ' read it back line by line.
        Dim cryptoFact As New CryptoFactory()
        Dim cryptographer As ICrypto = cryptoFact.MakeCryptographer("Rijndael")
        If File.Exists(StartupPath & "\database\" & Encrypt(username)) = True Then
            File.Delete(StartupPath & "\database\" & Encrypt(username))
        End If
        Dim sw As TextWriter = File.AppendText(StartupPath & "\database\" & Encrypt(username))
        sw.WriteLine(cryptographer.Encrypt("************************************************************"))
        sw.WriteLine(cryptographer.Encrypt("Username: " & username & vbNewLine & "Password: " & password))
        ' The e-mail line is the account name followed by the suffix text from ADForm4's cbUPN.
        sw.WriteLine(cryptographer.Encrypt("*Email: " & username & ADForm4.cbUPN.Text))
        sw.WriteLine(cryptographer.Encrypt(vbNewLine & vbNewLine & vbNewLine & "The password is a temporary logon password and you will be asked" & vbNewLine & "to change upon initial logon."))
        sw.WriteLine(cryptographer.Encrypt("*Your email could be different based on exchange policies."))
        sw.Flush()
        sw.Close()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' i starts at -1 and moves in step with the For Each, so it indexes the same item being
        ' visited.
        Dim i As Integer = -1
        If Button4.Text = "Select All" Then
            For Each listitem1 As ListViewItem In ListView3.Items
                i = i + 1
                ListView3.Items(i).Checked = True
            Next
            Button4.Text = "Deselect All"
        ElseIf Button4.Text = "Deselect All" Then
            For Each listitem1 As ListViewItem In ListView3.Items
                i = i + 1
                ListView3.Items(i).Checked = False
            Next
            Button4.Text = "Select All"
        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            ' A missing selection throws NullReferenceException here, and the Catch spots it by
            ' its message and shows the same prompt as an empty distinguished name.
            If AdTV1.SelectedNode.DistinguishedName = "" Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
            Else
                SetButtons(False)
                ClearList(ListView3)
                lblcount1.Text = "Objects Found: 0"
                Button4.Text = "Select All"
                ' MassFind runs with the buttons disabled and turns them back on itself, so
                ' SetButtons(True) is only called here in the Catch.
                MassFind(txtFindR.Text)
            End If
        Catch ex As Exception
            If ex.Message.Contains("Object reference not set to an instance of an object") Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
            SetButtons(True)
        End Try
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            SetButtons(False)
            ' Any exception from MassReset is swallowed, and the buttons are turned back on below
            ' in every case.
            MassReset()
            Button4.Text = "Select All"
        Catch ex As Exception

        End Try
        SetButtons(True)
    End Sub

    Private Sub PreferencesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem1.Click
        ADForm4.ShowDialog()
    End Sub

    ''' <summary>
    ''' Decrypts a record file line by line into Filename.decrypt, adds the window title and a
    ''' footer line, and returns the new file's path. Any failure closes both streams and is
    ''' rethrown as a wrapped exception whose message blames a different key, and any partly written
    ''' .decrypt file is left on disk.
    ''' </summary>
    Public Function decrypt(ByVal Filename As String) As String
        Dim cryptoFact As New CryptoFactory()
        Dim cryptographer As ICrypto = cryptoFact.MakeCryptographer("Rijndael")
        Dim reader As StreamReader = New StreamReader(Filename)
        Dim writer As StreamWriter = New StreamWriter(Filename & ".decrypt")
        Try
            ' Peek returns -1 at end of stream, which ends the loop after the last line.
            While reader.Peek >= 0
                writer.WriteLine(cryptographer.Decrypt(reader.ReadLine))
            End While
            writer.WriteLine(vbNewLine & vbNewLine & vbNewLine & vbNewLine & Me.Text)
            writer.WriteLine("Automated By Cpl Belvovo's ADPG")
            reader.Close()
            writer.Close()
            reader.Dispose()
            writer.Dispose()
            Return Filename & ".decrypt"
        Catch ex As Exception
            reader.Close()
            writer.Close()
            reader.Dispose()
            writer.Dispose()
            Throw New Exception("The file you are trying to print was encrypted with a different key other than your own.", ex)
        End Try
    End Function


    Private Sub btnFindU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindU.Click
        SetButtons(False)
        Try


            ' Every path, including this GoTo, ends at exitsub, so the buttons are always turned
            ' back on.
            If AdTV1.SelectedNode.DistinguishedName = "" Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
                GoTo exitsub
            Else
                SetButtons(False)
                lblcount2.Text = "Objects Found: 0"
                ClearList(ListView2)
                ' getuserinfo gets the search text, the selected node's LDAP path and the ADForm3
                ' credentials, and it fills ListView2.
                getuserinfo(txtSearch.Text, "LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text)
            End If
        Catch ex As Exception
            If ex.Message.Contains("Object reference not set to an instance of an object") Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try

exitsub:
        SetButtons(True)
    End Sub

    ''' <summary>
    ''' Uses the same selection check as the find buttons before calling fixgal, and the getout
    ''' label turns the buttons back on however the handler ends.
    ''' </summary>
    Private Sub FixGALToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixGALToolStripMenuItem.Click
        SetButtons(False)
        Try
            If AdTV1.SelectedNode.DistinguishedName = "" Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
                GoTo getout
            Else
                fixgal()
            End If
        Catch ex As Exception
            If ex.Message.Contains("Object reference not set to an instance of an object") Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try
getout:
        SetButtons(True)
    End Sub

End Class
