' Stand-ins for System.DirectoryServices.ActiveDirectory.Domain and the ActiveDs COM interop's
' IADsLargeInteger, both over the LDIF directory of LdifDirectory.vb.
Imports System.DirectoryServices

Namespace System.DirectoryServices.ActiveDirectory

    Public Class Domain
        Private ReadOnly _name As String

        Private Sub New(ByVal name As String)
            _name = name
        End Sub

        ''' <summary>The directory's domain; its DNS name comes from the root's DC= parts.</summary>
        Public Shared Function GetCurrentDomain() As Domain
            Dim root As String = LdifDirectory.Bind(Nothing, Nothing).Root.Dn
            Return New Domain(String.Join(".", root.Split(","c).Select(Function(part) part.Substring(part.IndexOf("="c) + 1).Trim)))
        End Function

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

End Namespace

Namespace ActiveDs

    Public Interface IADsLargeInteger
        ReadOnly Property HighPart As Integer
        ReadOnly Property LowPart As Integer
    End Interface

End Namespace

Namespace System.DirectoryServices

    ' How ADSI hands a large integer (a FILETIME such as pwdLastSet) to a DirectoryEntry's reader.
    Friend Class LargeInteger
        Implements ActiveDs.IADsLargeInteger

        Private ReadOnly _bytes As Byte()

        Friend Sub New(ByVal value As Long)
            _bytes = BitConverter.GetBytes(value)
        End Sub

        Public ReadOnly Property HighPart As Integer Implements ActiveDs.IADsLargeInteger.HighPart
            Get
                Return BitConverter.ToInt32(_bytes, 4)
            End Get
        End Property

        Public ReadOnly Property LowPart As Integer Implements ActiveDs.IADsLargeInteger.LowPart
            Get
                Return BitConverter.ToInt32(_bytes, 0)
            End Get
        End Property
    End Class

End Namespace
