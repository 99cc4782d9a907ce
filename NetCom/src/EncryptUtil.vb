' Routes every encrypted frame of ComHitachi through shared CamelliaEngine instances, with
' EncryptHitachi for outgoing frames and DecryptHitachi for incoming ones.
Imports System.Windows.Forms
Imports CipherNet
Imports System


Friend Class EncryptUtil
    ''' <summary>
    ''' Each engine is created on first use and reused for every later call.
    ''' </summary>
    Private Shared decryptCamellia As CamelliaEngine = Nothing
    Private Shared encryptCamellia As CamelliaEngine = Nothing
    Public Shared Function EncryptHitachi(ByVal inputData As Byte()) As Byte()
        If (IsNothing(encryptCamellia)) Then
            encryptCamellia = New CamelliaEngine(True)
        End If
        Return encryptCamellia.Encrypt(inputData)
    End Function
    Public Shared Function DecryptHitachi(ByVal inputData As Byte()) As Byte()
        If (IsNothing(decryptCamellia)) Then
            decryptCamellia = New CamelliaEngine(False)
        End If
        Return decryptCamellia.Decrypt(inputData)
    End Function
End Class
