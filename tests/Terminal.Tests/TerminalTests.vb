Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports TaldaLia.Service
Imports Xunit

''' <summary>
''' The server stand-in as its own process on free loopback ports, the client logged on to it through
''' sckClient as frm_Logon does, and one door controller stand-in (in this process) connected to it.
''' </summary>
Public Class TerminalFixture
    Implements IDisposable

    Public Const TerminalID As Integer = 31
    Public ReadOnly Controller As Terminal.DoorController
    Public ReadOnly Channel As String
    Private ReadOnly Server As Process

    Public Sub New()
        Dim ClientPort As Integer = FreePort()
        Dim TerminalPort As Integer = FreePort()
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Args As String = String.Format("""{0}"" {1} {2} ""{3}""", IO.Path.Combine(Dir, "Server.exe"), ClientPort, TerminalPort, "Initial Catalog=Lorrilor;User ID=sa;Password=test;Data Source=127.0.0.1,1")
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
        ' As frmMain does, then frm_Logon.
        Host.Current.ini()
        Dim LoggedOn As New ManualResetEventSlim
        Dim OnLogon As New sckClient.Events.OnServerConnectedEventHandler(Sub() LoggedOn.Set())
        AddHandler sckClient.Events.OnServerConnected, OnLogon
        sckClient.Current.Account = "system"
        sckClient.Current.Open("127.0.0.1", CUShort(ClientPort))
        Assert.True(LoggedOn.Wait(20000), "the client did not log on")
        RemoveHandler sckClient.Events.OnServerConnected, OnLogon
        Thread.Sleep(500)

        Dim Connected As New ManualResetEventSlim
        Dim Ch As String = Nothing
        Dim OnConnected As New ServiceModel.OnConnectedEventEventHandler(
            Sub(En As TaldaLia.Entity.TerminalEntity)
                If En.TerminalID <> TerminalID Then Exit Sub
                Ch = En.ChannelID
                Connected.Set()
            End Sub)
        AddHandler ServiceModel.OnConnectedEvent, OnConnected
        Controller = New Terminal.DoorController("127.0.0.1", TerminalPort, TerminalID, 0)
        Controller.Start()
        ' The server reports a terminal 10 s after its first keep-alive.
        Assert.True(Connected.Wait(30000), "the terminal's connection did not reach the client")
        RemoveHandler ServiceModel.OnConnectedEvent, OnConnected
        Channel = Ch
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Controller.Stop()
        sckClient.Current.Close()
        Try
            Server.Kill()
            Server.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class

''' <summary>
''' Commands from the client's own path (Host.SendingQueue, the server stand-in) to the door controller
''' stand-in, and its replies and logs back through DataCarrier to TaldaLia's events.
''' </summary>
Public Class TerminalTests
    Implements IClassFixture(Of TerminalFixture)

    Private ReadOnly F As TerminalFixture

    Public Sub New(ByVal Fixture As TerminalFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub RegisteredUserIsReadBackWithItsCardAndName()
        Dim User As New TaldaLia.Request.RegisterModifyUserDataRequest(TerminalFixture.TerminalID) With {
            .UserID = 5, .CardNo = "12345678", .UserName = "Ann Lee", .EnabledStatus = True}
        Assert.True(Ask(User).IsCompleted)
        Dim Got As ExecuteArgz = Ask(New TaldaLia.Request.GetUserDataRequest(TerminalFixture.TerminalID, 5))
        Assert.True(Got.IsCompleted)
        Dim En As TaldaLia.Entity.GetUserDataEntity = Got.CallbackEntity
        Assert.Equal("12345678", En.CardNo)
        Assert.Equal("Ann Lee", En.UserName)
    End Sub

    <Fact>
    Public Sub TimeSetIsReadBack()
        Dim TimeSet As New TaldaLia.Entity.TimeSetEntity With {.Index = 3, .StartHour = 8, .StartMinute = 30, .EndHour = 17, .EndMinute = 45}
        Dim Add As New TaldaLia.Request.AddTimeSetRequest(TerminalFixture.TerminalID, New List(Of TaldaLia.Entity.TimeSetEntity) From {TimeSet})
        Assert.True(Ask(Add).IsCompleted)
        Dim En As TaldaLia.Entity.TimeSetEntity = Ask(New GetOneTimeSetRequest(TerminalFixture.TerminalID, 3)).CallbackEntity
        Assert.Equal({3, 8, 30, 17, 45}, {En.Index, En.StartHour, En.StartMinute, En.EndHour, En.EndMinute})
    End Sub

    <Fact>
    Public Sub SwipeArrivesAsRealtimeDoorLog()
        Assert.Equal(TaldaLia.Define.DoorNo.Door02, Swipe(2, "99887766").DoorNo)
    End Sub

    <Fact>
    Public Sub SwipesAreJudgedByGroupTimeZoneAndTimeSet()
        Dim T As Integer = TerminalFixture.TerminalID
        ' Time set 11 is all day, 12 an hour two hours from now; time zones 21 and 22 hold them on
        ' every row; group 31 opens door 1 in time zone 22, group 32 in 21.
        Dim Later As Integer = (Now.Hour + 2) Mod 24
        Assert.True(Ask(New TaldaLia.Request.AddTimeSetRequest(T, New List(Of TaldaLia.Entity.TimeSetEntity) From {
            New TaldaLia.Entity.TimeSetEntity With {.Index = 11, .EndHour = 23, .EndMinute = 59},
            New TaldaLia.Entity.TimeSetEntity With {.Index = 12, .StartHour = Later, .EndHour = Later, .EndMinute = 59}})).IsCompleted)
        Assert.True(Ask(New TaldaLia.Request.AddTimeZoneRequest(T, New List(Of Byte()) From {Zone(21, 11), Zone(22, 12)})).IsCompleted)
        Assert.True(Ask(New TaldaLia.Request.AddGroupRequest(T, New List(Of Byte()) From {
            New Byte() {31, 22, 0, 0, 0, 0, 0, 0, 0, 0}, New Byte() {32, 21, 0, 0, 0, 0, 0, 0, 0, 0}})).IsCompleted)
        Assert.True(Ask(New TaldaLia.Request.RegisterModifyUserDataRequest(T) With {.UserID = 41, .CardNo = "4101", .EnabledStatus = True, .Group01 = 31}).IsCompleted)
        Assert.True(Ask(New TaldaLia.Request.RegisterModifyUserDataRequest(T) With {.UserID = 42, .CardNo = "4201", .EnabledStatus = True, .Group01 = 32}).IsCompleted)
        Assert.Equal(&H16, Swipe(1, "4101").EventAlarmCodeInt32)
        Assert.Equal(0, Swipe(1, "4201").EventAlarmCodeInt32)
    End Sub

    <Fact>
    Public Sub WithGroupsCanceledTheDoorBitmaskDecides()
        Dim T As Integer = TerminalFixture.TerminalID
        Assert.True(Ask(New TaldaLia.Request.AddTimeSetRequest(T, New List(Of TaldaLia.Entity.TimeSetEntity) From {
            New TaldaLia.Entity.TimeSetEntity With {.Index = 13, .EndHour = 23, .EndMinute = 59}})).IsCompleted)
        Assert.True(Ask(New TaldaLia.Request.AddTimeZoneRequest(T, New List(Of Byte()) From {Zone(23, 13)})).IsCompleted)
        ' As the server's setting turns it on for the client; FuncInst.SetDoorAccession fills the doors.
        TaldaLia.Settings.GroupCanceled = True
        Try
            Assert.True(Ask(New TaldaLia.Request.RegisterModifyUserDataRequest(T) With {.UserID = 43, .CardNo = "4301", .EnabledStatus = True, .Door2 = True, .TimeZone2 = 23}).IsCompleted)
        Finally
            TaldaLia.Settings.GroupCanceled = False
        End Try
        Assert.Equal(&HB, Swipe(1, "4301").EventAlarmCodeInt32)
        Assert.Equal(0, Swipe(2, "4301").EventAlarmCodeInt32)
    End Sub

    <Fact>
    Public Sub DownloadedLogsOnceDeletedAreGone()
        F.Controller.TypeLine("swipe 1 1001")
        F.Controller.TypeLine("held 1")
        Dim Oldest As New TaldaLia.Request.CommonRequest(TerminalFixture.TerminalID, TaldaLia.Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO)
        Dim Logs As List(Of TaldaLia.Entity.DoorLogEntity) = Ask(Oldest).EntityList.OfType(Of TaldaLia.Entity.DoorLogEntity)().ToList()
        Assert.Contains(Logs, Function(L) L.CardNo = "1001")
        Assert.Contains(Logs, Function(L) L.EventAlarmCodeInt32 = 1)
        Dim Delete As New TaldaLia.Request.DeleteSpecifiedNonRetrievedLogsOnTheDORTAVORequest(TerminalFixture.TerminalID, Logs.Select(Function(L) L.LogIndex).ToList())
        Assert.True(Ask(Delete).IsCompleted)
        Assert.Empty(Ask(Oldest).EntityList)
    End Sub

    <Fact>
    Public Sub AlarmOutputsAreReadWithTheOneSet()
        Dim Relay2 As New TaldaLia.Request.SetAlarmLevelRequestV2.AlarmGroup(TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.Relay2) With {.LatchedTime = 7}
        Assert.True(Ask(New TaldaLia.Request.SetAlarmLevelRequestV2(TerminalFixture.TerminalID, Relay2)).IsCompleted)
        Dim En As TaldaLia.Entity.GetAllAlarmLevelEntityV2 = Ask(New TaldaLia.Request.CommonRequest(TerminalFixture.TerminalID, TaldaLia.Define.CommandType.GetAllAlarmLevelV2)).CallbackEntity
        Assert.NotNull(En.Relay1)
        Assert.NotNull(En.EmailAlert)
        Assert.Equal(7, CInt(En.Relay2.LatchedTime))
    End Sub

    ''' <summary>
    ''' Sends a request as the program does and waits for the event its reply raises.
    ''' </summary>
    Private Function Ask(ByVal Request As TaldaLia.IRequest) As ExecuteArgz
        Dim Got As ExecuteArgz = Nothing
        Dim Done As New ManualResetEventSlim
        Dim Take = Sub(Ea As ExecuteArgz)
                       If Ea.TerminalID <> TerminalFixture.TerminalID OrElse Ea.CommandType <> Request.CommandType Then Exit Sub
                       Got = Ea
                       Done.Set()
                   End Sub
        Dim One As New Events.OnEntityDataArrivalEventEventHandler(Sub(Ea) Take(Ea))
        Dim List As New Events.OnEntityListArrivalEventEventHandler(Sub(Ea) Take(Ea))
        AddHandler Events.OnEntityDataArrivalEvent, One
        AddHandler Events.OnEntityListArrivalEvent, List
        Try
            Host.SendingQueue.Send(New ExecuteArgz(F.Channel, Request))
            Assert.True(Done.Wait(10000), "no reply to " & Request.CommandType.ToString())
        Finally
            RemoveHandler Events.OnEntityDataArrivalEvent, One
            RemoveHandler Events.OnEntityListArrivalEvent, List
        End Try
        Return Got
    End Function

    ''' <summary>
    ''' A time zone's block as frm_TimeZone sends it: its ID, then the time set in the first slot of
    ''' each row (Monday to Sunday, holiday).
    ''' </summary>
    Private Shared Function Zone(ByVal ID As Byte, ByVal TimeSet As Byte) As Byte()
        Dim B(128) As Byte
        B(0) = ID
        For Row As Integer = 0 To 7
            B(1 + Row * 16) = TimeSet
        Next
        Return B
    End Function

    ''' <summary>
    ''' A card at a door of the controller, and the realtime log of it that reaches the client.
    ''' </summary>
    Private Function Swipe(ByVal Door As Integer, ByVal Card As String) As TaldaLia.Entity.DoorLogEntity
        Dim Got As TaldaLia.Entity.DoorLogEntity = Nothing
        Dim Done As New ManualResetEventSlim
        Dim Handler As New Events.OnRealtimeTransactionEventEventHandler(
            Sub(Ea As ExecuteArgz)
                If Ea.EntityList Is Nothing Then Exit Sub
                For Each L As TaldaLia.Entity.DoorLogEntity In Ea.EntityList.OfType(Of TaldaLia.Entity.DoorLogEntity)()
                    If L.TerminalID = TerminalFixture.TerminalID AndAlso L.CardNo = Card Then
                        Got = L
                        Done.Set()
                    End If
                Next
            End Sub)
        AddHandler Events.OnRealtimeTransactionEvent, Handler
        Try
            F.Controller.TypeLine("swipe " & Door & " " & Card)
            Assert.True(Done.Wait(10000), "no realtime log reached the client")
        Finally
            RemoveHandler Events.OnRealtimeTransactionEvent, Handler
        End Try
        Return Got
    End Function

    ''' <summary>
    ''' GetOneTimeSet with the time set's ID at byte 9 (TaldaLia has no request for it).
    ''' </summary>
    Private Class GetOneTimeSetRequest
        Inherits TaldaLia.Request.IRequest

        Private ReadOnly ID As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal ID As Integer)
            Me.TerminalID = TerminalID
            Me.ID = ID
        End Sub

        Public Overrides ReadOnly Property ByteData As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                B(9) = CByte(ID)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType As TaldaLia.Define.CommandType
            Get
                Return TaldaLia.Define.CommandType.GetOneTimeSet
            End Get
        End Property
    End Class
End Class
