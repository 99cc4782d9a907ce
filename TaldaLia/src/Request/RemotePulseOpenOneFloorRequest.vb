' Builds a 12-byte frame that asks one terminal to pulse open a single floor, given by number in
' the constructor.
Imports TaldaLia.Define

Namespace Request
Public Class RemotePulseOpenOneFloorRequest
    Inherits IRequest

    Private _Floor As Integer = 1

    Public Sub New(ByVal TerminalID As Integer, ByVal Floor As Integer)
        Me.TerminalID = TerminalID
        _Floor = Floor
    End Sub

    Private Function GetByteData() As Byte()

        Dim bytData(11) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData)
        '長度設定
        ParentRequest.SetLength(bytData)

        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType

        ' The floor number goes into byte 9 as a single byte, right after the command code, and
        ' the checksum then takes byte 10 (Length - 2).
        bytData(9) = _Floor

        ' 校正碼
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
            Return Define.CommandType.RemotePulseOpenOneFloor
        End Get
    End Property
End Class
End Namespace
