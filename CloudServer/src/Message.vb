''' <summary>
''' Shared events announce client connections and disconnections; only code in the same assembly can
''' raise them, through the Friend helpers.
''' </summary>
Public Class Message
    Public Shared Event OnClientConnected(ByVal En As Entity.ClientInfo)
    Public Shared Event OnClientDisconnected(ByVal ChannelID As String)
    Friend Shared Sub RaiseConnected(ByVal En As Entity.ClientInfo)
        RaiseEvent OnClientConnected(En)
    End Sub
    Friend Shared Sub RaiseDisConnected(ByVal ChannelID As String)
        RaiseEvent OnClientDisconnected(ChannelID)
    End Sub
End Class
