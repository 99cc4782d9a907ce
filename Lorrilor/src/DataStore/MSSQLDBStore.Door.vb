' MSSQLDBStore: the Door table (DoorID, Name, TerminalID, DoorIndex, Note, IsTA). LoadDoor adds the
' empty status columns the door screen fills from the live door states.
Partial Public Class MSSQLDBStore

    Private Function DoorParameters(ByVal En As DBData.DoorEntity) As Common.DbParameter()
        Return {P("@DoorID", En.DoorID), P("@Name", If(En.Name, String.Empty)), P("@TerminalID", En.TerminalID), P("@DoorIndex", En.DoorIndex), P("@Note", If(En.Note, String.Empty)), P("@IsTA", En.IsTA)}
    End Function

    Public Function AddDoor(ByVal En As DBData.DoorEntity) As Integer Implements iDBStore.AddDoor
        Return ExecuteNonQuery("INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex,Note,IsTA) VALUES (@DoorID,@Name,@TerminalID,@DoorIndex,@Note,@IsTA)", DoorParameters(En))
    End Function

    Public Function UpdateDoor(ByVal En As DBData.DoorEntity) As Integer Implements iDBStore.UpdateDoor
        Return ExecuteNonQuery("UPDATE Door SET Name=@Name,TerminalID=@TerminalID,DoorIndex=@DoorIndex,Note=@Note,IsTA=@IsTA WHERE DoorID=@DoorID", DoorParameters(En))
    End Function

    Public Function DeleteDoor(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteDoor
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM Door WHERE DoorID IN (" & InList(IDList) & ")")
    End Function

    Public Function IsExistDoorID_or_TIDandDoorIndex(ByVal En As DBData.DoorEntity) As Boolean Implements iDBStore.IsExistDoorID_or_TIDandDoorIndex
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Door WHERE DoorID=@DoorID OR (TerminalID=@TerminalID AND DoorIndex=@DoorIndex)", DoorParameters(En))) > 0
    End Function

    Public Function IsExistDoorIndexandTerminalIDExceptDoorID(ByVal En As DBData.DoorEntity) As Boolean Implements iDBStore.IsExistDoorIndexandTerminalIDExceptDoorID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Door WHERE DoorID<>@DoorID AND TerminalID=@TerminalID AND DoorIndex=@DoorIndex", DoorParameters(En))) > 0
    End Function

    Public Function LoadDoor(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadDoor
        Return GetDataTable("SELECT '' AS Status,Door.DoorID,Door.Name,'' AS DoorSensorStatus,'' AS SecurityStatus,'' AS BF50AliveStatus,Door.IsTA,Door.TerminalID,Door.DoorIndex,Door.Note,'' AS DoorSensorID FROM Door WHERE 1=1" & FindStr & " ORDER BY Door.DoorID")
    End Function

    Public Function LoadDoorName(ByVal TerminalID As Integer, ByVal DoorIndex As Integer) As String Implements iDBStore.LoadDoorName
        Dim o As Object = ExecuteScalar("SELECT Name FROM Door WHERE TerminalID=@TerminalID AND DoorIndex=@DoorIndex", P("@TerminalID", TerminalID), P("@DoorIndex", DoorIndex))
        If o Is Nothing OrElse o Is DBNull.Value Then Return String.Empty
        Return CStr(o)
    End Function
End Class
