Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption of short strings (passwords, user names) with a key string: the text is
''' encrypted as UTF-8 and returned as Base64.
''' </summary>
Public Class BSSymmCrypto
    Public Enum SymmProvEnum As Integer
        DES = 0
    End Enum

    Private mvarProvider As SymmetricAlgorithm = New DESCryptoServiceProvider

    Public Sub SetSymmProvider(ByVal NetSelected As SymmProvEnum)
        Select Case NetSelected
            Case SymmProvEnum.DES
                mvarProvider = New DESCryptoServiceProvider
        End Select
    End Sub

    ''' <summary>The key string, cut or padded with spaces to the provider's key size; the IV is the same bytes.</summary>
    Private Function GetLegalKey(ByVal Key As String) As Byte()
        Dim nBytes As Integer = mvarProvider.KeySize \ 8
        Return Encoding.ASCII.GetBytes(Key.PadRight(nBytes).Substring(0, nBytes))
    End Function

    Public Function Encrypting(ByVal Source As String, ByVal Key As String) As String
        Dim bKey As Byte() = GetLegalKey(Key)
        Dim bIn As Byte() = Encoding.UTF8.GetBytes(Source)
        Using encryptor As ICryptoTransform = mvarProvider.CreateEncryptor(bKey, bKey)
            Return Convert.ToBase64String(encryptor.TransformFinalBlock(bIn, 0, bIn.Length))
        End Using
    End Function

    ''' <summary>An empty or undecodable text gives back "".</summary>
    Public Function Decrypting(ByVal Source As String, ByVal Key As String) As String
        Dim bKey As Byte() = GetLegalKey(Key)
        Try
            Dim bIn As Byte() = Convert.FromBase64String(Source)
            Using decryptor As ICryptoTransform = mvarProvider.CreateDecryptor(bKey, bKey)
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(bIn, 0, bIn.Length))
            End Using
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException
            Return ""
        End Try
    End Function
End Class
