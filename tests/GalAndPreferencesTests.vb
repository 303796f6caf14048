''' <summary>
''' Covers the Fix GAL command, which rewrites the display names of users in a selected container.
''' Also covers the preferences dialog, whose character-set boxes, lengths, single password and
''' display order shape what Create generates. Settings live in the shared MySettings.Default and in
''' RandomPassword's shared fields. The tests that change them therefore restore them in Finally
''' blocks, so later tests see the defaults. RandomPasswordTests checks the generator directly.
''' </summary>
Public Class GalAndPreferencesTests

    <Fact>
    Public Sub FixGalRewritesDisplayNamesInTheChosenOrder()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            session.Answer(Sub() form.FixGALToolStripMenuItem.PerformClick(), "OK")
            Assert.StartsWith("Select a valid class Organizational-Unit, Container, or Domain-DNS", session.Shown.Last)
            session.SelectNode(Session.Bravo)
            session.Answer(Sub() form.FixGALToolStripMenuItem.PerformClick(), "OK")
            ' Two of Bravo's users get Last Rank First MI names (BROWN MIKE becomes Brown GySgt
            ' Mike R); a second run finds nothing left to change.
            Assert.Equal("2 display name(s) changed.", session.Shown.Last)
            Assert.Equal("Brown GySgt Mike R", session.Attr("CN=BROWN MIKE," & Session.Bravo, "displayName"))
            Assert.Equal("Green CIV Anna", session.Attr("CN=GREEN ANNA," & Session.Bravo, "displayName"))
            session.Answer(Sub() form.FixGALToolStripMenuItem.PerformClick(), "OK")
            Assert.Equal("0 display name(s) changed.", session.Shown.Last)
        End Using
    End Sub

    ''' <summary>
    ''' Calls the protected OnKeyPress through reflection so the box's KeyPress handlers run as for
    ''' a typed key. Taken means the box accepts the key, so Handled must then be False.
    ''' </summary>
    Private Shared Sub KeyPress(ByVal box As TextBox, ByVal key As Char, ByVal taken As Boolean)
        Dim args As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {args})
        Assert.Equal(Not taken, args.Handled)
    End Sub

    <Fact>
    Public Sub PreferencesSaveNewLengthsAndTheirRulesHold()
        Dim settings As Global.ADPG.My.MySettings = Global.ADPG.My.MySettings.Default
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            Dim preferences As ADForm4 = Global.ADPG.My.MyProject.Forms.ADForm4
            ' Unchanged, OK just closes, with a single password kept while its box is unchecked;
            ' changed, it asks to save.
            settings.SinglePassword = "Kept!2026"
            session.Answer(Sub() form.PreferencesToolStripMenuItem1.PerformClick(), New Action(Of Form)(Sub(dialog) preferences.Button1.PerformClick()))
            Assert.Equal(1, session.Shown.Count)
            session.Answer(Sub() form.PreferencesToolStripMenuItem1.PerformClick(),
                           New Action(Of Form)(Sub(dialog)
                                                   ' Each set box takes only its own kind of character:
                                                   ' upper case refuses a, lower case refuses A,
                                                   ' numbers refuse x, specials take # and refuse b,
                                                   ' and the minimum box takes digits.
                                                   KeyPress(preferences.txtUC, "a"c, False)
                                                   KeyPress(preferences.txtUC, "A"c, True)
                                                   KeyPress(preferences.txtLC, "A"c, False)
                                                   KeyPress(preferences.txtNC, "x"c, False)
                                                   KeyPress(preferences.txtMin, "5"c, True)
                                                   KeyPress(preferences.txtSC, "#"c, True)
                                                   KeyPress(preferences.txtSC, "b"c, False)
                                                   ' A minimum and maximum of 8 with the numeric set
                                                   ' emptied should give 8-character passwords with no
                                                   ' digits.
                                                   preferences.txtMin.Text = "8"
                                                   preferences.txtMax.Text = "8"
                                                   preferences.txtNC.Text = ""
                                                   preferences.Button1.PerformClick()
                                               End Sub), "Yes")
            Assert.Equal("Do you want to save these settings?", session.Shown.Last)
            Try
                ' Reload reads the stored settings back, proving that the Yes answer saved them
                ' rather than leaving them only in memory.
                settings.Reload()
                Assert.Equal("8|8|Kept!2026", settings.MinPassword & "|" & settings.MaxPassword & "|" & settings.SinglePassword)
                session.SelectNode(Session.Bravo)
                session.Type("Pat", "", "Lee", "", "")
                session.Answer(Sub() form.Button2.PerformClick(), "OK")
                Dim password As String = session.Attr("CN=" & form.txtDN.Text & "," & Session.Bravo, "unicodePwd")
                Assert.Equal(8, password.Length)
                Assert.DoesNotMatch("[0-9]", password)

                ' A minimum over the maximum is refused and the defaults come back.
                settings.MinPassword = "20"
                form.txtFN.Text = "Kim"
                session.Answer(Sub() form.Button2.PerformClick(), "OK")
                Assert.StartsWith("The minimum and maximum password length are out of range", session.Shown.Last)
                Assert.Equal("14|16", settings.MinPassword & "|" & settings.MaxPassword)
            Finally
                ' Reset and Save put the defaults back on disk. The numeric set is a shared field
                ' emptied above, and left empty it would fail the every-set check in
                ' RandomPasswordTests.
                settings.Reset()
                settings.Save()
                RandomPassword.PASSWORD_CHARS_NUMERIC = settings.NumericPassword
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SinglePasswordLocksTheSetsAndGoesToTheNextUser()
        Using session As New Session()
            Dim form As ADForm1 = session.Form
            Dim preferences As ADForm4 = Global.ADPG.My.MyProject.Forms.ADForm4
            session.Answer(Sub() form.PreferencesToolStripMenuItem1.PerformClick(),
                           New Action(Of Form)(Sub(dialog)
                                                   ' Checking the single-password box greys out the set
                                                   ' and length boxes.
                                                   preferences.CheckBox1.Checked = True
                                                   Assert.False(preferences.txtLC.Enabled Or preferences.txtMin.Enabled Or preferences.txtMax.Enabled)
                                                   preferences.TextBox1.Text = "Start!Here2026"
                                                   preferences.Button1.PerformClick()
                                               End Sub), "No")
            Try
                session.SelectNode(Session.Bravo)
                session.Type("Pat", "", "Lee", "", "")
                session.Answer(Sub() form.Button2.PerformClick(), "OK")
                ' The user gets the single password as typed instead of a generated one, even
                ' though the save question was answered No.
                Assert.Equal("Start!Here2026", session.Attr("CN=" & form.txtDN.Text & "," & Session.Bravo, "unicodePwd"))
            Finally
                ' Reload drops the unsaved in-memory change, so later tests generate passwords
                ' again.
                Global.ADPG.My.MySettings.Default.Reload()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DisplayPreviewsAFilesFirstLineAndRevertsABadOrder()
        Using session As New Session(logOn:=False)
            Dim preferences As ADForm4 = Global.ADPG.My.MyProject.Forms.ADForm4
            Dim csv As String = Path.GetTempFileName & ".csv"
            File.WriteAllLines(csv, {"SGT,JOHN,DOE,Q", "CIV,PAT,LEE,M"})
            preferences.Show()
            preferences.TabControl1.SelectedTab = preferences.TabPage2
            ' Button2 reads a CSV file and shows its first row in the chosen order. The default
            ' 2,0,1,3 means Last, Rank, First, MI, giving Doe Sgt John Q with a trailing space.
            session.Answer(Sub() preferences.Button2.PerformClick(), csv, "OK")
            Assert.Equal("Doe Sgt John Q ", session.Shown.Last)
            ' Index 9 is past the four fields of each row, so the order is refused and reset.
            preferences.txtDisplayN.Text = "9,0"
            session.Answer(Sub() preferences.Button2.PerformClick(), csv, "OK")
            File.Delete(csv)
            Assert.Equal("Improper values have been used; reverting to defaults", session.Shown.Last)
            Assert.Equal("2,0,1,3", preferences.txtDisplayN.Text)
        End Using
    End Sub
End Class

Public Class RandomPasswordTests

    <Fact>
    Public Sub EachPasswordFitsTheLengthsAndHoldsEveryCharacterSet()
        ' 200 draws of Generate(4, 6) should hit every length from 4 to 6 inclusive, and each
        ' password must hold at least one character from each of the four sets.
        Dim lengths As New HashSet(Of Integer)
        For i As Integer = 1 To 200
            Dim password As String = RandomPassword.Generate(4, 6)
            lengths.Add(password.Length)
            For Each characters In {RandomPassword.PASSWORD_CHARS_LCASE, RandomPassword.PASSWORD_CHARS_UCASE, RandomPassword.PASSWORD_CHARS_NUMERIC, RandomPassword.PASSWORD_CHARS_SPECIAL}
                Assert.True(password.IndexOfAny(characters.ToCharArray) >= 0, password)
            Next
        Next
        Assert.Equal({4, 5, 6}, lengths.OrderBy(Function(n) n))
    End Sub
End Class
