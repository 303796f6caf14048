Imports ActiveDs
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports Cjwdev.ActiveDirectory
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class ADForm1
    Inherits Form

    Private Sub ADForm1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The starting background is kept so that Log Off and BadLogonInfo can put it back after
        ' it has been cleared while logged on.
        SavedBackground = BackgroundImage
        ' The single-password choice on ADForm4 is restored from settings before any reset or add
        ' reads it.
        ADForm4.CheckBox1.Checked = My.Settings.Checked
        ' The database folder holds one encrypted record file per user, named Encrypt(username);
        ' WriteRecord, getuserinfo and printing all build paths inside it.
        If Not System.IO.Directory.Exists(StartupPath & "\database") Then
            System.IO.Directory.CreateDirectory(StartupPath & "\database")
        End If
        Try
            'Grabs naming context for searching
            Dim rootdse As DirectoryEntry = New DirectoryEntry("LDAP://RootDSE")
            ' This binds with the process's own Windows credentials, not the ones entered at log
            ' on. The configuration naming context is the base for the crossRefContainer search
            ' below.
            Dim str As String = rootdse.Properties("configurationNamingContext").Value.ToString()
            Dim ent As New DirectoryEntry("LDAP://" & str)
            Dim src As New DirectorySearcher(ent)
            ' Domain.GetCurrentDomain throws when the machine is not on a domain. That exception
            ' goes to the outer Catch, which shows the naming-information message and skips the
            ' suffix lookup and ClearDatabase. Otherwise the current domain becomes the first item
            ' of both suffix lists.
            ComboBox1.Items.Add("@" & Domain.GetCurrentDomain.ToString)
            ADForm4.cbUPN.Items.Add("@" & Domain.GetCurrentDomain.ToString)
            ' The window title depends on which of these substrings the domain name contains,
            ' tested in order, so the first match wins. Text matters beyond the title bar, because
            ' decrypt appends Me.Text to every printed record.
            If Domain.GetCurrentDomain.ToString.Contains(".mil") Then
                If Domain.GetCurrentDomain.ToString.Contains("smil.mil") Then
                    Text = "Active Directory Password Generator - SECRET"
                ElseIf Domain.GetCurrentDomain.ToString.Contains("cmil.mil") Then
                    Text = "Active Directory Password Generator - CENTRIX"
                ElseIf Domain.GetCurrentDomain.ToString.Contains("rmil.mil") Then
                    Text = "Active Directory Password Generator - RIPR"
                Else
                    Text = "Active Directory Password Generator - UNCLASSIFIED"
                End If
            Else
                Text = "Active Directory Password Generator"
            End If
            ' Add Uploaded UPNS to combobox
            With src
                .Filter = "(objectClass=crossRefContainer)"
                .PropertiesToLoad.Add("uPNSuffixes")
            End With
            ' With no crossRefContainer found, res is Nothing. The property reads below then throw
            ' in both the Try and its Catch, and the outer empty Catch swallows that, leaving only
            ' the domain suffix.
            Dim res As SearchResult = src.FindOne()
            Try
                Try
                    ' One stored suffix comes back as a single String and is added directly. With
                    ' several suffixes, Value is an array, the comparison throws, and the Catch
                    ' walks the array instead.
                    If res.GetDirectoryEntry.Properties("uPNSuffixes").Value = res.GetDirectoryEntry.Properties("uPNSuffixes").Value And res.GetDirectoryEntry.Properties("uPNSuffixes").Value > Nothing Then
                        ADForm4.cbUPN.Items.Add("@" & res.GetDirectoryEntry.Properties("uPNSuffixes").Value)
                        ComboBox1.Items.Add("@" & res.GetDirectoryEntry.Properties("uPNSuffixes").Value)
                    End If
                Catch ex As Exception
                    ' Each suffix gets a leading @ and goes to both lists in the same order, so
                    ' both lists hold the same entries at each index.
                    For Each UPN In res.GetDirectoryEntry.Properties("uPNSuffixes").Value
                        ADForm4.cbUPN.Items.Add("@" & UPN)
                        ComboBox1.Items.Add("@" & UPN)
                    Next
                End Try
            Catch ex As Exception
            End Try
            ' Index 0 is always the current domain added above, so both lists start on it.
            ComboBox1.SelectedIndex = 0
            ADForm4.cbUPN.SelectedIndex = 0
            ' The suffix choice is enabled only when at least one extra UPN suffix was found.
            If ComboBox1.Items.Count > 1 Then
                ComboBox1.Enabled = True
                ADForm4.cbUPN.Enabled = True
            End If
            ' ClearDatabase is reached only when the domain lookups above succeeded. It asks
            ' whether to clean old records and makes sure the database folder exists.
            ClearDatabase()
        Catch ex As Exception
            MsgBox("Naming Information cannot be located because:" & vbNewLine & _
                        "The Local Security Authority cannot be contacted" & vbNewLine & _
                                  "Contact your system administrator to verify that your domain is properly configured and is currently online.", MsgBoxStyle.Critical)
        End Try
        Dim names() As String
        names = My.User.Name.Split("\")
        txt9.Text = names(0) & "\"
    End Sub
    Private Sub txtFN_TextChanged(sender As Object, e As EventArgs) Handles txtFN.TextChanged
        ' The logon name is first.last in lower case; for example first "John" and last "Smith"
        ' give "john.smith". Setting txtULN raises txtULN_TextChanged, which copies it into
        ' txtPULN again, and that handler applies the 20-character cut.
        txtULN.Text = (txtFN.Text & "." & txtLN.Text).ToLower
        txtPULN.Text = (txtFN.Text & "." & txtLN.Text).ToLower
        ' The display name joins txtLN, txtR, txtFN, txtI and txtB with single spaces, so empty
        ' fields leave double spaces.
        txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " " & txtB.Text
    End Sub
    Private Sub txtI_TextChanged(sender As Object, e As EventArgs) Handles txtI.TextChanged
        txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " " & txtB.Text
    End Sub
    Private Sub txtLN_TextChanged(sender As Object, e As EventArgs) Handles txtLN.TextChanged
        txtULN.Text = (txtFN.Text & "." & txtLN.Text).ToLower
        txtPULN.Text = (txtFN.Text & "." & txtLN.Text).ToLower
        txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " " & txtB.Text
    End Sub
    Private Sub txtR_TextChanged(sender As Object, e As EventArgs) Handles txtR.TextChanged
        txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " " & txtB.Text
    End Sub
    Private Sub txtB_TextChanged(sender As Object, e As EventArgs) Handles txtB.TextChanged
        ' A non-empty txtB is wrapped in parentheses. For example last "Smith", first "John", txtB
        ' "X" and the others empty give "Smith  John  (X)".
        If txtB.Text = "" Then
            txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " " & txtB.Text
        Else
            txtDN.Text = txtLN.Text & " " & txtR.Text & " " & txtFN.Text & " " & txtI.Text & " (" & txtB.Text & ")"
        End If
    End Sub
    Private Sub txtPULN_TextChanged(sender As Object, e As EventArgs) Handles txtPULN.TextChanged
        lbl20.Visible = False
        ' Assigning the cut text raises this handler again. That inner call hides lbl20 and finds
        ' 20 characters, then the outer call shows lbl20, so it ends visible. For example, a
        ' 23-character name keeps its first 20.
        If txtPULN.Text.Length > 20 Then
            txtPULN.Text = txtPULN.Text.Substring(0, 20)
            lbl20.Visible = True
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' With no node selected, SelectedNode is Nothing, and the null reference falls to the
            ' Catch, which shows the same prompt.
            If AdTV1.SelectedNode.DistinguishedName = "" Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
                Exit Sub
            End If
            ' Or evaluates every operand, so all four required fields are tested. The marker
            ' labels shown here are hidden again only after SpeedAdd returns without throwing.
            If txtFN.Text = "" Or txtLN.Text = "" Or txtULN.Text = "" Or txtPULN.Text = "" Then
                MsgBox("One of the required fields is not filled out", MsgBoxStyle.Information)
                Label1.Visible = True
                Label12.Visible = True
                Label16.Visible = True
                Label17.Visible = True
                Label18.Visible = True
            ElseIf CInt(My.Settings.MinPassword) > CInt(My.Settings.MaxPassword) Or CInt(My.Settings.MinPassword) > 40 Or CInt(My.Settings.MaxPassword) > 40 _
                Or ADForm4.CheckBox1.Checked And ADForm4.TextBox1.Text = "" Then
                ' This branch is reached when min exceeds max, either exceeds 40, or the single
                ' password is on with an empty box. And binds tighter than Or, so the last test
                ' pairs CheckBox1 with the empty text. Defaults 14 and 16 are saved, and the user
                ' must press the button again.
                MsgBox("The minimum and maximum password length are out of range, minimum length is greater than maximum,or minimum and maximum are not integers" & vbNewLine & " or single password not set. Max is 40, defaults are set", MsgBoxStyle.Information)
                My.Settings.MinPassword = 14
                My.Settings.MaxPassword = 16
            Else
                SetButtons(False)
                SpeedAdd()
                Label1.Visible = False
                Label12.Visible = False
                Label16.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Catch ex As Exception
            If ex.Message.Contains("Object reference not set to an instance of an object") Then
                If Label15.Text = "" Then
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & " Currently Selected: Nothing", MsgBoxStyle.Critical)
                Else
                    MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
                End If
            ElseIf ex.Message.Contains("to type 'Integer' is not valid.") Then
                ' CInt throws an invalid cast for a non-numeric setting, and its message is
                ' matched to restore the same defaults.
                MsgBox("The minimum and maximum password length are out of range, minimum length is greater than maximum, or minimum and maximum are not integers" & vbNewLine & " Max is 40, defaults are set", MsgBoxStyle.Information)
                My.Settings.MinPassword = 14
                My.Settings.MaxPassword = 16
            Else
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Try
    End Sub
    Private Sub TabPage1_Enter(sender As Object, e As EventArgs) Handles TabPage1.Enter
        ' Each tab sets AcceptButton so that Enter runs that tab's main action. This tab also runs
        ' Button3_Click every time it is entered.
        AcceptButton = btnStart
        Button3_Click(sender, e)
        CreateMailBoxsToolStripMenuItem.Enabled = True
        EnableAToolStripMenuItem.Enabled = True
        btnLF.Visible = True
    End Sub
    Private Sub TabPage2_Enter(sender As Object, e As EventArgs) Handles TabPage2.Enter
        txtFN.Focus()
        CreateMailBoxsToolStripMenuItem.Enabled = True
        EnableAToolStripMenuItem.Enabled = True
        AcceptButton = Button2
    End Sub
    Private Sub TabPage4_Enter(sender As Object, e As EventArgs) Handles TabPage4.Enter
        ' The search tabs put focus in their search box, so typing and pressing Enter starts the
        ' search at once.
        txtFindR.Focus()
        AcceptButton = Button6
    End Sub
    Private Sub TabPage5_Enter(sender As Object, e As EventArgs) Handles TabPage5.Enter
        txtSearch.Focus()
        AcceptButton = btnFindU
    End Sub
    Private Sub txtULN_TextChanged(sender As Object, e As EventArgs) Handles txtULN.TextChanged
        ' Copying into txtPULN raises its handler, which applies the 20-character cut. Any edit to
        ' txtULN therefore overwrites a manual change to txtPULN.
        txtPULN.Text = txtULN.Text
    End Sub
    ' The text with the LDAP filter characters \ * ( ) escaped, to match them as they are.
    Private Function EscapeFilter(ByVal text As String) As String
        ' The backslash must be escaped first; otherwise the backslashes added for *, ( and )
        ' would be escaped again. For example, "a*b" becomes "a\2ab".
        Return Replace(Replace(Replace(Replace(text, "\", "\5c"), "*", "\2a"), "(", "\28"), ")", "\29")
    End Function
    Private Sub getuserinfo(ByVal search As String, ByVal ldap As String, ByVal username As String, ByVal password As String)
        ' This lists users under the given path that have a record file and still have pwdLastSet
        ' 0, meaning the temporary password has not yet been changed. It binds with the log-on
        ' credentials passed in by btnFindU_Click.
        Dim ldapEntry As DirectoryEntry = New DirectoryEntry(ldap, username, password, AuthenticationTypes.Secure)
        Dim deSearch = New DirectorySearcher(ldapEntry)
        Dim results As SearchResultCollection
        Dim count As Integer = 0
        deSearch.Filter = "(&(objectCategory=person)(objectClass=user)(displayName=*" & EscapeFilter(search) & "*))"
        If search = "" Then deSearch.Filter = "(&(objectCategory=person)(objectClass=user))"
        deSearch.PropertiesToLoad.Add("pwdLastSet")
        deSearch.PropertiesToLoad.Add("sAMAccountName")
        deSearch.PropertiesToLoad.Add("displayName")
        deSearch.PropertiesToLoad.Add("description")
        ' Any nonzero PageSize turns on paged searching, so results beyond the server's size limit
        ' still arrive.
        deSearch.PageSize = 9999999
        deSearch.SearchScope = SearchScope.Subtree
        results = deSearch.FindAll
        If results.Count > 0 Then
            Dim oResult As SearchResult
            For Each oResult In results
                Try
                    ' pwdLastSet is read through GetDirectoryEntry as an IADsLargeInteger. A value
                    ' of 0 converts to 1 January 1601, the FILETIME epoch. A user whose value is
                    ' missing or fails to convert is skipped by the empty Catch.
                    Dim lastPwdChange As DateTime = DateTime.FromFileTimeUtc(GetInt64FromLargeInteger(oResult.GetDirectoryEntry.Properties("pwdLastSet").Value))
                    ' This is the same rule ClearDatabase uses to keep a record: the file exists
                    ' and the password is still unchanged. And evaluates both sides.
                    If System.IO.File.Exists(StartupPath & "\database\" & Encrypt(oResult.Properties("sAMAccountName")(0))) And lastPwdChange = "1/1/1601" Then
                        count = count + 1
                        Dim itm As ListViewItem = ListView2.Items.Add(oResult.Properties("displayName")(0))
                        If oResult.GetDirectoryEntry.Properties("description").Value > Nothing Then
                            itm.SubItems.Add(oResult.GetDirectoryEntry.Properties("description").Value)
                        Else
                            itm.SubItems.Add("")
                        End If
                        ' Tag holds the record file name. Button1_Click applies Encrypt to this
                        ' value again to build its sAMAccountName filter, and uses it as is to
                        ' find the file.
                        itm.Tag = Encrypt(oResult.Properties("sAMAccountName")(0))
                    End If
                Catch ex As Exception
                End Try
            Next
        Else
            MsgBox("User(s) could not be found in password database with the selected Organizational Unit" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
        End If
        ' The two messages never both show: the first covers a search with no users at all, and
        ' this one covers users found but none with a pending record.
        If results.Count > 0 And count = 0 Then
            MsgBox("User(s) could not be found in password database with the selected Organizational Unit" & vbNewLine & vbNewLine & "Currently Selected:" & vbNewLine & Label15.Text, MsgBoxStyle.Critical)
        End If
        lblcount2.Text = "Objects Found: " & count
        deSearch.Dispose()
        results.Dispose()
        ldapEntry.Dispose()
        SetButtons(True)
    End Sub
    Function GetInt64FromLargeInteger(ByVal largeInteger As Object) As Int64
        ' The 64-bit value is rebuilt from two 32-bit halves, LowPart in bytes 0 to 3 and HighPart
        ' in bytes 4 to 7. On a little-endian machine, HighPart 1 and LowPart 0 give 4294967296. A
        ' Nothing input makes the member access throw, and callers catch that.
        Dim Bytes(7) As Byte
        Dim LargeInt As ActiveDs.IADsLargeInteger
        LargeInt = largeInteger
        System.BitConverter.GetBytes(LargeInt.LowPart).CopyTo(Bytes, 0)
        System.BitConverter.GetBytes(LargeInt.HighPart).CopyTo(Bytes, 4)
        Return System.BitConverter.ToInt64(Bytes, 0)
    End Function
    Public Sub BadLogonInfo(sender As Object, e As AdTreeViewExceptionEventArgs) Handles AdTV1.ExceptionThrown
        ' This puts the form back in the logged-off state, matching Log Off in
        ' LogOnToolStripMenuItem_Click. The menu text is set to "Log On " with its trailing space
        ' so that handler's check matches.
        AdTV1.Visible = False
        tbBatch.Visible = False
        LogOnToolStripMenuItem.Text = "Log On "
        ADForm3.txtUsername.Text = ""
        SetButtons(False)
        ADForm3.txtPassword.Text = ""
        Label15.Text = ""
        cbMailStore.Visible = False
        PreferencesToolStripMenuItem1.Enabled = False
        EnableAToolStripMenuItem.Checked = True
        CreateMailBoxsToolStripMenuItem.Checked = False
        ActionsToolStripMenuItem.Enabled = False
        If BackgroundImage Is Nothing Then
            BackgroundImage = SavedBackground
        End If
        LogOnToolStripMenuItem.Enabled = True
        MsgBox("Invalid user name, password, account is locked out or you're currently not on a domain.", MsgBoxStyle.Information)
    End Sub
    Private Sub btnDselect_Click(sender As Object, e As EventArgs) Handles btnDselect.Click
        Dim item As ListViewItem
        ' i runs in step with the For Each, giving the index of the current item.
        Dim i As Integer = -1
        If btnDselect.Text = "Select All" Then
            For Each item In ListView2.Items
                i = i + 1
                ListView2.Items(i).Checked = True
            Next
            btnDselect.Text = "Deselect All"
        ElseIf btnDselect.Text = "Deselect All" Then
            For Each item In ListView2.Items
                i = i + 1
                ListView2.Items(i).Checked = False
            Next
            btnDselect.Text = "Select All"
        End If
    End Sub

    Private WithEvents printButton As Button

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Each checked record may first have its account enabled, then is decrypted to a temporary
        ' file, printed, and the temporary file deleted.
        Dim itmcheck As ListView.CheckedIndexCollection = ListView2.CheckedIndices
        Dim searchDE As SearchResult
        If Not itmcheck.Count > 0 Then
            MsgBox("No item(s) have been selected to print.", MsgBoxStyle.Information)
        Else
            SetButtons(False)
            Dim deSearch As New DirectorySearcher(New DirectoryEntry("LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure))
            For Each item In itmcheck
                Try
                    If CheckBox2.Checked = True Then
                        deSearch.Filter = "(&(objectCategory=person)(objectClass=user)(sAMAccountName=" & Encrypt(ListView2.Items(item).Tag.ToString) & "))"
                        deSearch.SearchScope = SearchScope.Subtree
                        searchDE = deSearch.FindOne
                        ' The found entry is bound again with the log-on credentials before its
                        ' userAccountControl is written.
                        Dim dirEntry As New DirectoryEntry(searchDE.GetDirectoryEntry.Path, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)
                        Dim userAccountControl As Integer = dirEntry.Properties("userAccountControl").Value
                        ' Clearing bit 2, the account-disabled flag, enables the account and
                        ' leaves every other flag as it is; for example, 514 becomes 512.
                        dirEntry.Properties("userAccountControl").Value = userAccountControl And Not 2
                        dirEntry.CommitChanges()
                        dirEntry.Dispose()
                    End If
                    ' decrypt writes the plain text to a ".decrypt" file and returns its path.
                    ' streamToPrint and printFont are form fields read by pd_PrintPage, so both
                    ' must be set before Print.
                    streamToPrint = New StreamReader(decrypt(StartupPath & "\database\" & ListView2.Items(item).Tag.ToString))
                    Try
                        printFont = New Font("Lucida Console", 10, FontStyle.Regular)
                        Dim pd As New Printing.PrintDocument
                        AddHandler pd.PrintPage, AddressOf pd_PrintPage
                        ' Print raises PrintPage once per page until HasMorePages is False, each
                        ' time reading on from streamToPrint. The Finally closes the stream even
                        ' when printing throws.
                        pd.Print()
                    Finally
                        streamToPrint.Close()
                    End Try
                    ' Only a printed item is unchecked; one that failed stays checked.
                    ListView2.Items(item).Checked = False
                Catch ex As Exception
                    MsgBox(ListView2.Items(item).Text & ": " & ex.Message, MsgBoxStyle.Critical)
                End Try
                ' The plain-text copy is removed after every item, whether or not printing
                ' succeeded.
                If IO.File.Exists(StartupPath & "\database\" & ListView2.Items(item).Tag.ToString & ".decrypt") Then
                    IO.File.Delete(StartupPath & "\database\" & ListView2.Items(item).Tag.ToString & ".decrypt")
                End If
            Next
            deSearch.Dispose()
        End If
        SetButtons(True)
    End Sub
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' Each call draws as many lines as fit in the margin bounds and continues from where the
        ' previous page stopped. For example, a margin height of 900 and a font height of 15 give
        ' 60 lines per page.
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing
        ' Calculate the number of lines per page.
        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        ' Print each line of the file.
        While count < linesPerPage
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            yPos = topMargin + (count * printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
        End While
        ' If more lines exist, print another page.
        If Not (line Is Nothing) Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub
End Class
