' Keeps a shared cache of door status lists keyed by terminal ID, fed by socket client events. ini
' wires three handlers: a status event replaces each terminal's list, a terminal disconnect drops
' that terminal's entry, and a server disconnect empties the cache. Every handler locks
' doorCollection while it reads or writes.
Imports Defpub.Entity

Public Class Doors
    Friend Shared doorCollection As New Dictionary(Of Integer, List(Of Defpub.Entity.DoorStatus))

    Public Shared Sub ini()
        ' Removing before adding means repeated calls to ini never attach the same handler twice,
        ' which would run it twice per event.
        RemoveHandler sckClient.Events.OnDoorStatusChanged, AddressOf HandleDoorStatus
        AddHandler sckClient.Events.OnDoorStatusChanged, AddressOf HandleDoorStatus

        RemoveHandler TaldaLia.Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleTerminalDisconnected
        AddHandler TaldaLia.Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleTerminalDisconnected

        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected
        AddHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected
    End Sub

    Private Shared Sub HandleDoorStatus(ByVal lst As Dictionary(Of Integer, List(Of Defpub.Entity.DoorStatus)))
        For Each de As KeyValuePair(Of Integer, List(Of Defpub.Entity.DoorStatus)) In lst
            SyncLock doorCollection
                If Not doorCollection.ContainsKey(de.Key) Then
                    doorCollection.Add(de.Key, de.Value)
                Else
                    ' Swaps in the incoming list object as a whole rather than merging, so the
                    ' cache holds the event's own list.
                    doorCollection(de.Key) = de.Value
                End If
            End SyncLock
        Next
    End Sub

    Private Shared Sub HandleTerminalDisconnected(ByVal En As TaldaLia.Entity.TerminalEntity)
        SyncLock doorCollection
            If doorCollection.ContainsKey(En.TerminalID) Then
                doorCollection.Remove(En.TerminalID)
            End If
        End SyncLock
    End Sub

    Private Shared Sub HandleServerDisconnected()
        SyncLock doorCollection
            doorCollection.Clear()
        End SyncLock
    End Sub
End Class
