Imports System.DirectoryServices
Imports System.IO

Partial Public Class ADForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every WithEvents field stays Nothing until InitializeComponent runs, so no code in this
    ''' constructor should touch a control before that call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This field initializer runs before the constructor body, so it holds the executable's folder
    ''' from the moment the form is built, whatever the current directory later becomes.
    ''' </summary>
    Dim StartupPath As String = Application.StartupPath

    ''' <summary>
    ''' With no Handles clause, this runs only where it is attached with AddHandler. The End
    ''' statement stops the process at once, so FormClosing and FormClosed are not raised and no
    ''' pending Finally blocks run.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' Turns the action buttons of the four tabs on or off: off while work runs and while logged
    ''' off. Button5 is left to MassFind and MassReset.
    ''' </summary>
    Friend Sub SetButtons(ByVal state As Boolean)
        For Each button As Button In New Button() {btnLF, btnStart, Button2, Button3, Button6, Button4, btnFindU, btnDselect, Button1}
            button.Enabled = state
        Next
    End Sub

    Private Sub ClearList(ByVal list As ListView)
        list.Items.Clear()
    End Sub

    ''' <summary>
    ''' Hides an account name in its record's file name: letters move 13 places and digits 5, so the
    ''' same call gives the name back and the result is still a valid file name.
    ''' </summary>
    Public Function Encrypt(ByVal name As String) As String
        Dim chars() As Char = name.ToCharArray
        For i As Integer = 0 To chars.Length - 1
            Select Case chars(i)
                Case "a"c To "z"c
                    chars(i) = ChrW((AscW(chars(i)) - AscW("a"c) + 13) Mod 26 + AscW("a"c))
                Case "A"c To "Z"c
                    chars(i) = ChrW((AscW(chars(i)) - AscW("A"c) + 13) Mod 26 + AscW("A"c))
                Case "0"c To "9"c
                    chars(i) = ChrW((AscW(chars(i)) - AscW("0"c) + 5) Mod 10 + AscW("0"c))
            End Select
        Next
        Return New String(chars)
    End Function

    ''' <summary>
    ''' Creates the Single User tab's user under the node selected in AdTV1, with its password and
    ''' record file. The batch passes True to get a failure's message back in place of a message box;
    ''' "" means the user was created.
    ''' </summary>
    Private Function SpeedAdd(Optional ByVal batch As Boolean = False) As String
        SpeedAdd = ""
        Try
            Dim parent As New DirectoryEntry("LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure)
            Dim user As DirectoryEntry = parent.Children.Add("CN=" & txtDN.Text, "user")
            Dim values As New Dictionary(Of String, String) From {{"givenName", txtFN.Text}, {"sn", txtLN.Text}, {"initials", txtI.Text},
                {"personalTitle", txtR.Text}, {"description", txtB.Text}, {"displayName", txtDN.Text}, {"sAMAccountName", txtPULN.Text},
                {"userPrincipalName", txtULN.Text & ComboBox1.Text}}
            If CreateMailBoxsToolStripMenuItem.Checked Then
                values.Add("homeMDB", My.Settings.MailStore)
                values.Add("mailNickname", txtULN.Text)
            End If
            For Each value As KeyValuePair(Of String, String) In values
                If value.Value <> "" Then user.Properties(value.Key).Value = value.Value
            Next
            user.CommitChanges()
            Dim password As String = If(ADForm4.CheckBox1.Checked, My.Settings.SinglePassword, RandomPassword.Generate(My.Settings.MinPassword, My.Settings.MaxPassword))
            user.Invoke("SetPassword", New Object() {password})
            user.Properties("userAccountControl").Value = If(EnableAToolStripMenuItem.Checked, 512, 514)
            user.Properties("pwdLastSet").Value = 0
            user.CommitChanges()
            WriteRecord(txtPULN.Text, password)
            If Not batch Then MsgBox("The user " & txtDN.Text & " has been created.", MsgBoxStyle.Information)
        Catch ex As Exception
            SpeedAdd = ex.Message
            If Not batch Then MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        SetButtons(True)
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Label1.Visible = False
        Label12.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        txtFN.Text = ""
        txtLN.Text = ""
        txtI.Text = ""
        txtB.Text = ""
        txtR.Text = ""
        txtULN.Text = ""
        txtPULN.Text = ""
        txtDN.Text = ""
    End Sub

    ''' <summary>
    ''' A display name in Preferences' Display Name order (ADForm4's Label10: 0 = Rank, 1 = Firstname,
    ''' 2 = Lastname, 3 = Middle Initial), each part through Ranks.Rank as ADForm4.display previews it.
    ''' </summary>
    Private Function MakeDisplayName(ByVal parts() As String) As String
        Dim name As String = ""
        For Each index As String In My.Settings.DisplayName.Split(",")
            Dim part As String = Ranks.Rank(StrConv(parts(index.Trim), VbStrConv.Uppercase))
            If part <> "" Then name &= part & " "
        Next
        Return name.Trim
    End Function

    ''' <summary>
    ''' Lists a CSV file's users: a header line, then Rank, First name, Last name, Middle initial,
    ''' Billet. A line with too few fields is passed over.
    ''' </summary>
    Private Sub btnLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLF.Click
        SDF1.Filter = "Comma Separated Value File (*.csv)|*.csv"
        If SDF1.ShowDialog <> DialogResult.OK Then Exit Sub
        ClearList(LV1)
        For Each line As String In File.ReadAllLines(SDF1.FileName).Skip(1)
            Try
                Dim fields() As String = Array.ConvertAll(line.Split(","c), Function(field) field.Trim)
                Dim item As New ListViewItem(New String() {fields(1), fields(2), fields(3), fields(4), MakeDisplayName(fields)})
                item.Tag = fields(0)
                LV1.Items.Add(item)
            Catch ex As Exception
            End Try
        Next
        lblcount0.Text = "Objects Found: " & LV1.Items.Count
    End Sub

    ''' <summary>
    ''' Creates each listed user through SpeedAdd, with the rank kept in its Tag and the display
    ''' name from the list. Created users turn green, failed ones red, and the failures are told
    ''' once at the end.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If AdTV1.SelectedNode Is Nothing OrElse AdTV1.SelectedNode.DistinguishedName = "" Then
            MsgBox("Select a valid class Organizational-Unit, Container, or Domain-DNS" & vbNewLine & vbNewLine & If(Label15.Text = "", " Currently Selected: Nothing", "Currently Selected:" & vbNewLine & Label15.Text), MsgBoxStyle.Critical)
            Exit Sub
        End If
        SetButtons(False)
        Dim failures As String = ""
        For Each item As ListViewItem In LV1.Items
            txtR.Text = item.Tag
            txtFN.Text = item.Text
            txtLN.Text = item.SubItems(1).Text
            txtI.Text = item.SubItems(2).Text
            txtB.Text = item.SubItems(3).Text
            txtDN.Text = item.SubItems(4).Text
            Dim failure As String = SpeedAdd(True)
            item.ForeColor = If(failure = "", Color.Green, Color.Red)
            If failure <> "" Then failures &= vbNewLine & item.SubItems(4).Text & ": " & failure
        Next
        Button3_Click(sender, e)
        SetButtons(True)
        If failures <> "" Then MsgBox("These users could not be created:" & failures, MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Rebuilds the displayName of each user under the selected node from personalTitle, givenName,
    ''' sn and initials (MakeDisplayName), writes the ones that change and tells how many did.
    ''' </summary>
    Private Sub fixgal()
        Dim searcher As New DirectorySearcher(New DirectoryEntry("LDAP://" & AdTV1.SelectedNode.DistinguishedName, ADForm3.txtUsername.Text, ADForm3.txtPassword.Text, AuthenticationTypes.Secure), "(&(objectCategory=person)(objectClass=user))")
        Dim changed As Integer = 0
        For Each result As SearchResult In searcher.FindAll
            Dim user As DirectoryEntry = result.GetDirectoryEntry
            Dim name As String = MakeDisplayName(Array.ConvertAll(New String() {"personalTitle", "givenName", "sn", "initials"}, Function(attribute) CStr(user.Properties(attribute).Value) & ""))
            If name <> "" And name <> user.Properties("displayName").Value & "" Then
                user.Properties("displayName").Value = name
                user.CommitChanges()
                changed += 1
            End If
        Next
        searcher.Dispose()
        MsgBox(changed & " display name(s) changed.", MsgBoxStyle.Information)
    End Sub

End Class
