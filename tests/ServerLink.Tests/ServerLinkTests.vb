Imports System.Net.Sockets
Imports System.Threading
Imports Defpub
Imports TaldaLia.Service
Imports Xunit

''' <summary>
''' The client's link to the server stand-in, through sckClient and Host as the program joins them.
''' </summary>
Public Class ServerLinkTests
    Implements IClassFixture(Of ServerFixture)

    Private ReadOnly F As ServerFixture

    Public Sub New(ByVal Fixture As ServerFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub LogonHandsOverTheDatabaseAndTheModules()
        Assert.Null(F.LogOn("system"))
        Assert.Equal(ServerFixture.Database, sckClient.DataHolder.DBConnectionString)
        Assert.Equal(Define.DatabaseType.Mssql, sckClient.DataHolder.DBType)
        Dim M As Entity.ModuleList = sckClient.DataHolder.ModuleList
        Assert.True(M.IsDoorAccession)
        Assert.False(M.IsMonitor OrElse M.IsLift OrElse M.IsZone OrElse M.IsTimeAttendance)
        Assert.False(Tunnel.DataHolder.IsZoneManagementEnabled)
        Assert.Equal(384, Tunnel.DataHolder.FingerSize)
        ' Through the internet, the server's "." Data Source becomes its address with the local port.
        sckClient.DataHolder.IsThroughInternet = True
        Try
            Assert.EndsWith(";Data Source=127.0.0.1,1", sckClient.DataHolder.DBConnectionString)
        Finally
            sckClient.DataHolder.IsThroughInternet = False
        End Try
    End Sub

    <Fact>
    Public Sub SecondLogonOfTheSameAccountIsRefused()
        Using Other As New TcpClient("127.0.0.1", F.ClientPort)
            Dim S As NetworkStream = Other.GetStream
            S.ReadTimeout = 10000
            Exchange(S, Tools.GetBytes(Define.CommandType.Hello))
            Dim Reply() As Byte = Exchange(S, Tools.GetBytes(Define.CommandType.RequestLogin, New Entity.ClientKeepAlive With {.Account = "operator"}))
            Assert.Equal(Define.CommandType.serverKeepAlive, Tools.GetCommandType(Reply))
            ' The text frm_Logon looks for.
            Assert.Equal("Account is in using", F.LogOn("OPERATOR"))
        End Using
    End Sub

    <Fact>
    Public Sub CommandReachesTheTerminalAndItsReplyRaisesTheEvent()
        Dim Channel As String = Nothing
        Dim T As FakeTerminal = F.SharedTerminal(Channel)
        Dim Got As ExecuteArgz = Nothing
        Dim Done As New ManualResetEventSlim
        Dim Handler As New Events.OnEntityDataArrivalEventEventHandler(
            Sub(Ea As ExecuteArgz)
                If Ea.CommandType <> TaldaLia.Define.CommandType.GetAdminCommonPassword OrElse Ea.TerminalID <> T.TerminalID Then Exit Sub
                Got = Ea
                Done.Set()
            End Sub)
        AddHandler Events.OnEntityDataArrivalEvent, Handler
        Try
            Host.SendingQueue.Send(New ExecuteArgz(Channel, New TaldaLia.Request.GetAdminCommonPasswordRequest(T.TerminalID, TaldaLia.Define.PasswordType.Common)))
            Dim Request() As Byte = T.ReadRequest(TaldaLia.Define.CommandType.GetAdminCommonPassword)
            Assert.Equal(CByte(TaldaLia.Define.PasswordType.Common), Request(9))
            T.Send(T.Frame(TaldaLia.Define.CommandType.GetAdminCommonPassword, Text.Encoding.ASCII.GetBytes("12345678")))
            Assert.True(Done.Wait(10000), "the reply raised no event")
            Assert.True(Got.IsCompleted)
            Assert.Equal("12345678", CType(Got.CallbackEntity, TaldaLia.Entity.GetAdminCommonPasswordEntity).Password)
        Finally
            RemoveHandler Events.OnEntityDataArrivalEvent, Handler
        End Try
    End Sub

    <Fact>
    Public Sub RealtimeLogReachesTheClientAsDoorLogEntity()
        Dim Channel As String = Nothing
        Dim T As FakeTerminal = F.SharedTerminal(Channel)
        Dim Got As TaldaLia.Entity.DoorLogEntity = Nothing
        Dim Done As New ManualResetEventSlim
        Dim Handler As New Events.OnRealtimeTransactionEventEventHandler(
            Sub(Ea As ExecuteArgz)
                If Ea.EntityList Is Nothing Then Exit Sub
                For Each L As TaldaLia.Entity.DoorLogEntity In Ea.EntityList.OfType(Of TaldaLia.Entity.DoorLogEntity)()
                    If L.TerminalID = T.TerminalID Then
                        Got = L
                        Done.Set()
                    End If
                Next
            End Sub)
        AddHandler Events.OnRealtimeTransactionEvent, Handler
        Try
            ' One 20-byte record: index 42, 2026-12-14 08:30:00, user 5, door 1.
            Dim Log() As Byte = {1, 0, 0, 0, 42, 26, 12, 14, 8, 30, 0, 0, 0, 0, 5, 1, 0, 0, 0, 0, 0}
            T.Send(T.Frame(TaldaLia.Define.CommandType.RealtimeTransaction, Log))
            Assert.True(Done.Wait(10000), "no realtime log reached the client")
            Assert.Equal(42, Got.LogIndex)
            Assert.Equal(5UI, Got.UserID)
            Assert.Equal(New Date(2026, 12, 14, 8, 30, 0), Got.EntryDate)
        Finally
            RemoveHandler Events.OnRealtimeTransactionEvent, Handler
        End Try
    End Sub

    <Fact>
    Public Sub LargeCameraImageAndTheLogAfterItArriveWhole()
        Dim Channel As String = Nothing
        Dim T As FakeTerminal = F.SharedTerminal(Channel)
        Dim Image As TaldaLia.Entity.IPCameraCapturedInJPEGEntity = Nothing
        Dim Log As TaldaLia.Entity.DoorLogEntity = Nothing
        Dim ImageDone As New ManualResetEventSlim
        Dim LogDone As New ManualResetEventSlim
        Dim OnImage As New Events.OnIPCameraCapturedInJpegEventEventHandler(
            Sub(Ea As ExecuteArgz)
                Image = TryCast(Ea.CallbackEntity, TaldaLia.Entity.IPCameraCapturedInJPEGEntity)
                ImageDone.Set()
            End Sub)
        Dim OnLog As New Events.OnRealtimeTransactionEventEventHandler(
            Sub(Ea As ExecuteArgz)
                Log = Ea.EntityList.OfType(Of TaldaLia.Entity.DoorLogEntity)().FirstOrDefault(Function(L) L.LogIndex = 44)
                If Log IsNot Nothing Then LogDone.Set()
            End Sub)
        AddHandler Events.OnIPCameraCapturedInJpegEvent, OnImage
        AddHandler Events.OnRealtimeTransactionEvent, OnLog
        Try
            ' The older camera layout (payload 16-39, the image from 40) with a 100000-byte image, and a
            ' realtime log sent with it: the client reads them over several receives.
            Const Size As Integer = 100000
            Dim Camera(24 + Size - 1) As Byte
            Camera(3) = 43
            Array.Copy(New Byte() {26, 12, 14, 9, 0, 0}, 0, Camera, 4, 6)
            TaldaLia.IRequest.SetIntegerIntoBytes(Camera, 16, Size)
            For I As Integer = 24 To Camera.Length - 1
                Camera(I) = CByte(I Mod 251)
            Next
            Dim Both As New List(Of Byte)(T.Frame(TaldaLia.Define.CommandType.IPCameraCapturedinJPEG, Camera))
            Both.AddRange(T.Frame(TaldaLia.Define.CommandType.RealtimeTransaction, New Byte() {1, 0, 0, 0, 44, 26, 12, 14, 9, 0, 1, 0, 0, 0, 5, 1, 0, 0, 0, 0, 0}))
            T.Send(Both.ToArray)
            Assert.True(ImageDone.Wait(15000), "no camera image reached the client")
            Assert.Equal(Camera.Skip(24).ToArray, Image.CapturedImageBytes)
            Assert.Equal(43, Image.LogIndex)
            Assert.True(LogDone.Wait(15000), "the log after the image was lost")
        Finally
            RemoveHandler Events.OnIPCameraCapturedInJpegEvent, OnImage
            RemoveHandler Events.OnRealtimeTransactionEvent, OnLog
        End Try
    End Sub

    <Fact>
    Public Sub TerminalThatDisconnectsIsReported()
        Dim T As FakeTerminal = Nothing
        Dim Channel As String = F.ConnectTerminal(8, T)
        Dim Got As TaldaLia.Entity.TerminalEntity = Nothing
        Dim Done As New ManualResetEventSlim
        Dim Handler As New ServiceModel.OnDisconnectedEventEventHandler(
            Sub(En As TaldaLia.Entity.TerminalEntity)
                If En.TerminalID <> 8 Then Exit Sub
                Got = En
                Done.Set()
            End Sub)
        AddHandler ServiceModel.OnDisconnectedEvent, Handler
        Try
            T.Dispose()
            Assert.True(Done.Wait(15000), "the disconnection was not reported")
            Assert.Equal(Channel, Got.ChannelID)
        Finally
            RemoveHandler ServiceModel.OnDisconnectedEvent, Handler
        End Try
    End Sub

    ''' <summary>
    ''' Sends a Defpub frame and reads the one that answers it.
    ''' </summary>
    Private Shared Function Exchange(ByVal S As NetworkStream, ByVal B() As Byte) As Byte()
        S.Write(B, 0, B.Length)
        Dim Head(5) As Byte
        ReadExactly(S, Head, 0, 6)
        Dim Frame(Tools.GetDefinedLength(Head) - 1) As Byte
        Head.CopyTo(Frame, 0)
        ReadExactly(S, Frame, 6, Frame.Length - 6)
        Return Frame
    End Function

    Private Shared Sub ReadExactly(ByVal S As NetworkStream, ByVal B() As Byte, ByVal Offset As Integer, ByVal Count As Integer)
        While Count > 0
            Dim N As Integer = S.Read(B, Offset, Count)
            If N = 0 Then Throw New IO.EndOfStreamException
            Offset += N
            Count -= N
        End While
    End Sub
End Class
