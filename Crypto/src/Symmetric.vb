''' <summary>
''' Encrypts and decrypts strings with a symmetric cipher chosen by shared state, passing ciphertext
''' as Base64 of the encrypted UTF-8 bytes. The key and IV are held in shared fields, loaded lazily
''' from stored Base64 values or set from caller strings. ReKey and ReIV resize them to the selected
''' algorithm's sizes before GetProvider hands them to a fresh algorithm instance on each call.
''' SetEncryptType clears both fields, so it must be called before SetKeyString and SetIVString, or
''' the custom key and IV are discarded.
''' </summary>
Public Class Symmetric
    Private Shared myEncoding As System.Text.Encoding = System.Text.Encoding.UTF8
    Public Enum SymmetricType
        DES
        RC2
        TripleDES
        Rijndael
    End Enum
    Private Shared DefaultType As SymmetricType = SymmetricType.TripleDES

    ''' <summary>
    ''' Nothing means not yet loaded, and the Key and IV properties then decode the stored defaults.
    ''' </summary>
    Private Shared _Key() As Byte = Nothing
    Private Shared _IV() As Byte = Nothing

    Public Shared Function Encrypt(ByVal Value As String) As String
        Return EncryptString(Value)
    End Function

    Private Shared Function GetProvider() As System.Security.Cryptography.SymmetricAlgorithm
        Dim myAlg As System.Security.Cryptography.SymmetricAlgorithm
        Select Case DefaultType
            Case SymmetricType.DES
                myAlg = New System.Security.Cryptography.DESCryptoServiceProvider
            Case SymmetricType.RC2
                myAlg = New System.Security.Cryptography.RC2CryptoServiceProvider
            Case SymmetricType.Rijndael
                myAlg = New System.Security.Cryptography.RijndaelManaged
            Case SymmetricType.TripleDES
                myAlg = New System.Security.Cryptography.TripleDESCryptoServiceProvider
            Case Else
                myAlg = New System.Security.Cryptography.TripleDESCryptoServiceProvider
        End Select
        ' The algorithm's Key and IV setters reject lengths it does not support, which is why both
        ' values pass through ReKey and ReIV first.
        myAlg.Key = Key
        myAlg.IV = IV
        Return myAlg
    End Function

    Public Shared Function Decrypt(ByVal Value As String) As String
        Return DecryptString(Value)
    End Function


    Private Shared Function EncryptString(ByVal Value As String) As String
        Dim myProvider As System.Security.Cryptography.SymmetricAlgorithm = GetProvider()
        Dim trans As System.Security.Cryptography.ICryptoTransform = myProvider.CreateEncryptor(myProvider.Key, myProvider.IV)

        Dim cryptBuf() As Byte = myEncoding.GetBytes(Value)
        Dim memStr As New System.IO.MemoryStream()
        Dim encStr As System.Security.Cryptography.CryptoStream = New System.Security.Cryptography.CryptoStream(memStr, trans, System.Security.Cryptography.CryptoStreamMode.Write)
        encStr.Write(cryptBuf, 0, cryptBuf.Length)
        ' FlushFinalBlock writes the last padded block. With the default PKCS7 padding, a 5-byte
        ' input under TripleDES becomes one 8-byte block, which is 12 Base64 characters.
        encStr.FlushFinalBlock()
        encStr.Close()
        Dim bRet() As Byte = memStr.ToArray
        Return Convert.ToBase64String(bRet)
    End Function

    Private Shared Function DecryptString(ByVal Value As String) As String
        Dim myProvider As System.Security.Cryptography.SymmetricAlgorithm = GetProvider()
        Dim trans As System.Security.Cryptography.ICryptoTransform = myProvider.CreateDecryptor(myProvider.Key, myProvider.IV)

        Dim cryptBuf() As Byte = Convert.FromBase64String(Value)
        Dim memStr As New System.IO.MemoryStream()
        Dim decStr As System.Security.Cryptography.CryptoStream = New System.Security.Cryptography.CryptoStream(memStr, trans, System.Security.Cryptography.CryptoStreamMode.Write)
        decStr.Write(cryptBuf, 0, cryptBuf.Length)
        ' Padding is checked here, so ciphertext made with another key, IV or algorithm usually
        ' fails with a CryptographicException instead of returning text.
        decStr.FlushFinalBlock()
        decStr.Close()
        Dim bRet() As Byte = memStr.ToArray
        Return myEncoding.GetString(bRet)
    End Function

    Public Shared Sub SetKeyString(ByVal NewKey As String)
        ' The 71-character filler makes any key at least 71 bytes long, so ReKey always truncates
        ' it. Under TripleDES, "abc" becomes "abc" plus the first 21 filler characters, 24 bytes
        ' in all.
        NewKey &= "abcdefghijklmnopqrstuvwsyz1234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ987654321"
        _Key = myEncoding.GetBytes(NewKey)
        ReKey()
    End Sub

    Public Shared Sub SetIVString(ByVal NewIV As String)
        ' The 40-character filler likewise guarantees enough bytes for ReIV to cut the IV to 8 or
        ' 16.
        NewIV &= "789abcdefghijklmnopqrstuvwsyz1234567890A"
        _IV = myEncoding.GetBytes(NewIV)
        ReIV()
    End Sub

    Private Shared ReadOnly Property Key() As Byte()
        Get
            If IsNothing(_Key) Then
                'key here
                _Key = Convert.FromBase64String("YOUR_BASE64_SYMMETRIC_KEY")
                ReKey()
            End If
            Return _Key
        End Get
    End Property

    Private Shared ReadOnly Property IV() As Byte()
        Get
            If IsNothing(_IV) Then
                'iv here
                _IV = Convert.FromBase64String("YOUR_BASE64_SYMMETRIC_IV")
                ReIV()
            End If
            Return _IV
        End Get
    End Property

    ''' <summary>
    ''' ReDim Preserve truncates longer keys and pads shorter ones with zero bytes, giving 8 bytes
    ''' for DES, 16 for RC2, 24 for TripleDES and 32 for Rijndael.
    ''' </summary>
    Private Shared Sub ReKey()
        Select Case DefaultType
            Case SymmetricType.DES
                If _Key.Length <> 8 Then
                    ReDim Preserve _Key(7)
                End If
            Case SymmetricType.RC2
                If _Key.Length <> 16 Then
                    ReDim Preserve _Key(15)
                End If
            Case SymmetricType.TripleDES
                If _Key.Length <> 24 Then
                    ReDim Preserve _Key(23)
                End If
            Case SymmetricType.Rijndael
                If _Key.Length <> 32 Then
                    ReDim Preserve _Key(31)
                End If
        End Select
    End Sub
    Private Shared Sub ReIV()
        Select Case DefaultType
            ' These three ciphers use an 8-byte block and Rijndael here uses a 16-byte one, and
            ' the IV must match the block size.
            Case SymmetricType.DES, SymmetricType.RC2, SymmetricType.TripleDES
                If _IV.Length <> 8 Then
                    ReDim Preserve _IV(7)
                End If
            Case SymmetricType.Rijndael
                If _IV.Length <> 16 Then
                    ReDim Preserve _IV(15)
                End If
        End Select
    End Sub

    Public Shared Sub SetEncryptType(ByVal T As Crypto.Symmetric.SymmetricType)
        DefaultType = T
        _Key = Nothing
        _IV = Nothing
    End Sub

End Class
