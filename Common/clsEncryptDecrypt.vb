Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of the values kept in Settings and in the registry: TripleDES keyed by
''' the MD5 of the key, written as Base64 so that it stays text.
''' </summary>
Friend Class clsEncryptDecrypt
    Private Shared Function Cipher(ByVal key As String) As TripleDESCryptoServiceProvider
        Dim des As New TripleDESCryptoServiceProvider
        Using hasher As New MD5CryptoServiceProvider
            des.Key = hasher.ComputeHash(Encoding.UTF8.GetBytes(key))
        End Using
        des.Mode = CipherMode.ECB
        des.Padding = PaddingMode.PKCS7
        Return des
    End Function

    Public Shared Function EncryptPasswordMD5(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        Using des = Cipher(key)
            Return Convert.ToBase64String(des.CreateEncryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Public Shared Function DecryptPasswordMD5(ByVal text As String, ByVal key As String) As String
        Dim data As Byte() = Convert.FromBase64String(text)
        Using des = Cipher(key)
            Return Encoding.UTF8.GetString(des.CreateDecryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function
End Class
