Imports Xunit
Imports Lorrilor

''' <summary>The person rules the person screens, imports and auto registration rely on.</summary>
Public Class DataStorePersonTests
    Inherits DataStoreStandIn

    Private Shared Function Person(ByVal EmployeeID As String, ByVal UserID As Long, ByVal CardNo As String, Optional ByVal WorkStatus As String = "1") As DBData.PersonEntity
        Return New DBData.PersonEntity With {.EmployeeID = EmployeeID, .UserID = UserID, .CardNo = CardNo, .Name = "Name " & EmployeeID,
            .Department = "Sales", .WorkStatus = WorkStatus, .UserEnabled = True, .ExpireFrom = New DateTime(2024, 1, 1), .ExpireTo = New DateTime(2025, 1, 1)}
    End Function

    <Fact>
    Public Sub Person_AddFindUpdateDelete()
        Dim a As DBData.PersonEntity = Person("E1", 1, "100")
        a.Note = "first"
        a.Photo = New Byte() {1, 2, 3}
        Store.AddPerson(a)
        Store.AddPerson(Person("E2", 2, "200"))

        Dim dt As DataTable = Store.LoadPerson(" AND Person.Name LIKE '%E1%'")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("E1", dt.Rows(0)("EmployeeID"))
        Assert.Equal(New Byte() {1, 2, 3}, dt.Rows(0)("Photo"))
        ' fingerprints and veins are stored beside the person, and a second save replaces the first
        a.FPList = New List(Of Byte()) From {New Byte() {9}, Nothing}
        Store.UpdatePersonFingerImage(a)
        a.FPList = New List(Of Byte()) From {Nothing, New Byte() {8}}
        Store.UpdatePersonFingerImage(a)
        a.VeinList = New List(Of Byte()) From {New Byte() {7}}
        Store.UpdatePersonVein(a)

        ' an update that leaves a string Nothing keeps what is stored (auto registration fills only some)
        Dim upd As New DBData.PersonEntity With {.EmployeeID = "E1", .UserID = 1, .CardNo = "101", .Name = "Renamed", .WorkStatus = "1", .UserEnabled = True}
        Assert.Equal(1, Store.UpdatePerson(upd, False, False))
        Dim one As DBData.PersonEntity = Store.GetPerson_OnePersonEntity("E1")
        Assert.Equal("Renamed", one.Name)
        Assert.Equal("101", one.CardNo)
        Assert.Equal("first", one.Note)
        Assert.Equal(New DateTime(2024, 1, 1), one.ExpireFrom)
        Assert.Null(one.Photo)
        Assert.Null(one.FPList(0))
        Assert.Equal(New Byte() {8}, one.FPList(1))
        Assert.Equal(New Byte() {7}, Assert.Single(one.VeinList))
        Assert.Null(Store.GetPerson_OnePersonEntity("nobody"))

        Store.DeletePerson(New List(Of String) From {"E1"}, Nothing)
        Assert.False(Store.IsExistPersonEmployeeID("E1"))
        Assert.True(Store.IsExistPersonEmployeeID("E2"))
    End Sub

    <Fact>
    Public Sub CardNoAndUserID_InUse_LeaveOutTheCheckedPersonAndOffWorkCards()
        Store.AddPerson(Person("E1", 1, "100"))
        Store.AddPerson(Person("E2", 0, "200", "0"))

        Dim other As DBData.PersonEntity = Person("E3", 1, "100")
        Assert.True(Store.IsExistPersonCardNoInUse(other))
        Assert.True(Store.IsExistPersonUserIDInUse(other))
        ' the person's own card and UserID do not clash with itself
        Assert.False(Store.IsExistPersonCardNoInUse(Person("E1", 1, "100")))
        Assert.False(Store.IsExistPersonUserIDExceptMe("E1", 1))
        Assert.True(Store.IsExistPersonUserIDExceptMe("E9", 1))
        ' an off-work person's card is free, and UserID 0 is no UserID
        Assert.False(Store.IsExistPersonCardNoInUse(Person("E3", 3, "200")))
        Assert.False(Store.IsExistPersonUserIDInUse(Person("E3", 0, "")))

        Assert.True(Store.IsExistPersonEmployeeIDOrCardNoInUse(Person("E3", 3, "100")))
        Assert.False(Store.IsExistPersonEmployeeIDOrCardNoInUse(Person("E3", 3, "300")))
        Assert.True(Store.IsExistPersonEmployeeIDAndCardNoNotInUse(Person("E2", 2, "300")))
        Assert.False(Store.IsExistPersonEmployeeIDAndCardNoNotInUse(Person("E2", 2, "100")))
    End Sub

    <Fact>
    Public Sub PersonPage_GivesOnePageAndTheTotal()
        For i As Integer = 1 To 5
            Store.AddPerson(Person("E" & i, i, "", If(i = 3, "0", "1")))
        Next
        Dim total As Integer
        Dim page As DataTable = Store.LoadPersonPage(2, 2, " AND WorkStatus=1", total, "")
        Assert.Equal(4, total)
        Assert.Equal({"E4", "E5"}, page.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EmployeeID"))).ToArray())
        Assert.Single(Store.LoadPersonPage(3, 2, "", total, "").Rows)
        Assert.Equal(5, total)
    End Sub

    <Fact>
    Public Sub UserID_NextFreeOne_MinusOneWhenNoneIsFree_AndRelease()
        Assert.Equal(1L, Store.LoadUserIDStatusAvailable())
        Store.AddPerson(Person("E1", 1, ""))
        Store.AddPerson(Person("E2", 2, ""))
        Store.AddPerson(Person("E4", 4, ""))
        Assert.Equal(3L, Store.LoadUserIDStatusAvailable())
        Assert.Equal(2L, Store.GetExistedUserIDOrNewOne("E2"))
        Assert.Equal(3L, Store.GetExistedUserIDOrNewOne("E9"))

        ' a terminal that holds 4 users: UserIDs 1 to 4, three of them in use
        Assert.Equal(3, Store.CheckUserIDStatus(4))
        Store.AddPerson(Person("E3", 3, ""))
        Assert.Equal(-1L, Store.LoadUserIDStatusAvailable())

        ' going off work releases the UserID into LastUserID
        Store.UpdatePersonUserID(Person("E2", 2, ""))
        Dim e2 As DBData.PersonEntity = Store.GetPerson_OnePersonEntity("E2")
        Assert.Equal(0L, e2.UserID)
        Assert.Equal(2L, e2.LastUserID)
        Assert.Equal(2L, Store.LoadUserIDStatusAvailable())
        Assert.Equal(1L, Store.GetExistedUserIDOnWork("E1"))
        Assert.Equal(-1L, Store.GetExistedUserIDOnWork("E2"))
        Assert.Equal(3, Store.CheckUserIDStatus(4))
    End Sub

    <Fact>
    Public Sub RecycleBin_MoveLoadPickUpAndDeleteForGood()
        Store.AddPerson(Person("E1", 1, "100"))
        Store.AddPerson(Person("E2", 2, "200"))
        Assert.Equal(1, Store.Person_MoveToRecycleBin(New List(Of String) From {"E1"}))

        Dim total As Integer
        Assert.Equal(1, Store.LoadPersonPage(1, 10, "", total, "").Rows.Count)
        Dim bin As DataTable = Store.LoadPersonFromRecycleBin("")
        Assert.Equal("E1", Assert.Single(bin.Rows.Cast(Of DataRow))("EmployeeID"))
        ' a person in the bin keeps its UserID, so it is not handed out again
        Assert.Equal(3L, Store.LoadUserIDStatusAvailable())

        Store.PickUpPersonFromRecycleBin(New List(Of String) From {"E1"})
        Assert.Empty(Store.LoadPersonFromRecycleBin("").Rows)
        Assert.Equal(2, Store.LoadPersonPage(1, 10, "", total, "").Rows.Count)

        Store.Person_MoveToRecycleBin(New List(Of String) From {"E1"})
        Store.DeletePerson(New List(Of String) From {"E1"}, New List(Of Long) From {1})
        Assert.Empty(Store.LoadPersonFromRecycleBin("").Rows)
        Assert.Equal(1L, Store.LoadUserIDStatusAvailable())
    End Sub

    <Fact>
    Public Sub SavePerson_UpdatesTheHolderOfTheUserID_AndAddsTheRest()
        Store.AddPerson(Person("E1", 5, "100"))
        Dim lst As New List(Of TaldaLia.IEntity) From {
            New TaldaLia.Entity.GetUserDataEntity With {.UserID = 5, .UserName = "From terminal", .CardNo = "555", .Status = True},
            New TaldaLia.Entity.GetUserDataEntity With {.UserID = 6, .UserName = "New one", .CardNo = "666", .Status = True}}
        Assert.Equal(2, Store.SavePerson(lst, 0))
        Assert.Equal("From terminal", Store.GetPerson_OnePersonEntity("E1").Name)
        Assert.Equal("555", Store.GetPerson_OnePersonEntity("E1").CardNo)
        Assert.Equal(6L, Store.GetPerson_OnePersonEntity("6").UserID)
    End Sub

    <Fact>
    Public Sub UpdatePersonBatch_SetsTheFieldOfEveryListedPerson()
        Store.AddPerson(Person("E1", 1, ""))
        Store.AddPerson(Person("E2", 2, ""))
        Store.AddPerson(Person("E3", 3, ""))
        Dim both As New List(Of String) From {"E1", "E2"}
        Assert.Equal(2, Store.UpdatePersonBatch(both, "Group02", "7"))
        Store.UpdatePersonBatch(both, "CheckExpire", "1|" & New DateTime(2030, 2, 3).ToString() & "|" & New DateTime(2031, 4, 5).ToString())
        Dim e1 As DBData.PersonEntity = Store.GetPerson_OnePersonEntity("E1")
        Assert.Equal(7, e1.Group02)
        Assert.True(e1.CheckExpire)
        Assert.Equal(New DateTime(2031, 4, 5), e1.ExpireTo)
        Assert.Equal(0, Store.GetPerson_OnePersonEntity("E3").Group02)
    End Sub
End Class
