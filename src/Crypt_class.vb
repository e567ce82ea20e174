Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption of a string with a key string: AES with a key and IV derived from the key
''' by SHA-256, the cipher text as Base64.
''' </summary>
Friend Class Crypt_class
    Private ReadOnly mbKey() As Byte
    Private ReadOnly mbIV() As Byte

    Public Sub New(ByVal sKey As String)
        Using oSha As SHA256 = SHA256.Create()
            Dim bHash() As Byte = oSha.ComputeHash(Encoding.UTF8.GetBytes(sKey))
            mbKey = bHash
            mbIV = oSha.ComputeHash(bHash).Take(16).ToArray()
        End Using
    End Sub

    Public Function EncryptData(ByVal sPlainText As String) As String
        Dim bPlain() As Byte = Encoding.UTF8.GetBytes(sPlainText)
        Using oAes As Aes = Aes.Create(), oEncryptor As ICryptoTransform = oAes.CreateEncryptor(mbKey, mbIV)
            Return Convert.ToBase64String(oEncryptor.TransformFinalBlock(bPlain, 0, bPlain.Length))
        End Using
    End Function

    Public Function DecryptData(ByVal sEncryptedText As String) As String
        Dim bCipher() As Byte = Convert.FromBase64String(sEncryptedText)
        Using oAes As Aes = Aes.Create(), oDecryptor As ICryptoTransform = oAes.CreateDecryptor(mbKey, mbIV)
            Return Encoding.UTF8.GetString(oDecryptor.TransformFinalBlock(bCipher, 0, bCipher.Length))
        End Using
    End Function

End Class
