''' <summary>
''' Hashes a string's UTF-8 bytes with MD5 or SHA-1 and returns the digest as text. The one-argument
''' Encrypt always uses SHA-1 and returns Base64. The two-argument overload returns uppercase hex,
''' so the same input hashed with SHA-1 gives different strings from the two overloads.
''' </summary>
Public Class Hash
    Private Shared Encoding As System.Text.Encoding = System.Text.Encoding.UTF8

    Public Enum HashType
        MD5
        SHA1
    End Enum

    Public Shared Function Encrypt(ByVal Value As String) As String
        Return En_SHA1(Value)
    End Function
    Public Shared Function Encrypt(ByVal Value As String, ByVal HashType As HashType) As String
        Dim p As System.Security.Cryptography.HashAlgorithm
        Select Case HashType
            Case Crypto.Hash.HashType.MD5
                p = New System.Security.Cryptography.MD5CryptoServiceProvider
            Case Crypto.Hash.HashType.SHA1
                p = New System.Security.Cryptography.SHA1CryptoServiceProvider
            ' Any value outside the enum falls back to SHA-1.
            Case Else
                p = New System.Security.Cryptography.SHA1CryptoServiceProvider
        End Select

        Dim hashData() As Byte = Nothing
        Dim bData() As Byte = Nothing
        bData = Encoding.GetBytes(Value)
        hashData = p.ComputeHash(bData)
        p.Clear()
        Dim strB As New System.Text.StringBuilder()

        Dim I As Integer
        For I = 0 To hashData.Length - 1
            ' Hex drops leading zeros, so PadLeft keeps two characters per byte: 0x0A gives "A",
            ' which is padded to "0A". A 20-byte SHA-1 digest therefore yields 40 characters and a
            ' 16-byte MD5 digest yields 32.
            strB.Append(Hex(hashData(I)).PadLeft(2, CChar("0")))
        Next I
        Return strB.ToString()
    End Function


    Private Shared Function En_MD5(ByVal Value As String) As String
        Dim p As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim hashData() As Byte = Nothing
        Dim bData() As Byte = Nothing
        bData = Encoding.GetBytes(Value)
        hashData = p.ComputeHash(bData)
        p.Clear()
        Return Convert.ToBase64String(hashData)
    End Function
    Private Shared Function En_SHA1(ByVal Value As String) As String
        Dim p As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim hashData() As Byte = Nothing
        Dim bData() As Byte = Nothing
        bData = Encoding.GetBytes(Value)
        hashData = p.ComputeHash(bData)
        p.Clear()
        ' Base64 of the 20-byte SHA-1 digest is always 28 characters.
        Return Convert.ToBase64String(hashData)
    End Function

End Class
