''' <summary>
''' Lets the user edit and keep the password generator's settings: four character pools, minimum and
''' maximum length, a single-password option and a list of column indexes. Load fills the boxes from
''' My.Settings, and the key-press handlers limit what each box accepts. Button1 either closes
''' unchanged, saves to My.Settings and the RandomPassword pools, or updates them without calling
''' Save. Button2 lets the user pick a CSV file, and display maps the chosen column indexes onto
''' that file's header line.
''' </summary>
Public Class ADForm4

    Private Sub ADForm4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLC.Text = My.Settings.LowerCasePassword
        txtUC.Text = My.Settings.UpperCasePassword
        txtNC.Text = My.Settings.NumericPassword
        txtSC.Text = My.Settings.SymbolPassword
        txtMax.Text = My.Settings.MaxPassword
        txtMin.Text = My.Settings.MinPassword
        txtDisplayN.Text = My.Settings.DisplayName
        ' The box itself is set from My.Settings.Checked when ADForm1 loads.
        TextBox1.Text = My.Settings.SinglePassword
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' And does not short-circuit, so every comparison runs. The form closes without a prompt
        ' only when all nine values match what is stored.
        If txtLC.Text = My.Settings.LowerCasePassword And txtUC.Text = My.Settings.UpperCasePassword _
           And txtNC.Text = My.Settings.NumericPassword And txtSC.Text = My.Settings.SymbolPassword _
           And txtMax.Text = My.Settings.MaxPassword And txtMin.Text = My.Settings.MinPassword _
           And TextBox1.Text = My.Settings.SinglePassword And CheckBox1.Checked = My.Settings.Checked _
           And txtDisplayN.Text = My.Settings.DisplayName Then

            'No settings were changed, exit form
            Me.Close()

        ElseIf MsgBox("Do you want to save these settings?", MsgBoxStyle.YesNo, "Save Settings") = MsgBoxResult.Yes Then
            'Write password character to the settings file to persist the data
            My.Settings.LowerCasePassword = txtLC.Text
            My.Settings.UpperCasePassword = txtUC.Text
            My.Settings.NumericPassword = txtNC.Text
            My.Settings.SymbolPassword = txtSC.Text
            My.Settings.MaxPassword = txtMax.Text
            My.Settings.MinPassword = txtMin.Text
            ' Unlike the No branch, this branch also stores the check box state.
            My.Settings.Checked = CheckBox1.CheckState
            My.Settings.SinglePassword = TextBox1.Text
            My.Settings.DisplayName = txtDisplayN.Text
            My.Settings.Save()
            'Write password charaters to the Random generator class
            RandomPassword.PASSWORD_CHARS_LCASE = My.Settings.LowerCasePassword
            RandomPassword.PASSWORD_CHARS_UCASE = My.Settings.UpperCasePassword
            RandomPassword.PASSWORD_CHARS_NUMERIC = My.Settings.NumericPassword
            RandomPassword.PASSWORD_CHARS_SPECIAL = My.Settings.SymbolPassword
            Me.Close()
        Else

            ' On No, the generator and the in-memory settings still take the box values. Save is
            ' not called and Checked is left unchanged.
            RandomPassword.PASSWORD_CHARS_LCASE = txtLC.Text
            RandomPassword.PASSWORD_CHARS_UCASE = txtUC.Text
            RandomPassword.PASSWORD_CHARS_NUMERIC = txtNC.Text
            RandomPassword.PASSWORD_CHARS_SPECIAL = txtSC.Text
            My.Settings.LowerCasePassword = txtLC.Text
            My.Settings.UpperCasePassword = txtUC.Text
            My.Settings.NumericPassword = txtNC.Text
            My.Settings.SymbolPassword = txtSC.Text
            My.Settings.MaxPassword = txtMax.Text
            My.Settings.MinPassword = txtMin.Text
            My.Settings.SinglePassword = TextBox1.Text
            My.Settings.DisplayName = txtDisplayN.Text
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Checking the box reloads TextBox1 from the stored single password, which drops any unsaved
    ''' typing in it. It also locks the pool and length boxes. Unchecking only swaps which boxes are
    ''' enabled and leaves TextBox1's text as it is.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox1.Text = My.Settings.SinglePassword
            TextBox1.Enabled = True
            txtLC.Enabled = False
            txtMax.Enabled = False
            txtMin.Enabled = False
            txtNC.Enabled = False
            txtSC.Enabled = False
            txtUC.Enabled = False
        ElseIf CheckBox1.Checked = False Then
            TextBox1.Enabled = False
            txtLC.Enabled = True
            txtMax.Enabled = True
            txtMin.Enabled = True
            txtNC.Enabled = True
            txtSC.Enabled = True
            txtUC.Enabled = True
        End If
    End Sub

    'Input validation section
    Private Sub txtNC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNC.KeyPress
        Dim number As Boolean
        Dim control As Boolean
        number = Char.IsNumber(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        ' Setting Handled drops the key. Control characters such as Backspace are let through so
        ' the box can still be edited. Char.IsNumber also accepts Unicode numerals other than 0–9,
        ' such as '²'.
        If number = False And control = False Then e.Handled = True
    End Sub

    Private Sub txtLC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLC.KeyPress
        Dim lower As Boolean
        Dim control As Boolean
        lower = Char.IsLower(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        ' Only characters that Char.IsLower accepts get through, plus control keys.
        If lower = False And control = False Then e.Handled = True
    End Sub

    Private Sub txtUC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUC.KeyPress
        Dim upper As Boolean
        Dim control As Boolean
        upper = Char.IsUpper(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        If upper = False And control = False Then e.Handled = True
    End Sub

    Private Sub txtSC_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSC.KeyPress
        Dim symbol As Boolean
        Dim seperator As Boolean
        Dim control As Boolean
        Dim punctuation As Boolean
        symbol = Char.IsSymbol(e.KeyChar)
        seperator = Char.IsSeparator(e.KeyChar)
        punctuation = Char.IsPunctuation(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        ' A key is kept if it is a symbol, punctuation or separator (this includes the space bar)
        ' or a control key.
        If symbol = False And control = False And seperator = False And punctuation = False Then e.Handled = True
    End Sub

    Private Sub txtMin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMin.KeyPress
        If txtMin.Text Is Nothing Then txtMin.Text = 0
        Dim number As Boolean
        Dim control As Boolean
        number = Char.IsNumber(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        ' Same numeric filter as txtNC.
        If number = False And control = False Then e.Handled = True
    End Sub

    Private Sub txtMax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMax.KeyPress
        If txtMax.Text Is Nothing Then txtMax.Text = 0
        Dim number As Boolean
        Dim control As Boolean
        number = Char.IsNumber(e.KeyChar)
        control = Char.IsControl(e.KeyChar)
        If number = False And control = False Then e.Handled = True
    End Sub

    Private Sub display()
        ' Reads only the first line of the chosen file as column headers. txtDisplayN holds
        ' comma-separated column indexes. For each index, the header it selects is upper-cased,
        ' passed to Ranks.Rank and appended with a space. For example, "2,0" with header "a,b,c"
        ' gives Rank("C") & " " & Rank("A") & " ".
        Dim displayN() As String
        Dim userN() As String
        Dim checkD As String = ""
        Try
            Dim streamR As New System.IO.StreamReader(OFD1.FileName)
            Dim getCols As String = streamR.ReadLine
            streamR.Close()
            displayN = txtDisplayN.Text.Split(",")
            userN = getCols.Split(",")
            Dim i As Integer = -1
            For Each getName As String In displayN
                i += 1
                ' The index string is turned into an Integer implicitly after trimming and
                ' removing spaces. A non-numeric or out-of-range index throws and lands in the
                ' Catch. An empty file also lands there, because ReadLine returns Nothing and
                ' Split then fails.
                checkD = checkD + Ranks.Rank(StrConv(userN(displayN(i).Trim.Replace(" ", "")), VbStrConv.Uppercase)) & " "
            Next
        Catch ex As Exception
            MsgBox("Improper values have been used; reverting to defaults")
            ' Pieces built before a mid-loop error remain in checkD and are still shown below.
            txtDisplayN.Text = "2,0,1,3"
        End Try
        ' Comparing against Nothing treats it as an empty string, so the message appears only when
        ' at least one rank was built.
        If checkD > Nothing Then MsgBox(checkD)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        OFD1.FileName = ""
        OFD1.Filter = "Comma Separated Value File (*.csv)|*.csv"
        OFD1.Title = "Open Log File"

        ' display runs only when the dialog is confirmed and the selected path exists.
        If OFD1.ShowDialog = DialogResult.OK AndAlso IO.File.Exists(OFD1.FileName) Then
            display()
        End If
        OFD1.Dispose()
    End Sub
End Class
