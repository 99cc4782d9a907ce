Imports Xunit
Imports Lorrilor

''' <summary>The rules the terminal, door, time set, time zone, holiday and group screens rely on.</summary>
Public Class DataStoreDevicesTests
    Inherits DataStoreStandIn

    <Fact>
    Public Sub Terminal_AddLoadWithFindStrUpdateDelete()
        Dim t As New TaldaLia.Entity.TerminalEntity With {.TerminalID = 5, .Name = "Gate", .IPAddress = "127.0.0.1", .Port = 2000, .DeviceType = TaldaLia.Define.TypeOfDevice.Hanvon, .SerialNo = "S5"}
        Assert.True(Store.AddTerminal(t))
        Store.AddTerminal(New TaldaLia.Entity.TerminalEntity With {.TerminalID = 6, .Name = "Back"})
        Assert.True(Store.IsExistTerminal(t))

        Dim dt As DataTable = Store.LoadTerminal(" AND Terminal.TerminalID=5")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(2000, CInt(dt.Rows(0)("Port")))
        Assert.Equal(CInt(TaldaLia.Define.TypeOfDevice.Hanvon), CInt(dt.Rows(0)("TerminalType")))

        t.Name = "Front gate"
        Assert.True(Store.UpdateTerminal(t))
        Assert.Equal("Front gate", Store.LoadTerminal(" AND Terminal.TerminalID=5").Rows(0)("Name"))
        Assert.True(Store.DeleteTerminal(New List(Of Integer) From {5}))
        Assert.False(Store.IsExistTerminal(t))
        Assert.Equal(1, Store.LoadTerminal("").Rows.Count)
    End Sub

    <Fact>
    Public Sub Door_IDOrTerminalDoorIndexClash_ExceptMe_AndWritableStatus()
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 1, .Name = "Main", .TerminalID = 5, .DoorIndex = 1})
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 2, .Name = "Side", .TerminalID = 5, .DoorIndex = 2})

        Assert.True(Store.IsExistDoorID_or_TIDandDoorIndex(New DBData.DoorEntity With {.DoorID = 1, .TerminalID = 9, .DoorIndex = 1}))
        Assert.True(Store.IsExistDoorID_or_TIDandDoorIndex(New DBData.DoorEntity With {.DoorID = 3, .TerminalID = 5, .DoorIndex = 2}))
        Assert.False(Store.IsExistDoorID_or_TIDandDoorIndex(New DBData.DoorEntity With {.DoorID = 3, .TerminalID = 5, .DoorIndex = 3}))
        ' moving door 2 onto door 1's index clashes; keeping its own does not
        Assert.True(Store.IsExistDoorIndexandTerminalIDExceptDoorID(New DBData.DoorEntity With {.DoorID = 2, .TerminalID = 5, .DoorIndex = 1}))
        Assert.False(Store.IsExistDoorIndexandTerminalIDExceptDoorID(New DBData.DoorEntity With {.DoorID = 2, .TerminalID = 5, .DoorIndex = 2}))

        Store.UpdateDoor(New DBData.DoorEntity With {.DoorID = 2, .Name = "Side door", .TerminalID = 5, .DoorIndex = 3})
        Assert.Equal("Side door", Store.LoadDoorName(5, 3))
        Assert.Equal(String.Empty, Store.LoadDoorName(5, 2))

        ' the door screen writes the live states into the loaded rows
        Dim dt As DataTable = Store.LoadDoor(" AND Door.TerminalID=5")
        Assert.Equal(2, dt.Rows.Count)
        dt.Rows(0)("Status") = "On line"
        dt.Rows(0)("DoorSensorStatus") = "Door closed and locked"

        Store.DeleteDoor(New List(Of Integer) From {1})
        Assert.Equal(1, Store.LoadDoor("").Rows.Count)
    End Sub

    <Fact>
    Public Sub TimeSet_IDOrSpanClash_SpanExceptMe_UpdateDelete()
        Dim day1 As New DateTime(2024, 3, 1)
        Store.AddTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 2, .Name = "Day", .StartTime = day1.AddHours(8), .EndTime = day1.AddHours(17)})
        Store.AddTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 3, .Name = "Night", .StartTime = day1.AddHours(20), .EndTime = day1.AddHours(23)})

        ' the same span picked on another day, with seconds, is the same time set
        Dim other As DateTime = New DateTime(2025, 7, 9, 8, 0, 42)
        Assert.True(Store.IsExistTimeSetIDorTimeSpan(New DBData.TimeSetEntity With {.TimeSetID = 9, .StartTime = other, .EndTime = other.AddHours(9)}))
        Assert.True(Store.IsExistTimeSetIDorTimeSpan(New DBData.TimeSetEntity With {.TimeSetID = 2, .StartTime = other, .EndTime = other.AddHours(1)}))
        Assert.False(Store.IsExistTimeSetIDorTimeSpan(New DBData.TimeSetEntity With {.TimeSetID = 9, .StartTime = other, .EndTime = other.AddHours(1)}))
        Assert.True(Store.IsExistTimeSetID(New DBData.TimeSetEntity With {.TimeSetID = 3}))

        ' a time set keeps its own span; taking another's clashes
        Assert.False(Store.IsExistTimeSetTimeSpanExceptID(New DBData.TimeSetEntity With {.TimeSetID = 2, .StartTime = other, .EndTime = other.AddHours(9)}))
        Assert.True(Store.IsExistTimeSetTimeSpanExceptID(New DBData.TimeSetEntity With {.TimeSetID = 2, .StartTime = day1.AddHours(20), .EndTime = day1.AddHours(23)}))

        Store.UpdateTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 3, .Name = "Evening", .StartTime = day1.AddHours(18), .EndTime = day1.AddHours(22)})
        Dim row As DataRow = Store.LoadTimeSet(" AND TimeSetID=3").Rows(0)
        Assert.Equal("Evening", row("Name"))
        Assert.Equal(18, CDate(row("StartTime")).Hour)

        Store.DeleteTimeSet(New List(Of Integer) From {2, 3})
        Assert.Equal(0, Store.LoadTimeSet(" AND TimeSetID>=2").Rows.Count)
    End Sub

    <Fact>
    Public Sub TimeZone_ZoneDataKept_UpdateAndIDClash()
        Dim zd(127) As Byte
        zd(0) = 2 : zd(16) = 3 : zd(127) = 4
        Store.AddTimeZone(New DBData.TimeZoneEntity With {.TimeZoneID = 5, .Name = "Office", .ZoneData = zd})
        Assert.True(Store.IsExistTimeZoneID(New DBData.TimeZoneEntity With {.TimeZoneID = 5}))
        Assert.False(Store.IsExistTimeZoneID(New DBData.TimeZoneEntity With {.TimeZoneID = 6}))
        Assert.Equal(zd, CType(Store.LoadTimeZone(" AND TimeZoneID=5").Rows(0)("ZoneData"), Byte()))

        zd(0) = 7
        Store.UpdateTimeZone(New DBData.TimeZoneEntity With {.TimeZoneID = 5, .Name = "Office 2", .ZoneData = zd})
        Dim row As DataRow = Store.LoadTimeZone(" AND TimeZoneID=5").Rows(0)
        Assert.Equal("Office 2", row("Name"))
        Assert.Equal(7, CType(row("ZoneData"), Byte())(0))
        Store.DeleteTimeZone(New List(Of Integer) From {5})
        Assert.Equal(0, Store.LoadTimeZone(" AND TimeZoneID=5").Rows.Count)
    End Sub

    <Fact>
    Public Sub Holiday_IDOrDateClash_DateExceptMe_AndTerminalListSkipsKnown()
        Store.AddHoliday(New DBData.HolidayEntity With {.HolidayID = 1, .Name = "New year", .Month = 1, .Day = 1})
        Assert.True(Store.IsExistHolidayIDOrDatetime(New DBData.HolidayEntity With {.HolidayID = 1, .Month = 5, .Day = 1}))
        Assert.True(Store.IsExistHolidayIDOrDatetime(New DBData.HolidayEntity With {.HolidayID = 2, .Month = 1, .Day = 1}))
        Assert.False(Store.IsExistHolidayDatetimeExceptID(New DBData.HolidayEntity With {.HolidayID = 1, .Month = 1, .Day = 1}))
        Assert.True(Store.IsExistHolidayDatetimeExceptID(New DBData.HolidayEntity With {.HolidayID = 2, .Month = 1, .Day = 1}))

        ' holidays read from a terminal: the known date is skipped, the new one added
        Dim fromTerminal As New List(Of TaldaLia.IEntity) From {
            New TaldaLia.Entity.HolidayEntity With {.Index = 3, .Month = 1, .Day = 1},
            New TaldaLia.Entity.HolidayEntity With {.Index = 4, .Month = 12, .Day = 25}}
        Assert.Equal(1, Store.AddHoliday(fromTerminal))

        Dim dt As DataTable = Store.LoadHoliday("")
        Assert.Equal(2, dt.Rows.Count)
        ' the holiday screen writes the month and day text into the Holiday column
        dt.Rows(1)("Holiday") = "12\25"
        Assert.Equal(25, CInt(dt.Rows(1)("Day")))

        Store.UpdateHoliday(New DBData.HolidayEntity With {.HolidayID = 4, .Name = "Christmas", .Month = 12, .Day = 26})
        Assert.Equal(26, CInt(Store.LoadHoliday(" AND HolidayID=4").Rows(0)("Day")))
        Store.DeleteHoliday(New List(Of Integer) From {1})
        Assert.Equal(1, Store.LoadHoliday("").Rows.Count)
    End Sub

    <Fact>
    Public Sub Group_AccessionSavedReplacedAndDetailOfOpenDoors()
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 1, .Name = "Main", .TerminalID = 5, .DoorIndex = 1})
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 2, .Name = "Store", .TerminalID = 5, .DoorIndex = 2})
        Dim g As New DBData.GroupEntity With {.GroupID = 3, .Name = "Staff"}
        g.AccessionList.Add(New DBData.GroupEntity.GroupAccession With {.DoorID = 1, .Accessible = True, .TimeZoneID = 1})
        g.AccessionList.Add(New DBData.GroupEntity.GroupAccession With {.DoorID = 2, .Accessible = False, .TimeZoneID = 4})
        Store.AddGroup(g)
        Assert.True(Store.IsExistGroupID(g))
        Assert.Equal("Staff", Store.LoadGroup(" AND [Group].GroupID=3").Rows(0)("Name"))
        Assert.Equal(2, Store.LoadGroupAccession(3).Rows.Count)

        ' the detail lists only the doors the group opens, with a name and a writable zone text
        Dim detail As DataTable = Store.LoadGroupAccessionDetail(New List(Of Integer) From {3, 4})
        Assert.Equal(1, detail.Rows.Count)
        Assert.Equal("Main", detail.Rows(0)("Name"))
        detail.Rows(0)("TimeZoneIDName") = "[1]:Always"

        ' an update replaces the accession list
        g.Name = "Staff B"
        g.AccessionList.Clear()
        g.AccessionList.Add(New DBData.GroupEntity.GroupAccession With {.DoorID = 2, .Accessible = True, .TimeZoneID = 4})
        Store.UpdateGroup(g)
        Dim acc As DataTable = Store.LoadGroupAccession(3, True)
        Assert.Equal(1, acc.Rows.Count)
        Assert.Equal("Store", acc.Rows(0)("Name"))
        Assert.Equal(4, CInt(acc.Rows(0)("TimeZoneID")))

        Store.DeleteGroup(New List(Of Integer) From {3})
        Assert.False(Store.IsExistGroupID(g))
        Assert.Equal(0, Store.LoadGroupAccession(3).Rows.Count)
    End Sub
End Class
