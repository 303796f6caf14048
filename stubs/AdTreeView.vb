' Stand-in for the Cjwdev.ActiveDirectory library's tree control, which can't be had here: a
' TreeView of the domain root and the organizational units and containers below it, read through
' the directory stand-in with the credentials it is given.
Imports System.DirectoryServices
Imports System.Windows.Forms

Namespace Cjwdev.ActiveDirectory

    Public Class AdTreeView
        Inherits TreeView

        Public Event ExceptionThrown(ByVal sender As Object, ByVal e As AdTreeViewExceptionEventArgs)

        Public Property UserName As String
        Public Property Password As String

        Public Shadows ReadOnly Property SelectedNode As AdTreeNode
            Get
                Return DirectCast(MyBase.SelectedNode, AdTreeNode)
            End Get
        End Property

        ''' <summary>
        ''' Lists the domain's tree. When the directory can't be read with the credentials it raises
        ''' ExceptionThrown and returns False.
        ''' </summary>
        Public Function LoadTree() As Boolean
            Nodes.Clear()
            ' Under Mono the selected node outlives Nodes.Clear(): a tree loaded anew has none.
            MyBase.SelectedNode = Nothing
            Try
                Dim rootDn As String = New DirectoryEntry("LDAP://RootDSE", UserName, Password, AuthenticationTypes.Secure).Properties("defaultNamingContext").Value.ToString
                Dim searcher As New DirectorySearcher(New DirectoryEntry("LDAP://" & rootDn, UserName, Password, AuthenticationTypes.Secure),
                                                      "(|(objectClass=domainDNS)(objectClass=organizationalUnit)(objectClass=container))")
                Dim found As New Dictionary(Of String, AdTreeNode)(StringComparer.OrdinalIgnoreCase)
                For Each result As SearchResult In searcher.FindAll.Cast(Of SearchResult).OrderBy(Function(r) CStr(r.Properties("distinguishedName")(0)).Split(","c).Length)
                    Dim dn As String = CStr(result.Properties("distinguishedName")(0))
                    Dim parentDn As String = dn.Substring(LdifDirectory.ParentIndex(dn) + 1)
                    If dn.Equals(rootDn, StringComparison.OrdinalIgnoreCase) Then
                        found(dn) = New AdTreeNode(dn, Global.System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain.ToString)
                        Nodes.Add(found(dn))
                    ElseIf found.ContainsKey(parentDn) Then
                        found(dn) = New AdTreeNode(dn, dn.Substring(dn.IndexOf("="c) + 1, LdifDirectory.ParentIndex(dn) - dn.IndexOf("="c) - 1))
                        found(parentDn).Nodes.Add(found(dn))
                    End If
                Next
                Nodes(0).Expand()
                Return True
            Catch ex As Exception
                RaiseEvent ExceptionThrown(Me, New AdTreeViewExceptionEventArgs(ex))
                Return False
            End Try
        End Function
    End Class

    Public Class AdTreeNode
        Inherits TreeNode

        Friend Sub New(ByVal dn As String, ByVal text As String)
            MyBase.New(text)
            DistinguishedName = dn
        End Sub

        Public ReadOnly Property DistinguishedName As String
    End Class

    Public Class AdTreeViewExceptionEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal exception As Exception)
            Me.Exception = exception
        End Sub

        Public ReadOnly Property Exception As Exception
    End Class

End Namespace
