' Builds a 113-byte real-time transaction frame for one terminal from a log index passed to the
' constructor and from public fields the caller sets afterwards. ByteData rebuilds the frame on
' every read, so changes to CanOpen, DoorNo or the four data strings appear in the next read. The
' checksum is written through SetChecksum rather than through the GetCheckSum call used by the
' other requests.
Imports TaldaLia.Define

Namespace Request
Public Class RealtimeTransactionRequest
    Inherits IRequest

    Private _LogIndex As Integer = 0

    Public Data1 As String = String.Empty
    Public Data2 As String = String.Empty
    Public Data3 As String = String.Empty
    Public Data4 As String = String.Empty
    Public CanOpen As Boolean = False
    Public DoorNo As Define.DoorNo = Define.DoorNo.Door01

    Public Sub New(ByVal TerminalID As Integer, ByVal EntryLogIndex As Integer)
        Me.TerminalID = TerminalID
        _LogIndex = EntryLogIndex
    End Sub

    Private Function GetByteData() As Byte()
        Dim bytData(112) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData)
        '長度設定
        ParentRequest.SetLength(bytData)

        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType

        ' The log index starts at byte 9 and the open flag sits at byte 13, so the index takes
        ' four bytes.
        ParentRequest.SetIntegerIntoBytes(bytData, 9, _LogIndex)

        If CanOpen Then
            bytData(13) = 1
        Else
            bytData(13) = 0
        End If

        ' Doors above 2 become a one-hot mask: enum value 3 pads to "100" (4) and value 4 to
        ' "1000" (8). Values 1 and 2 already equal their masks. A value above 8 gives more than
        ' eight binary digits, and Convert.ToByte throws.
        If DoorNo > 2 Then
            Dim strBinary As String = "1".PadRight(DoorNo, "0")
            bytData(14) = Convert.ToByte(strBinary, 2)
        Else
            bytData(14) = DoorNo
        End If

        '寫入資料
        If Not String.IsNullOrEmpty(Data1) Then
            ' Four 24-byte text fields sit at 15, 39, 63 and 87, ending at byte 110; any empty
            ' field stays zero.
            ParentRequest.SetStringIntoBytes(bytData, 15, 24, Data1)
        End If

        If Not String.IsNullOrEmpty(Data2) Then
            ParentRequest.SetStringIntoBytes(bytData, 39, 24, Data2)
        End If

        If Not String.IsNullOrEmpty(Data3) Then
            ParentRequest.SetStringIntoBytes(bytData, 63, 24, Data3)
        End If

        If Not String.IsNullOrEmpty(Data4) Then
            ParentRequest.SetStringIntoBytes(bytData, 87, 24, Data4)
        End If

        ' 校正碼()
        ParentRequest.SetChecksum(bytData)

        Return bytData
    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.RealtimeTransaction
        End Get
    End Property
End Class
End Namespace
