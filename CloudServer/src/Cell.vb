Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.Xml
Imports System.Windows.Forms


Public Class Current

    ''' <summary>
    ''' Listening socket shared by every Open overload; BeginTo leaves it alone and returns early
    ''' once it is bound, so a later Open call does not rebind to a new address or port.
    ''' </summary>
    Private Shared ListenSocket As Socket
    Private Shared listenThread As Thread

    ''' <summary>
    ''' Empty means BeginTo picks an address itself and then writes that choice back here.
    ''' </summary>
    Private Shared _IPAddress As String = String.Empty
    Private Shared _ListenPort As Integer = 2001

    ''' <summary>
    ''' Maps ChannelID to the Worker that owns the client socket. When both locks are held,
    ''' ShutDownAll takes this one first and AccountCollection second.
    ''' </summary>
    Private Shared channelCollection As New Dictionary(Of String, Worker)
    ''' <summary>
    ''' Minimum byte count for a first packet; DoAccepted closes any connection whose first Receive
    ''' returns fewer bytes.
    ''' </summary>
    Friend Shared ReadOnly StaticLength As Integer = 10

    ''' <summary>
    ''' Maps ChannelID to Account. An account counts as online when it appears among the values, so
    ''' each lookup by account scans the whole map.
    ''' </summary>
    Private Shared AccountCollection As New Dictionary(Of String, String)
    ''' <summary>
    ''' Account treated as already online; a client trying to log in with it is rejected and
    ''' IsAccountLogin reports it.
    ''' </summary>
    Public Shared ServerAccount As String = String.Empty


#Region "控制項指令定義值"

    Private Shared ReadOnly ACK As Byte = &H3
    Private Shared ReadOnly STX As Byte = &H7
    Private ReadOnly ETX As Byte = &H2

#End Region

#Region "初始化 "

    ''' <summary>告知Cloud系統,有實作 iFunction 內容時，須用此函式指派連線密碼檢查函式</summary>
    ''' <param name="Fun">有實作 iFunction 內容的實體</param>
    Public Shared Sub Initialize(ByVal Fun As iFunction)
        ' DoAccepted calls DBFunction for the phone, online and password checks, so this must run
        ' before any client connects.
        DBFunction = Fun
        ClientData.ini()
    End Sub

#End Region

#Region "開啟通訊 "

    Public Shared Sub Open()
        BeginListen()
    End Sub

    Public Shared Sub Open(ByVal IP As String)
        _IPAddress = IP
        BeginListen()
    End Sub

    Public Shared Sub Open(ByVal Port As UInt16)
        _ListenPort = Port
        BeginListen()
    End Sub

    Public Shared Sub Open(ByVal IP As String, ByVal Port As UInt16)
        _IPAddress = IP
        _ListenPort = Port
        BeginListen()
    End Sub

#End Region

#Region "主要開啟傾聽功能、健立連線資料"

    ''' <summary>
    ''' Aborts and joins any earlier listener thread before starting a new background thread, so at
    ''' most one BeginTo runs at a time.
    ''' </summary>
    Private Shared Sub BeginListen()
        If Not listenThread Is Nothing Then
            listenThread.Abort()
            listenThread.Join()
            listenThread = Nothing
        End If
        listenThread = New Thread(AddressOf BeginTo)
        listenThread.IsBackground = True
        listenThread.Start()
    End Sub

    Private Shared Sub BeginTo(ByVal ob As Object)
        Try
            If ListenSocket IsNot Nothing Then
                If ListenSocket.IsBound Then Exit Sub
            End If
            Dim localEndPoint As IPEndPoint = Nothing
            If String.IsNullOrEmpty(_IPAddress) Then
                Dim host As IPHostEntry = Dns.GetHostEntry("")
                For Each ia As IPAddress In host.AddressList
                    If ia.AddressFamily = AddressFamily.InterNetwork Then
                        localEndPoint = New IPEndPoint(ia, _ListenPort)
                        _IPAddress = ia.ToString
                        Exit For
                    End If
                Next
                If String.IsNullOrEmpty(_IPAddress) Then
                    localEndPoint = New IPEndPoint(IPAddress.Parse("127.0.0.1"), _ListenPort)
                    _IPAddress = "127.0.0.1"
                End If

            Else
                localEndPoint = New IPEndPoint(IPAddress.Parse(_IPAddress), _ListenPort)
            End If
            ListenSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ListenSocket.Bind(localEndPoint)
            ' Allows up to 1000 pending connections. Accepting itself is asynchronous, so the
            ' listener thread ends right after this.
            ListenSocket.Listen(1000)
            ListenSocket.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Current.BeginListen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Re-arms BeginAccept before calling DoAccepted, so new clients are accepted while this
    ''' callback blocks for up to five seconds on the login receive.
    ''' </summary>
    Private Shared Sub OnSocketAccepted(ByVal ia As IAsyncResult)
        Try
            Dim s As Socket = CType(ia.AsyncState, Socket)
            Dim s_new As Socket = s.EndAccept(ia)
            s.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
            DoAccepted(s_new)
        Catch ex As Exception
            ' If accepting failed, tries once more to re-arm. After Close has released
            ' ListenSocket this attempt also fails silently, and no further connections are
            ' accepted.
            Try
                ListenSocket.BeginAccept(AddressOf OnSocketAccepted, ListenSocket)
            Catch ex2 As Exception
            End Try
        End Try
    End Sub

#End Region

#Region "DoAccepted"

    ''' <summary>
    ''' Runs the login handshake for one new socket. Every rejection sends an error reply, waits a
    ''' second, then closes. On success it registers the Worker and account, notifies ClientData and
    ''' Message, and passes further reading to Worker.ReadCallback.
    ''' </summary>
    Private Shared Sub DoAccepted(ByVal sck As Socket)

        Dim id As String = String.Empty
        Try
            Dim CT As Dfn.CommandType
            Dim Buffer As Byte()

            ' Upper bound 10000 gives a 10001-byte array; the login packet must arrive in that
            ' single Receive.
            Buffer = New Byte(10000) {}

            sck.ReceiveTimeout = 5000
            Dim len As Integer = sck.Receive(Buffer)
            If len < StaticLength Then
                sck.Close()
                sck = Nothing
                Exit Sub
            End If

            ' Trims to the received length, e.g. len = 37 leaves indices 0 to 36, so the parsers
            ' see no trailing zeros.
            ReDim Preserve Buffer(len - 1)

            ' Only a Login command is handled on a fresh socket; any other type falls to Case Else
            ' and the socket is closed without a reply.
            CT = Func.GetCommandType(Buffer)
            Select Case CT
                Case Dfn.CommandType.Login
                    Dim xmld As XmlDocument = Func.GetXMLDocument(Buffer)
                    If IsNothing(xmld) Then
                        sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.LoginData_Empty))
                        Thread.Sleep(1000)
                        sck.Close()
                        sck = Nothing
                        Exit Sub
                    End If

                    Dim MyInfo As Entity.ClientInfo
                    Try
                        MyInfo = CType(GetEntity.GetOne(xmld, CT), Entity.ClientInfo)

                        ' Only Android, IOS and WPhone devices need a valid serial number; other
                        ' device types skip straight to the account checks.
                        Select Case MyInfo.DeviceType
                            Case Dfn.ClientDeviceType.Android, Dfn.ClientDeviceType.IOS, Dfn.ClientDeviceType.WPhone
                                If Not DBFunction.IsPhoneValid(MyInfo.DeviceSerialNo) Then
                                    sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.Online_PhoneSerialInvalid))
                                    Thread.Sleep(1000)
                                    sck.Close()
                                    sck = Nothing
                                    Return
                                End If
                        End Select

                        Dim AccountInUse As Boolean
                        SyncLock AccountCollection
                            AccountInUse = AccountCollection.ContainsValue(MyInfo.Account)
                        End SyncLock
                        ' Rejects when the account is already mapped, equals ServerAccount, or
                        ' DBFunction reports it as logged in.
                        If AccountInUse OrElse ServerAccount = MyInfo.Account OrElse DBFunction.IsAccountLogIn(MyInfo.Account) Then
                            sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.Online_AlreadyHaveLogin))
                            Thread.Sleep(1000)
                            sck.Close()
                            sck = Nothing
                            Exit Sub
                        End If

                        If Not DBFunction.IsAccountPasswordMatch(MyInfo.Account, MyInfo.Password, 0) Then
                            sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.LoginData_Fail))
                            Thread.Sleep(1000)
                            sck.Close()
                            sck = Nothing
                            Exit Sub
                        End If

                        ' Checks again under the lock before adding, because another login for the
                        ' same account may have registered after the first check. A duplicate
                        ' ChannelID key makes Add throw, which the catch below answers with
                        ' Login_XMLParseError.
                        SyncLock AccountCollection
                            If AccountCollection.ContainsValue(MyInfo.Account) Then AccountInUse = True Else AccountCollection.Add(MyInfo.ChannelID, MyInfo.Account)
                        End SyncLock
                        If AccountInUse Then
                            sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.Online_AlreadyHaveLogin))
                            Thread.Sleep(1000)
                            sck.Close()
                            sck = Nothing
                            Exit Sub
                        End If
                        ' From here on, a failure in this method calls ShutDown(id) to undo the
                        ' registration made for this channel.
                        id = MyInfo.ChannelID

                        '送回Server 給 client 的設定值，目前只有等待與client連線確認訊息的interval..

                        Dim setting As New Entity.ServerSetting()
                        With setting
                            .KeepAliveInterval = Settings.KeepAliveInterval
                        End With

                        'Login ok and return some need data to client.
                        sck.Send(GetBuffer.GetOne(setting, Dfn.CommandType.Login, Dfn.ActionType.Write))

                        ' Records the remote endpoint, including its port, before MyInfo is cloned
                        ' into the Worker and passed to the connect events.
                        MyInfo.IP = sck.RemoteEndPoint.ToString()

                        'Use client clone one, to avoid always change.
                        Dim w As New Worker(MyInfo.Clone())
                        w.WorkSocket = sck
                        w.ChannelID = MyInfo.ChannelID
                        ' Add throws if the ChannelID is already registered; id has been set by
                        ' now, so the catch calls ShutDown for that ID.
                        SyncLock channelCollection
                            channelCollection.Add(w.ChannelID, w)
                        End SyncLock
                        ClientData.OnConnected(MyInfo)

                        Message.RaiseConnected(MyInfo)

                        Dim state As New StateObject()
                        state.workSocket = sck
                        ' Uses a fresh StateObject per connection; all later data from this client
                        ' arrives through the Worker's ReadCallback.
                        sck.BeginReceive(state.Buffer, 0, state.BufferSize, SocketFlags.None, AddressOf w.ReadCallback, state)

                    Catch ex As Exception
                        sck.Send(GetBuffer.GetReturnByte_Error(Dfn.CommandType.Login, Dfn.ErrorType.Login_XMLParseError))
                        Thread.Sleep(1000)
                        sck.Close()
                        sck = Nothing
                        If Not String.IsNullOrEmpty(id) Then ShutDown(id)
                        Exit Sub
                    End Try

                ' Non-login first packets are closed without any reply or registration.
                Case Else
                    sck.Close()
                    sck = Nothing
            End Select
        Catch ex As Exception
            ' Outer handler for failures outside the login block, such as a Receive timeout after
            ' five seconds; closes the socket and undoes any registration.
            Try
                If Not sck Is Nothing Then
                    sck.Close()
                    sck = Nothing
                End If

            Catch ex2 As Exception
            End Try
            If Not String.IsNullOrEmpty(id) Then ShutDown(id)
        End Try

    End Sub

#End Region

#Region "ShutDown"

    ''' <summary>
    ''' Disposes and unregisters the Worker under the channel lock, then removes the account and
    ''' raises the disconnect notifications; exceptions in that second part are swallowed.
    ''' </summary>
    Public Shared Sub ShutDown(ByVal ChannelID As String)

        SyncLock channelCollection
            If channelCollection.ContainsKey(ChannelID) Then
                channelCollection(ChannelID).Dispose()
                channelCollection.Remove(ChannelID)
            End If
        End SyncLock

        Try
            SyncLock AccountCollection
                If AccountCollection.ContainsKey(ChannelID) Then AccountCollection.Remove(ChannelID)
            End SyncLock

            ClientData.OnDisconnected(ChannelID)

            Message.RaiseDisConnected(ChannelID)

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Close"
    ''' <summary>
    ''' Releases only the listening socket. Connected Workers stay open until ShutDown or
    ''' ShutDownAll.
    ''' </summary>
    Friend Shared Sub Close()
        Try
            If Not IsNothing(ListenSocket) Then
                ListenSocket.Close()
                ListenSocket = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "ShotDownAll() 斷開所有連線"
    ''' <summary>
    ''' Raises disconnect notifications for every channel before clearing both maps;
    ''' AccountCollection is locked inside the channel lock.
    ''' </summary>
    Friend Shared Sub ShutDownAll()
        SyncLock channelCollection
            For Each item As KeyValuePair(Of String, Worker) In channelCollection
                item.Value.Dispose()
                ClientData.OnDisconnected(item.Key)
                Message.RaiseDisConnected(item.Key)
            Next
            channelCollection.Clear()
            SyncLock AccountCollection
                AccountCollection.Clear()
            End SyncLock
        End SyncLock

    End Sub
#End Region

#Region "SendToAllClients() 傳送訊息給所有連線中的client"
    ''' <summary>
    ''' Sends while holding the channel lock, so no client can register or be shut down during the
    ''' loop.
    ''' </summary>
    Friend Shared Sub SendToAllClients(ByVal B() As Byte)
        SyncLock channelCollection
            For Each item As KeyValuePair(Of String, Worker) In channelCollection
                item.Value.SendDirectly(B)
            Next
        End SyncLock
    End Sub
#End Region

#Region "SendRealtimeLog_ToAll"
    ''' <summary>
    ''' Like SendToAllClients but skips clients whose info does not request realtime logs.
    ''' </summary>
    Friend Shared Sub SendRealtimeLog_ToAll(ByVal B() As Byte)
        SyncLock channelCollection
            For Each item As KeyValuePair(Of String, Worker) In channelCollection
                If item.Value.MyInfo.IsReceiveRealtimeLog Then item.Value.SendDirectly(B)
            Next
        End SyncLock
    End Sub
#End Region

#Region "IsAccountLogin() 檢查Account是否已登入在CloudServer"
    ''' <summary>
    ''' Consults only the in-memory map and ServerAccount, not DBFunction.IsAccountLogIn.
    ''' </summary>
    Public Shared Function IsAccountLogin(ByVal Account As String) As Boolean
        SyncLock AccountCollection
            Return AccountCollection.ContainsValue(Account) OrElse ServerAccount = Account
        End SyncLock
    End Function
#End Region

End Class

#Region "StateObject"

''' <summary>
''' Per-connection receive state passed as the async state to BeginReceive.
''' </summary>
Friend Class StateObject
    Public workSocket As Socket = Nothing
    ''' <summary>
    ''' Buffer has 65556 elements because VB array bounds are upper indices, while DoAccepted asks
    ''' BeginReceive for BufferSize (65555) bytes.
    ''' </summary>
    Public BufferSize As Integer = 65555
    Public Buffer() As Byte = New Byte(BufferSize) {}
    Public SB As New StringBuilder()
End Class

#End Region
