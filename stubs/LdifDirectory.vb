' Stand-in for the domain controller behind System.DirectoryServices: the directory is one LDIF
' file, the one that ADPG_DIRECTORY names, else directory.ldif beside the program. It is read for
' each bind or search and written back on each change.
Imports System.Text.RegularExpressions

Namespace System.DirectoryServices

    Friend Class LdifEntry
        Friend Dn As String
        Friend ReadOnly Attributes As New Dictionary(Of String, List(Of Object))(StringComparer.OrdinalIgnoreCase)

        Friend Sub Add(ByVal name As String, ByVal value As Object)
            If Not Attributes.ContainsKey(name) Then Attributes(name) = New List(Of Object)
            Attributes(name).Add(value)
        End Sub

        ' The values a reader gets: distinguishedName is the entry's DN, and no password is given out.
        Friend Function Values(ByVal name As String) As List(Of Object)
            If name.Equals("distinguishedName", StringComparison.OrdinalIgnoreCase) Then Return New List(Of Object) From {Dn}
            If name.Equals(LdifDirectory.PasswordAttribute, StringComparison.OrdinalIgnoreCase) OrElse Not Attributes.ContainsKey(name) Then Return New List(Of Object)
            Return Attributes(name)
        End Function

        Friend Function First(ByVal name As String) As String
            Return If(Attributes.ContainsKey(name), CStr(Attributes(name)(0)), Nothing)
        End Function
    End Class

    Friend Class LdifDirectory
        Friend Const PasswordAttribute As String = "unicodePwd"
        Private Shared ReadOnly LargeIntegers As New HashSet(Of String)({"pwdLastSet", "lockoutTime", "accountExpires"}, StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly Integers As New HashSet(Of String)({"userAccountControl", "adminCount"}, StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly Binaries As New HashSet(Of String)({"objectSid", "objectGUID"}, StringComparer.OrdinalIgnoreCase)

        Friend ReadOnly Entries As New List(Of LdifEntry)

        Private Shared Function FileName() As String
            Dim name As String = Environment.GetEnvironmentVariable("ADPG_DIRECTORY")
            If String.IsNullOrEmpty(name) Then name = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "directory.ldif")
            Return name
        End Function

        ' Reads the directory and checks the credentials, as a bind does. No user name is the current
        ' user; a user name is a sAMAccountName, DOMAIN\sAMAccountName or userPrincipalName.
        Friend Shared Function Bind(ByVal username As String, ByVal password As String) As LdifDirectory
            If Not File.Exists(FileName()) Then Throw New COMException("The server is not operational.", &H8007203A)
            Dim directory As New LdifDirectory
            directory.Read()
            If Not String.IsNullOrEmpty(username) Then
                Dim account As String = username.Substring(username.IndexOf("\"c) + 1)
                Dim user As LdifEntry = directory.Entries.Find(Function(e) String.Equals(e.First("sAMAccountName"), account, StringComparison.OrdinalIgnoreCase) _
                                                                   OrElse String.Equals(e.First("userPrincipalName"), username, StringComparison.OrdinalIgnoreCase))
                If user Is Nothing OrElse user.First(PasswordAttribute) <> password Then
                    Throw New COMException("Logon failure: unknown user name or bad password.", &H8007052E)
                End If
            End If
            Return directory
        End Function

        Friend Shared Function NoSuchObject() As COMException
            Return New COMException("There is no such object on the server.", &H80072030)
        End Function

        Friend Function Find(ByVal dn As String) As LdifEntry
            Return Entries.Find(Function(e) e.Dn.Equals(dn, StringComparison.OrdinalIgnoreCase))
        End Function

        ' The domain root: the entry whose DN is all DC= parts.
        Friend Function Root() As LdifEntry
            Dim entry As LdifEntry = Entries.Find(Function(e) e.Dn.Split(","c).All(Function(part) part.Trim.StartsWith("DC=", StringComparison.OrdinalIgnoreCase)))
            If entry Is Nothing Then Throw NoSuchObject()
            Return entry
        End Function

        Friend Function RootDse() As LdifEntry
            Dim entry As New LdifEntry With {.Dn = ""}
            entry.Add("defaultNamingContext", Root.Dn)
            entry.Add("configurationNamingContext", "CN=Configuration," & Root.Dn)
            Return entry
        End Function

        ' A value as ADSI gives it: large integers as IADsLargeInteger to a DirectoryEntry and as Long
        ' to a search, integers as Integer, binary values as Byte().
        Friend Shared Function Typed(ByVal name As String, ByVal value As Object, ByVal forEntry As Boolean) As Object
            If TypeOf value Is String AndAlso LargeIntegers.Contains(name) Then
                If forEntry Then Return New LargeInteger(Long.Parse(CStr(value)))
                Return Long.Parse(CStr(value))
            End If
            If TypeOf value Is String AndAlso Integers.Contains(name) Then Return Integer.Parse(CStr(value))
            Return value
        End Function

        ' How a value set by the program is kept: bytes as they are, the rest as text.
        Friend Shared Function Stored(ByVal value As Object) As Object
            If TypeOf value Is Byte() Then Return value
            Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
        End Function

        ' configurationDn is RootDse's configurationNamingContext, worked out once for a whole search.
        Friend Function InScope(ByVal dn As String, ByVal baseDn As String, ByVal scope As SearchScope, ByVal configurationDn As String) As Boolean
            Dim config As String = "," & configurationDn
            If scope = SearchScope.Base OrElse dn.Equals(baseDn, StringComparison.OrdinalIgnoreCase) Then Return dn.Equals(baseDn, StringComparison.OrdinalIgnoreCase) AndAlso scope <> SearchScope.OneLevel
            If Not dn.EndsWith("," & baseDn, StringComparison.OrdinalIgnoreCase) Then Return False
            ' The configuration partition is a naming context of its own, not part of the domain's.
            If ("," & dn).EndsWith(config, StringComparison.OrdinalIgnoreCase) AndAlso Not ("," & baseDn).EndsWith(config, StringComparison.OrdinalIgnoreCase) Then Return False
            Return scope = SearchScope.Subtree OrElse dn.Length - baseDn.Length - 1 = ParentIndex(dn)
        End Function

        ' Where the first RDN of a DN ends: its first comma that no backslash escapes.
        Friend Shared Function ParentIndex(ByVal dn As String) As Integer
            Dim i As Integer = dn.IndexOf(","c)
            While i > 0 AndAlso dn(i - 1) = "\"c
                i = dn.IndexOf(","c, i + 1)
            End While
            Return i
        End Function

        Private Sub Read()
            Dim lines As New List(Of String)
            For Each line As String In File.ReadAllLines(FileName())
                If line.StartsWith(" ") AndAlso lines.Count > 0 Then
                    lines(lines.Count - 1) &= line.Substring(1)
                ElseIf Not line.StartsWith("#") Then
                    lines.Add(line)
                End If
            Next
            Dim current As LdifEntry = Nothing
            For Each line As String In lines
                Dim colon As Integer = line.IndexOf(":"c)
                If colon < 0 Then
                    current = Nothing
                    Continue For
                End If
                Dim name As String = line.Substring(0, colon)
                Dim value As Object = line.Substring(colon + 1).TrimStart
                If line.Substring(colon + 1).StartsWith(":") Then
                    Dim bytes As Byte() = Convert.FromBase64String(line.Substring(colon + 2).Trim)
                    value = If(Binaries.Contains(name), CObj(bytes), Encoding.UTF8.GetString(bytes))
                End If
                If name.Equals("dn", StringComparison.OrdinalIgnoreCase) Then
                    current = New LdifEntry With {.Dn = CStr(value)}
                    Entries.Add(current)
                ElseIf current IsNot Nothing Then
                    current.Add(name, value)
                End If
            Next
        End Sub

        Friend Sub Write()
            Dim text As New StringBuilder("version: 1" & vbLf)
            For Each entry As LdifEntry In Entries
                text.Append(vbLf).Append(LdifLine("dn", entry.Dn))
                For Each attribute As KeyValuePair(Of String, List(Of Object)) In entry.Attributes
                    For Each value As Object In attribute.Value
                        text.Append(LdifLine(attribute.Key, value))
                    Next
                Next
            Next
            File.WriteAllText(FileName(), text.ToString)
        End Sub

        ' A safe string is written as it is; bytes and other strings go in base64 after "::".
        Private Shared Function LdifLine(ByVal name As String, ByVal value As Object) As String
            Dim bytes As Byte() = TryCast(value, Byte())
            If bytes Is Nothing Then
                Dim text As String = CStr(value)
                If Regex.IsMatch(text, "^([\x21-\x39\x3B\x3D-\x7E][\x20-\x7E]*[\x21-\x7E]|[\x21-\x39\x3B\x3D-\x7E]?)\z") Then Return name & ": " & text & vbLf
                bytes = Encoding.UTF8.GetBytes(text)
            End If
            Return name & ":: " & Convert.ToBase64String(bytes) & vbLf
        End Function
    End Class

    ' An LDAP search filter (RFC 4515): &, |, !, equality, presence (=*) and substrings, with \XX
    ' escapes; matching ignores case, and objectCategory=person matches a category DN whose first
    ' part is CN=Person, as AD does.
    Friend Class LdapFilter
        Private ReadOnly _text As String
        Private _position As Integer

        Private Sub New(ByVal text As String)
            _text = text.Trim
        End Sub

        Friend Shared Function Matches(ByVal filter As String, ByVal entry As LdifEntry) As Boolean
            Return New LdapFilter(filter).Match(entry)
        End Function

        ' Reads one parenthesised filter and tells whether the entry matches it; every part is read,
        ' so And and Or here deliberately do not short-circuit.
        Private Function Match(ByVal entry As LdifEntry) As Boolean
            Expect("("c)
            Dim result As Boolean
            Select Case _text(_position)
                Case "&"c
                    _position += 1
                    result = True
                    While _text(_position) = "("c
                        result = Match(entry) And result
                    End While
                Case "|"c
                    _position += 1
                    While _text(_position) = "("c
                        result = Match(entry) Or result
                    End While
                Case "!"c
                    _position += 1
                    result = Not Match(entry)
                Case Else
                    Dim close As Integer = _text.IndexOf(")"c, _position)
                    If close < 0 Then Throw New ArgumentException("The search filter is invalid.")
                    result = MatchItem(_text.Substring(_position, close - _position), entry)
                    _position = close
            End Select
            Expect(")"c)
            Return result
        End Function

        Private Sub Expect(ByVal c As Char)
            If _position >= _text.Length OrElse _text(_position) <> c Then Throw New ArgumentException("The search filter is invalid.")
            _position += 1
        End Sub

        Private Shared Function MatchItem(ByVal item As String, ByVal entry As LdifEntry) As Boolean
            Dim equals As Integer = item.IndexOf("="c)
            If equals <= 0 Then Throw New ArgumentException("The search filter is invalid.")
            Dim name As String = item.Substring(0, equals)
            Dim pattern As String = item.Substring(equals + 1)
            Dim parts As IEnumerable(Of String) = pattern.Split("*"c).Select(Function(part) Regex.Escape(Regex.Replace(part, "\\([0-9A-Fa-f]{2})", Function(m) ChrW(Convert.ToInt32(m.Groups(1).Value, 16)))))
            Dim wanted As New Regex("^" & String.Join(".*", parts) & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim shortCategory As Boolean = name.Equals("objectCategory", StringComparison.OrdinalIgnoreCase) AndAlso Not pattern.Contains("=")
            For Each value As Object In entry.Values(name)
                Dim text As String = TryCast(value, String)
                If text Is Nothing Then Continue For
                If shortCategory Then text = text.Substring(0, Math.Max(LdifDirectory.ParentIndex(text), 0)).Replace("CN=", "").Replace("cn=", "")
                If wanted.IsMatch(text) Then Return True
            Next
            Return False
        End Function
    End Class

End Namespace
