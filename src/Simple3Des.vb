Imports System.Security.Cryptography
Imports System.Text

' Encrypts text with Triple DES, so that the proxy password is not stored as it is.
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        ' The key and the IV are taken from a SHA1 hash of the key string.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash(key, TripleDes.BlockSize \ 8)
    End Sub

    Private Shared Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
        Dim hash As Byte() = New SHA1CryptoServiceProvider().ComputeHash(Encoding.Unicode.GetBytes(key))
        ReDim Preserve hash(length - 1)
        Return hash
    End Function

    ' Returns Base64 text, so that it fits into the settings XML.
    Public Function EncryptData(ByVal plaintext As String) As String
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(plaintext)
        Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(bytes, 0, bytes.Length))
    End Function

    ' Throws on text that it can't decrypt.
    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim bytes As Byte() = Convert.FromBase64String(encryptedtext)
        Return Encoding.Unicode.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(bytes, 0, bytes.Length))
    End Function
End Class
