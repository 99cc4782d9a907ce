Imports Xunit
Imports Lorrilor
Imports TaldaLia

''' <summary>The rules the entry-log, error-log and system-log reports rely on.</summary>
Public Class DataStoreLogsTests
    Inherits DataStoreStandIn

    Private Shared Function Log(ByVal EmployeeID As String, ByVal UserID As UInteger, ByVal DoorNo As Integer, ByVal At As DateTime, Optional ByVal EventCode As Integer = 0) As Entity.DoorLogEntity
        Return New Entity.DoorLogEntity With {.EmployeeID = EmployeeID, .UserID = UserID, .CardNo = CStr(UserID * 100), .DoorNo = CType(DoorNo, Define.DoorNo), .EntryDate = At, .LogIndex = At.Minute, .EventAlarmCodeInt32 = EventCode}
    End Function

    Private Sub SaveLogs(ByVal ParamArray Logs() As Entity.DoorLogEntity)
        Dim Ea As New Service.ExecuteArgz(String.Empty, Nothing) With {.EntityList = New List(Of IEntity)(Logs)}
        Ea.TerminalID = 5
        Store.SaveDoorLog(Ea)
    End Sub

    Private Sub AddPerson(ByVal EmployeeID As String, ByVal UserID As Long)
        Store.AddPerson(New DBData.PersonEntity With {.EmployeeID = EmployeeID, .UserID = UserID, .Name = "Name " & EmployeeID, .Department = "Sales", .WorkStatus = "1", .UserEnabled = True})
    End Sub

    <Fact>
    Public Sub DoorLog_SavedWithThePersonAndPagedWithTheTotal()
        AddPerson("E1", 1)
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 1, .Name = "Main", .TerminalID = 5, .DoorIndex = 1})
        Store.AddTerminal(New TaldaLia.Entity.TerminalEntity With {.TerminalID = 5, .Name = "Gate"})
        Dim d As New DateTime(2024, 3, 1, 8, 0, 0)
        SaveLogs(Log("E1", 1, 1, d), Log("E1", 1, 1, d.AddMinutes(1)), Log("E1", 1, 2, d.AddMinutes(2)), Log("", 9, 1, d.AddMinutes(3), 5), Log("E1", 1, 1, d.AddMinutes(4)))
        ' a later download brings logs already stored again: they are not stored twice
        SaveLogs(Log("E1", 1, 1, d), Log("E1", 1, 1, d.AddMinutes(4)))

        Dim total As Integer
        Dim page1 As DataTable = Store.LoadDoorlogPage(1, 2, " AND DoorLog.TerminalID=5 And DoorLog.DoorNo=1", total, "")
        Assert.Equal(4, total)
        Assert.Equal(2, page1.Rows.Count)
        ' newest first, joined with the person and the door
        Assert.Equal(d.AddMinutes(4), CDate(page1.Rows(0)("DateTime")))
        Assert.Equal("Name E1", page1.Rows(0)("Name"))
        Assert.Equal("Main", page1.Rows(0)("DoorName"))
        Assert.Equal("Gate", page1.Rows(0)("TerminalName"))
        Assert.Equal(d.AddMinutes(4), page1.Rows(0)("Date"))
        Assert.Equal(d.AddMinutes(4), page1.Rows(0)("Time"))
        Dim page2 As DataTable = Store.LoadDoorlogPage(2, 2, " AND DoorLog.TerminalID=5 And DoorLog.DoorNo=1", total, "")
        Assert.Equal(2, page2.Rows.Count)
        Assert.Equal(d, CDate(page2.Rows(1)("DateTime")))
        Assert.Equal(1, Store.LoadDoorLog(" AND DoorLog.EventID=5").Rows.Count)

        Dim ids As New List(Of Long) From {CLng(page1.Rows(0)("ID"))}
        Assert.True(Store.MarkDoorlogAsExported(ids))
        Assert.Equal(1, Store.LoadDoorLog(" AND DoorLog.IsExported=1").Rows.Count)
        Store.DeleteDoorLog(New List(Of ULong) From {CULng(page1.Rows(0)("ID"))})
        Assert.Equal(4, Store.LoadDoorLog("").Rows.Count)
        Assert.True(Store.DeleteAllDoorlog())
        Assert.Equal(0, Store.LoadDoorLog("").Rows.Count)
        ' a face terminal's logs all carry log index 0: two persons in the same second are two logs
        SaveLogs(Log("E1", 1, 1, d), Log("E2", 2, 1, d))
        Assert.Equal(2, Store.LoadDoorLog("").Rows.Count)
    End Sub

    <Fact>
    Public Sub FirstAndLast_PerPersonPerDay_AndPerDoorPerDay()
        AddPerson("E1", 1)
        AddPerson("E2", 2)
        Dim d As New DateTime(2024, 3, 1, 8, 0, 0)
        SaveLogs(Log("E1", 1, 1, d.AddHours(9)), Log("E1", 1, 2, d), Log("E1", 1, 1, d.AddHours(4)),
                 Log("E2", 2, 1, d.AddMinutes(30)),
                 Log("E1", 1, 1, d.AddDays(1)), Log("", 9, 1, d.AddHours(1), 5), Log("", 8, 1, d.AddHours(2)))

        Dim u As DataTable = Store.LoadUser_LogFirstAndLast("")
        ' E1 on day 1: the 08:00 and 17:00 records, not the one between; E2 and E1's day 2 once each
        Dim e1day1 = u.Select("EmployeeID='E1' AND NewDate='2024-03-01'").Select(Function(r) CDate(r("DateTime"))).OrderBy(Function(x) x).ToList()
        Assert.Equal(New List(Of DateTime) From {d, d.AddHours(9)}, e1day1)
        Assert.Equal(1, u.Select("EmployeeID='E2'").Length)
        Assert.Equal(1, u.Select("EmployeeID='E1' AND NewDate='2024-03-02'").Length)
        Assert.Equal("Name E1", u.Select("EmployeeID='E1'")(0)("Name"))
        ' logs of no person (unknown card, door alarm) are not in the per-person report
        Assert.Empty(u.Select("EmployeeID=''"))

        Dim dr As DataTable = Store.LoadDoor_LogFirstAndLast(" AND DoorLog.[DateTime] < '2024-03-02'")
        ' door 1 on day 1: 08:30 (E2) first and 17:00 (E1) last; door 2 its one record
        Dim door1 = dr.Select("DoorNo=1").Select(Function(r) CDate(r("DateTime"))).OrderBy(Function(x) x).ToList()
        Assert.Equal(New List(Of DateTime) From {d.AddMinutes(30), d.AddHours(9)}, door1)
        Assert.Equal(1, dr.Select("DoorNo=2").Length)
    End Sub

    <Fact>
    Public Sub ErrorLog_PagedReviseAndDelete()
        Sql("INSERT INTO ErrorDoorLog (TerminalID,DoorNo,[DateTime],LogIndex,UserID,EmployeeID,CardNo,EventID,InOutIndication,VerificationSource,FKeyID,LogArrivalDateTime) VALUES (5,1,'2000-01-01 00:00:00',1,1,'E1','100',0,0,0,0,'2024-03-01 08:00:00')")
        Sql("INSERT INTO ErrorDoorLog (TerminalID,DoorNo,[DateTime],LogIndex,UserID,EmployeeID,CardNo,EventID,InOutIndication,VerificationSource,FKeyID,LogArrivalDateTime) VALUES (5,2,'2000-01-01 00:00:00',2,1,'E1','100',0,0,0,0,'2024-03-02 08:00:00')")
        Dim total As Integer
        Dim dt As DataTable = Store.LoadErrorlogPage(1, 10, " AND ErrorDoorLog.TerminalID=5 And ErrorDoorLog.DoorNo=1", total, "")
        Assert.Equal(1, total)
        Dim id As Long = CLng(dt.Rows(0)("ID"))
        ' the report offers the whole time of the Date cell for revising
        Assert.Equal("2000-01-01 00:00:00", dt.Rows(0)("Date"))

        Store.ReviseErrorlog(id, New DateTime(2024, 2, 29, 7, 59, 0))
        dt = Store.LoadErrorlogPage(1, 10, "", total, "")
        Assert.Equal(2, total)
        Assert.Equal(New DateTime(2024, 2, 29, 7, 59, 0), CDate(dt.Select("ID=" & id)(0)("DateTime")))
        Store.DeleteErrorLog(New List(Of Long) From {id})
        Store.LoadErrorlogPage(1, 10, "", total, "")
        Assert.Equal(1, total)
    End Sub

    <Fact>
    Public Sub SystemLog_PagesNewestFirst_AndDelete()
        For i As Integer = 1 To 3
            Sql("INSERT INTO SystemLog ([DateTime],UserName,Action,Detail) VALUES ('2024-03-0" & i & " 08:00:00','system','Logon','" & i & "')")
        Next
        Dim total As Integer
        Dim dt As DataTable = Store.LoadSystemLogPage(2, 2, " AND UserName='system'", total, "")
        Assert.Equal(3, total)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("1", dt.Rows(0)("Detail"))
        Store.DeleteSystemLog(New List(Of Integer) From {CInt(dt.Rows(0)("ID"))})
        Assert.Equal(2, Store.LoadSystemLog("").Rows.Count)
    End Sub
End Class
