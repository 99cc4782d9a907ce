' Builds the 31-byte frame that writes Mifare key settings to a terminal. Two 6-byte keys parsed
' from hex text go at bytes 9 and 15, five single-byte settings at 21 to 25, and the checksum at
' byte 29, leaving 26 to 28 at 0.
Namespace Request
Public Class SetMifareKeyRequest
    Inherits IRequest

    Dim En As Entity.MifareKeyEntity = Nothing

    Public Sub New(ByVal TerminalID As Integer, Para As Entity.MifareKeyEntity)
        MyBase.New()
        Me.TerminalID = TerminalID
        En = Para
    End Sub

    Private Function GetByteData() As Byte()
        Dim B() As Byte = New Byte(30) {}
        SetACK_STX_ETX(B)
        SetLength(B)
        SetTerminlID(B, TerminalID)
        B(8) = CommandType

        ' Short keys are left-padded with zeros, so A0A1A2 becomes 000000A0A1A2 and sends 00 00 00
        ' A0 A1 A2. The padded text is written back into the entity, and keys longer than 12
        ' characters use only their first 12.
        If En.KeyA.Length < 12 Then
            En.KeyA = En.KeyA.PadLeft(12, "0")
        End If

        For i = 0 To 5
            ' Convert.ToByte with base 16 throws on characters that are not hex digits.
            B(9 + i) = Convert.ToByte(En.KeyA.Substring(i * 2, 2), 16)
        Next

        If En.KeyB.Length < 12 Then
            En.KeyB = En.KeyB.PadLeft(12, "0")
        End If

        For i = 0 To 5
            B(15 + i) = Convert.ToByte(En.KeyB.Substring(i * 2, 2), 16)
        Next
        B(21) = CInt(En.IDBlock)
        B(22) = CInt(En.KeyType)
        B(23) = CInt(En.IDStartPosition)
        B(24) = CInt(En.IDLength)
        B(25) = CInt(En.IDMode)
        B(B.Length - 2) = GetCheckSum(B)
        Return B
    End Function

    Public Overrides ReadOnly Property ByteData As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType As Define.CommandType
        Get
            Return Define.CommandType.SetMifareKey
        End Get
    End Property

End Class
End Namespace
