Namespace Entity
    ''' <summary>
    ''' One door log (realtime, offline or retrieved). The reply layout is described at
    ''' GetEntity.GetDoorLogEntity; the host fills the person and door fields from its database.
    ''' </summary>
    Public Class DoorLogEntity
        Inherits TaldaLia.IEntity

        Public LogIndex As Integer = 0
        Public EntryDate As DateTime = DateTime.MinValue
        Public UserID As UInteger = 0
        Public CardNo As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public UserName As String = String.Empty
        Public Department As String = String.Empty
        Public PersonalPhone As String = String.Empty
        Public DoorNo As Define.DoorNo = Define.DoorNo.Door01
        Public DoorID As Integer = 0
        Public DoorName As String = String.Empty
        Public TerminalID As Integer = 0
        Public InOutIndication As String = String.Empty
        Public InOutIndicationInt32 As Integer = 0
        Public VerificationSource As String = String.Empty
        Public VerificationSourceInt32 As Integer = 0
        Public EventAlarmCode As String = String.Empty
        Public EventAlarmCodeInt32 As Integer = 0
        Public FunctionKey As String = String.Empty
        Public FunctionKeyInt32 As Integer = 0
        ''' <summary>The relay that acted (byte 28 of a 32-byte record; 0 in a 20-byte record).</summary>
        Public RelayType As Integer = 0
        ''' <summary>Set for realtime logs the terminal waits to have acknowledged.</summary>
        Public NeedACK As Boolean = False

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "LogIndex:" & LogIndex & ",Date:" & EntryDate.ToString("yyyy-MM-dd HH:mm:ss") & ",UserID:" & UserID & ",CardNo:" & CardNo & ",Door:" & CInt(DoorNo) & "," & EventAlarmCode
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A camera snapshot taken on a door event. The reply layouts are described at
    ''' GetEntity._GetIPCameraCapturedInJPEGEntity and _GetIPCameraCapturedInJPEGEntity_CardNo.
    ''' </summary>
    Public Class IPCameraCapturedInJPEGEntity
        Inherits TaldaLia.IEntity

        Public LogIndex As Integer = 0
        Public EntryDate As DateTime = DateTime.MinValue
        Public UserID As UInteger = 0
        Public CardNo As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public UserName As String = String.Empty
        Public Department As String = String.Empty
        Public PersonalPhone As String = String.Empty
        Public Sex As String = String.Empty
        Public DoorNo As Define.DoorNo = Define.DoorNo.Door01
        Public DoorID As Integer = 0
        Public DoorName As String = String.Empty
        Public TerminalID As Integer = 0
        Public InOutIndication As String = String.Empty
        Public InOutIndicationInt32 As Integer = 0
        Public VerificationSource As String = String.Empty
        Public VerificationSourceInt32 As Integer = 0
        Public EventAlarmCode As String = String.Empty
        Public EventAlarmCodeInt32 As Integer = 0
        Public FunctionKey As String = String.Empty
        Public FunctionKeyInt32 As Integer = 0
        Public CapturedImage As System.Drawing.Image = Nothing
        Public CapturedImageBytes As Byte() = Nothing
        Public Photo As System.Drawing.Image = Nothing
        Public PhotoBytes As Byte() = Nothing
        Public ImagePath As String = String.Empty

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Dim Size As Integer = 0
                If CapturedImageBytes IsNot Nothing Then Size = CapturedImageBytes.Length
                Return "LogIndex:" & LogIndex & ",Date:" & EntryDate.ToString("yyyy-MM-dd HH:mm:ss") & ",UserID:" & UserID & ",Door:" & CInt(DoorNo) & ",ImageSize:" & Size
            End Get
        End Property
    End Class
End Namespace
