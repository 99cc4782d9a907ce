' Builds the 12-byte frame that asks a terminal for the web logon password of one user level. The
' command goes at byte 8, the level at byte 9 and the checksum at byte 10, and the frame is
' rebuilt on each read of ByteData.
Namespace Request
Public Class GetWebLogonPasswordRequest
    Inherits IRequest

    ''' <summary>
    ''' Values 0, 1 and 2, in declared order, are what byte 9 carries.
    ''' </summary>
    Public Enum UserLevel
        CommonOperator
        Administrator
        LimitedOperator
    End Enum

    Private _UserType As UserLevel = UserLevel.CommonOperator

#Region "New"
    Public Sub New(ByVal TerminalID As Integer, UserType As UserLevel)
        MyBase.New()
        Me.TerminalID = TerminalID
        _UserType = UserType
    End Sub
#End Region

#Region "GetByteData"

    Private Function GetByteData() As Byte()
        Dim B(11) As Byte
        SetACK_STX_ETX(B)
        SetLength(B)
        SetTerminlID(B, TerminalID)
        B(8) = CommandType
        B(9) = _UserType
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
            Return Define.CommandType.GetWebLogonPassword
        End Get
    End Property
#End Region

End Class
End Namespace
