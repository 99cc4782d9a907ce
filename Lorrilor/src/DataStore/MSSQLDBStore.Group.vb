' MSSQLDBStore: the [Group] table (GroupID, Name, Note, FloorData) and GroupAccession (GroupID,
' DoorID, Accessible, TimeZoneID): which doors a group opens, in which time zone. The floor data
' is written by UpdateFloorAccession (MSSQLDBStore.Person side).
Partial Public Class MSSQLDBStore

    Private Sub SaveGroupAccession(ByVal En As DBData.GroupEntity)
        ExecuteNonQuery("DELETE FROM GroupAccession WHERE GroupID=@GroupID", P("@GroupID", En.GroupID))
        For Each acc As DBData.GroupEntity.GroupAccession In En.AccessionList
            ExecuteNonQuery("INSERT INTO GroupAccession (GroupID,DoorID,Accessible,TimeZoneID) VALUES (@GroupID,@DoorID,@Accessible,@TimeZoneID)", P("@GroupID", En.GroupID), P("@DoorID", acc.DoorID), P("@Accessible", acc.Accessible), P("@TimeZoneID", acc.TimeZoneID))
        Next
    End Sub

    Public Function AddGroup(ByVal En As DBData.GroupEntity) As Integer Implements iDBStore.AddGroup
        Dim n As Integer = ExecuteNonQuery("INSERT INTO [Group] (GroupID,Name,Note,FloorData) VALUES (@GroupID,@Name,@Note,@FloorData)", P("@GroupID", En.GroupID), P("@Name", If(En.Name, String.Empty)), P("@Note", If(En.Note, String.Empty)), PBytes("@FloorData", En.FloorData))
        SaveGroupAccession(En)
        Return n
    End Function

    Public Function UpdateGroup(ByVal En As DBData.GroupEntity) As Integer Implements iDBStore.UpdateGroup
        Dim n As Integer = ExecuteNonQuery("UPDATE [Group] SET Name=@Name,Note=@Note WHERE GroupID=@GroupID", P("@GroupID", En.GroupID), P("@Name", If(En.Name, String.Empty)), P("@Note", If(En.Note, String.Empty)))
        SaveGroupAccession(En)
        Return n
    End Function

    Public Function DeleteGroup(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteGroup
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        ExecuteNonQuery("DELETE FROM GroupAccession WHERE GroupID IN (" & InList(IDList) & ")")
        Return ExecuteNonQuery("DELETE FROM [Group] WHERE GroupID IN (" & InList(IDList) & ")")
    End Function

    Public Function IsExistGroupID(ByVal En As DBData.GroupEntity) As Boolean Implements iDBStore.IsExistGroupID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM [Group] WHERE GroupID=@GroupID", P("@GroupID", En.GroupID))) > 0
    End Function

    Public Function LoadGroup(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadGroup
        Return GetDataTable("SELECT [Group].GroupID,[Group].Name,[Group].Note FROM [Group] WHERE 1=1" & FindStr & " ORDER BY [Group].GroupID")
    End Function

    ''' <summary>
    ''' The group's rows; with IsJoinDoor also each door's Name, TerminalID and DoorIndex.
    ''' </summary>
    Public Function LoadGroupAccession(ByVal GroupID As Integer, Optional ByVal IsJoinDoor As Boolean = False) As DataTable Implements iDBStore.LoadGroupAccession
        If IsJoinDoor Then
            Return GetDataTable("SELECT GroupAccession.GroupID,GroupAccession.DoorID,GroupAccession.Accessible,GroupAccession.TimeZoneID,Door.Name,Door.TerminalID,Door.DoorIndex FROM GroupAccession INNER JOIN Door ON GroupAccession.DoorID=Door.DoorID WHERE GroupAccession.GroupID=@GroupID ORDER BY GroupAccession.DoorID", P("@GroupID", GroupID))
        End If
        Return GetDataTable("SELECT GroupID,DoorID,Accessible,TimeZoneID FROM GroupAccession WHERE GroupID=@GroupID ORDER BY DoorID", P("@GroupID", GroupID))
    End Function

    Public Function LoadGroupAccessionDetail(ByVal GroupID As Integer) As DataTable Implements iDBStore.LoadGroupAccessionDetail
        Return LoadGroupAccessionDetail(New List(Of Integer)({GroupID}))
    End Function

    ''' <summary>
    ''' The doors the groups open (Accessible rows), with the door name and an empty
    ''' TimeZoneIDName column the screen fills.
    ''' </summary>
    Public Function LoadGroupAccessionDetail(ByVal GroupIDList As List(Of Integer)) As DataTable Implements iDBStore.LoadGroupAccessionDetail
        Return GetDataTable("SELECT GroupAccession.GroupID,GroupAccession.DoorID,Door.Name,GroupAccession.Accessible,GroupAccession.TimeZoneID,'' AS TimeZoneIDName FROM GroupAccession INNER JOIN Door ON GroupAccession.DoorID=Door.DoorID WHERE GroupAccession.Accessible=1 AND GroupAccession.GroupID IN (" & InList(GroupIDList) & ") ORDER BY GroupAccession.GroupID,GroupAccession.DoorID")
    End Function
End Class
