''' <summary>
''' The one-way digest that the licence check compares a client's key with.
''' </summary>
Public Class LicensingEncryption

    ''' <summary>
    ''' Lowercase hex SHA-256 of the text.
    ''' </summary>
    Public Shared Function encrypt(ByVal text As String) As String
        Using sha256 As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Return Encryption.ToHex(sha256.ComputeHash(System.Text.Encoding.UTF8.GetBytes(text)))
        End Using
    End Function

End Class
