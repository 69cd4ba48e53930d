Imports System.Security.Cryptography

''' <summary>Triple DES keyed from a key string; the cipher text is Base64.</summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        TripleDes.Key = Hash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = Hash("", TripleDes.BlockSize \ 8)
    End Sub

    ' The SHA-1 hash of the key's UTF-16 bytes, cut or padded with zeros to length bytes.
    Private Function Hash(ByVal key As String, ByVal length As Integer) As Byte()
        Using sha1 As New SHA1CryptoServiceProvider
            Dim h() As Byte = sha1.ComputeHash(System.Text.Encoding.Unicode.GetBytes(key))
            ReDim Preserve h(length - 1)
            Return h
        End Using
    End Function

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim bytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)
        Using t As ICryptoTransform = TripleDes.CreateEncryptor()
            Return Convert.ToBase64String(t.TransformFinalBlock(bytes, 0, bytes.Length))
        End Using
    End Function

    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim bytes() As Byte = Convert.FromBase64String(encryptedtext)
        Using t As ICryptoTransform = TripleDes.CreateDecryptor()
            Return System.Text.Encoding.Unicode.GetString(t.TransformFinalBlock(bytes, 0, bytes.Length))
        End Using
    End Function
End Class
