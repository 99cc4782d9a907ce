' Builds a 12-byte frame that sets one terminal's start floor, given as an integer in the
' constructor.
Namespace Request
Public Class SetStartFloorRequest
    Inherits IRequest

    Private _StartFloor As Integer = 1

    Public Sub New(ByVal TerminalID As Integer, ByVal StartFloor As Integer)
        Me.TerminalID = TerminalID
        _StartFloor = StartFloor
    End Sub

    Private Function GetByteData() As Byte()
        Dim bytData(11) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData)
        '長度設定
        ParentRequest.SetLength(bytData)

        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType

        ' Unlike the floor value in RemotePulseOpenOneFloorRequest, the start floor passes through
        ' Func.GetByteFromSByte before landing in byte 9; the checksum then fills byte 10.
        bytData(9) = Func.GetByteFromSByte(_StartFloor)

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
            Return Define.CommandType.SetStartFloor
        End Get
    End Property
End Class
End Namespace
