' MSSQLDBStore: the TimeSet table (TimeSetID, Name, IsFixed, StartTime, EndTime, Note) and the
' TimeZone table (TimeZoneID, Name, IsFixed, ZoneData: 8 rows of 16 time set IDs, Note).
' A time set is a time of day: it is kept on 1900-01-01 to the minute, so that two time sets
' with the same span compare equal whatever day the picker held.
Partial Public Class MSSQLDBStore

    Private Shared Function TimeOfDay(ByVal Value As DateTime) As DateTime
        Return New DateTime(1900, 1, 1, Value.Hour, Value.Minute, 0)
    End Function

    Private Function TimeSetParameters(ByVal En As DBData.TimeSetEntity) As Common.DbParameter()
        Return {P("@TimeSetID", En.TimeSetID), P("@Name", If(En.Name, String.Empty)), P("@IsFixed", En.IsFixed), P("@StartTime", TimeOfDay(En.StartTime)), P("@EndTime", TimeOfDay(En.EndTime)), P("@Note", If(En.Note, String.Empty))}
    End Function

    Public Function AddTimeSet(ByVal En As DBData.TimeSetEntity) As Integer Implements iDBStore.AddTimeSet
        Return ExecuteNonQuery("INSERT INTO TimeSet (TimeSetID,Name,IsFixed,StartTime,EndTime,Note) VALUES (@TimeSetID,@Name,@IsFixed,@StartTime,@EndTime,@Note)", TimeSetParameters(En))
    End Function

    Public Function UpdateTimeSet(ByVal En As DBData.TimeSetEntity) As Integer Implements iDBStore.UpdateTimeSet
        Return ExecuteNonQuery("UPDATE TimeSet SET Name=@Name,StartTime=@StartTime,EndTime=@EndTime,Note=@Note WHERE TimeSetID=@TimeSetID", TimeSetParameters(En))
    End Function

    Public Function DeleteTimeSet(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteTimeSet
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM TimeSet WHERE TimeSetID IN (" & InList(IDList) & ")")
    End Function

    Public Function LoadTimeSet(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadTimeSet
        Return GetDataTable("SELECT TimeSetID,Name,IsFixed,StartTime,EndTime,Note FROM TimeSet WHERE 1=1" & FindStr & " ORDER BY TimeSetID")
    End Function

    Public Function IsExistTimeSetIDorTimeSpan(ByVal En As DBData.TimeSetEntity) As Boolean Implements iDBStore.IsExistTimeSetIDorTimeSpan
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM TimeSet WHERE TimeSetID=@TimeSetID OR (StartTime=@StartTime AND EndTime=@EndTime)", TimeSetParameters(En))) > 0
    End Function

    Public Function IsExistTimeSetTimeSpanExceptID(ByVal En As DBData.TimeSetEntity) As Boolean Implements iDBStore.IsExistTimeSetTimeSpanExceptID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM TimeSet WHERE TimeSetID<>@TimeSetID AND StartTime=@StartTime AND EndTime=@EndTime", TimeSetParameters(En))) > 0
    End Function

    Public Function IsExistTimeSetID(ByVal En As DBData.TimeSetEntity) As Boolean Implements iDBStore.IsExistTimeSetID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM TimeSet WHERE TimeSetID=@TimeSetID", P("@TimeSetID", En.TimeSetID))) > 0
    End Function

#Region "TimeZone"
    Private Function TimeZoneParameters(ByVal En As DBData.TimeZoneEntity) As Common.DbParameter()
        Return {P("@TimeZoneID", En.TimeZoneID), P("@Name", If(En.Name, String.Empty)), P("@IsFixed", En.IsFixed), PBytes("@ZoneData", En.ZoneData), P("@Note", If(En.Note, String.Empty))}
    End Function

    Public Function AddTimeZone(ByVal En As DBData.TimeZoneEntity) As Integer Implements iDBStore.AddTimeZone
        Return ExecuteNonQuery("INSERT INTO TimeZone (TimeZoneID,Name,IsFixed,ZoneData,Note) VALUES (@TimeZoneID,@Name,@IsFixed,@ZoneData,@Note)", TimeZoneParameters(En))
    End Function

    Public Function UpdateTimeZone(ByVal En As DBData.TimeZoneEntity) As Integer Implements iDBStore.UpdateTimeZone
        Return ExecuteNonQuery("UPDATE TimeZone SET Name=@Name,ZoneData=@ZoneData,Note=@Note WHERE TimeZoneID=@TimeZoneID", TimeZoneParameters(En))
    End Function

    Public Function DeleteTimeZone(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteTimeZone
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM TimeZone WHERE TimeZoneID IN (" & InList(IDList) & ")")
    End Function

    Public Function IsExistTimeZoneID(ByVal En As DBData.TimeZoneEntity) As Boolean Implements iDBStore.IsExistTimeZoneID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM TimeZone WHERE TimeZoneID=@TimeZoneID", P("@TimeZoneID", En.TimeZoneID))) > 0
    End Function

    Public Function LoadTimeZone(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadTimeZone
        Return GetDataTable("SELECT TimeZoneID,Name,IsFixed,ZoneData,Note FROM TimeZone WHERE 1=1" & FindStr & " ORDER BY TimeZoneID")
    End Function
#End Region
End Class
