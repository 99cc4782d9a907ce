' Shared public events through which the client reports connection state, door status, terminals
' and entity replies. Library code fires them through the Friend Raise methods. Each raiser runs
' its handlers synchronously on the calling thread, except for connect errors.
Imports Defpub

Public Class Events
    Public Shared Event OnServerConnected()
    Public Shared Event OnServerDisconnected()
    Public Shared Event OnTerminalListArrival(ByVal lst As List(Of Entity.Terminal))
    Public Shared Event OnDoorStatusChanged(ByVal DoorList As Dictionary(Of Integer, List(Of Entity.DoorStatus)))
    Public Shared Event OnTerminalConnected(ByVal En As Entity.Terminal)
    Public Shared Event OnTerminalDisconnected(ByVal En As Entity.Terminal)
    Public Shared Event OnConnectError(ByVal Message As String)
    Public Shared Event OnClientEntityArrival(ByVal Ea As ExecuteArgz)

#Region "Internal raisers"
    Friend Shared Sub RaiseConnected()
        RaiseEvent OnServerConnected()
    End Sub
    Friend Shared Sub RaiseDisconnected()
        RaiseEvent OnServerDisconnected()
    End Sub
    Friend Shared Sub RaiseDoorStatusChanged(ByVal DoorList As Dictionary(Of Integer, List(Of Entity.DoorStatus)))
        RaiseEvent OnDoorStatusChanged(DoorList)
    End Sub
    Friend Shared Sub RaiseConnectError(ByVal Message As String)
        ' OnConnectError handlers run on a thread pool thread, so the connecting thread's cleanup
        ' does not wait for them, and their order relative to other events is not fixed.
        Threading.ThreadPool.QueueUserWorkItem(AddressOf AsyncConnectError, Message)
    End Sub
    Private Shared Sub AsyncConnectError(ByVal obj As Object)
        ' The message is passed as an Object and turned back into text here.
        RaiseEvent OnConnectError(obj.ToString)
    End Sub

    Friend Shared Sub RaiseClientEntityArrival(ByVal Ea As ExecuteArgz)
        RaiseEvent OnClientEntityArrival(Ea)
    End Sub
    Friend Shared Sub RaiseTerminalListArrival(ByVal lst As List(Of Entity.Terminal))
        RaiseEvent OnTerminalListArrival(lst)
    End Sub

    Friend Shared Sub RaiseTerminalConnected(ByVal En As Entity.Terminal)
        RaiseEvent OnTerminalConnected(En)
    End Sub

    Friend Shared Sub RaiseTerminalDisconnected(ByVal En As Entity.Terminal)
        RaiseEvent OnTerminalDisconnected(En)
    End Sub

#End Region

End Class
