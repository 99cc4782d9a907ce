' Part of the stand-in for the maker's server program (see Program.vb): one client connection,
' speaking Defpub. Each request is answered in the order it came; pushes go to the clients that have
' sent StartMonitor.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Defpub

Friend Class ClientLink
    Friend Shared ConnectionString As String = String.Empty
    Friend Shared InternetConnectionString As String = String.Empty
    Friend Shared FingerprintSize As Integer = 0

    Private Shared Listener As TcpListener
    Private Shared ReadOnly Sessions As New List(Of ClientLink)

    Private ReadOnly Sck As Socket
    Private ReadOnly ChannelID As String = Guid.NewGuid.ToString
    Private ReadOnly ClientID As String = Guid.NewGuid.ToString
    Private Account As String = Nothing
    Private IsMonitoring As Boolean = False

    Private Sub New(ByVal S As Socket)
        Sck = S
    End Sub

    Friend Shared Sub Start(ByVal IP As String, ByVal Port As Integer)
        Listener = New TcpListener(IPAddress.Parse(IP), Port)
        Listener.Start()
        Dim T As New Thread(AddressOf AcceptLoop)
        T.IsBackground = True
        T.Start()
    End Sub

    Private Shared Sub AcceptLoop()
        Do
            Dim C As New ClientLink(Listener.AcceptSocket)
            SyncLock Sessions
                Sessions.Add(C)
            End SyncLock
            Dim T As New Thread(AddressOf C.Run)
            T.IsBackground = True
            T.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Sends B to every client that has started monitoring.
    ''' </summary>
    Friend Shared Sub Push(ByVal B() As Byte)
        Dim Monitoring As List(Of ClientLink)
        SyncLock Sessions
            Monitoring = Sessions.FindAll(Function(C) C.IsMonitoring)
        End SyncLock
        For Each C As ClientLink In Monitoring
            C.Send(B)
        Next
    End Sub

    Private Sub Run()
        Try
            Do
                Dim B() As Byte = ReadFrame()
                If B Is Nothing Then Exit Do
                Handle(B)
            Loop
        Catch ex As Exception
            Console.WriteLine("Server: client {0}: {1}", Account, ex.Message)
        End Try
        ' Closing frees the account for its next logon.
        SyncLock Sessions
            Sessions.Remove(Me)
        End SyncLock
        Sck.Close()
    End Sub

    Private Sub Handle(ByVal B() As Byte)
        Dim Cmd As Define.CommandType = Tools.GetCommandType(B)
        Select Case Cmd
            Case Define.CommandType.Hello
                Send(Tools.GetBytes(Cmd, New Entity.GetConnectionID With {.ChannelID = ChannelID, .ClientID = ClientID}))
            Case Define.CommandType.RequestLogin
                Dim En As Entity.ClientKeepAlive = Tools.GetEntity(B)
                If Logon(En.Account) Then
                    Send(KeepAliveReply())
                Else
                    Send(Tools.GetBytes(Define.CommandType.AlreadyLogin))
                End If
            Case Define.CommandType.GetDBConnectionString
                Send(Tools.GetBytes(Cmd, New Entity.GetDBConnectionString With {.ConnectionString = ConnectionString, .InternetConnectionString = InternetConnectionString, .DBType = Define.DatabaseType.SqlServer}))
            Case Define.CommandType.GetDoorStatusList
                Send(Tools.GetBytes(Cmd, TerminalLink.GetDoorStatusList(Nothing)))
            Case Define.CommandType.GetModuleList
                ' No licence server stands here: door access is licensed, every other module is not.
                Send(Tools.GetBytes(Cmd, New Entity.ModuleList With {.IsDoorAccession = True}))
            Case Define.CommandType.IsZoneManagementEnabled
                Send(Tools.GetBytes(Cmd, New Entity.ZoneManagementStatus With {.IsZoneEnabled = False}))
            Case Define.CommandType.StartMonitor
                IsMonitoring = True
            Case Define.CommandType.GetTerminalList
                Send(Tools.GetBytes(Cmd, TerminalLink.GetTerminalList()))
            Case Define.CommandType.clientKeepAlive
                Send(KeepAliveReply())
            Case Define.CommandType.clientDataTransfer
                Dim En As Entity.ClientDataTransfer = Tools.GetEntity(B)
                If Not TerminalLink.Send(En) Then Send(Tools.GetBytes(Cmd, Nothing, Define.ResultCode.TerminalNotConnected))
        End Select
    End Sub

    ''' <summary>
    ''' One session an account: False while another connection holds it.
    ''' </summary>
    Private Function Logon(ByVal Name As String) As Boolean
        SyncLock Sessions
            For Each C As ClientLink In Sessions
                If C IsNot Me AndAlso String.Equals(C.Account, Name, StringComparison.OrdinalIgnoreCase) Then Return False
            Next
            Account = Name
        End SyncLock
        Console.WriteLine("Server: {0} logged on", Name)
        Return True
    End Function

    Private Function KeepAliveReply() As Byte()
        Return Tools.GetBytes(Define.CommandType.serverKeepAlive, New Entity.ServerKeepAlive With {.FingerprintSize = FingerprintSize})
    End Function

    ''' <summary>
    ''' One whole frame, or Nothing when the client closed or sent something that is no frame.
    ''' </summary>
    Private Function ReadFrame() As Byte()
        Dim Head() As Byte = ReadExactly(6)
        If Head Is Nothing OrElse Head(0) <> &H7 OrElse Head(1) <> &H3 Then Return Nothing
        Dim L As Integer = Tools.GetDefinedLength(Head)
        If L < 15 Then Return Nothing
        Dim Rest() As Byte = ReadExactly(L - 6)
        If Rest Is Nothing Then Return Nothing
        Dim B(L - 1) As Byte
        Head.CopyTo(B, 0)
        Rest.CopyTo(B, 6)
        If B(L - 1) <> &H4 OrElse Not Tools.CheckSum(B) Then Return Nothing
        Return B
    End Function

    Private Function ReadExactly(ByVal Count As Integer) As Byte()
        Dim B(Count - 1) As Byte
        Dim Got As Integer = 0
        While Got < Count
            Dim N As Integer = Sck.Receive(B, Got, Count - Got, SocketFlags.None)
            If N = 0 Then Return Nothing
            Got += N
        End While
        Return B
    End Function

    Private Sub Send(ByVal B() As Byte)
        Try
            SyncLock Sck
                Sck.Send(B)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub
End Class
