' Stand-in for System.DirectoryServices (ADSI), which Mono can't serve for this program: the members
' that ADPG calls, working on the LDIF directory of LdifDirectory.vb.
Imports System.Collections.Specialized
Imports System.Text.RegularExpressions

Namespace System.DirectoryServices

    ''' <summary>
    ''' Only None and Secure exist here, and the enum has no Flags attribute; the public
    ''' AuthenticationTypes is a flag set with further members such as Encryption,
    ''' SecureSocketsLayer and Anonymous.
    ''' </summary>
    Public Enum AuthenticationTypes
        None = 0
        Secure = 1
    End Enum

    Public Enum SearchScope
        Base = 0
        OneLevel = 1
        Subtree = 2
    End Enum

    Public Class DirectoryEntry
        Inherits Component

        Private ReadOnly _path As String
        Private ReadOnly _username As String
        Private ReadOnly _password As String
        Private _entry As LdifEntry
        Private _schemaClass As String
        Private ReadOnly _changed As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>No path is the domain root.</summary>
        Public Sub New()
            Me.New("")
        End Sub

        ''' <summary>
        ''' The authenticationType argument is ignored in this stub; the public DirectoryEntry keeps
        ''' it as its AuthenticationType and binds with it.
        ''' </summary>
        Public Sub New(ByVal path As String, Optional ByVal username As String = Nothing, Optional ByVal password As String = Nothing, Optional ByVal authenticationType As AuthenticationTypes = AuthenticationTypes.Secure)
            _path = path
            _username = username
            _password = password
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return _path
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyCollection
            Get
                If _entry Is Nothing Then Bind()
                Return New PropertyCollection(Me)
            End Get
        End Property

        Public ReadOnly Property Children As DirectoryEntries
            Get
                Return New DirectoryEntries(Me)
            End Get
        End Property

        ' Binds with this entry's credentials; the first bind also reads the entry, as ADSI's cache.
        Friend Function Bind() As LdifDirectory
            Dim directory As LdifDirectory = LdifDirectory.Bind(_username, _password)
            If _entry Is Nothing Then
                Dim dn As String = Regex.Replace(_path, "^LDAP://", "", RegexOptions.IgnoreCase)
                If dn.Equals("RootDSE", StringComparison.OrdinalIgnoreCase) Then
                    _entry = directory.RootDse
                Else
                    _entry = If(dn = "", directory.Root, directory.Find(dn))
                    If _entry Is Nothing Then Throw LdifDirectory.NoSuchObject()
                End If
            End If
            Return directory
        End Function

        Friend ReadOnly Property DistinguishedName As String
            Get
                If _entry Is Nothing Then Bind()
                Return _entry.Dn
            End Get
        End Property

        Friend Function Credentials() As String()
            Return New String() {_username, _password}
        End Function

        Friend Function Values(ByVal name As String) As List(Of Object)
            Return _entry.Values(name)
        End Function

        Friend Sub Stage(ByVal name As String, ByVal values As IEnumerable)
            _entry.Attributes(name) = (From value As Object In values Select LdifDirectory.Stored(value)).ToList
            _changed.Add(name)
        End Sub

        ' Writes the staged values; an entry made by Children.Add is created, with the classes and
        ' category that the server gives it.
        Public Sub CommitChanges()
            Dim directory As LdifDirectory = Bind()
            Dim target As LdifEntry = directory.Find(_entry.Dn)
            If _schemaClass IsNot Nothing Then
                If target IsNot Nothing Then Throw New COMException("The object already exists.", &H80071392)
                If directory.Find(_entry.Dn.Substring(LdifDirectory.ParentIndex(_entry.Dn) + 1)) Is Nothing Then Throw LdifDirectory.NoSuchObject()
                target = New LdifEntry With {.Dn = _entry.Dn}
                For Each objectClass As String In If(_schemaClass = "user", {"top", "person", "organizationalPerson", "user"}, {"top", _schemaClass})
                    target.Add("objectClass", objectClass)
                Next
                target.Add("cn", _entry.Dn.Substring(3, LdifDirectory.ParentIndex(_entry.Dn) - 3))
                target.Add("objectCategory", "CN=" & If(_schemaClass = "user", "Person", _schemaClass) & ",CN=Schema,CN=Configuration," & directory.Root.Dn)
                directory.Entries.Add(target)
                _schemaClass = Nothing
            End If
            If target Is Nothing Then Throw LdifDirectory.NoSuchObject()
            ' Setting an attribute the entry has keeps the spelling of its name.
            For Each name As String In _changed
                If _entry.Attributes(name).Count = 0 Then
                    target.Attributes.Remove(name)
                Else
                    target.Attributes(name) = New List(Of Object)(_entry.Attributes(name))
                End If
            Next
            _changed.Clear()
            directory.Write()
        End Sub

        ' Only SetPassword is served: it sets the password at once, and pwdLastSet with it.
        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args As Object()) As Object
            If Not methodName.Equals("SetPassword", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException(methodName)
            Dim directory As LdifDirectory = Bind()
            Dim target As LdifEntry = directory.Find(_entry.Dn)
            If target Is Nothing Then Throw LdifDirectory.NoSuchObject()
            target.Attributes(LdifDirectory.PasswordAttribute) = New List(Of Object) From {CStr(args(0))}
            target.Attributes("pwdLastSet") = New List(Of Object) From {DateTime.UtcNow.ToFileTimeUtc.ToString}
            directory.Write()
            Return Nothing
        End Function

        Friend Shared Function NewChild(ByVal parent As DirectoryEntry, ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Dim dn As String = name & "," & parent.DistinguishedName
            Dim credentials As String() = parent.Credentials
            Dim child As New DirectoryEntry("LDAP://" & dn, credentials(0), credentials(1))
            child._entry = New LdifEntry With {.Dn = dn}
            child._schemaClass = schemaClassName
            Return child
        End Function
    End Class

    Public Class DirectoryEntries
        Private ReadOnly _parent As DirectoryEntry

        Friend Sub New(ByVal parent As DirectoryEntry)
            _parent = parent
        End Sub

        ''' <summary>A new entry below the parent, created on its CommitChanges.</summary>
        Public Function Add(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Return DirectoryEntry.NewChild(_parent, name, schemaClassName)
        End Function
    End Class

    Public Class PropertyCollection
        Private ReadOnly _owner As DirectoryEntry

        Friend Sub New(ByVal owner As DirectoryEntry)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyValueCollection
            Get
                Return New PropertyValueCollection(_owner, propertyName)
            End Get
        End Property
    End Class

    Public Class PropertyValueCollection
        Private ReadOnly _owner As DirectoryEntry
        Private ReadOnly _name As String

        Friend Sub New(ByVal owner As DirectoryEntry, ByVal name As String)
            _owner = owner
            _name = name
        End Sub

        ''' <summary>Nothing, the one value, or an Object() of all values; setting it stages the change.</summary>
        Public Property Value As Object
            Get
                Dim values As List(Of Object) = _owner.Values(_name)
                If values.Count = 0 Then Return Nothing
                If values.Count = 1 Then Return LdifDirectory.Typed(_name, values(0), True)
                Return values.Select(Function(v) LdifDirectory.Typed(_name, v, True)).ToArray
            End Get
            Set(ByVal value As Object)
                If value Is Nothing Then
                    _owner.Stage(_name, New Object() {})
                ElseIf TypeOf value Is Object() Then
                    _owner.Stage(_name, DirectCast(value, Object()))
                Else
                    _owner.Stage(_name, New Object() {value})
                End If
            End Set
        End Property
    End Class

    Public Class DirectorySearcher
        Inherits Component

        Private ReadOnly _root As DirectoryEntry
        Private _disposed As Boolean

        Public Property Filter As String = "(objectClass=*)"
        Public Property SearchScope As SearchScope = SearchScope.Subtree
        ''' <summary>Kept as given: the file's directory has no size limit to page past.</summary>
        Public Property PageSize As Integer
        Public ReadOnly Property PropertiesToLoad As New StringCollection

        Public Sub New(ByVal searchRoot As DirectoryEntry, Optional ByVal filter As String = "(objectClass=*)")
            _root = searchRoot
            Me.Filter = filter
        End Sub

        Public Function FindOne() As SearchResult
            Dim results As SearchResultCollection = FindAll()
            Return If(results.Count = 0, Nothing, results(0))
        End Function

        ' The entries in scope that match the filter, each with the properties to load (all when none).
        Public Function FindAll() As SearchResultCollection
            If _disposed Then Throw New ObjectDisposedException(GetType(DirectorySearcher).Name)
            Dim directory As LdifDirectory = _root.Bind()
            Dim baseDn As String = _root.DistinguishedName
            Dim configurationDn As String = directory.RootDse.First("configurationNamingContext")
            Dim results As New SearchResultCollection
            For Each entry As LdifEntry In directory.Entries
                If Not directory.InScope(entry.Dn, baseDn, SearchScope, configurationDn) OrElse Not LdapFilter.Matches(Filter, entry) Then Continue For
                Dim properties As New ResultPropertyCollection
                ' When PropertiesToLoad names properties, each result holds only those names,
                ' while System.DirectoryServices always returns adspath as well. When
                ' PropertiesToLoad is empty, this stub adds distinguishedName to the entry's own
                ' attributes.
                Dim names As IEnumerable(Of String) = If(PropertiesToLoad.Count = 0, entry.Attributes.Keys.Concat({"distinguishedName"}), PropertiesToLoad.Cast(Of String))
                For Each name As String In names
                    properties.Add(name, entry.Values(name).Select(Function(v) LdifDirectory.Typed(name, v, False)))
                Next
                results.Add(New SearchResult(entry.Dn, properties, _root.Credentials))
            Next
            Return results
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            _disposed = True
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class SearchResult
        Private ReadOnly _dn As String
        Private ReadOnly _credentials As String()

        Friend Sub New(ByVal dn As String, ByVal values As ResultPropertyCollection, ByVal credentials As String())
            _dn = dn
            Properties = values
            _credentials = credentials
        End Sub

        Public ReadOnly Property Properties As ResultPropertyCollection

        ''' <summary>The entry, bound with the searcher's credentials.</summary>
        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry("LDAP://" & _dn, _credentials(0), _credentials(1))
        End Function
    End Class

    Public Class SearchResultCollection
        Inherits ReadOnlyCollectionBase
        Implements IDisposable

        Friend Sub Add(ByVal result As SearchResult)
            InnerList.Add(result)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As SearchResult
            Get
                Return DirectCast(InnerList(index), SearchResult)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            InnerList.Clear()
        End Sub
    End Class

    Public Class ResultPropertyCollection
        Private ReadOnly _values As New Dictionary(Of String, ResultPropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

        Friend Sub Add(ByVal name As String, ByVal values As IEnumerable(Of Object))
            _values(name) = New ResultPropertyValueCollection(values)
        End Sub

        ''' <summary>A property the result lacks is an empty collection.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As ResultPropertyValueCollection
            Get
                If _values.ContainsKey(name) Then Return _values(name)
                Return New ResultPropertyValueCollection(New Object() {})
            End Get
        End Property
    End Class

    Public Class ResultPropertyValueCollection
        Inherits ReadOnlyCollectionBase

        Friend Sub New(ByVal values As IEnumerable(Of Object))
            InnerList.AddRange(values.ToArray)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return InnerList(index)
            End Get
        End Property
    End Class

End Namespace
