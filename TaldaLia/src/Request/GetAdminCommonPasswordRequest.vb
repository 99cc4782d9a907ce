' Builds the fixed 12-byte frame that asks a terminal for a password of the given type. Each read
' of ByteData rebuilds it: the base-class helpers fill the header, then the command goes at byte
' 8, the password type's numeric value at byte 9 and the checksum at byte 10.
Namespace Request
Public Class GetAdminCommonPasswordRequest
    Inherits IRequest

    Private _PasswordType As Define.PasswordType

#Region "New"
    Public Sub New(ByVal TerminalID As Integer, PasswordType As Define.PasswordType)
        MyBase.New()
        Me.TerminalID = TerminalID
        _PasswordType = PasswordType
    End Sub
#End Region

#Region "GetByteData"

    Private Function GetByteData() As Byte()
        Dim B(11) As Byte
        SetACK_STX_ETX(B)
        SetLength(B)
        SetTerminlID(B, TerminalID)
        B(8) = CommandType
        B(9) = _PasswordType
        B(10) = GetCheckSum(B)

        Return B
    End Function

#End Region

#Region "Property"
    Public Overrides ReadOnly Property ByteData As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType As Define.CommandType
        Get
            Return Define.CommandType.GetAdminCommonPassword
        End Get
    End Property
#End Region

End Class
End Namespace
