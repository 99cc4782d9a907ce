''' <summary>
''' Turns terminal, door and realtime-log entities into byte buffers and hands them to subscribers
''' through shared events. Each public method builds its buffer with GetBuffer.GetOne, passing a
''' matching command type and 0, then raises its event. The realtime-log event also passes the
''' entry's EventID. The events are Friend, so only code in this assembly can subscribe. RaiseEvent
''' does nothing when no handler is attached, but the buffer is still built. Any handlers run
''' synchronously on the caller's thread.
''' </summary>
Public Class Tools

    Friend Delegate Sub OnRealtimeLogEventHandler(ByVal B() As Byte, ByVal EventID As Integer)
    Friend Shared Event OnRealtimeLog As OnRealtimeLogEventHandler
    Public Shared Sub SentToAll_RealtimeLog(ByVal En As Entity.TerminalLog)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.RealtimeLogTransaction, 0)
        RaiseEvent OnRealtimeLog(B, En.EventID)
    End Sub

    Friend Delegate Sub OnTerminalConnectedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnTerminalConnected As OnTerminalConnectedEventHandler
    Public Shared Sub SendToAll_TerminalConnected(ByVal En As Entity.Terminal)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.TerminalConnected, 0)
        RaiseEvent OnTerminalConnected(B)
    End Sub

    Friend Delegate Sub OnTerminalDisconnectedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnTerminalDisconnected As OnTerminalDisconnectedEventHandler
    Public Shared Sub SendToAll_TerminalDisconnected(ByVal En As Entity.Terminal)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.TerminalDisconnected, 0)
        RaiseEvent OnTerminalDisconnected(B)
    End Sub

    Friend Delegate Sub OnDoorStatusChangedEventHandler(ByVal B() As Byte)
    Friend Shared Event OnDoorStatusChanged As OnDoorStatusChangedEventHandler
    Public Shared Sub SendToAll_DoorStatusChanged(ByVal En As Entity.Door)
        Dim B() As Byte = GetBuffer.GetOne(En, Dfn.CommandType.DoorStatusChanged, 0)
        RaiseEvent OnDoorStatusChanged(B)
    End Sub


End Class
