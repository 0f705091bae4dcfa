''' <summary>
''' Signs a password for the server's login challenge.
''' </summary>
Public Class Encryption

    ''' <summary>
    ''' The signed password: lowercase hex MD5 of (nonce &amp; ":" &amp; lowercase hex SHA-1 of
    ''' the password).
    ''' </summary>
    Public Shared Function encryptpassword(ByVal nonce As String, ByVal password As String) As String
        Using sha1 As System.Security.Cryptography.SHA1 = System.Security.Cryptography.SHA1.Create(), md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Dim hashedPassword As String = ToHex(sha1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(password)))
            Return ToHex(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(nonce & ":" & hashedPassword)))
        End Using
    End Function

    Friend Shared Function ToHex(ByVal bytes As Byte()) As String
        Dim hex As New System.Text.StringBuilder
        For Each b As Byte In bytes
            hex.Append(b.ToString("x2"))
        Next
        Return hex.ToString()
    End Function

End Class
