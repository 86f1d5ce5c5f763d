Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' MD5 of a text as 32 lower-case hex digits (licence keys and the ticket API password).
''' </summary>
Friend Class CMD5
    Public Function MD5(ByVal text As String) As String
        Dim sb As New StringBuilder
        Using hasher As New MD5CryptoServiceProvider
            For Each b As Byte In hasher.ComputeHash(Encoding.UTF8.GetBytes(text))
                sb.Append(b.ToString("x2"))
            Next
        End Using
        Return sb.ToString
    End Function
End Class
