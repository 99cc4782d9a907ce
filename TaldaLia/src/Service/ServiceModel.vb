Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Security.Cryptography
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Service.DIO

Namespace Service
''' <summary>
''' Static TCP service that listens for terminals, runs each new connection through a handshake
''' (header check, optional MD5 passcode challenge, keep-alive reply) and then registers a Worker
''' per channel in shared dictionaries that the query, shutdown and cleanup members below read and
''' mutate under locks.
''' </summary>
Public Class ServiceModel
#Region "初始化Socket数据"
    ''' <summary>
    ''' Current listening socket; BeginTo closes a bound one before binding a new one, so only one
    ''' listener is active per process.
    ''' </summary>
    Private Shared ListenSocket As Socket
    ''' <summary>
    ''' Background thread that runs BeginTo; OpenListen aborts and joins it before starting a
    ''' replacement.
    ''' </summary>
    Private Shared listenThread As Thread
#End Region

#Region "主动断开连接-内部使用"
    ''' <summary>
    ''' Raised during registration after any older entry with the same terminal ID has been dropped,
    ''' just before the new Worker is created.
    ''' </summary>
    Friend Shared Event SelfDispose(ByVal TerminalID As Integer)
#End Region

#Region "状态机 & Dic"
    ''' <summary>
    ''' ChannelID to Worker map of registered connections; every access here goes through SyncLock
    ''' on this dictionary, and its Count is the figure compared with Settings.MaxConnection.
    ''' </summary>
    Friend Shared channelCollection As New Dictionary(Of String, Worker)
    ''' <summary>
    ''' Hyphenated hex keys of passcode challenges the server has sent and is still awaiting answers
    ''' for; an entry lives only inside the Try/Finally of DoAccepted.
    ''' </summary>
    Private Shared pendingChallenges As New HashSet(Of String)
    ''' <summary>
    ''' TerminalID to door status list; rebuilt on each registration and cleared on shutdown.
    ''' </summary>
    Public Shared doorCollection As New Dictionary(Of Integer, List(Of DoorStatusEntity))
#End Region

#Region "外部调用的连接函数"
    'Open Default Callback,判断是否设置过端口号，如无则启动默认。
    Public Shared Sub Open(ByVal ListenIP As String)
        _IPAddress = ListenIP
        OpenListen()
    End Sub
    ''' <summary>
    ''' A UShort cannot exceed MaxValue or go below zero, so only 0 reaches the fallback: Open(0)
    ''' listens on 2000, Open(8000) on 8000.
    ''' </summary>
    Public Shared Sub Open(ByVal ListenPort As UShort)
        If ListenPort <= 0 OrElse ListenPort > UShort.MaxValue Then ListenPort = 2000
        _listenPort = ListenPort
        OpenListen()
    End Sub
    ''' <summary>
    ''' Sets both values before starting, so the new listener binds to exactly this pair.
    ''' </summary>
    Public Shared Sub Open(ByVal ListenIP As String, ByVal ListenPort As UShort)
        _IPAddress = ListenIP
        If ListenPort <= 0 OrElse ListenPort > UShort.MaxValue Then ListenPort = 2000
        _listenPort = ListenPort
        OpenListen()
    End Sub
#End Region

#Region "供用户设置其他Callback"
    Public Shared Event OnConnectedEvent(ByVal En As TerminalEntity)
    Public Shared Event OnDisconnectedEvent(ByVal En As TerminalEntity)
    Public Shared Event OnServiceStartedEvent(ByVal LocalEP As IPEndPoint)
    Public Shared Event OnServiceClosedEvent(ByVal LocalEP As IPEndPoint)
#End Region

#Region "以下为功能函数"
    ''' <summary>
    ''' Counts registered channels only; sockets still in the handshake are not included.
    ''' </summary>
    Public Shared ReadOnly Property ConnectionCount() As Integer
        Get
            Return channelCollection.Count
        End Get
    End Property
    '获取库中端口号
    Public Shared ReadOnly Property Port() As Integer
        Get
            Return _listenPort
        End Get
    End Property
    Private Shared _listenPort As Integer = 2000
    '获取库中IP地址
    Private Shared _IPAddress As String = String.Empty
    Public Shared ReadOnly Property IP() As String
        Get
            Return _IPAddress
        End Get
    End Property
    ''' <summary>
    ''' Linear scan of the values, because the dictionary is keyed by ChannelID rather than
    ''' TerminalID.
    ''' </summary>
    Public Shared ReadOnly Property IsOnline(ByVal TerminalID As Integer) As Boolean
        Get
            SyncLock channelCollection
                For Each kvp As KeyValuePair(Of String, Worker) In channelCollection
                    If kvp.Value.TerminalID = TerminalID Then
                        Return True
                    End If
                Next
            End SyncLock
            Return False
        End Get
    End Property
    Public Shared ReadOnly Property IsOnline(ByVal ChannelID As String) As Boolean
        Get
            SyncLock channelCollection
                If channelCollection.ContainsKey(ChannelID) Then
                    Return True
                Else
                    Return False
                End If
            End SyncLock
        End Get
    End Property
    ''' <summary>
    ''' Returns the first matching channel's key, or an empty string when no registered Worker
    ''' carries this terminal ID.
    ''' </summary>
    Public Shared ReadOnly Property GetChannelIDByTerminalID(ByVal TerminalID As Integer) As String
        Get
            SyncLock channelCollection
                For Each kvp As KeyValuePair(Of String, Worker) In channelCollection
                    If kvp.Value.TerminalID = TerminalID Then
                        Return kvp.Key
                    End If
                Next
            End SyncLock
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' An unknown terminal yields 0, so callers cannot tell "never reported" from a reported size
    ''' of zero.
    ''' </summary>
    Public Shared Function GetFingerSizeByTerminalID(ByVal Tid) As Integer
        SyncLock FingerCollection
            If FingerCollection.ContainsKey(Tid) Then
                Return FingerCollection.Item(Tid)
            Else
                Return 0
            End If
        End SyncLock
    End Function
    Friend Shared FingerCollection As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Insert-or-overwrite, so repeated reports keep a single entry per terminal with the latest
    ''' size.
    ''' </summary>
    Friend Shared Sub UpdateFingerSize(ByVal TerminalID As Integer, ByVal FPSize As Integer)
        SyncLock FingerCollection
            With FingerCollection
                If .ContainsKey(TerminalID) Then
                    FingerCollection(TerminalID) = FPSize
                Else
                    .Add(TerminalID, FPSize)
                End If
            End With
        End SyncLock
    End Sub
#Region "TCPIP用"
    ''' <summary>
    ''' Falls back to ModelType.Unkown when the channel is not registered, rather than throwing.
    ''' </summary>
    Friend Shared ReadOnly Property GetModelType(ByVal ChannelID As String) As Define.ModelType
        Get
            SyncLock channelCollection
                If channelCollection.ContainsKey(ChannelID) Then
                    Return channelCollection.Item(ChannelID).ModelType
                Else
                    Return Define.ModelType.Unkown
                End If
            End SyncLock
        End Get
    End Property
#End Region
#End Region

#Region "Open Listen"
    ''' <summary>
    ''' Restarting replaces the old thread; the previous listener socket itself is closed later by
    ''' BeginTo on the new thread.
    ''' </summary>
    Private Shared Sub OpenListen()
        If Not listenThread Is Nothing Then
            listenThread.Abort()
            listenThread.Join()
            listenThread = Nothing
        End If
        listenThread = New Thread(AddressOf BeginTo)
        listenThread.IsBackground = True
        listenThread.Start()
    End Sub
    Private Shared Sub BeginTo(ByVal ob)
        Dim ServerEP As IPEndPoint = Nothing
        Try
            If Not ListenSocket Is Nothing Then
                If ListenSocket.IsBound Then
                    ListenSocket.Close()
                    ListenSocket = Nothing
                End If
            End If
            '开始开放Listen
            If String.IsNullOrEmpty(_IPAddress) Then
                ServerEP = New IPEndPoint(IPAddress.Parse("0.0.0.0"), _listenPort)
                _IPAddress = "0.0.0.0"
            Else
                ServerEP = New IPEndPoint(IPAddress.Parse(_IPAddress), _listenPort)
            End If
            ListenSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ListenSocket.Bind(ServerEP)
            ListenSocket.Listen(10000)
            RaiseEvent OnServiceStartedEvent(ServerEP)
            ListenSocket.BeginAccept(New AsyncCallback(AddressOf OnSocketAccepted), ListenSocket)
        Catch ex As Exception
            ' A bad address (ServerEP Nothing) or a port in use: the service is not listening.
            RaiseEvent OnServiceClosedEvent(ServerEP)
        End Try
    End Sub
    ''' <summary>
    ''' Accept callback: re-arms BeginAccept before handling the client, because DoAccepted blocks
    ''' for a long time (Receive with timeout, then a 10 second sleep) and other terminals must
    ''' still be accepted meanwhile.
    ''' </summary>
    Private Shared Sub OnSocketAccepted(ByVal ia As IAsyncResult)
        Dim clientSocket As Socket = Nothing
        Try
            Dim listenSck As Socket = DirectCast(ia.AsyncState, Socket)
            clientSocket = listenSck.EndAccept(ia)
            listenSck.BeginAccept(New AsyncCallback(AddressOf OnSocketAccepted), ListenSocket)
            SyncLock channelCollection
                ' Early capacity check; with MaxConnection 100 and 100 registered channels the
                ' 101st socket is closed without reading anything.
                If channelCollection.Count >= Settings.MaxConnection Then
                    clientSocket.Close()
                    clientSocket = Nothing
                    Exit Sub
                End If
            End SyncLock
            DoAccepted(clientSocket)
        Catch ex As Exception
            ' On any failure the client socket is torn down and accepting is re-armed, so a single
            ' bad connection does not stop the listener.
            Try
                If Not IsNothing(clientSocket) Then
                    Try
                        clientSocket.Shutdown(SocketShutdown.Both)
                    Catch ex2 As Exception
                    End Try
                    clientSocket.Close()
                    clientSocket = Nothing
                End If
            Catch ex1 As Exception
            End Try
            Try
                ListenSocket.BeginAccept(New AsyncCallback(AddressOf OnSocketAccepted), ListenSocket)
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
#End Region

#Region "Do Accepted"
    ''' <summary>
    ''' Runs the handshake on the accepting thread: reads the first packet, dispatches on its
    ''' command type, optionally challenges the terminal, then registers a Worker and starts async
    ''' reads. Any exception closes the socket and, if registration had started, removes the
    ''' channel.
    ''' </summary>
    Private Shared Sub DoAccepted(ByVal sck As Socket)
        Dim ChannelID As String = String.Empty
        Try
            ' Buffer holds 10001 bytes; it is trimmed to the received count after validation.
            Dim bytes(10000) As Byte
            ' Settings.TimeOutConnection is in seconds; 5 becomes 5000 ms, after which Receive
            ' throws and the catch block closes the socket.
            sck.ReceiveTimeout = Settings.TimeOutConnection * 1000
            Dim intCount As Integer = sck.Receive(bytes)
            ' Packets shorter than 22 bytes or not starting with bytes 9, 3 are dropped before any
            ' parsing.
            If intCount < 22 Then
                bytes = Nothing
                sck.Close()
                sck = Nothing
                Exit Sub
            Else
                If bytes(0) <> 9 OrElse bytes(1) <> 3 Then
                    sck.Shutdown(SocketShutdown.Both)
                    sck.Close()
                    sck = Nothing
                    Exit Sub
                End If
            End If
            ' Trims to the real length, e.g. 80 received bytes leave indices 0 to 79, so later
            ' parsers see no trailing zeros.
            ReDim Preserve bytes(intCount - 1)
            Dim CommandType As Define.CommandType = Func.GetCommandType(bytes)
            Select Case CommandType
                Case Define.CommandType.AuthenticateMD5Passcode
                    ' Bytes 16 to 19 carry the 4-byte passcode that the terminal asks the server
                    ' to hash.
                    Dim passcodeBytes(3) As Byte
                    passcodeBytes(0) = bytes(16)
                    passcodeBytes(1) = bytes(17)
                    passcodeBytes(2) = bytes(18)
                    passcodeBytes(3) = bytes(19)
                    Dim isPendingChallenge As Boolean
                    SyncLock pendingChallenges
                        isPendingChallenge = pendingChallenges.Contains(BitConverter.ToString(passcodeBytes))
                    End SyncLock
                    ' A terminal may not ask the server to hash a passcode equal to one the server
                    ' has issued and is still waiting on; such a request closes the connection.
                    If isPendingChallenge Then
                        sck.Shutdown(SocketShutdown.Both)
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    End If
                    Dim RequestAuthenticateMD5PasscodeRequest As New AuthenticateMD5PasscodeRequest(Func.GetTerminalIDFromBytes(bytes), passcodeBytes)
                    ' After replying with the hash, the same socket is passed back into DoAccepted
                    ' to read the terminal's next packet, which goes through the whole dispatch
                    ' again.
                    sck.Send(RequestAuthenticateMD5PasscodeRequest.GetHashBytes)
                    RequestAuthenticateMD5PasscodeRequest = Nothing
                    DoAccepted(sck)
                    Exit Sub
                Case Define.CommandType.KeepAliveCheck, Define.CommandType.KeepAliveCheckV2
                    ' Keep-alive packets need at least 80 bytes; a valid one is answered and then
                    ' falls through to registration below.
                    If intCount < 80 Then
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    Else
                        Dim vTID As Integer = Func.GetTerminalIDFromBytes(bytes)
                        Dim vKeepAliveCheckRequest As New KeepAliveCheckRequest(vTID, CommandType)
                        sck.Send(vKeepAliveCheckRequest.ByteData)
                        vKeepAliveCheckRequest = Nothing
                    End If
                Case Define.CommandType.DIOKeepAliveCheck
                    ' DIO keep-alives are handed off entirely, socket included, to DIOServiceModel
                    ' and never enter channelCollection.
                    DIOServiceModel.DoAccepted(bytes, sck) : Exit Sub
                Case Else
                    sck.Shutdown(SocketShutdown.Both)
                    sck.Close()
                    sck = Nothing
                    Exit Sub
            End Select
            ' Built from the trimmed first packet plus the peer endpoint; TerminalID and ChannelID
            ' used below come from here.
            Dim mTerminalEntity As TerminalEntity = GetEntity.GetTerminalEntity(bytes, DirectCast(sck.RemoteEndPoint, IPEndPoint))
            If Settings.IsTerminalPasscodeEnabled Then
                Dim randomPasscodeBytes(3) As Byte
                Using rng As New RNGCryptoServiceProvider
                    rng.GetBytes(randomPasscodeBytes)
                End Using
                If randomPasscodeBytes.Length <> 4 Then ReDim Preserve randomPasscodeBytes(3)
                ' BitConverter.ToString renders the 4 bytes as hyphen-separated hex, e.g. bytes 1A
                ' 2B 3C 4D become "1A-2B-3C-4D", the same form used when checking incoming
                ' passcode requests.
                Dim challengeKey As String = BitConverter.ToString(randomPasscodeBytes)
                SyncLock pendingChallenges
                    pendingChallenges.Add(challengeKey)
                End SyncLock
                ' The Finally removes the challenge on every path, including early exits and
                ' exceptions, so the pending set only holds challenges still in flight.
                Try
                    Dim vAuthenticateMD5PasscodeRequest As New AuthenticateMD5PasscodeRequest(mTerminalEntity.TerminalID, randomPasscodeBytes)
                    sck.Send(vAuthenticateMD5PasscodeRequest.ByteData)
                    Dim rxtmp(1000) As Byte
                    intCount = sck.Receive(rxtmp)
                    If intCount = 0 Then
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    End If
                    If Not Func.IsSuccess(rxtmp) Then
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    Else
                        ' Only a reply that passes Func.IsSuccess is trimmed and parsed; the
                        ' terminal's answer must then match the random passcode.
                        ReDim Preserve rxtmp(intCount - 1)
                    End If
                    Dim AuthenticateMD5PasscodeEntity As AuthenticateMD5PasscodeEntity = GetEntity.GetOneEntity(rxtmp, Nothing)
                    If Not AuthenticateMD5PasscodeEntity.IsEquel(randomPasscodeBytes) Then
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    End If
                Finally
                    SyncLock pendingChallenges
                        pendingChallenges.Remove(challengeKey)
                    End SyncLock
                End Try
            End If
            ' A terminal that reconnects replaces its old registration: the previous entry is
            ' removed (without Dispose or OnDisconnectedEvent) before the new Worker is added.
            SelfShutDownByTid(mTerminalEntity.TerminalID)
            RaiseEvent SelfDispose(mTerminalEntity.TerminalID)
            mTerminalEntity.ProtocolType = "TCP/IP"
            Dim vWorker As New Worker(CommandType)
            vWorker.WorkSocket = sck
            vWorker.TerminalID = mTerminalEntity.TerminalID
            vWorker.ChannelID = mTerminalEntity.ChannelID
            vWorker.ModelID = mTerminalEntity.ModelID
            ChannelID = mTerminalEntity.ChannelID
            vWorker.ModelType = mTerminalEntity.ModelType
            Dim BoolRaiseException As Boolean = False
            SyncLock channelCollection
                ' Capacity is checked again under the lock because other handshakes may have
                ' filled the slots while this one was blocked.
                If channelCollection.Count >= Settings.MaxConnection Then
                    sck.Close()
                    sck = Nothing
                    vWorker = Nothing
                    Exit Sub
                Else
                    Try
                        ' Dictionary.Add throws on a duplicate ChannelID; the flag lets the socket
                        ' be closed outside the lock.
                        channelCollection.Add(mTerminalEntity.ChannelID, vWorker)
                    Catch ex As Exception
                        BoolRaiseException = True
                    End Try
                End If
            End SyncLock
            If BoolRaiseException Then
                sck.Close()
                sck = Nothing
                vWorker = Nothing
                Exit Sub
            End If
            Dim state As New StateObject
            state.workSocket = sck
            ' From here the Worker's ReadCallback owns incoming data on this socket.
            sck.BeginReceive(state.Buffer, 0, state.BufferSize, 0, AddressOf vWorker.ReadCallback, state)
            '以下为Identify Terminal初始化部分
            Thread.Sleep(10000)
            If Not String.IsNullOrEmpty(vWorker.SysInfo.ModelName) Then mTerminalEntity.ModelName = vWorker.SysInfo.ModelName
            mTerminalEntity.FPSize = vWorker.SysInfo.FingerprintSize
            SyncLock channelCollection
                Try
                    ' Replaces any earlier door list for this terminal; a failure here only sets
                    ' the flag, and OnConnectedEvent is still raised.
                    If doorCollection.ContainsKey(mTerminalEntity.TerminalID) Then doorCollection.Remove(mTerminalEntity.TerminalID)
                    doorCollection.Add(mTerminalEntity.TerminalID, vWorker.GetDoorStatusList(bytes))
                    Events.RaiseDoorStatusEvents(mTerminalEntity.TerminalID)
                Catch ex As Exception
                    BoolRaiseException = True
                End Try
            End SyncLock
            RaiseEvent OnConnectedEvent(mTerminalEntity)
        Catch ex As Exception
            Try
                ' ChannelID is set only once registration reached the Worker setup, so earlier
                ' failures just close the socket.
                If Not String.IsNullOrEmpty(ChannelID) Then
                    ShutDown(ChannelID)
                End If
                If Not sck Is Nothing Then
                    Try
                        sck.Shutdown(SocketShutdown.Both)
                    Catch ex2 As Exception
                    End Try
                    sck.Close()
                    sck = Nothing
                End If
            Catch ex1 As Exception
            End Try
        End Try
    End Sub
#End Region

#Region "Tunnel mode"
    ''' <summary>A terminal the server reports connected (DataCarrier).</summary>
    Friend Shared Sub RaiseConnected(ByVal Ter As TerminalEntity)
        ' Lets other code raise the connection events for terminals reported by the server in
        ' tunnel mode.
        RaiseEvent OnConnectedEvent(Ter)
    End Sub
    ''' <summary>A terminal the server reports disconnected (DataCarrier).</summary>
    Friend Shared Sub RaiseDisconnected(ByVal Ter As TerminalEntity)
        RaiseEvent OnDisconnectedEvent(Ter)
    End Sub
#End Region

#Region "Shut down Socket"
    ''' <summary>
    ''' Removes the channel, disposes its Worker, drops its door list and raises OnDisconnectedEvent
    ''' with a snapshot whose Status is "Off Line". Unknown or empty IDs do nothing, and exceptions
    ''' are swallowed.
    ''' </summary>
    Public Shared Sub ShutDown(ByVal ChannelID As String)
        If String.IsNullOrEmpty(ChannelID) Then Exit Sub
        Try
            SyncLock channelCollection
                If channelCollection.ContainsKey(ChannelID) Then
                    Dim vWorker As Worker = channelCollection.Item(ChannelID)
                    Dim KikedTerminalEntity As New TerminalEntity
                    KikedTerminalEntity.TerminalID = vWorker.TerminalID
                    ' The remote address is read before Dispose, while the socket can still report
                    ' its endpoint.
                    If Not IsNothing(vWorker.WorkSocket) Then KikedTerminalEntity.IPAddress = channelCollection.Item(ChannelID).WorkSocket.RemoteEndPoint.ToString
                    KikedTerminalEntity.ChannelID = vWorker.ChannelID
                    KikedTerminalEntity.Status = "Off Line"
                    channelCollection.Remove(ChannelID)
                    vWorker.Dispose()
                    ' Lock order is channelCollection then doorCollection, the same order
                    ' SelfShutDownByTid uses.
                    SyncLock doorCollection
                        If doorCollection.ContainsKey(KikedTerminalEntity.TerminalID) Then
                            doorCollection.Remove(KikedTerminalEntity.TerminalID)
                        End If
                    End SyncLock
                    RaiseEvent OnDisconnectedEvent(KikedTerminalEntity)
                    Exit Sub
                End If
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Removes only the first channel with this terminal ID; the Exit Sub right after Remove stops
    ''' the enumeration, since continuing after a removal would throw.
    ''' </summary>
    Private Shared Sub SelfShutDownByTid(ByVal TerminalID As Integer)
        SyncLock channelCollection
            For Each kvp As KeyValuePair(Of String, Worker) In channelCollection
                If kvp.Value.TerminalID = TerminalID Then
                    channelCollection.Remove(kvp.Key)
                    SyncLock doorCollection
                        If doorCollection.ContainsKey(TerminalID) Then doorCollection.Remove(TerminalID)
                    End SyncLock
                    Exit Sub
                End If
            Next
        End SyncLock
    End Sub
#End Region

#Region "清理闲置连接"
    ''' <summary>
    ''' Shuts down every registered channel whose ID is absent from ValidChIDList; an empty list
    ''' closes all of them.
    ''' </summary>
    Public Shared Sub ClearInvalidConnection(ByVal ValidChIDList As List(Of String))
        Dim InValidChIDList As New List(Of String)
        SyncLock channelCollection
            For Each kvp As KeyValuePair(Of String, Worker) In channelCollection
                If Not ValidChIDList.Contains(kvp.Key) Then
                    InValidChIDList.Add(kvp.Key)
                End If
            Next
        End SyncLock
        ' IDs are collected first and shut down after the loop, because ShutDown removes entries
        ' from the dictionary that was being enumerated.
        For Each str As String In InValidChIDList
            ShutDown(str)
        Next
    End Sub
#End Region

End Class
''' <summary>
''' Per-receive state passed to BeginReceive, pairing the socket with the buffer the Worker's
''' callback reads from.
''' </summary>
Friend Class StateObject
    ' Client socket.
    Public workSocket As Socket = Nothing
    ' Size of receive buffer.
    Public BufferSize As Integer = 65555
    ' Receive buffer.
    Public Buffer(BufferSize) As Byte
    ' Received data string.
    Public SB As New StringBuilder()
End Class
End Namespace
