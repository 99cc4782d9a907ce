' Builds a 12-byte frame that switches one terminal's lift user list between the two LiftUserType
' settings.
Namespace Request
Public Class SetLiftUserlistTypeRequest
    Inherits IRequest

    Public Enum LiftUserType
        BlackList = 0
        WhiteList = 1
    End Enum

    Private _UserType As LiftUserType = LiftUserType.BlackList

    Public Sub New(ByVal TerminalID As Integer, ByVal UserType As LiftUserType)
        Me.TerminalID = TerminalID
        _UserType = UserType
    End Sub

    Private Function GetByteData() As Byte()

        ' Uses the same layout as the other single-value requests: the command goes in byte 8, the
        ' value in byte 9 and the checksum in the byte before last.
        Dim bytData(11) As Byte
        ParentRequest.SetACK_STX_ETX(bytData)
        ParentRequest.SetLength(bytData)
        ParentRequest.SetTerminlID(bytData, TerminalID)
        bytData(8) = CommandType
        ' The enum value goes straight into byte 9: 0 for BlackList and 1 for WhiteList; the
        ' checksum follows at byte 10.
        bytData(9) = _UserType
        bytData(bytData.Length - 2) = ParentRequest.GetCheckSum(bytData)
        Return bytData
    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetLiftUserType
        End Get
    End Property
End Class
End Namespace
