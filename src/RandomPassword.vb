Imports System.Security.Cryptography

''' <summary>
''' Random passwords for created and reset accounts, from the character sets of Preferences
''' (ADForm4 hands them on when they change).
''' </summary>
Public Class RandomPassword

    Public Shared PASSWORD_CHARS_LCASE As String = My.Settings.LowerCasePassword
    Public Shared PASSWORD_CHARS_UCASE As String = My.Settings.UpperCasePassword
    Public Shared PASSWORD_CHARS_NUMERIC As String = My.Settings.NumericPassword
    Public Shared PASSWORD_CHARS_SPECIAL As String = My.Settings.SymbolPassword

    ''' <summary>
    ''' A password of minimum to maximum characters holding at least one character of each non-empty
    ''' set; the length, the characters and their places all come from a cryptographic source.
    ''' </summary>
    Public Shared Function Generate(ByVal minimum As Integer, ByVal maximum As Integer) As String
        Dim groups() As String = Array.FindAll(New String() {PASSWORD_CHARS_LCASE, PASSWORD_CHARS_UCASE, PASSWORD_CHARS_NUMERIC, PASSWORD_CHARS_SPECIAL}, Function(group) Not String.IsNullOrEmpty(group))
        Dim all As String = String.Concat(groups)
        Using random As New RNGCryptoServiceProvider
            Dim length As Integer = minimum + Pick(random, maximum - minimum + 1)
            Dim password As New List(Of Char)
            For Each group As String In groups
                password.Insert(Pick(random, password.Count + 1), group(Pick(random, group.Length)))
            Next
            While password.Count < length
                password.Insert(Pick(random, password.Count + 1), all(Pick(random, all.Length)))
            End While
            Return New String(password.ToArray)
        End Using
    End Function

    ' A number from 0 to count - 1.
    Private Shared Function Pick(ByVal random As RNGCryptoServiceProvider, ByVal count As Integer) As Integer
        Dim bytes(3) As Byte
        random.GetBytes(bytes)
        Return CInt(BitConverter.ToUInt32(bytes, 0) Mod CUInt(count))
    End Function
End Class
