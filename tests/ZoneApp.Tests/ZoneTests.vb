Imports TaldaLia.Entity
Imports Xunit
Imports ZoneApp

Public Class ZoneTests
    Implements IClassFixture(Of ZoneDatabase)

    Private ReadOnly Db As ZoneDatabase
    Private ReadOnly Day As DateTime = ZoneDatabase.Day

    Public Sub New(ByVal Db As ZoneDatabase)
        Me.Db = Db
    End Sub

    Private Shared Function Column(ByVal dt As DataTable, ByVal Name As String) As String
        Return String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r(Name).ToString))
    End Function

    <Fact>
    Public Sub ZoneWithItsDoors_IsLoadedBack_ModifiedAndDeleted()
        Dim En As New DBEntity.ZoneEntity With {.ZoneName = "Lab", .Note = "2F"}
        En.DoorIDList.AddRange({2, 3})
        DBStore.SaveZone(En)
        Dim Row As DataRow = DBStore.LoadZone().Select("ZoneID=" & En.ZoneID)(0)
        Assert.Equal("Lab", Row("ZoneName"))
        Assert.Equal("2F", Row("Note"))
        Assert.Equal("North Out,South", Column(DBStore.LoadZoneDoor(En.ZoneID), "Name"))
        Assert.Equal("North,Lab", Column(DBStore.LoadZoneOfDoor(2), "ZoneName"))

        ' modifying replaces the doors; deleting takes the zone and its doors
        En.ZoneName = "Lab2"
        En.DoorIDList.Remove(2)
        DBStore.SaveZone(En)
        Assert.Equal("3", Column(DBStore.LoadZoneDoor(En.ZoneID), "DoorID"))
        Assert.Equal("Lab2", DBStore.LoadZone().Select("ZoneID=" & En.ZoneID)(0)("ZoneName"))
        DBStore.DeleteZone(En.ZoneID)
        Assert.Empty(DBStore.LoadZone().Select("ZoneID=" & En.ZoneID))
        Assert.Equal(0, DBStore.LoadZoneDoor(En.ZoneID).Rows.Count)
        Assert.Equal("North", Column(DBStore.LoadZoneOfDoor(2), "ZoneName"))
    End Sub

    <Fact>
    Public Sub InOutDetail_Count_AndAlarm()
        Dim Detail As DataTable = DBStore.LoadZoneLog(Db.ZoneID, Day, Day.AddDays(1), False)
        Assert.Equal("E1,E2,E2,E3,E1,E1,E1,E2,E3", Column(Detail, "EmployeeID"))
        Assert.Equal("North In", Detail.Rows(0)("DoorName"))
        Assert.Equal("Ann", Detail.Rows(0)("Name"))
        Assert.Equal(Day.AddHours(8), CDate(Detail.Rows(0)("DateTime")))

        Dim Count As DBEntity.InOutCountEntity = DBStore.GetInOutCount(Db.ZoneID, Day, Day.AddDays(1))
        Assert.Equal(3, Count.NormalCount)
        Assert.Equal(1, Count.CurrentInCount)
        Assert.Equal(1, Count.ManyInCount)
        Assert.Equal(1, Count.ManyOutCount)

        Dim Alarm As DataTable = DBStore.LoadZoneLog(Db.ZoneID, Day, Day.AddDays(1), True)
        Assert.Equal("E4", Column(Alarm, "EmployeeID"))
        Assert.Equal(6, CInt(Alarm.Rows(0)("EventID")))
    End Sub

    <Fact>
    Public Sub CurrentInZone_HaveRecord_AndNoRecord()
        Assert.Equal("E3", Column(DBStore.LoadCurrentInZone(Db.ZoneID, Day.AddDays(1)), "EmployeeID"))
        Assert.Equal(Day.AddHours(12), CDate(DBStore.LoadCurrentInZone(Db.ZoneID, Day.AddDays(1)).Rows(0)("InTime")))
        ' at 09:15 the entries of both days count: E1 and E2 are in, E3's exit left it out
        Dim At915 As DataTable = DBStore.LoadCurrentInZone(Db.ZoneID, Day.AddHours(9).AddMinutes(15))
        Assert.Equal("E1,E2", Column(At915, "EmployeeID"))

        Dim Have As DataTable = DBStore.LoadHaveRecordInZone(Db.ZoneID, Day, Day.AddDays(1))
        Assert.Equal("E1,E2,E3", Column(Have, "EmployeeID"))
        Assert.Equal("4,3,2", Column(Have, "RecordCount"))
        Assert.Equal("E4", Column(DBStore.LoadNoRecordInZone(Db.ZoneID, Day, Day.AddDays(1)), "EmployeeID"))
    End Sub

    <Fact>
    Public Sub StayTime_DetailAndSum()
        Dim Detail As DataTable = DBStore.LoadStayTimeDetail(Db.ZoneID, Day, Day.AddDays(1))
        Assert.Equal("E1,E1,E2", Column(Detail, "EmployeeID"))
        Assert.Equal("90,45,180", Column(Detail, "StayMinutes"))
        Assert.Equal(Day.AddHours(8).AddMinutes(20), CDate(Detail.Rows(2)("InTime")))

        Dim Sum As DataTable = DBStore.LoadStayTimeSum(Db.ZoneID, Day, Day.AddDays(1))
        Assert.Equal("E1,E2", Column(Sum, "EmployeeID"))
        Assert.Equal("2,1", Column(Sum, "StayCount"))
        Assert.Equal("135,180", Column(Sum, "StayMinutes"))
    End Sub

    <Fact>
    Public Sub RealtimeLog_ThatMovesSomeone_RaisesZoneStatusChanged()
        Dim Raised As New List(Of String)
        Dim Handler As Tools.OnZoneStatusChangedEventHandler = Sub(ZoneID, ZoneName, En, IsIn) Raised.Add(ZoneName & ":" & En.EmployeeID & ":" & IsIn)
        AddHandler Tools.OnZoneStatusChanged, Handler
        Try
            Pub.ini.DoIni()
            ' the way the server link hands realtime logs to the client: E3 (in since 12:00) leaves,
            ' E1 (out) leaves again, E4 enters
            For Each En As DoorLogEntity In {
                    New DoorLogEntity With {.EmployeeID = "E3", .TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door02, .EntryDate = Day.AddHours(13), .InOutIndicationInt32 = 2},
                    New DoorLogEntity With {.EmployeeID = "E1", .TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door02, .EntryDate = Day.AddHours(13), .InOutIndicationInt32 = 2},
                    New DoorLogEntity With {.EmployeeID = "E4", .TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door01, .EntryDate = Day.AddHours(13), .InOutIndicationInt32 = 1}}
                TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(En)
            Next
            Assert.Equal("North:E3:False,North:E4:True", String.Join(",", Raised))
        Finally
            RemoveHandler Tools.OnZoneStatusChanged, Handler
        End Try
    End Sub
End Class
