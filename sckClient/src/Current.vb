' Opens and keeps one TCP connection to the server in shared state. Open and ReConnect call
' BeginListen, which aborts the previous connecting thread, closes the old socket and runs
' ConnectTo on a new background thread. ConnectTo runs a fixed handshake (hello, login, database
' strings, door status, modules, zone setting) and stores the results in DataHolder. It then hands
' the socket to a Worker that receives asynchronously and publishes it as CurrentWorker, whose
' being non-null is the connected state. Dispose tears down the socket, worker and thread.
Imports Defpub
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.IO

Public Class Current
    ''' <summary>
    ''' Sent as the account in the RequestLogin step, so it must be set before Open.
    ''' </summary>
    Public Shared Account As String = String.Empty
    ''' <summary>
    ''' Default server port; Open(IP, Port) overwrites it, and the new value stays in use for later
    ''' ReConnect calls.
    ''' </summary>
    Private Shared _ListenPort As Integer = 2002

#Region "Internal fields"
    Private Shared _IPAddress As String = String.Empty
    ''' <summary>
    ''' Set only after the whole handshake succeeds; IsServerConnected and AppTool treat non-null as
    ''' connected.
    ''' </summary>
    Friend Shared CurrentWorker As Worker = Nothing
    Private Shared ListenSocket As Socket
    Private Shared listenThread As Thread
#End Region
    ''' <summary>
    ''' 使用指定的IP地址作为服务器地址打开连接，使用2002端口
    ''' </summary>
    ''' <param name="IP"></param>
    ''' <remarks></remarks>
    Public Shared Sub Open(ByVal IP As String)
        _IPAddress = IP
        BeginListen()
    End Sub

    ''' <summary>
    ''' 使用指定的IP地址和端口号作为服务器地址打开连接
    ''' </summary>
    ''' <param name="IP"></param>
    ''' <remarks></remarks>
    Public Shared Sub Open(ByVal IP As String, ByVal Port As UShort)
        _IPAddress = IP
        _ListenPort = Port
        BeginListen()
    End Sub

    Public Shared Sub ReConnect()
        Try
            If Not IsNothing(CurrentWorker) Then
                CurrentWorker.Dispose()
                CurrentWorker = Nothing
            End If
        Catch ex As Exception

        End Try
        BeginListen()
    End Sub
    Private Shared Sub BeginListen()
        Try
            '开启新的线程之前，将原线程退出
            Try
                If Not IsNothing(listenThread) Then
                    ' Aborting an older attempt lands in ConnectTo's catch, which skips
                    ' OnConnectError for ThreadAbortException; it is waited for, so that catch
                    ' cannot close the socket of the attempt started next.
                    listenThread.Abort()
                    listenThread.Join(3000)
                    listenThread = Nothing
                End If
            Catch ex As Exception

            End Try
            '关闭原Socket
            Try
                If Not IsNothing(ListenSocket) Then
                    ListenSocket.Close()
                    ListenSocket = Nothing
                End If
            Catch ex As Exception

            End Try
            listenThread = New Thread(AddressOf ConnectTo)
            ' Background, so an unfinished connect attempt does not keep the process alive at
            ' exit.
            listenThread.IsBackground = True
            listenThread.Start()
        Catch ex As Exception
            Events.RaiseConnectError(ex.Message)
            '关闭原Socket
            Try
                If Not IsNothing(ListenSocket) Then
                    ListenSocket.Close()
                    ListenSocket = Nothing
                End If
            Catch exx As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole handshake synchronously on the listen thread: each step sends a command and
    ''' blocks on Receive before the next, so the server must answer in exactly this order. Any
    ''' exception ends the attempt in the catch below.
    ''' </summary>
    Private Shared Sub ConnectTo(ByVal ob As Object)
        Dim B() As Byte
        Dim DL As Entity.GetDoorStatusList
        Dim DB As Entity.GetDBConnectionString
        Dim MySocket As Socket = Nothing
        Try
            ' Looks up the local host's addresses and takes the first IPv4 one, so with no address
            ' given the client connects to its own machine.
            If String.IsNullOrEmpty(_IPAddress) Then
                Dim HE As IPHostEntry = Dns.GetHostEntry("")
                Dim IPs As IPAddress() = HE.AddressList
                For Each IP As IPAddress In IPs
                    If IP.AddressFamily = AddressFamily.InterNetwork Then
                        _IPAddress = IP.ToString
                        Exit For
                    End If
                Next
                If String.IsNullOrEmpty(_IPAddress) Then
                    _IPAddress = "127.0.0.1"
                End If
            End If
            '创建Socket
            MySocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            ListenSocket = MySocket
            ListenSocket.Connect(_IPAddress, _ListenPort)

            '向服务器发起Hello请求
            Dim B1(2000) As Byte
            B = Tools.GetBytes(Define.CommandType.Hello)
            ListenSocket.Send(B)
            '接收响应
            Dim L As Integer = ListenSocket.Receive(B1)
            '如果接收长度为0
            If L = 0 Then
                ' A zero-byte receive means the server closed the connection right after Hello.
                Throw New Exception("Connection was denied by remote socket")
            Else
                ReDim Preserve B1(L - 1)

                '发起认证请求
                Dim A As Entity.ClientKeepAlive = Entity.ClientKeepAlive.GetInstance
                Dim En As Entity.GetConnectionID = Tools.GetEntity(B1)
                A.ChannelID = En.ChannelID
                A.Account = Account
                A.ClientID = En.ClientID
                A.ComeFrom = Define.FromType.Android
                B = Tools.GetBytes(Define.CommandType.RequestLogin, A)
                ListenSocket.Send(B)

                '接收认证结果
                Dim B3(10000) As Byte
                L = ListenSocket.Receive(B3)
                ' The command type is read before trimming; an AlreadyLogin reply fails the
                ' attempt instead of being parsed as a ServerKeepAlive.
                Dim Cmd As Define.CommandType = Tools.GetCommandType(B3)
                '检查是否已登录
                If Cmd = Define.CommandType.AlreadyLogin Then
                    Throw New Exception("Account is in using")
                End If

                ReDim Preserve B3(L - 1)
                Dim KA As Entity.ServerKeepAlive = Tools.GetEntity(B3)
                Tunnel.DataHolder.FingerSize = KA.FingerprintSize

                '请求数据库链接字符串
                Dim B2(3000) As Byte
                B = Tools.GetBytes(Define.CommandType.GetDBConnectionString)
                ListenSocket.Send(B)
                L = ListenSocket.Receive(B2)
                ReDim Preserve B2(L - 1)
                DB = Tools.GetEntity(B2)
                AnalyzeCnString(DB)
                DataHolder.Set_DBConnectionString(DB.ConnectionString)
                DataHolder.Set_DBConnectionInternetString(DB.InternetConnectionString)
                DataHolder.Set_DBType(DB.DBType)

                '请求门状态列表
                Dim B4(10000) As Byte
                B = Tools.GetBytes(Define.CommandType.GetDoorStatusList)
                ListenSocket.Send(B)

                '接收数据
                Thread.Sleep(2000)
                ' From here replies can exceed one read, so ReceiveAll reassembles each into a new
                ' array assigned back to B4. The door list is held in DL until the connected event
                ' has been raised.
                L = ReceiveAll(ListenSocket, B4)
                DL = Tools.GetEntity(B4)

                '请求模块列表
                B = Tools.GetBytes(Define.CommandType.GetModuleList)
                ListenSocket.Send(B)
                L = ReceiveAll(ListenSocket, B4)
                DataHolder.Set_ModuleList(Tools.GetEntity(B4))

                '请求是否启用分区管理
                B = Tools.GetBytes(Define.CommandType.IsZoneManagementEnabled)
                ListenSocket.Send(B)
                L = ReceiveAll(ListenSocket, B4)

                ' The reply is cast to ZoneManagementStatus; a reply of any other type throws and
                ' fails the whole connect.
                Tunnel.DataHolder.IsZoneManagementEnabled = CType(Tools.GetEntity(B4), Defpub.Entity.ZoneManagementStatus).IsZoneEnabled

                '创建新的worker，并开始异步接收
                Dim NewWorker As New Worker(True)
                NewWorker.ChannelID = En.ChannelID
                NewWorker.WorkSocket = ListenSocket
                Dim StateObject As New StateObject
                StateObject.workSocket = ListenSocket

                ' Receiving starts before CurrentWorker is published, so data arriving at once is
                ' already handled by the worker's ReadCallback.
                ListenSocket.BeginReceive(StateObject.Buffer, 0, StateObject.BufferSize, SocketFlags.None, AddressOf NewWorker.ReadCallback, StateObject)

                CurrentWorker = NewWorker

                Events.RaiseConnected()
                Events.RaiseDoorStatusChanged(DL.DoorStatusList)

                'hb
                ListenSocket.Send(Tools.GetBytes(Defpub.Define.CommandType.StartMonitor))

                Thread.Sleep(100000)
            End If
        Catch ex As Exception
            CurrentWorker = Nothing
            If TypeOf ex Is ThreadAbortException Then

            Else
                Events.RaiseConnectError(ex.Message)
            End If
            '关闭原Socket
            Try
                If Not IsNothing(MySocket) Then
                    MySocket.Close()
                End If
                ' Clears the shared field only if no newer attempt has replaced it with its own
                ' socket.
                If ListenSocket Is MySocket Then
                    ListenSocket = Nothing
                End If
            Catch exx As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Reads one message whose total size is declared inside it. The first read takes up to 10001
    ''' bytes and GetDefinedLength gets the size from them; further reads append until that size is
    ''' reached or the peer closes. Example: declared 25000 with reads of 10001, 10001 and 4998
    ''' gives R = 25000 and a 25000-byte array.
    ''' </summary>
    Private Shared Function ReceiveAll(ByRef listenSocket As Socket, ByRef RecB As Byte()) As Integer
        'Deal large socket package
        Dim R As Integer = 0
        Dim L2 As Integer = 0
        RecB = New Byte(10000) {}
        L2 = listenSocket.Receive(RecB)
        R = L2
        ' A first read of 0 bytes leaves an empty array here.
        ReDim Preserve RecB(R - 1)
        Dim DSize As Integer = Defpub.Tools.GetDefinedLength(RecB)
        While R < DSize
            Dim B4(10000) As Byte
            L2 = listenSocket.Receive(B4)
            If L2 = 0 Then Exit While
            ReDim Preserve RecB(RecB.Length + L2 - 1)
            Array.Copy(B4, 0, RecB, RecB.Length - L2, L2)
            R += L2
        End While
        'until here
        Return R
    End Function
    ''' <summary>
    ''' Closes the socket, clears the worker, then aborts the connecting thread and waits for it for
    ''' up to three seconds.
    ''' </summary>
    Private Shared Sub Dispose()
        Try
            If Not IsNothing(ListenSocket) Then
                ListenSocket.Close()
                ListenSocket = Nothing
            End If
        Catch ex As Exception

        End Try
        CurrentWorker = Nothing
        '关闭原Thread
        Try
            If Not IsNothing(listenThread) Then
                listenThread.Abort()
                listenThread.Join(3000)
                listenThread = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Tears down the connection, then raises the disconnected event.
    ''' </summary>
    Friend Shared Sub ShutDown(ByVal S As String)
        Dispose()
        Events.RaiseDisconnected()
    End Sub
    ''' <summary>
    ''' 关闭连接，不建议使用，在程序退出时会自动进行清理，再也不用担心有未关闭的Socket Connection在后台运行了。不过如果你非要用这个函数也是可以的。*_*
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Close()
        ' Unlike ShutDown, raises no disconnected event.
        Dispose()
    End Sub
    ''' <summary>
    ''' 返回当前连接状态
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsServerConnected() As Boolean
        If Not IsNothing(CurrentWorker) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' For SQL Server only: when the internet string's value after its last ';Data Source=' is
    ''' empty or '.', it is replaced with this client's server address. The address keeps the port
    ''' from the LAN string if that port is valid. A marker at index 0 or absent gives an index of
    ''' at most 13, which leaves the string unchanged.
    ''' </summary>
    Private Shared Sub AnalyzeCnString(ByRef En As Entity.GetDBConnectionString)
        '如果不是SQLSERVER，直接退出
        If En.DBType <> Define.DatabaseType.SqlServer Then
            Exit Sub
        End If
        '分析内网字符串
        Dim IPIndex As Integer = En.InternetConnectionString.LastIndexOf(";Data Source=") + 13
        If IPIndex <= 13 Then Exit Sub
        Dim OrgIP As String = En.InternetConnectionString.Substring(IPIndex).Trim
        If String.IsNullOrEmpty(OrgIP) OrElse OrgIP = "." Then
            Dim IP As String = _IPAddress
            '分析识别IP地址段
            Dim CnIPIndex As Integer = En.ConnectionString.LastIndexOf(";Data Source=") + 13
            If CnIPIndex > 13 Then
                Dim SubStr As String = En.ConnectionString.Substring(CnIPIndex).Trim
                ' Example: LAN 'Initial Catalog=db;Data Source=dbhost,1433' and internet 'Initial
                ' Catalog=db;Data Source=.' give 'Initial Catalog=db;Data Source=' plus _IPAddress
                ' plus ',1433'.
                Dim CommaIndex As Integer = SubStr.LastIndexOf(",")
                If CommaIndex >= 0 Then
                    Dim S1 As String = SubStr.Substring(CommaIndex + 1)
                    If IsNumeric(S1) Then
                        Dim CnPort As Integer = CInt(S1)
                        ' A non-numeric tail or a port outside 1 to 65535 is dropped, leaving the
                        ' bare address.
                        If Not (CnPort <= 0 OrElse CnPort > 65535) Then IP &= "," & S1
                    End If
                Else
                    '分析不出，保存原来的IP
                End If
            Else
                '分析不出，保存原来的IP
            End If
            '合成连接字符串
            En.InternetConnectionString = En.InternetConnectionString.Substring(0, IPIndex) & IP
        Else
            '原有设置，直接退出
            Exit Sub
        End If
    End Sub
End Class
