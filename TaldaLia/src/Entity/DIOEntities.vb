Namespace Entity
    ''' <summary>A connected 30-in/30-out I/O box, from its first DIO keep-alive.</summary>
    Public Class DIOTerminal
        Inherits TaldaLia.IEntity
        Public ChannelID As String = String.Empty
        Public IPAddress As String = String.Empty
        Public TerminalID As Integer = 0
        Public MacAddress As String = String.Empty
        Public Status As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "TerminalID:" & TerminalID & ",Mac:" & MacAddress & "," & Status
            End Get
        End Property
    End Class

    ''' <summary>The 30 input and 30 output states of an I/O box.</summary>
    Public Class DIOStateEntity
        Inherits TaldaLia.IEntity
        Public MacAddress As String = String.Empty
        Public InputList As New List(Of Define.DIORelayState)
        Public OutputList As New List(Of Define.DIORelayState)
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Mac:" & MacAddress & ",Inputs:" & InputList.Count & ",Outputs:" & OutputList.Count
            End Get
        End Property
    End Class

    ''' <summary>One input or output point whose state changed.</summary>
    Public Class DIOPointState
        Public MacAddress As String = String.Empty
        Public RelayNo As Integer = 0
        Public DoorID As String = String.Empty
        Public RelayState As Define.DIORelayState = Define.DIORelayState.None
    End Class

    ''' <summary>
    ''' A DIO realtime transaction (&amp;HC1): B16 log type (TypeOfLog), B17 relay number (1-30),
    ''' B18 relay state (Define.DIORelayState), B19-24 year-2000, month, day, hour, minute, second.
    ''' </summary>
    Public Class DIOLogEntity
        Inherits TaldaLia.IEntity
        Public Enum TypeOfLog
            None = 0
            InRelay = 1
            OutRelay = 2
        End Enum
        Public MacAddress As String = String.Empty
        Public LogDate As DateTime = DateTime.MinValue
        Public LogType As TypeOfLog = TypeOfLog.None
        Public RelayNo As Integer = 0
        Public RelayState As Define.DIORelayState = Define.DIORelayState.None
        Public DoorID As String = String.Empty
        Public DoorName As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Mac:" & MacAddress & "," & LogType.ToString() & RelayNo & ":" & RelayState.ToString() & "," & LogDate.ToString("yyyy-MM-dd HH:mm:ss")
            End Get
        End Property
    End Class
End Namespace
