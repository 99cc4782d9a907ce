Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of stored passwords (TripleDES, Base64 text). The result is the same for
''' the same text, so a stored password can be compared with a freshly encrypted one. An empty
''' text stays empty.
''' </summary>
Public Class Encrypt

    Private Shared Function CreateAlgorithm() As TripleDES
        Dim alg As TripleDES = TripleDES.Create()
        Using sha As SHA256 = SHA256.Create()
            Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes("Pub.Encrypt"))
            Dim key(23) As Byte
            Dim iv(7) As Byte
            Array.Copy(hash, 0, key, 0, 24)
            Array.Copy(hash, 24, iv, 0, 8)
            alg.Key = key
            alg.IV = iv
        End Using
        Return alg
    End Function

    Public Shared Function EncryptString(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Using alg As TripleDES = CreateAlgorithm(), enc As ICryptoTransform = alg.CreateEncryptor()
            Dim data() As Byte = Encoding.UTF8.GetBytes(Text)
            Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Public Shared Function DeEncryptString(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Using alg As TripleDES = CreateAlgorithm(), dec As ICryptoTransform = alg.CreateDecryptor()
            Dim data() As Byte = Convert.FromBase64String(Text)
            Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

End Class
