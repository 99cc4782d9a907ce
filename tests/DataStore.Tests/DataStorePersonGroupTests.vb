Imports Xunit
Imports Lorrilor

''' <summary>Departments, titles, person groups, lift floors, card history and auto registration.</summary>
Public Class DataStorePersonGroupTests
    Inherits DataStoreStandIn

    Private Shared Function Names(ByVal dt As DataTable, ByVal column As String) As String()
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(column))).ToArray()
    End Function

    <Fact>
    Public Sub Department_RenameAndDeleteTakeTheSubDepartments()
        Store.AddDepartment("Sales")
        Store.AddDepartment("Sales\East")
        Store.AddDepartment("Salesforce")
        Assert.True(Store.IsExistDepartment("Sales\East"))
        Store.AddPerson(New DBData.PersonEntity With {.EmployeeID = "E1", .Department = "Sales\East"})

        Store.UpdateDepartment("Sales", "Trade")
        Assert.Equal({"Trade", "Trade\East", "Salesforce"}, Names(Store.LoadDepartment(""), "Department"))
        Assert.Equal("Trade\East", Store.GetPerson_OnePersonEntity("E1").Department)

        Dim east As Integer = CInt(Store.LoadDepartment(" AND Department='Trade\East'").Rows(0)("DepartmentID"))
        Store.UpdateDepartment(New Dictionary(Of Integer, Integer) From {{east, 3}})
        Assert.Equal(3, CInt(Store.LoadDepartment(" AND Department='Trade\East'").Rows(0)("GroupID")))

        Assert.Equal(2, Store.DeleteDepartment("Trade"))
        Assert.Equal({"Salesforce"}, Names(Store.LoadDepartment(""), "Department"))
    End Sub

    <Fact>
    Public Sub Title_AddRenameGroupAndDelete()
        Store.AddTitle("Clerk", 0)
        Store.AddTitle("Boss", 2)
        Store.AddPerson(New DBData.PersonEntity With {.EmployeeID = "E1", .Title = "Clerk"})
        Dim clerk As Integer = CInt(Store.LoadTitle(" AND Title='Clerk'").Rows(0)("TitleID"))
        Store.UpdateTitle(clerk, "Officer")
        Store.UpdateTitle(New Dictionary(Of Integer, Integer) From {{clerk, 4}})
        Assert.True(Store.IsExistTitle("Officer"))
        Assert.Equal("Officer", Store.GetPerson_OnePersonEntity("E1").Title)
        Assert.Equal(4, CInt(Store.LoadTitle(" AND Title='Officer'").Rows(0)("GroupID")))
        Store.DeleteTitle(clerk)
        Assert.Equal({"Boss"}, Names(Store.LoadTitle(""), "Title"))
        Store.DeleteTitle()
        Assert.Empty(Store.LoadTitle("").Rows)
    End Sub

    <Fact>
    Public Sub PersonGroup_TerminalsAndMembers()
        Sql("INSERT INTO Terminal (TerminalID, Name) VALUES (1, 'Gate') INSERT INTO Terminal (TerminalID, Name) VALUES (2, 'Lift')")
        For Each e As String In {"E1", "E2", "E3"}
            Store.AddPerson(New DBData.PersonEntity With {.EmployeeID = e})
        Next
        Dim g As New DBData.PersonGroup With {.GroupName = "Night", .TidList = New List(Of Integer) From {2, 1}, .EmpList = New List(Of String) From {"E1", "E2"}}
        Store.AddPersonGroup(g)
        Assert.True(g.GroupID > 0)
        Assert.Equal({"Night"}, Names(Store.LoadPersonGroup(""), "GroupName"))
        Assert.Equal({"Gate", "Lift"}, Names(Store.LoadPersonGroupTerminalByGroupID(g.GroupID), "Name"))
        Assert.Equal({1, 2}, Store.GetPersonGroupTerminalListByEmployeeID("E2").ToArray())
        Assert.Empty(Store.GetPersonGroupTerminalListByEmployeeID("E3"))

        g.TidList = New List(Of Integer) From {2}
        g.EmpList = New List(Of String) From {"E2"}
        Store.ModifyPersonGroup(g)
        Assert.Equal({2}, Store.GetPersonGroupTerminalListByGroupID(g.GroupID).ToArray())
        Assert.Empty(Store.GetPersonGroupTerminalListByEmployeeID("E1"))
        Store.ImportExportPersonGroupPersons(g, New List(Of String) From {"E3"}, True)
        Store.ImportExportPersonGroupPersons(g, New List(Of String) From {"E2"}, False)
        Assert.Equal(g.GroupID, Store.GetPerson_OnePersonEntity("E3").PersonGroupID)
        Assert.Equal(0, Store.GetPerson_OnePersonEntity("E2").PersonGroupID)

        Store.DeletePersonGroup(g)
        Assert.Empty(Store.LoadPersonGroup("").Rows)
        Assert.Equal(0, Store.GetPerson_OnePersonEntity("E3").PersonGroupID)
    End Sub

    <Fact>
    Public Sub FloorData_OfGroupsAndPersons()
        Sql("INSERT INTO [Group] (GroupID, Name) VALUES (5, 'Lift group')")
        Assert.Empty(Store.GetFloorAccession(5))
        Store.UpdateFloorAccession(New DBData.GroupEntity With {.GroupID = 5, .FloorData = New Byte() {1, 0, 1}})
        Assert.Equal(New Byte() {1, 0, 1}, Store.GetFloorAccession(5))

        Dim both As New List(Of String) From {"E1", "E2"}
        Assert.Equal(2, Store.UpdatePersonFloorDataBatch(both, New Byte() {0, 1}))
        Assert.Equal(2, Store.UpdatePersonFloorDataBatch(both, New Byte() {1, 1}))
        Assert.Equal(New Byte() {1, 1}, Store.GetPersonFloorData("E2"))
        Store.DeletePersonFloorData(New List(Of String) From {"E1"})
        Assert.Null(Store.GetPersonFloorData("E1"))
        Assert.NotNull(Store.GetPersonFloorData("E2"))
    End Sub

    <Fact>
    Public Sub CardHistory_AddAndLoadPagesWithAFindString()
        For i As Integer = 1 To 3
            Store.AddCardHistory(New DBData.CardHistoryEntity With {.UserID = CStr(i), .EmployeeID = "E" & i, .Name = If(i = 2, "Bob", "Ann"),
                                 .EventDate = New DateTime(2024, 1, i), .Note = "Name changed"})
        Next
        Dim total As Integer
        Dim page As DataTable = Store.LoadCardHistoryPage(2, 1, " AND Name LIKE '%Ann%'", total, "")
        Assert.Equal(2, total)
        Assert.Equal("E3", Assert.Single(page.Rows.Cast(Of DataRow))("EmployeeID"))
        Assert.Equal(3L, CLng(page.Rows(0)("UserID")))
    End Sub

    <Fact>
    Public Sub AutoRegisterUser_StagedRowsByAction()
        Sql("INSERT INTO AutoRegUser (Action, EmployeeID, Name) VALUES (1, 'E1', 'Ann')" &
            " INSERT INTO AutoRegUser (Action, EmployeeID) VALUES (2, 'E2')" &
            " INSERT INTO AutoRegUser (Action, EmployeeID, CardNo) VALUES (3, 'E3', '33')" &
            " INSERT INTO AutoRegUser (Action, EmployeeID) VALUES (4, 'E4')")
        Dim addOrModify As DataTable = Store.LoadAutoRegisterUserAddOrModify()
        Assert.Equal({"E1", "E3"}, Names(addOrModify, "EmployeeID"))
        ' the screens read the strings straight into strings
        Assert.Equal("", addOrModify.Rows(0)("CardNo"))
        Assert.Equal({"E2", "E4"}, Names(Store.LoadAutoRegisterUserDelete(), "EmployeeID"))

        Dim id As Long = CLng(addOrModify.Rows(0)("ID"))
        Store.UpdateAutoRegisterUserNote(id, "Skipped")
        Store.UpdateAutoRegisterUserAddToModify()
        Dim first As DataRow = Store.LoadAutoRegisterUserAll().Rows(0)
        Assert.Equal("Skipped", first("Note"))
        Assert.Equal(3, CInt(first("Action")))

        Store.UpdateAutoRegisterUserNoteAll("Terminal offline")
        Assert.Equal(1, Store.DeleteAutoRegisterUser(New List(Of Long) From {id}))
        Assert.Equal({"Terminal offline", "Terminal offline", "Terminal offline"}, Names(Store.LoadAutoRegisterUserAll(), "Note"))
    End Sub
End Class
