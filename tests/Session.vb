<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program started as its user starts it, on a fresh copy of the sample directory and an empty
''' password database, with a timer that answers its dialogs in order: a message box gets the button
''' that the answer names, a file dialog gets the answer as its file name, and an Action(Of Form)
''' answers any other dialog.
''' </summary>
Friend Class Session
    Implements IDisposable

    Friend Const Alpha As String = "OU=Alpha Company,DC=corp,DC=example,DC=com"
    Friend Const Bravo As String = "OU=Bravo Company,DC=corp,DC=example,DC=com"
    Friend Shared ReadOnly Database As String = Path.Combine(Application.StartupPath, "database")
    Friend ReadOnly Directory As String = Path.GetTempFileName
    Friend ReadOnly Form As ADForm1
    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Friend ReadOnly Shown As New List(Of String)

    Friend Sub New(Optional ByVal logOn As Boolean = True, Optional ByVal clean As String = "No")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "directory.ldif"), Directory, True)
        Environment.SetEnvironmentVariable("ADPG_DIRECTORY", Directory)
        If Not logOn Then Return
        IO.Directory.CreateDirectory(Database)
        Array.ForEach(IO.Directory.GetFiles(Database), AddressOf File.Delete)
        Form = Global.ADPG.My.MyProject.Forms.ADForm1
        Answer(Sub() Form.Show(), clean)
        Answer(Sub() Form.LogOnToolStripMenuItem.PerformClick(), LogOnAs("Administrator", "Adm1n!Pass"))
    End Sub

    Friend Shared Function LogOnAs(ByVal user As String, ByVal password As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim logOn As ADForm3 = DirectCast(dialog, ADForm3)
                   logOn.txtUsername.Text = user
                   logOn.txtPassword.Text = password
                   logOn.OK_Button.PerformClick()
               End Sub
    End Function

    ''' <summary>Runs the action while the dialogs it opens get the answers; fails on one too many.</summary>
    Friend Sub Answer(ByVal action As Action, ByVal ParamArray answers() As Object)
        Dim pending As New Queue(Of Object)(answers.Where(Function(a) Not "".Equals(a)))
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso Not answered.Contains(f)).ToList
                    answered.Add(dialog)
                    Dim reply As Object = If(pending.Count > 0, pending.Dequeue, Nothing)
                    Dim buttons As IEnumerable(Of Button) = dialog.Controls.OfType(Of Button)()
                    If dialog.GetType.Name = "MessageBoxForm" Then
                        Shown.Add(CStr(dialog.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)))
                        If reply Is Nothing Then Shown.Add("(unexpected)") : reply = buttons.Last.Text
                        buttons.First(Function(b) b.Text = CStr(reply)).PerformClick()
                    ElseIf TypeOf reply Is String Then
                        dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = CStr(reply)
                        buttons.First(Function(b) b.Text = "Open").PerformClick()
                    ElseIf reply IsNot Nothing Then
                        ' Run after the tick: a message box that the answer opens needs the timer.
                        dialog.BeginInvoke(DirectCast(reply, Action(Of Form)), dialog)
                    Else
                        Shown.Add("(unexpected " & dialog.Text & ")")
                        dialog.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Assert.True(pending.Count = 0, "Not asked for: " & String.Join(", ", pending) & "; shown: " & String.Join(" / ", Shown))
    End Sub

    ''' <summary>Types a user into the Single User tab.</summary>
    Friend Sub Type(ByVal first As String, ByVal initial As String, ByVal last As String, ByVal rank As String, ByVal billet As String)
        Form.tbBatch.SelectedTab = Form.TabPage2
        Form.txtFN.Text = first
        Form.txtI.Text = initial
        Form.txtLN.Text = last
        Form.txtR.Text = rank
        Form.txtB.Text = billet
    End Sub

    Friend Sub SelectNode(ByVal dn As String)
        Dim nodes As New Stack(Of TreeNode)(Form.AdTV1.Nodes.Cast(Of TreeNode))
        While nodes.Count > 0
            Dim node As Cjwdev.ActiveDirectory.AdTreeNode = nodes.Pop
            If node.DistinguishedName = dn Then DirectCast(Form.AdTV1, TreeView).SelectedNode = node : Return
            Array.ForEach(node.Nodes.Cast(Of TreeNode).ToArray, AddressOf nodes.Push)
        End While
        Throw New ArgumentException(dn)
    End Sub

    ''' <summary>An attribute's values in the directory file, joined with "|"; "" when it has none. A
    ''' value the file holds in base64 (after "::", as a password that starts with ":") is decoded.</summary>
    Friend Function Attr(ByVal dn As String, ByVal name As String) As String
        Dim block As String = File.ReadAllText(Directory).Split({vbLf & vbLf}, StringSplitOptions.None).FirstOrDefault(Function(b) b.StartsWith("dn: " & dn & vbLf))
        If block Is Nothing Then Return Nothing
        Return String.Join("|", block.Split(CChar(vbLf)).Where(Function(l) l.StartsWith(name & ":", StringComparison.OrdinalIgnoreCase)).Select(
            Function(l) If(l.StartsWith(name & "::", StringComparison.OrdinalIgnoreCase), Text.Encoding.UTF8.GetString(Convert.FromBase64String(l.Substring(name.Length + 3))), l.Substring(name.Length + 2))))
    End Function

    Friend Shared Function Records() As String()
        Return IO.Directory.GetFiles(Database).Select(AddressOf Path.GetFileName).OrderBy(Function(f) f).ToArray
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.ADPG.My.MyProject.Forms.ADForm1 = Nothing
        Global.ADPG.My.MyProject.Forms.ADForm3 = Nothing
        Global.ADPG.My.MyProject.Forms.ADForm4 = Nothing
        Environment.SetEnvironmentVariable("ADPG_DIRECTORY", Nothing)
        File.Delete(Directory)
    End Sub
End Class
