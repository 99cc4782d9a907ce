''' <summary>
''' Encrypts and decrypts short strings with RSA, using one key pair read from an XML key string and
''' passing ciphertext as Base64. Each call builds its own provider from that key, so DeCrypt works
''' only if the XML holds the private parameters.
''' </summary>
Public Class RSA
    Private Shared myEncoding As System.Text.Encoding = System.Text.Encoding.UTF8
    Private Shared PB As System.Security.Cryptography.RSACryptoServiceProvider = New System.Security.Cryptography.RSACryptoServiceProvider()

    Private Shared _Key As String = String.Empty
    Private Shared ReadOnly Property Key() As String
        Get
            If String.IsNullOrEmpty(_Key) = True Then

                'KeyHere
                _Key = "<RSAKeyValue>YOUR_RSA_KEY_XML</RSAKeyValue>"
            End If
            Return _Key
        End Get
    End Property


    Public Shared Function Encrypt(ByVal Value As String) As String
        Using P As System.Security.Cryptography.RSACryptoServiceProvider = New System.Security.Cryptography.RSACryptoServiceProvider()
            P.FromXmlString(Key)
            ' False selects PKCS#1 v1.5 padding, which caps the input at the key's byte length
            ' minus 11, such as 117 UTF-8 bytes for a 1024-bit key.
            Dim bEn() As Byte = P.Encrypt(myEncoding.GetBytes(Value), False)
            Return Convert.ToBase64String(bEn)
        End Using
    End Function

    Public Shared Function DeCrypt(ByVal Value As String) As String
        Using P As System.Security.Cryptography.RSACryptoServiceProvider = New System.Security.Cryptography.RSACryptoServiceProvider()
            P.FromXmlString(Key)
            Dim bDe() As Byte = P.Decrypt(Convert.FromBase64String(Value), False)
            Return myEncoding.GetString(bDe)
        End Using
    End Function
End Class
