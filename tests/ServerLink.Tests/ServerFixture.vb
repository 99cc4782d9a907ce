Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

''' <summary>
''' Starts the server stand-in (stubs/Server) as its own process on free loopback ports, so that its
''' TaldaLia side and the client's do not share one process, and logs the client on through
''' sckClient.Current as frm_Logon does.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    ''' <summary>
    ''' The database the server hands over; no database answers on it in these tests.
    ''' </summary>
    Public Const Database As String = "Initial Catalog=Lorrilor;User ID=sa;Password=test;Data Source=127.0.0.1,1"
    Public ReadOnly ClientPort As Integer = FreePort()
    Public ReadOnly TerminalPort As Integer = FreePort()
    Private ReadOnly Server As Process
    Private _Terminal As FakeTerminal
    Private _TerminalChannel As String

    Public Sub New()
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Args As String = String.Format("""{0}"" {1} {2} ""{3}""", IO.Path.Combine(Dir, "Server.exe"), ClientPort, TerminalPort, Database)
        Server = Process.Start(New ProcessStartInfo("mono", Args) With {.UseShellExecute = False, .WorkingDirectory = Dir})
        Dim Until As Date = Now.AddSeconds(30)
        Do
            Try
                Using C As New TcpClient("127.0.0.1", ClientPort)
                End Using
                Exit Do
            Catch ex As SocketException
                If Now > Until Then Throw
                Thread.Sleep(200)
            End Try
        Loop
        ' As frmMain does before the logon.
        Host.Current.ini()
    End Sub

    ''' <summary>
    ''' The error the client reports, or Nothing once it is connected.
    ''' </summary>
    Public Function LogOn(ByVal Account As String) As String
        If sckClient.Current.IsServerConnected Then
            ' The old link's receive callback reports its end and closes the shared socket, so a new
            ' logon waits for it (the program logs on only once).
            Dim Gone As New ManualResetEventSlim
            Dim Ended As New sckClient.Events.OnServerDisconnectedEventHandler(Sub() Gone.Set())
            AddHandler sckClient.Events.OnServerDisconnected, Ended
            sckClient.Current.Close()
            Gone.Wait(5000)
            RemoveHandler sckClient.Events.OnServerDisconnected, Ended
        End If
        Dim Done As New ManualResetEventSlim
        Dim Err As String = Nothing
        Dim Connected As New sckClient.Events.OnServerConnectedEventHandler(Sub() Done.Set())
        Dim Failed As New sckClient.Events.OnConnectErrorEventHandler(
            Sub(Message As String)
                Err = Message
                Done.Set()
            End Sub)
        AddHandler sckClient.Events.OnServerConnected, Connected
        AddHandler sckClient.Events.OnConnectError, Failed
        Try
            sckClient.Current.Account = Account
            sckClient.Current.Open("127.0.0.1", CUShort(ClientPort))
            Assert.True(Done.Wait(20000), "no answer to the logon")
        Finally
            RemoveHandler sckClient.Events.OnServerConnected, Connected
            RemoveHandler sckClient.Events.OnConnectError, Failed
        End Try
        ' StartMonitor follows the connected event on the client's connect thread.
        If Err Is Nothing Then Thread.Sleep(500)
        Return Err
    End Function

    Public Sub EnsureLoggedOn()
        If Not sckClient.Current.IsServerConnected Then Assert.Null(LogOn("system"))
    End Sub

    ''' <summary>
    ''' Connects a terminal and waits until the client hears of it; returns its channel.
    ''' </summary>
    Public Function ConnectTerminal(ByVal TerminalID As Integer, ByRef Terminal As FakeTerminal) As String
        EnsureLoggedOn()
        Dim Done As New ManualResetEventSlim
        Dim Channel As String = Nothing
        Dim Handler As New TaldaLia.Service.ServiceModel.OnConnectedEventEventHandler(
            Sub(En As TaldaLia.Entity.TerminalEntity)
                If En.TerminalID <> TerminalID Then Exit Sub
                Channel = En.ChannelID
                Done.Set()
            End Sub)
        AddHandler TaldaLia.Service.ServiceModel.OnConnectedEvent, Handler
        Try
            Terminal = New FakeTerminal(TerminalPort, TerminalID)
            ' The server reports a terminal 10 s after its first keep-alive.
            Assert.True(Done.Wait(30000), "the terminal's connection was not reported")
        Finally
            RemoveHandler TaldaLia.Service.ServiceModel.OnConnectedEvent, Handler
        End Try
        Return Channel
    End Function

    ''' <summary>
    ''' One terminal the tests share, connected on first use.
    ''' </summary>
    Public Function SharedTerminal(ByRef Channel As String) As FakeTerminal
        If _Terminal Is Nothing Then _TerminalChannel = ConnectTerminal(7, _Terminal)
        EnsureLoggedOn()
        Channel = _TerminalChannel
        Return _Terminal
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        sckClient.Current.Close()
        If _Terminal IsNot Nothing Then _Terminal.Dispose()
        Try
            Server.Kill()
            Server.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class

''' <summary>
''' A door controller as small as the tests need: it connects to the server's terminal port, opens
''' with an 80-byte keep-alive, then sends TaldaLia frames and reads the server's.
''' </summary>
Public Class FakeTerminal
    Implements IDisposable

    Public ReadOnly TerminalID As Integer
    Private ReadOnly Client As TcpClient
    Private ReadOnly Stream As NetworkStream

    Public Sub New(ByVal Port As Integer, ByVal Tid As Integer)
        TerminalID = Tid
        Client = New TcpClient("127.0.0.1", Port)
        Stream = Client.GetStream
        Stream.ReadTimeout = 20000
        Dim KeepAlive(61) As Byte
        KeepAlive(0) = 12 ' B16, the model ID
        Send(Frame(TaldaLia.Define.CommandType.KeepAliveCheck, KeepAlive))
        ReadRequest(TaldaLia.Define.CommandType.KeepAliveCheck)
    End Sub

    ''' <summary>
    ''' A terminal-to-host frame: 09 03, length, terminal ID, result 0, command, payload from 16.
    ''' </summary>
    Public Function Frame(ByVal Cmd As TaldaLia.Define.CommandType, ByVal Payload() As Byte) As Byte()
        Dim B(16 + Payload.Length + 1) As Byte
        B(0) = &H9
        B(1) = &H3
        TaldaLia.IRequest.SetIntegerIntoBytes(B, 2, B.Length)
        TaldaLia.IRequest.SetShortIntoBytes(B, 6, CUShort(TerminalID))
        B(9) = CByte(Cmd)
        Payload.CopyTo(B, 16)
        TaldaLia.IRequest.SetChecksum(B)
        B(B.Length - 1) = &H4
        Return B
    End Function

    Public Sub Send(ByVal B() As Byte)
        Stream.Write(B, 0, B.Length)
    End Sub

    ''' <summary>
    ''' The next frame from the server with command Cmd (host-to-terminal: length at 2-5, command at 8).
    ''' </summary>
    Public Function ReadRequest(ByVal Cmd As TaldaLia.Define.CommandType) As Byte()
        Do
            Dim Head() As Byte = ReadExactly(6)
            Dim L As Integer = (CInt(Head(2)) << 24) Or (CInt(Head(3)) << 16) Or (CInt(Head(4)) << 8) Or Head(5)
            Dim B(L - 1) As Byte
            Head.CopyTo(B, 0)
            ReadExactly(L - 6).CopyTo(B, 6)
            If B(8) = CByte(Cmd) Then Return B
        Loop
    End Function

    Private Function ReadExactly(ByVal Count As Integer) As Byte()
        Dim B(Count - 1) As Byte
        Dim Got As Integer = 0
        While Got < Count
            Dim N As Integer = Stream.Read(B, Got, Count - Got)
            If N = 0 Then Throw New IO.EndOfStreamException
            Got += N
        End While
        Return B
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Client.Close()
    End Sub
End Class
