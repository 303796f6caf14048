''' <summary>
''' Drives the main form through a logged-on session to create users, one at a time and in a batch
''' from a CSV file. It then checks the attributes written to the LDIF directory, the generated
''' password and the encrypted record kept in the password database. Each test opens its own Session
''' inside Using and selects a container with SelectNode before Create or Start. A button that
''' raises dialogs is clicked inside Answer with the replies in the order the dialogs come, and
''' results are read back through Attr and Records.
''' </summary>
Public Class CreateTests
    ''' <summary>
    ''' The DN Create should give the user typed in the first test: the display name as its CN,
    ''' under the Alpha OU.
    ''' </summary>
    Const JohnDoe As String = "CN=Doe SGT John Q (S-6)," & Session.Alpha

    <Fact>
    Public Sub CreateMakesTheUserWithAPasswordAndItsRecord()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            session.SelectNode(Session.Alpha)
            session.Type("John", "Q", "Doe", "SGT", "S-6")
            ' Both login names are lower-case first.last, and the display name is Last Rank First
            ' MI (Billet).
            Assert.Equal({"john.doe", "john.doe", "Doe SGT John Q (S-6)"}, {form.txtULN.Text, form.txtPULN.Text, form.txtDN.Text})
            session.Answer(Sub() form.Button2.PerformClick(), "OK")
            Assert.Equal("The user Doe SGT John Q (S-6) has been created.", session.Shown.Last)
            ' Attr returns the values of a multi-valued attribute joined with |, as objectClass
            ' shows. homeMDB is empty because no mail store was chosen, and 512 with pwdLastSet 0
            ' is an enabled account that must change its password at next logon.
            For Each expected In {"givenName: John", "sn: Doe", "initials: Q", "personalTitle: SGT", "description: S-6", "displayName: Doe SGT John Q (S-6)",
                                  "sAMAccountName: john.doe", "userPrincipalName: john.doe@corp.example.com", "userAccountControl: 512", "pwdLastSet: 0",
                                  "objectClass: top|person|organizationalPerson|user", "homeMDB: "}
                Dim name As String = expected.Split(":"c)(0)
                Assert.Equal(expected, name & ": " & session.Attr(JohnDoe, name))
            Next
            ' The stub keeps unicodePwd as plain text, so the generated password can be read back;
            ' its length lies in the default 14 to 16 range.
            Dim password As String = session.Attr(JohnDoe, "unicodePwd")
            Assert.InRange(password.Length, 14, 16)
            Assert.True(form.Button2.Enabled)
            Assert.Equal({form.Encrypt("john.doe")}, Session.Records)
            ' decrypt is given the record's path, and the text is read from the path it returns;
            ' the record must hold the same password the directory got.
            Dim record As String = File.ReadAllText(form.decrypt(Path.Combine(Session.Database, form.Encrypt("john.doe"))))
            Assert.Contains("Username: john.doe" & vbNewLine & "Password: " & password & Environment.NewLine, record)
            Assert.Contains("*Email: john.doe@corp.example.com", record)
        End Using
    End Sub

    <Fact>
    Public Sub CreateChecksTheNodeAndTheFieldsAndClearEmptiesThem()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            session.Type("John", "", "Doe", "", "")
            session.Answer(Sub() form.Button2.PerformClick(), "OK")
            Assert.StartsWith("Select a valid class Organizational-Unit, Container, or Domain-DNS", session.Shown.Last)
            session.SelectNode(Session.Alpha)
            form.txtFN.Text = ""
            session.Answer(Sub() form.Button2.PerformClick(), "OK")
            Assert.Equal("One of the required fields is not filled out", session.Shown.Last)
            Assert.True(form.Label1.Visible And form.Label12.Visible And form.Label16.Visible And form.Label17.Visible And form.Label18.Visible)
            form.txtFN.Text = "Maximilian-Alexander"
            ' The pre-Windows name is cut at 20 characters: maximilian-alexander.doe would be 24,
            ' so only the first name's 20 remain, and lbl20 shows the cut.
            Assert.Equal("maximilian-alexander", form.txtPULN.Text.Substring(0, 20))
            Assert.Equal(20, form.txtPULN.Text.Length)
            Assert.True(form.lbl20.Visible)
            form.Button3.PerformClick()
            Assert.Equal("", form.txtFN.Text & form.txtLN.Text & form.txtULN.Text & form.txtPULN.Text & form.txtDN.Text)
            Assert.False(form.Label1.Visible Or form.Label18.Visible Or form.lbl20.Visible)
            ' Clear adds no message: the three are the two checks above and the one shown as the
            ' session opened.
            Assert.Equal(3, session.Shown.Count)
        End Using
    End Sub

    <Fact>
    Public Sub BatchListsTheFileAndCreatesEachUser()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            Dim csv As String = Path.GetTempFileName & ".csv"
            ' The header row and SGT,SHORT, which has too few fields, are left out, so three users
            ' are listed. Ranks are recased for display (SGT to Sgt, LTCOL to LtCol), while CIV
            ' stays as it is.
            File.WriteAllLines(csv, {"Rank,First,Last,MI,Billet", "SGT,JOHN,DOE,Q,S-6", "LTCOL,KAREN,JONES,,XO", "SGT,SHORT", "CIV,PAT,LEE,M,Supply"})
            session.Answer(Sub() form.btnLF.PerformClick(), csv)
            File.Delete(csv)
            Assert.Equal({"Doe Sgt John Q", "Jones LtCol Karen", "Lee CIV Pat M"}, form.LV1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(4).Text))
            ' The first four subitems keep the CSV fields as typed, in First, Last, MI, Billet
            ' order.
            Assert.Equal({"JOHN", "DOE", "Q", "S-6"}, form.LV1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(s) s.Text))
            Assert.Equal("Objects Found: 3", form.lblcount0.Text)
            session.Answer(Sub() form.btnStart.PerformClick(), "OK")
            Assert.StartsWith("Select a valid class", session.Shown.Last)
            session.SelectNode(Session.Bravo)
            session.Answer(Sub() form.btnStart.PerformClick())
            ' Each user is created under the selected node, with its display name as CN.
            Assert.Equal("Jones LtCol Karen", session.Attr("CN=Jones LtCol Karen," & Session.Bravo, "displayName"))
            Assert.Equal("LTCOL|karen.jones|XO", String.Join("|", {"personalTitle", "sAMAccountName", "description"}.Select(Function(a) session.Attr("CN=Jones LtCol Karen," & Session.Bravo, a))))
            Assert.Equal({"Doe Sgt John Q", "Lee CIV Pat M"}, {"john.doe", "pat.lee"}.Select(Function(a) session.Attr("CN=" & If(a = "john.doe", "Doe Sgt John Q", "Lee CIV Pat M") & "," & Session.Bravo, "displayName")))
            Assert.Equal(3, Session.Records.Length)
            Assert.All(form.LV1.Items.Cast(Of ListViewItem), Sub(i) Assert.Equal(Color.Green, i.ForeColor))
            ' A user that fails is told once at the end; the others go on.
            session.Answer(Sub() form.btnStart.PerformClick(), "OK")
            ' Running Start again on the same list finds every user already there; the failures
            ' come in one message, with Doe's first.
            Assert.StartsWith("These users could not be created:" & vbNewLine & "Doe Sgt John Q: The object already exists.", session.Shown.Last)
        End Using
    End Sub
End Class
