' MSSQLDBStore: the electronic maps: Map (MapID identity, Name, Note, Photo) and MapPoint (MapID,
' DoorID, X, Y), and the realtime monitor's event colours, RealtimeImageEventColor (EventID, Color).
Partial Public Class MSSQLDBStore

    Private Sub SaveMapPoints(ByVal MapID As Integer, ByVal MapPointList As List(Of DBData.MapPointEntity))
        ExecuteNonQuery("DELETE FROM MapPoint WHERE MapID=@MapID", P("@MapID", MapID))
        If MapPointList Is Nothing Then Return
        For Each pt As DBData.MapPointEntity In MapPointList
            ExecuteNonQuery("INSERT INTO MapPoint (MapID,DoorID,X,Y) VALUES (@MapID,@DoorID,@X,@Y)", P("@MapID", MapID), P("@DoorID", pt.DoorID), P("@X", pt.X), P("@Y", pt.Y))
        Next
    End Sub

    ''' <summary>
    ''' The map gets a new MapID; its points are stored under it. Returns the new MapID.
    ''' </summary>
    Public Function AddMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer Implements iDBStore.AddMap
        Dim id As Integer
        Using cn As Common.DbConnection = OpenConnection()
            Using cmd As Common.DbCommand = NewCommand(cn, "INSERT INTO Map (Name,Note,Photo) VALUES (@Name,@Note,@Photo); SELECT SCOPE_IDENTITY()", {P("@Name", If(En.Name, String.Empty)), P("@Note", If(En.Note, String.Empty)), PBytes("@Photo", En.Photo)})
                id = CInt(cmd.ExecuteScalar())
            End Using
        End Using
        SaveMapPoints(id, MapPointList)
        Return id
    End Function

    ''' <summary>
    ''' A map saved without a photo keeps the one it has.
    ''' </summary>
    Public Function UpdateMap(ByVal En As DBData.MapEntity, ByVal MapPointList As List(Of DBData.MapPointEntity)) As Integer Implements iDBStore.UpdateMap
        Dim n As Integer
        If En.Photo Is Nothing Then
            n = ExecuteNonQuery("UPDATE Map SET Name=@Name,Note=@Note WHERE MapID=@MapID", P("@MapID", En.MapID), P("@Name", If(En.Name, String.Empty)), P("@Note", If(En.Note, String.Empty)))
        Else
            n = ExecuteNonQuery("UPDATE Map SET Name=@Name,Note=@Note,Photo=@Photo WHERE MapID=@MapID", P("@MapID", En.MapID), P("@Name", If(En.Name, String.Empty)), P("@Note", If(En.Note, String.Empty)), PBytes("@Photo", En.Photo))
        End If
        SaveMapPoints(En.MapID, MapPointList)
        Return n
    End Function

    Public Function DeleteMap(ByVal MapID As Integer) As Integer Implements iDBStore.DeleteMap
        ExecuteNonQuery("DELETE FROM MapPoint WHERE MapID=@MapID", P("@MapID", MapID))
        Return ExecuteNonQuery("DELETE FROM Map WHERE MapID=@MapID", P("@MapID", MapID))
    End Function

    Public Function LoadMap(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadMap
        Return GetDataTable("SELECT MapID,Name,Note,Photo FROM Map WHERE 1=1" & FindStr & " ORDER BY MapID")
    End Function

    Public Function LoadMapPoint(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadMapPoint
        Return GetDataTable("SELECT MapID,DoorID,X,Y FROM MapPoint WHERE 1=1" & FindStr & " ORDER BY MapID,DoorID")
    End Function

#Region "RealtimeImageEventColor"
    ''' <summary>
    ''' Stores each event's colour (key event ID, value ARGB), replacing the one stored before.
    ''' </summary>
    Public Function UpdateRealtimeImageEventColor(ByVal lst As Dictionary(Of Integer, Integer)) As Integer Implements iDBStore.UpdateRealtimeImageEventColor
        Dim n As Integer = 0
        If lst Is Nothing Then Return 0
        For Each kv As KeyValuePair(Of Integer, Integer) In lst
            ExecuteNonQuery("DELETE FROM RealtimeImageEventColor WHERE EventID=@EventID", P("@EventID", kv.Key))
            n += ExecuteNonQuery("INSERT INTO RealtimeImageEventColor (EventID,Color) VALUES (@EventID,@Color)", P("@EventID", kv.Key), P("@Color", kv.Value))
        Next
        Return n
    End Function

    Public Function LoadRealtimeImageEventColor() As Dictionary(Of Integer, Integer) Implements iDBStore.LoadRealtimeImageEventColor
        Dim dic As New Dictionary(Of Integer, Integer)
        For Each row As DataRow In GetDataTable("SELECT EventID,Color FROM RealtimeImageEventColor ORDER BY EventID").Rows
            dic(CInt(row("EventID"))) = CInt(row("Color"))
        Next
        Return dic
    End Function
#End Region
End Class
