Imports Xunit
Imports Lorrilor

''' <summary>The rules logon, the operator and role screens, function keys and maps rely on.</summary>
Public Class DataStoreOperatorsTests
    Inherits DataStoreStandIn

    <Fact>
    Public Sub Users_NameAndEncryptedPasswordMatch_AndPasswordChange()
        ' the schema's default operator logs on with an empty password
        Assert.True(Store.IsUserNamePasswordMatch("system", Pub.Encrypt.EncryptString("")))

        Store.AddUser(New DBData.UserEntity With {.UserName = "ann", .NickName = "Ann", .Password = Pub.Encrypt.EncryptString("secret"), .RoleID = 1})
        Assert.True(Store.IsExistUserName("ann"))
        Assert.True(Store.IsUserNamePasswordMatch("ann", Pub.Encrypt.EncryptString("secret")))
        Assert.False(Store.IsUserNamePasswordMatch("ann", Pub.Encrypt.EncryptString("Secret")))
        Assert.False(Store.IsUserNamePasswordMatch("bob", Pub.Encrypt.EncryptString("secret")))

        Store.UpdateUserPasswordByUserName("ann", Pub.Encrypt.EncryptString("new"))
        Assert.True(Store.IsUserNamePasswordMatch("ann", Pub.Encrypt.EncryptString("new")))
        ' the operator list shows the role's name and the stored password the edit dialog decrypts
        Dim row As DataRow = Store.LoadUsers().Select("UserName='ann'")(0)
        Assert.Equal("Administrator", row("RoleName"))
        Assert.Equal("new", Pub.Encrypt.DeEncryptString(CStr(row("Password"))))
        Assert.Equal(1, Store.LoadUserByUserName("ann").RoleID)
        Assert.Null(Store.LoadUserByUserName("bob"))

        Store.DeleteUser(New List(Of String) From {"ann"})
        Assert.False(Store.IsExistUserName("ann"))
    End Sub

    <Fact>
    Public Sub Roles_AccessionReadBack_UpdateReplaces_AndLimits()
        Dim r As New DBData.RoleEntity With {.RoleID = 7, .RoleName = "Guard", .IsTerminalEnabled = True}
        r.TerminalList.AddRange({5, 6})
        r.AccessionList.Add(New DBData.RoleEntity.RoleAccession With {.ModuleID = 101, .Accession = 1 + 2})
        r.AccessionList.Add(New DBData.RoleEntity.RoleAccession With {.ModuleID = 102, .Accession = 1})
        Store.AddRole(r)
        Assert.True(Store.IsExistRoleID(7))

        ' Para finds a module's rights by RoleID and ModuleID
        Dim acc As DataTable = Store.LoadRolesAccessionByRoleID(7)
        acc.PrimaryKey = {acc.Columns("RoleID"), acc.Columns("ModuleID")}
        Assert.Equal(3, CInt(acc.Rows.Find(New Object() {7, 101})("Accession")))

        r.AccessionList.RemoveAt(0)
        r.RoleName = "Night guard"
        Store.UpdateRole(r)
        Dim back As DBData.RoleEntity = Store.Get_RoleEntityByID(7)
        Assert.Equal("Night guard", back.RoleName)
        Assert.Single(back.AccessionList)
        Assert.Equal(102, back.AccessionList(0).ModuleID)
        Assert.True(back.IsTerminalEnabled)
        Assert.Equal(New List(Of Integer) From {5, 6}, back.TerminalList)
        ' the system account's role 0 is stored nowhere and limits nothing
        Assert.False(Store.Get_RoleEntityByID(0).IsTerminalEnabled)

        Store.DeleteRole(New List(Of Integer) From {7})
        Assert.False(Store.IsExistRoleID(7))
        Assert.Equal(0, Store.LoadRolesAccessionByRoleID(7).Rows.Count)
    End Sub

    <Fact>
    Public Sub OperatorWithLimits_SeesOnlyItsTerminalsLogsAndItsDepartmentsPersons()
        Dim r As New DBData.RoleEntity With {.RoleID = 8, .RoleName = "Site", .IsTerminalEnabled = True, .IsDepartmentEnabled = True, .DepartmentName = "Sales"}
        For Each dep As String In {"Sales", "Sales\East", "Salesman", "Works"}
            Store.AddPerson(New DBData.PersonEntity With {.EmployeeID = dep, .Department = dep})
        Next
        r.TerminalList.Add(6)
        Store.AddRole(r)
        Store.AddUser(New DBData.UserEntity With {.UserName = "site", .Password = "", .RoleID = 8})
        For Each tid As Integer In {5, 6}
            Dim Ea As New TaldaLia.Service.ExecuteArgz(String.Empty, Nothing) With {.EntityList = New List(Of TaldaLia.IEntity) From {New TaldaLia.Entity.DoorLogEntity With {.EntryDate = New DateTime(2024, 3, 1)}}}
            Ea.TerminalID = tid
            Store.SaveDoorLog(Ea)
        Next
        Pub.Func.UserName = "site"
        Try
            Assert.Equal(2, Store.ini_Dep_Ter_FindStr())
            Dim dt As DataTable = Store.LoadDoorLog("")
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(6, CInt(dt.Rows(0)("TerminalID")))
            Dim total As Integer
            dt = Store.LoadPersonPage(1, 10, "", total, "")
            Assert.Equal({"Sales", "Sales\East"}, dt.Rows.Cast(Of DataRow).Select(Function(x) CStr(x("EmployeeID"))).ToArray())
        Finally
            Pub.Func.UserName = String.Empty
        End Try
    End Sub

    <Fact>
    Public Sub FunctionKey_AddReplacesTheDefinition_AndTriggers()
        Store.AddFunctionKey(106, "Open door")
        Assert.True(Store.IsExistFunctionKeyDefinition(106))
        ' the modify dialog saves through AddFunctionKey again
        Store.AddFunctionKey(106, "Lunch")
        Dim dt As DataTable = Store.LoadFunctionKey("")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Lunch", dt.Rows(0)("FKeyDescription"))
        ' the screen writes the key's display name into the rows
        dt.Rows(0)("FKeyName") = "F2+5"
        Store.DeleteFunctionKey(106, "F2+5")
        Assert.False(Store.IsExistFunctionKeyDefinition(106))

        Dim t As New DBData.FunctionKeyTriggerEntity With {.FKeyID = 2, .FKeyName = "F1+1", .StartTime = New DateTime(2024, 1, 1, 12, 0, 0), .EndTime = New DateTime(2024, 1, 1, 13, 0, 0), .Note = "Lunch"}
        Store.AddFunctionKeyTrigger(t)
        Assert.True(Store.IsExistFunctionKeyTriggerID(2))
        t.Note = "Break"
        Store.ModifyFunctionKeyTrigger(t)
        Assert.Equal("Break", Store.LoadFunctionKeyTrigger("").Rows(0)("Note"))
        Store.DeleteFunctionKeyTrigger(2, "F1+1")
        Assert.False(Store.IsExistFunctionKeyTriggerID(2))
    End Sub

    <Fact>
    Public Sub Map_PointsReplacedPhotoKept_AndEventColours()
        Dim pts As New List(Of DBData.MapPointEntity) From {New DBData.MapPointEntity With {.DoorID = 1, .X = 10, .Y = 20}}
        Dim id As Integer = Store.AddMap(New DBData.MapEntity With {.Name = "Floor 1", .Photo = New Byte() {9, 8, 7}}, pts)
        Assert.Equal(1, Store.LoadMapPoint(" AND MapID=" & id).Rows.Count)

        pts = New List(Of DBData.MapPointEntity) From {New DBData.MapPointEntity With {.DoorID = 2, .X = 1, .Y = 2}, New DBData.MapPointEntity With {.DoorID = 3, .X = 3, .Y = 4}}
        Store.UpdateMap(New DBData.MapEntity With {.MapID = id, .Name = "Floor one"}, pts)
        Dim map As DataRow = Store.LoadMap("").Rows(0)
        Assert.Equal("Floor one", map("Name"))
        Assert.Equal(New Byte() {9, 8, 7}, CType(map("Photo"), Byte()))
        Assert.Equal(2, Store.LoadMapPoint(" AND MapID=" & id).Rows.Count)
        Store.DeleteMap(id)
        Assert.Equal(0, Store.LoadMapPoint("").Rows.Count)

        Store.UpdateRealtimeImageEventColor(New Dictionary(Of Integer, Integer) From {{3, -65536}, {4, -16776961}})
        Store.UpdateRealtimeImageEventColor(New Dictionary(Of Integer, Integer) From {{3, -256}})
        Dim colours As Dictionary(Of Integer, Integer) = Store.LoadRealtimeImageEventColor()
        Assert.Equal(-256, colours(3))
        Assert.Equal(-16776961, colours(4))
    End Sub

    <Fact>
    Public Sub WholeDatabase_BackupThenRestoreBringsTheDataBack()
        Store.AddHoliday(New DBData.HolidayEntity With {.HolidayID = 1, .Name = "Kept", .Month = 1, .Day = 1})
        Store.BackupDatabase()
        Store.ClearHoliday()
        Store.AddHoliday(New DBData.HolidayEntity With {.HolidayID = 2, .Name = "Later", .Month = 2, .Day = 2})
        Store.RestoreDatabase()
        Dim dt As DataTable = Store.LoadHoliday("")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Kept", dt.Rows(0)("Name"))
        Assert.Matches("^[0-9.]+[MG]B$", Store.Get_DatabaseSpaceUsed())
    End Sub
End Class
