Imports Xunit
Imports TaldaLia.Request

''' <summary>
''' Each request family the jobs send: the bytes carry the given values at the offsets the
''' terminal reads, inside a whole frame (06 02, length, terminal ID, command, checksum, 03).
''' </summary>
Public Class RequestTests

    ''' <summary>Checks the frame around the payload and returns the bytes.</summary>
    Private Shared Function Frame(ByVal Re As TaldaLia.IRequest, ByVal Tid As Integer, ByVal Length As Integer) As Byte()
        Dim B() As Byte = Re.ByteData
        Assert.Equal(Length, B.Length)
        Assert.Equal(New Byte() {6, 2, CByte(Length >> 24), CByte((Length >> 16) And 255), CByte((Length >> 8) And 255), CByte(Length And 255), CByte(Tid >> 8), CByte(Tid And 255), CByte(Re.CommandType)}, B.Take(9).ToArray())
        Dim Sum As Integer = 0
        For i As Integer = 0 To B.Length - 3
            Sum += B(i)
        Next
        Assert.Equal(CByte(Sum Mod 256), B(B.Length - 2))
        Assert.Equal(CByte(3), B(B.Length - 1))
        Return B
    End Function

    Private Shared Function Slice(ByVal B() As Byte, ByVal Start As Integer, ByVal Length As Integer) As Byte()
        Return B.Skip(Start).Take(Length).ToArray()
    End Function

    <Fact>
    Public Sub UsersAndFingerprints()
        Dim R As New RegisterModifyUserDataRequest(300) With {.UserID = 123456, .CardNo = "4294967297", .UserName = "Ann",
            .Group01 = 3, .PersonalPassword = "1234", .CheckExpire = True, .ExpiredTo = New Date(2031, 5, 6, 7, 8, 0)}
        Dim B() As Byte = Frame(R, 300, 96)
        Assert.Equal(New Byte() {0, 1, &HE2, &H40}, Slice(B, 9, 4))
        Assert.Equal(New Byte() {0, 0, 0, 1, 0, 0, 0, 1}, Slice(B, 14, 8))
        Assert.Equal(New Byte() {65, 110, 110, 0}, Slice(B, 22, 4))
        Assert.Equal(New Byte() {1, 31, 5, 6, 7, 8}, {B(53), B(59), B(60), B(61), B(62), B(63)})
        Assert.Equal(3, B(66))
        Assert.Equal(New Byte() {49, 50, 51, 52, 0}, Slice(B, 71, 5))

        ' Host's layout for access-control models: time zone at 76, templates from 104.
        R.TimeZoneID = 9
        R.FPList(0) = New Byte() {7, 8}
        R.FPList(2) = New Byte() {5}
        B = R.GetBytesDataOfAC()
        Assert.Equal(106 + 2 * 352, B.Length)
        Assert.Equal(New Byte() {0, 1, &HE2, &H40}, Slice(B, 9, 4))
        Assert.Equal(9, B(76))
        Assert.Equal(New Byte() {2, 1, 96}, Slice(B, 101, 3))
        Assert.Equal(New Byte() {7, 8, 0}, Slice(B, 104, 3))
        Assert.Equal(5, B(104 + 352))

        Assert.Equal(New Byte() {0, 1, &HE2, &H40}, Slice(Frame(New UserDeletionRequest(300, 123456), 300, 15), 9, 4))
        Assert.Equal(New Byte() {0, 0, 0, 42}, Slice(Frame(New GetUserDataRequest(300, 42), 300, 15), 9, 4))
    End Sub

    <Fact>
    Public Sub Logs()
        Dim B() As Byte = Frame(New DeleteSpecifiedNonRetrievedLogsOnTheDORTAVORequest(1, New List(Of Integer) From {258, 7}), 1, 20)
        Assert.Equal(New Byte() {2, 0, 0, 1, 2, 0, 0, 0, 7}, Slice(B, 9, 9))

        B = Frame(New RealtimeTransactionRequest(1, 513) With {.CanOpen = True, .DoorNo = TaldaLia.Define.DoorNo.Door03, .Data1 = "Hi"}, 1, 113)
        Assert.Equal(New Byte() {0, 0, 2, 1, 1, 4, 72, 105, 0}, Slice(B, 9, 9))
        Assert.Equal(New Byte() {0, 0, 1, 0}, Slice(Frame(New SysLogRequest(1, 256), 1, 15), 9, 4))
    End Sub

    <Fact>
    Public Sub TimeSetsZonesAndHolidays()
        Dim Sets As New List(Of TaldaLia.Entity.TimeSetEntity) From {
            New TaldaLia.Entity.TimeSetEntity With {.Index = 4, .StartHour = 8, .StartMinute = 30, .EndHour = 17, .EndMinute = 45}}
        Assert.Equal(New Byte() {1, 4, 8, 30, 17, 45}, Slice(Frame(New AddTimeSetRequest(2, Sets), 2, 17), 9, 6))

        Dim Zone(128) As Byte
        Zone(0) = 6 : Zone(1) = 11 : Zone(128) = 12
        Dim B() As Byte = Frame(New AddTimeZoneRequest(2, New List(Of Byte()) From {Zone}), 2, 141)
        Assert.Equal(New Byte() {1, 6, 11}, Slice(B, 9, 3))
        Assert.Equal(12, B(138))

        Dim Days As New List(Of TaldaLia.Entity.HolidayEntity) From {
            New TaldaLia.Entity.HolidayEntity With {.Index = 1, .Month = 12, .Day = 25},
            New TaldaLia.Entity.HolidayEntity With {.Index = 2, .Month = 1, .Day = 1}}
        Assert.Equal(New Byte() {2, 1, 12, 25, 2, 1, 1}, Slice(Frame(New AddHolidayRequest(2, Days), 2, 18), 9, 7))
        Assert.Equal(5, Frame(New DeleteOneTimeZoneRequest(2, 5), 2, 12)(9))
    End Sub

    <Fact>
    Public Sub DoorSettings()
        Dim Paras As New List(Of DoorSettingRequest.DoorPara) From {
            New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.LockReleaseTime, 300, 0),
            New DoorSettingRequest.DoorPara(DoorSettingRequest.ParameterType.AntiPassBackLevel, 2, 3)}
        Assert.Equal(New Byte() {2, 2, 16, 1, 44, 0, 13, 0, 2, 3}, Slice(Frame(New DoorSettingRequest(7, 2, Paras), 7, 21), 9, 10))

        Dim BF As New List(Of DoorSettingForBFRequest.DoorPara) From {
            New DoorSettingForBFRequest.DoorPara(DoorSettingForBFRequest.ParameterType.MultipleBadgeTimeZoneIndex, 5, 1, 6, 2)}
        Dim B() As Byte = Frame(New DoorSettingForBFRequest(7, 1, BF), 7, 19)
        Assert.Equal(CByte(TaldaLia.Define.CommandType.DoorSettingForBF), B(8))
        Assert.Equal(New Byte() {1, 1, 4, 0, 5, 1, 6, 2}, Slice(B, 9, 8))
        Assert.Equal(CByte(TaldaLia.Define.CommandType.GetDoorSettingForBF), Frame(New GetDoorSettingForBFRequest(7, 3), 7, 12)(8))
    End Sub

    <Fact>
    Public Sub DoorAndAlarmControl()
        Assert.Equal(New Byte() {255, 1}, Slice(Frame(New RelayRemoteControlForDoorLockRequest(3, 255, RelayRemoteControlForDoorLockRequest.LockState.ForceClose), 3, 13), 9, 2))
        Dim Doors As New List(Of TaldaLia.Define.DoorNo) From {TaldaLia.Define.DoorNo.Door01, TaldaLia.Define.DoorNo.Door04}
        Assert.Equal(9, Frame(New PulseOpenDoorRequest(3, Doors), 3, 12)(9))
        Assert.Equal(New Byte() {1, 0}, Slice(Frame(New ChangeAlarmDefenseStateRequest(3, ChangeAlarmDefenseStateRequest.AlarmType.Fire, ChangeAlarmDefenseStateRequest.EnabledOrNot.Disabled), 3, 13), 9, 2))

        Dim G As New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.Relay2) With {.LatchedTime = 258,
            .UnregisteredUser = SetAlarmLevelRequestV2.IsActive.True, .NotAllowedDoor = SetAlarmLevelRequestV2.IsActive.True, .FireAlarmOn = SetAlarmLevelRequestV2.IsActive.True}
        Assert.Equal(New Byte() {2, 1, 2, &H20, 5, 0, 0}, Slice(Frame(New SetAlarmLevelRequestV2(3, G), 3, 18), 9, 7))

        Dim L As New SetAlarmLevelRequest.AlarmLevel With {.Index = SetAlarmLevelRequest.AlarmIndexType.DoorOpenTooLong, .Level = 4, .LatchedTime = 30, .Alarm = SetAlarmLevelRequest.IsActive.Active}
        Assert.Equal(New Byte() {1, 7, 4, 0, 30, 1, 0}, Slice(Frame(New SetAlarmLevelRequest(3, New List(Of SetAlarmLevelRequest.AlarmLevel) From {L}), 3, 18), 9, 7))
    End Sub

    <Fact>
    Public Sub SystemParameters()
        Dim R As New ConfigureSystemParameterRequest(4, ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress) With {.Value = "192.168.1.20"}
        Assert.Equal(New Byte() {3, 192, 168, 1, 20}, Slice(Frame(R, 4, 16), 9, 5))
        R = New ConfigureSystemParameterRequest(4, ConfigureSystemParameterRequest.ParameterType.TitleOnLCD) With {.Value = "Gate"}
        Assert.Equal(New Byte() {18, 71, 97, 116, 101, 0}, Slice(Frame(R, 4, 44), 9, 6))
        Assert.Equal(16, Frame(New GetSystemParameterRequest(4, ConfigureSystemParameterRequest.ParameterType.IPCameraIP), 4, 13)(9))

        Dim W As New SetWebLogonPasswordRequest(4, GetWebLogonPasswordRequest.UserLevel.Administrator) With {.Account = "admin", .Password = "pw"}
        Dim B() As Byte = Frame(W, 4, 94)
        Assert.Equal(1, B(9))
        Assert.Equal(New Byte() {97, 100, 109, 105, 110, 0}, Slice(B, 10, 6))
        Assert.Equal(New Byte() {112, 119, 0}, Slice(B, 57, 3))
    End Sub

    <Fact>
    Public Sub KeepAliveAndSystemInfo()
        Dim B() As Byte = Frame(New KeepAliveCheckRequest(5, TaldaLia.Define.CommandType.KeepAliveCheckV2), 5, 64)
        Dim Clock As New Date(2000 + B(15), B(13), B(14), B(11), B(10), B(9))
        Assert.InRange((Now - Clock).TotalSeconds, -2, 5)
        Assert.Equal(CByte(Clock.DayOfWeek), B(12))
        Assert.Equal(100, B(19))

        Assert.Equal(New Byte() {9, 8, 7, 4, 6, 5, 31}, Slice(Frame(New SetNewTimeAndDateRequest(5, New Date(2031, 6, 5, 7, 8, 9)), 5, 18), 9, 7))
        Assert.Equal(11, Frame(New SystemInfoRequest(5), 5, 11).Length)
        Assert.Equal(11, Frame(New CommonRequest(5, TaldaLia.Define.CommandType.GetSystemInformation), 5, 11).Length)
    End Sub

    <Fact>
    Public Sub Lift()
        Dim Floors(127) As Byte
        Floors(0) = 1 : Floors(2) = 1 : Floors(9) = 1
        Dim B() As Byte = Frame(New SetAccessibleFloorForSpecifiedGroupRequest(6, Floors, 3), 6, 28)
        Assert.Equal(New Byte() {3, 5, 2, 0}, Slice(B, 9, 4))
        Assert.Equal(12, Frame(New RemotePulseOpenOneFloorRequest(6, 12), 6, 12)(9))
        Assert.Equal(1, Frame(New SetLiftUserlistTypeRequest(6, SetLiftUserlistTypeRequest.LiftUserType.WhiteList), 6, 12)(9))
    End Sub
End Class
