''' <summary>
''' Members for a socket-bound worker: an async read callback, terminal and channel IDs, door-status
''' parsing from raw bytes, system info and disposal.
''' </summary>
Friend Interface iWorker
    Sub ReadCallback(ByVal ar As IAsyncResult)
    Property WorkSocket() As System.Net.Sockets.Socket
    Sub Dispose()
    Function GetDoorStatusList(ByVal B As Byte()) As List(Of Entity.DoorStatusEntity)
    Property TerminalID() As Integer
    Property ChannelID() As String
    ReadOnly Property SysInfo() As Entity.SystemInfoEntity

End Interface
