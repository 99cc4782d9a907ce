' Builds the 15-byte frame that asks a terminal to delete one user. The constructor stores the
' terminal and user IDs, and each read of ByteData assembles a fresh frame through the shared
' ParentRequest helpers.
Namespace Request
''' <summary>
''' 用户删除命令请求
''' </summary>
Public Class UserDeletionRequest
    Inherits IRequest
    Private _UserID As UInt32 = 0
    Sub New(ByVal TerminalID As Integer, ByVal UserID As UInt32)
        MyBase.New()
        Me.TerminalID = TerminalID
        _UserID = UserID
    End Sub
    Private Function GetByteData() As Byte()
        Dim b As Byte() = New Byte(14) {}
        ParentRequest.SetACK_STX_ETX(b)
        ParentRequest.SetLength(b)
        ParentRequest.SetTerminlID(b, TerminalID)
        b(8) = CommandType
        ParentRequest.SetUIntegerIntoBytes(b, 9, _UserID)
        ' The checksum is computed over the filled buffer, so it must remain the last write; it
        ' goes in the second-to-last byte.
        b(b.Length - 2) = ParentRequest.GetCheckSum(b)
        Return b
    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property
    ''' <summary>
    ''' 用户ID
    ''' </summary>
    Public ReadOnly Property UserID() As UInt32
        Get
            Return _UserID
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.UserDeletion
        End Get
    End Property
    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "UserID:" & Me.UserID
        End Get
    End Property
End Class
End Namespace
