Imports System
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.DirectoryServices
' What CryptoFactory makes: an encryption of the password records' lines.
Public Interface ICrypto
    Function BlockSize() As Integer
    Function Encrypt(ByVal data As String) As String
    Function Decrypt(ByVal data As String) As String
End Interface

Public Class CryptoFactory

    Public Sub New()
        ' do nothing
    End Sub

    ' http://www.autosys-forums.com/showthread.php?t=527356  http://www.theserverside.net/forums/forum/messages.tss?forum=37&thread=36482&message=36484
    ' see http://www.codeproject.com/KB/aspnet/Private_Profile_Properties.aspx

    ''' <summary>
    ''' Based on the passed argument, figure out which
    ''' encryption class to instantiate and to return
    ''' to the caller.
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeCryptographer(ByVal type As String) As ICrypto

        ' had to add lcase as I kept having silent errors in the vb.config file and so the cases would not match
        Select Case type.ToLower

                ' Your encryption classes go here 
            Case Is = "rijndael"

                Return New Rijndael

            Case Else
                ' default to Rijndael
                Return New Rijndael
        End Select
    End Function

    Public Function GetKey() As String

        Try
            Dim parentEntry As New DirectoryEntry()
            'LDAP query
            Dim mySearcher As New DirectorySearcher(parentEntry, "(&(objectClass=group)(sAMAccountName=Domain Admins))")
            'We're interested in the first group
            Dim mySearchResult As SearchResult = mySearcher.FindOne()
            mySearcher.PropertiesToLoad.Add("objectSid")
            'Retrieve the SID
            Dim objSidValue As Byte() = CType(mySearchResult.Properties("objectSid")(0), Byte())
            Dim objSid As New System.Security.Principal.SecurityIdentifier(objSidValue, 0)
            mySearcher.Dispose()
            parentEntry.Dispose()

            Return objSid.Value
        Catch ex As Exception
            ' No key is made without the SID: the caller tells the user.
            Throw New Exception("Unable to retrieve encryption key.", ex)
        End Try
    End Function

    Public Function CreateKey(ByVal strPassword As String)
        'Convert strPassword to an array and store in chrData.
        Dim chrData() As Char = strPassword.ToCharArray
        'Use intLength to get strPassword size.
        Dim intLength As Integer
        intLength = chrData.GetUpperBound(0)
        'Declare bytDataToHash and make it the same size as chrData.
        Dim bytDataToHash(intLength) As Byte
        '  ***** Convert chrData to bytDataToHash *****
        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
            '(64 is for a 512 bit encryption, 32 is 256 bit encryption )
        Next
        Dim SHA512 As New System.Security.Cryptography.SHA512Managed
        '  ***** Call ComputeHash to Create a 512bit hash of the password *****
        Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
        '  ***** Declare bytKey and make it 32 bytes long.  Store the first 32 bytes of bytResult in bytKey (256bit encryption).
        Dim bytKey(31) As Byte
        For j As Integer = 0 To 31
            bytKey(j) = bytResult(j)
        Next
        '  ***** Return bytKey to the calling function *****
        Return bytKey
    End Function
End Class


Public Class Rijndael
    Implements ICrypto


    ' Create an instance of the Rijndael encryption algorithm
    Private CryptographyFactory As New CryptoFactory
    Private _key As Byte() = CryptographyFactory.CreateKey(CryptographyFactory.GetKey)

    Private _iv As Byte() = New Byte(15) {83, 31, 26, 58, 44, 35, 22, 14, 73, 91, 26, 54, 54, 35, 22, 11}

    Function BlockSize() As Integer Implements ICrypto.BlockSize
        Dim rijndaelAlg As New RijndaelManaged
        Return rijndaelAlg.BlockSize
    End Function
    Function KeySize() As Integer

        Dim rijndaelAlg As New RijndaelManaged
        Return rijndaelAlg.KeySize
    End Function

    Function Decrypt(ByVal data As String) As String Implements ICrypto.Decrypt


        Try
            ' Create an instance of the encrypted data stream 
            Dim data2() As Byte = Convert.FromBase64String(data)
            Dim ms As New MemoryStream(data2, 0, data2.Length)

            Dim rijndaelAlg As New RijndaelManaged
            ' Create an instance of the decryption stream
            Using decryptor As ICryptoTransform = rijndaelAlg.CreateDecryptor(_key, _iv)
                Dim decryptStream As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)

                ' get a reader for the decrypted data stream; closing it closes the streams
                Using reader As New StreamReader(decryptStream)

                    ' return cleartext
                    Return (reader.ReadToEnd)
                End Using
            End Using

        Catch e As Exception
            Throw e

        End Try
    End Function

    Function Encrypt(ByVal data As String) As String Implements ICrypto.Encrypt

        ' Encryption method: http://stackoverflow.com/questions/202011/encrypt-decrypt-string-in-c-sharp

        Try
            Dim converter As New System.Text.UTF8Encoding
            Dim dataToEncrypt() As Byte = converter.GetBytes(data)

            ' Create an instance of the output memory stream
            Dim ms As New MemoryStream

            ' Create a new "RijndaelManaged" encryption object and an 
            ' encryption stream to wrap the output anonymous stream s
            Dim rijndaelAlg As New RijndaelManaged
            Dim encryptStream As New CryptoStream(ms, rijndaelAlg.CreateEncryptor(_key, _iv), CryptoStreamMode.Write)

            ' write data to the encryption stream. Flush it.
            encryptStream.Write(dataToEncrypt, 0, dataToEncrypt.Length)
            encryptStream.FlushFinalBlock()

            ' convert encrypted data to base64 string
            Return Convert.ToBase64String(ms.GetBuffer, 0, CInt(ms.Length))

        Catch e As Exception
            Throw e

        End Try

    End Function
End Class
