Imports Xunit
Imports TaldaLia.Entity
Imports TaldaLia.Service

''' <summary>
''' Each reply family the jobs read, relayed as the client gets it (DataCarrier.DoArrival, tunnel
''' mode): a frame in the layout its parser reads (09 03, length, terminal ID, result, command,
''' MAC, payload from 16, checksum, 04) becomes the matching event with an entity holding those
''' values. The tests share the Shared events, so they stay in this one class (run one at a time).
''' </summary>
Public Class ReplyTests

    Private Class Models
        Implements TaldaLia.iHost
        Public Model As TaldaLia.Define.ModelType = TaldaLia.Define.ModelType.BF630W
        Public Function GetModelType(ByVal TerminalID As Integer) As TaldaLia.Define.ModelType Implements TaldaLia.iHost.GetModelType
            Return Model
        End Function
    End Class

    ''' <summary>A terminal reply frame with the payload written at offsets 16 and up.</summary>
    Private Shared Function Reply(ByVal Cmd As TaldaLia.Define.CommandType, ByVal Payload() As Byte, Optional ByVal Result As Byte = 0) As Byte()
        Dim B(17 + Payload.Length) As Byte
        Dim Len As Integer = B.Length
        B(0) = 9 : B(1) = 3
        B(2) = CByte(Len >> 24) : B(3) = CByte((Len >> 16) And 255) : B(4) = CByte((Len >> 8) And 255) : B(5) = CByte(Len And 255)
        B(6) = 1 : B(7) = 2 ' terminal 258
        B(8) = Result : B(9) = CByte(Cmd)
        For i As Integer = 10 To 15 : B(i) = CByte(i) : Next
        Payload.CopyTo(B, 16)
        Dim Sum As Integer = 0
        For i As Integer = 0 To B.Length - 3 : Sum += B(i) : Next
        B(B.Length - 2) = CByte(Sum Mod 256)
        B(B.Length - 1) = 4
        Return B
    End Function

    ''' <summary>Payload bytes addressed by their frame offset (frame offset - 16).</summary>
    Private Shared Sub Put(ByVal P() As Byte, ByVal FrameOffset As Integer, ByVal ParamArray Values() As Byte)
        Values.CopyTo(P, FrameOffset - 16)
    End Sub

    Private Shared Sub PutText(ByVal P() As Byte, ByVal FrameOffset As Integer, ByVal Text As String)
        Put(P, FrameOffset, System.Text.Encoding.ASCII.GetBytes(Text))
    End Sub

    ''' <summary>Relays B and returns the event raised with its arguments (Nothing when none).</summary>
    Private Shared Function Arrive(ByVal B() As Byte, Optional ByRef Name As String = Nothing) As ExecuteArgz
        Dim Got As ExecuteArgz = Nothing, GotName As String = Nothing
        Dim Record As Action(Of ExecuteArgz, String) = Sub(e, n)
                                                           Got = e
                                                           GotName = n
                                                       End Sub
        Dim OnEntity As Events.OnEntityDataArrivalEventEventHandler = Sub(e) Record(e, "Entity")
        Dim OnList As Events.OnEntityListArrivalEventEventHandler = Sub(e) Record(e, "List")
        Dim OnRealtime As Events.OnRealtimeTransactionEventEventHandler = Sub(e) Record(e, "Realtime")
        Dim OnCamera As Events.OnIPCameraCapturedInJpegEventEventHandler = Sub(e) Record(e, "Camera")
        Dim OnSysLog As Events.OnTerminalSysLogEventHandler = Sub(e) Record(e, "SysLog")
        Dim OnOffLine As Events.OnOffLineLogTransactiontEventHandler = Sub(e) Record(e, "OffLine")
        AddHandler Events.OnEntityDataArrivalEvent, OnEntity
        AddHandler Events.OnEntityListArrivalEvent, OnList
        AddHandler Events.OnRealtimeTransactionEvent, OnRealtime
        AddHandler Events.OnIPCameraCapturedInJpegEvent, OnCamera
        AddHandler Events.OnTerminalSysLog, OnSysLog
        AddHandler Events.OnOffLineLogTransactiont, OnOffLine
        Try
            DataCarrier.DoArrival(B)
        Finally
            RemoveHandler Events.OnEntityDataArrivalEvent, OnEntity
            RemoveHandler Events.OnEntityListArrivalEvent, OnList
            RemoveHandler Events.OnRealtimeTransactionEvent, OnRealtime
            RemoveHandler Events.OnIPCameraCapturedInJpegEvent, OnCamera
            RemoveHandler Events.OnTerminalSysLog, OnSysLog
            RemoveHandler Events.OnOffLineLogTransactiont, OnOffLine
        End Try
        Name = GotName
        Return Got
    End Function

    Private Shared Function Entity(Of T)(ByVal B() As Byte) As T
        Dim Name As String = Nothing
        Dim Ea As ExecuteArgz = Arrive(B, Name)
        Assert.Equal("Entity", Name)
        Assert.True(Ea.IsCompleted, Ea.ErrorMessage)
        Assert.Equal(258, Ea.TerminalID)
        Return CType(CObj(Ea.CallbackEntity), T)
    End Function

    <Fact>
    Public Sub UsersAndFingerprints()
        Dim Hosts As New Models
        DataCarrier.HostFunc = Hosts
        ' Employee-ID layout: one 4-byte template, then a 3-byte face.
        Dim P(95 + 4 + 3 - 1) As Byte
        Put(P, 16, 0, 1, &HE2, &H40)
        Put(P, 21, 0, 0, 0, 1, 0, 0, 0, 1)
        PutText(P, 29, "E-77")
        PutText(P, 39, "Ann")
        Put(P, 70, 1, 31, 5, 6, 7, 8, 32, 1, 2, 3, 4, 1, 1, 0, 3, 0, 0, 5)
        PutText(P, 88, "1234")
        Put(P, 106, 0, 3, 1, 0, 4, 9, 8, 7, 6, 1, 2, 3)
        Dim U As GetUserDataEntity = Entity(Of GetUserDataEntity)(Reply(TaldaLia.Define.CommandType.GetUserData, P))
        Assert.Equal(123456UI, U.UserID)
        Assert.Equal("4294967297", U.CardNo)
        Assert.Equal("E-77", U.EmployeeID)
        Assert.Equal("Ann", U.UserName)
        Assert.Equal(New Date(2031, 5, 6, 7, 8, 0), U.ExpireFrom)
        Assert.Equal(New Date(2032, 1, 2, 3, 4, 0), U.ExpireTo)
        Assert.True(U.Status)
        Assert.Equal(TaldaLia.Define.UserType.SuperUser, U.UserType)
        Assert.Equal(3, U.Group02)
        Assert.Equal(TaldaLia.Define.BypassTimeZoneLevel.Level5, U.BypassTimeZoneLevel)
        Assert.Equal("1234", U.PersonalPassword)
        Assert.Equal(New Byte() {9, 8, 7, 6}, U.FPList(0))
        Assert.Equal(New Byte() {1, 2, 3}, U.FaceBuffer)

        ' DORTAVO's short layout: no employee ID, name at 29.
        Hosts.Model = TaldaLia.Define.ModelType.DORTAVO
        Dim S(70 - 1) As Byte
        Put(S, 16, 0, 0, 0, 42)
        PutText(S, 29, "Bo")
        Put(S, 73, 6)
        U = Entity(Of GetUserDataEntity)(Reply(TaldaLia.Define.CommandType.GetUserData, S))
        Assert.Equal(42UI, U.UserID)
        Assert.Equal("Bo", U.UserName)
        Assert.Equal(6, U.Group01)

        Dim L(20 - 1) As Byte
        Put(L, 16, 0, 0, 0, 2, 0, 0, 0, 5, 0, 1, 0, 0)
        Dim Ids As RetrievingUserIDListEntity = Entity(Of RetrievingUserIDListEntity)(Reply(TaldaLia.Define.CommandType.RetrievingUserIDList, L))
        Assert.Equal(New UInteger() {5UI, 65536UI}, Ids.Items.ToArray())
    End Sub

    <Fact>
    Public Sub Logs()
        ' Two 32-byte records of a retrieved log list.
        Dim P(1 + 64 - 1) As Byte
        P(0) = 2
        Put(P, 17, 0, 0, 1, 0, 24, 2, 29, 13, 45, 59, 0, 0, 0, 9, 3, &H12, 1, &H11, 0, 101, 0, 0, 0, 0, 0, 0, 1, 0, 3)
        Put(P, 49, 0, 0, 1, 1, 24, 3, 1, 0, 0, 0, 0, 0, 0, 10, 1, 0, 2, 1)
        Dim Name As String = Nothing
        Dim Ea As ExecuteArgz = Arrive(Reply(TaldaLia.Define.CommandType.RetrievingAllEntryExitLog, P), Name)
        Assert.Equal("List", Name)
        Assert.Equal(2, Ea.EntityList.Count)
        Dim L As DoorLogEntity = Ea.EntityList(0)
        Assert.Equal(256, L.LogIndex)
        Assert.Equal(New Date(2024, 2, 29, 13, 45, 59), L.EntryDate)
        Assert.Equal(9UI, L.UserID)
        Assert.Equal(TaldaLia.Define.DoorNo.Door03, L.DoorNo)
        Assert.Equal(CInt(TaldaLia.Define.OPEventLogtype.Fire), L.EventAlarmCodeInt32)
        Assert.Equal("Fire Alarm On", L.EventAlarmCode)
        Assert.Equal("Access IN during Normal State", L.InOutIndication)
        Assert.Equal("Card + Fingerprint", L.VerificationSource)
        Assert.Equal("F2", L.FunctionKey)
        Assert.Equal("256", L.CardNo)
        Assert.Equal(3, L.RelayType)
        Assert.Equal(New Date(2024, 3, 1), DirectCast(Ea.EntityList(1), DoorLogEntity).EntryDate)

        ' One 20-byte realtime record: raised as a realtime transaction waiting for its ACK.
        Dim R(1 + 20 - 1) As Byte
        R(0) = 1
        Put(R, 17, 0, 0, 0, 7, 24, 12, 31, 23, 59, 0, 0, 0, 0, 1, 2, 0, 2, 1, 0, 0)
        Ea = Arrive(Reply(TaldaLia.Define.CommandType.RealtimeTransaction, R), Name)
        Assert.Equal("Realtime", Name)
        L = Ea.EntityList(0)
        Assert.Equal(7, L.LogIndex)
        Assert.True(L.NeedACK)
        Assert.Equal(String.Empty, L.CardNo)

        ' A record size that is neither 20 nor 32 fails the list instead of misreading it.
        Dim Bad(1 + 25 - 1) As Byte
        Bad(0) = 1
        Ea = Arrive(Reply(TaldaLia.Define.CommandType.RetrievingAllEntryExitLog, Bad), Name)
        Assert.False(Ea.IsCompleted)
        Assert.Null(Ea.EntityList)

        ' A terminal system log about a user registered at the machine.
        Dim Y(18 - 1) As Byte
        Put(Y, 16, 1, 0, 0, 0, 0, 12, 24, 6, 1, 8, 0, 0, 0, 0, 0, 5, 0, 0)
        Ea = Arrive(Reply(TaldaLia.Define.CommandType.TerminalSysLog, Y), Name)
        Assert.Equal("SysLog", Name)
        Dim Sys As SysLogEntity = Ea.CallbackEntity
        Assert.Equal(12, Sys.LogIndex)
        Assert.Equal(New Date(2024, 6, 1, 8, 0, 0), Sys.LogDate)
        Assert.Equal(5UI, DirectCast(Sys.DetailEntity, SysLogEntity.UserDetail).UserID)
    End Sub

    <Fact>
    Public Sub TimeSetsZonesGroupsAndHolidays()
        Dim T As TimeSetEntity = Entity(Of TimeSetEntity)(Reply(TaldaLia.Define.CommandType.GetOneTimeSet, New Byte() {4, 8, 30, 17, 45}))
        Assert.Equal({4, 8, 30, 17, 45}, {T.Index, T.StartHour, T.StartMinute, T.EndHour, T.EndMinute})

        Dim Z(128) As Byte
        Z(0) = 6 : Z(1) = 11 : Z(128) = 12
        Dim Zone As TimeZoneEntity = Entity(Of TimeZoneEntity)(Reply(TaldaLia.Define.CommandType.GetOneTimeZone, Z))
        Assert.Equal(6, Zone.Index)
        Assert.Equal(11, Zone.ZoneData(0))
        Assert.Equal(12, Zone.ZoneData(127))

        Dim G As GroupEntity = Entity(Of GroupEntity)(Reply(TaldaLia.Define.CommandType.GetOneGroup, New Byte() {3, 1, 2, 0, 0, 0, 0, 0, 9, 0}))
        Assert.Equal(3, G.Index)
        Assert.Equal(New Byte() {1, 2, 0, 0, 0, 0, 0, 9, 0}, G.GroupData)

        Dim Name As String = Nothing
        Dim Ea As ExecuteArgz = Arrive(Reply(TaldaLia.Define.CommandType.GetAllHoliday, New Byte() {2, 1, 12, 25, 2, 1, 1}), Name)
        Assert.Equal("List", Name)
        Dim H As HolidayEntity = Ea.EntityList(1)
        Assert.Equal({2, 1, 1}, {H.Index, H.Month, H.Day})

        Dim Ids As RetrievingTimeZoneIDListEntity = Entity(Of RetrievingTimeZoneIDListEntity)(Reply(TaldaLia.Define.CommandType.RetrievingTimeZoneIDlist, New Byte() {0, 0, 0, 2, 5, 9}))
        Assert.Equal({5, 9}, Ids.Items.ToArray())
    End Sub

    <Fact>
    Public Sub DoorSettings()
        Dim P(31 - 1) As Byte
        Put(P, 16, 2, 1, 2, 3)
        Put(P, 30, 7)
        Put(P, 33, 1, 2)
        Put(P, 37, 1, 44, 0, 5, 1, 0, 1, 9)
        Dim D As GetDoorSettingEntity = Entity(Of GetDoorSettingEntity)(Reply(TaldaLia.Define.CommandType.GetDoorSetting, P))
        Assert.Equal({2, 1, 2, 3, 7, 1, 2, 300, 5, 1, 1, 9},
                     {D.DoorNo, D.FirstSpecifiedCardINTimeZoneIndex, D.MultipleBadgeAndAdminPasswordTimeZoneIndex, D.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple,
                      D.LockReleaseTimeZoneIndex, D.AntiPassBackINLevel, D.AntiPassBackOutLevel, D.LockReleaseTime, D.DoorOpenDelayTime, D.AccessLogRecord, D.DoorSensorMode, D.StillOpenDelayTime})
    End Sub

    <Fact>
    Public Sub DoorAndAlarmControl()
        Dim R As GetRelayStatusForDoorLockEntity = Entity(Of GetRelayStatusForDoorLockEntity)(Reply(TaldaLia.Define.CommandType.GetRelayStatusForDoorLock, New Byte() {1, 0, 2, 0, 0, 0, 0, 1}))
        Assert.Equal({1, 0, 2, 1}, {R.Door01, R.Door02, R.Door03, R.Door08})

        ' A plain command reply: result 0 completes it, any other result carries the error.
        Dim Ok As ExecuteArgz = Arrive(Reply(TaldaLia.Define.CommandType.RelayRemoteControlForDoorLock, New Byte() {}))
        Assert.True(Ok.IsCompleted)
        Assert.IsType(Of ExecuteResultEntity)(Ok.CallbackEntity)
        Dim Failed As ExecuteArgz = Arrive(Reply(TaldaLia.Define.CommandType.PulseOpenDoor, New Byte() {}, 5))
        Assert.False(Failed.IsCompleted)
        Assert.Null(Failed.CallbackEntity)
        Assert.NotEmpty(Failed.ErrorMessage)
    End Sub

    <Fact>
    Public Sub SystemParameters()
        Dim Ip As GetSystemParameterEntity = Entity(Of GetSystemParameterEntity)(Reply(TaldaLia.Define.CommandType.GetSystemParameter, New Byte() {3, 127, 0, 0, 1}))
        Assert.Equal("127.0.0.1", Ip.DortavoIPAddress)
        Assert.Equal(258, Ip.TerminalID)
        Dim Port As GetSystemParameterEntity = Entity(Of GetSystemParameterEntity)(Reply(TaldaLia.Define.CommandType.GetSystemParameter, New Byte() {8, 7, &HD0}))
        Assert.Equal(2000, Port.ListenPort)
    End Sub

    <Fact>
    Public Sub KeepAliveAndSystemInformation()
        Dim P(35 - 1) As Byte
        Put(P, 16, 0, 0, 1, 2, 0, 0, 0, 10, 0, 0, 3, &HE8)
        PutText(P, 28, "V2.10")
        Put(P, 48, 1, 0, 1)
        Dim T As TerminalEntity = Entity(Of TerminalEntity)(Reply(TaldaLia.Define.CommandType.GetSystemInformation, P))
        Assert.Equal("258(000102)", T.SerialNo)
        Assert.Equal({10, 1000}, {T.RegisteredUserNo, T.MaxUserCapacity})
        Assert.StartsWith("V2.10", T.FirmwareVersion)
        Assert.Equal(TaldaLia.Define.EnabledDisabledType.Enabled, T.CurrentDefenseState)
        Assert.Equal(TaldaLia.Define.EnabledDisabledType.Enabled, T.FireAlarmDetection)
        Assert.Equal("0A-0B-0C-0D-0E-0F", T.MacAddress)

        Dim Clock As AskingCurrentTimeAndDateEntity = Entity(Of AskingCurrentTimeAndDateEntity)(Reply(TaldaLia.Define.CommandType.AskingCurrentTimeAndDate, New Byte() {5, 4, 3, 1, 2, 1, 25}))
        Assert.Equal(New Date(2025, 2, 1, 3, 4, 5), Clock.CurrentDateTime)

        ' The MD5 passcode answer: right only for the challenge it was computed from.
        TaldaLia.Settings.SetTerminalPasscode("123456")
        Dim Challenge As Byte() = {1, 2, 3, 4}
        Dim Hash As Byte() = System.Security.Cryptography.MD5.Create().ComputeHash(New Byte() {1, 2, 3, 4, 49, 50, 51, 52, 53, 54})
        Dim A As AuthenticateMD5PasscodeEntity = Entity(Of AuthenticateMD5PasscodeEntity)(Reply(TaldaLia.Define.CommandType.AuthenticateMD5Passcode, Hash))
        Assert.True(A.IsEquel(Challenge))
        Assert.False(A.IsEquel(New Byte() {1, 2, 3, 5}))
    End Sub

    <Fact>
    Public Sub Lift()
        Dim L As LiftUserlistTypeEntity = Entity(Of LiftUserlistTypeEntity)(Reply(TaldaLia.Define.CommandType.GetLiftUserType, New Byte() {1}))
        Assert.Equal(TaldaLia.Request.SetLiftUserlistTypeRequest.LiftUserType.WhiteList, L.UserlistType)
    End Sub

    <Fact>
    Public Sub CameraImagesAndServerRelayedLogs()
        ' Card-number layout: the JPEG bytes from 52, size at 44.
        Dim P(36 + 3 - 1) As Byte
        Put(P, 16, 0, 0, 0, 9, 24, 1, 2, 3, 4, 5, 0, 0, 0, 8, 2, 1, 1, 1, 0, 0, 0, 0, 0, 0, 0, 0, 0, 77, 0, 0, 0, 3)
        Put(P, 52, 1, 2, 3)
        Dim Name As String = Nothing
        Dim Ea As ExecuteArgz = Arrive(Reply(TaldaLia.Define.CommandType.IPCameraCapturedinJPEG, P), Name)
        Assert.Equal("Camera", Name)
        Dim C As IPCameraCapturedInJPEGEntity = Ea.CallbackEntity
        Assert.Equal({9, 8, 2, 77}, {C.LogIndex, CInt(C.UserID), CInt(C.DoorNo), CInt(C.CardNo)})
        Assert.Equal(New Byte() {1, 2, 3}, C.CapturedImageBytes)

        ' Logs the server pushes (sckClient) reach the same events.
        Dim Got As ExecuteArgz = Nothing
        Dim OnRealtime As Events.OnRealtimeTransactionEventEventHandler = Sub(e) Got = e
        AddHandler Events.OnRealtimeTransactionEvent, OnRealtime
        Try
            Events.RaiseDoorlogRealtimeTransaction(New DoorLogEntity With {.TerminalID = 5, .LogIndex = 3})
        Finally
            RemoveHandler Events.OnRealtimeTransactionEvent, OnRealtime
        End Try
        Assert.Equal(5, Got.TerminalID)
        Assert.Equal(TaldaLia.Define.CommandType.RealtimeTransaction, Got.CommandType)
        Assert.Equal(3, DirectCast(Got.EntityList.Single(), DoorLogEntity).LogIndex)
    End Sub

    <Fact>
    Public Sub RequestToATerminalNotConnectedFailsAtOnce()
        Dim Got As ExecuteArgz = Nothing
        Dim A As New Actor(New ExecuteArgz("no-such-channel", New TaldaLia.Request.CommonRequest(999, TaldaLia.Define.CommandType.GetSerialNumber)))
        AddHandler A.OnEntityDataArrival, Sub(e) Got = e
        A.Send()
        Assert.False(Got.IsCompleted)
        Assert.Contains("999", Got.ErrorMessage)
    End Sub

    <Fact>
    Public Sub BadChecksumOrShortFrameIsDropped()
        Dim Good As Byte() = Reply(TaldaLia.Define.CommandType.GetOneTimeSet, New Byte() {4, 8, 30, 17, 45})
        Assert.NotNull(Arrive(Good))
        Dim BadSum As Byte() = CType(Good.Clone(), Byte())
        BadSum(BadSum.Length - 2) = CByte((BadSum(BadSum.Length - 2) + 1) Mod 256)
        Assert.Null(Arrive(BadSum))
        Assert.Null(Arrive(Good.Take(Good.Length - 1).ToArray()))
        ' A whole, well-summed frame under 18 bytes.
        Dim Short17 As Byte() = {9, 3, 0, 0, 0, 17, 1, 2, 0, &H23, 10, 11, 12, 13, 14, 0, 4}
        Short17(15) = CByte(Short17.Take(15).Sum(Function(x) CInt(x)) Mod 256)
        Assert.Null(Arrive(Short17))
    End Sub

    <Fact>
    Public Sub OpeningOnAPortInUseRaisesServiceClosed()
        Dim Taken As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Taken.Start()
        Dim Port As Integer = CType(Taken.LocalEndpoint, Net.IPEndPoint).Port
        Dim Closed As New Threading.ManualResetEventSlim
        Dim ClosedEP As Net.IPEndPoint = Nothing
        Dim OnClosed As ServiceModel.OnServiceClosedEventEventHandler = Sub(EP)
                                                                            ClosedEP = EP
                                                                            Closed.Set()
                                                                        End Sub
        AddHandler ServiceModel.OnServiceClosedEvent, OnClosed
        Try
            ServiceModel.Open("127.0.0.1", CUShort(Port))
            Assert.True(Closed.Wait(5000), "OnServiceClosedEvent was not raised")
            Assert.Equal(Port, ClosedEP.Port)
        Finally
            RemoveHandler ServiceModel.OnServiceClosedEvent, OnClosed
            Taken.Stop()
        End Try
    End Sub
End Class
