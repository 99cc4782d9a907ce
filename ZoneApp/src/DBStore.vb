Imports Pub
Imports ZoneApp.DBEntity

''' <summary>
''' ZoneApp's own data access over Pub's DBFactory: the zones (Zone) with the doors that lead in and
''' out of each (ZoneDoor), and the zone reports read from the door logs through those doors. A log
''' goes into the zone when its reader direction (low nibble of InOutIndication) is 1 and out of it
''' when it is 2; only passed logs (EventID 0) move a person, refused ones are the zone's alarms.
''' Date ranges are [DateFrom, DateTo).
''' </summary>
Public Class DBStore

    Private Const ZoneLogFrom As String = " FROM DoorLog INNER JOIN Door ON Door.TerminalID=DoorLog.TerminalID AND Door.DoorIndex=DoorLog.DoorNo" &
        " INNER JOIN ZoneDoor ON ZoneDoor.DoorID=Door.DoorID" &
        " LEFT JOIN Person ON Person.EmployeeID=DoorLog.EmployeeID AND Person.IsDeleted=0" &
        " WHERE ZoneDoor.ZoneID=@ZoneID AND DoorLog.[DateTime]>=@DateFrom AND DoorLog.[DateTime]<@DateTo"

    ''' <summary>The earliest date SQL Server's datetime holds: "from the first log on".</summary>
    Private Shared ReadOnly FirstDate As New DateTime(1753, 1, 1)

    Private Shared Function GetDatatable(ByVal Sql As String, ByVal ParamArray NameValues() As Object) As DataTable
        Using cn As Common.DbConnection = DBFactory.CreateConnection()
            Dim adp As Common.DbDataAdapter = DBFactory.CreateDataAdapter(Sql, cn)
            AddParameters(adp.SelectCommand, NameValues)
            Dim dt As New DataTable
            adp.Fill(dt)
            Return dt
        End Using
    End Function

    Private Shared Function Execute(ByVal cmd As Common.DbCommand, ByVal Sql As String, ByVal ParamArray NameValues() As Object) As Object
        cmd.CommandText = Sql
        cmd.Parameters.Clear()
        AddParameters(cmd, NameValues)
        Return cmd.ExecuteScalar()
    End Function

    ''' <summary>NameValues: "@Name", value, "@Name2", value2, ...</summary>
    Private Shared Sub AddParameters(ByVal cmd As Common.DbCommand, ByVal NameValues() As Object)
        For i As Integer = 0 To NameValues.Length - 2 Step 2
            Dim p As Common.DbParameter = cmd.CreateParameter
            p.ParameterName = CStr(NameValues(i))
            p.Value = If(NameValues(i + 1), DBNull.Value)
            If TypeOf NameValues(i + 1) Is DateTime Then p.DbType = DbType.DateTime
            cmd.Parameters.Add(p)
        Next
    End Sub

#Region " Zones "
    Public Shared Function LoadZone() As DataTable
        Return GetDatatable("SELECT ZoneID,ZoneName,Note FROM Zone ORDER BY ZoneID")
    End Function

    Public Shared Function LoadDoor() As DataTable
        Return GetDatatable("SELECT DoorID,Name FROM Door ORDER BY DoorID")
    End Function

    Public Shared Function LoadZoneDoor(ByVal ZoneID As Integer) As DataTable
        Return GetDatatable("SELECT Door.DoorID,Door.Name FROM ZoneDoor INNER JOIN Door ON Door.DoorID=ZoneDoor.DoorID WHERE ZoneDoor.ZoneID=@ZoneID ORDER BY Door.DoorID", "@ZoneID", ZoneID)
    End Function

    ''' <summary>
    ''' A zone with ZoneID 0 is added and gets its new ID; otherwise the zone is updated. Either way
    ''' its doors become DoorIDList.
    ''' </summary>
    Public Shared Sub SaveZone(ByVal En As ZoneEntity)
        Using cn As Common.DbConnection = DBFactory.CreateConnection()
            cn.Open()
            Using cmd As Common.DbCommand = cn.CreateCommand
                If En.ZoneID = 0 Then
                    En.ZoneID = CInt(Execute(cmd, "INSERT INTO Zone (ZoneName,Note) VALUES (@ZoneName,@Note) SELECT SCOPE_IDENTITY()", "@ZoneName", En.ZoneName, "@Note", En.Note))
                Else
                    Execute(cmd, "UPDATE Zone SET ZoneName=@ZoneName,Note=@Note WHERE ZoneID=@ZoneID", "@ZoneName", En.ZoneName, "@Note", En.Note, "@ZoneID", En.ZoneID)
                End If
                Execute(cmd, "DELETE FROM ZoneDoor WHERE ZoneID=@ZoneID", "@ZoneID", En.ZoneID)
                For Each DoorID As Integer In En.DoorIDList
                    Execute(cmd, "INSERT INTO ZoneDoor (ZoneID,DoorID) VALUES (@ZoneID,@DoorID)", "@ZoneID", En.ZoneID, "@DoorID", DoorID)
                Next
            End Using
        End Using
    End Sub

    Public Shared Sub DeleteZone(ByVal ZoneID As Integer)
        Using cn As Common.DbConnection = DBFactory.CreateConnection()
            cn.Open()
            Using cmd As Common.DbCommand = cn.CreateCommand
                Execute(cmd, "DELETE FROM ZoneDoor WHERE ZoneID=@ZoneID", "@ZoneID", ZoneID)
                Execute(cmd, "DELETE FROM Zone WHERE ZoneID=@ZoneID", "@ZoneID", ZoneID)
            End Using
        End Using
    End Sub

    ''' <summary>The zones (ZoneID, ZoneName) a door leads into or out of.</summary>
    Public Shared Function LoadZoneOfDoor(ByVal DoorID As Integer) As DataTable
        Return GetDatatable("SELECT Zone.ZoneID,Zone.ZoneName FROM ZoneDoor INNER JOIN Zone ON Zone.ZoneID=ZoneDoor.ZoneID WHERE ZoneDoor.DoorID=@DoorID ORDER BY Zone.ZoneID", "@DoorID", DoorID)
    End Function
#End Region

#Region " Reports "
    ''' <summary>
    ''' The logs through the zone's doors in time order: the passed ones (the in/out detail), or the
    ''' refused ones (IsAlarm, the alarm report).
    ''' </summary>
    Public Shared Function LoadZoneLog(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime, ByVal IsAlarm As Boolean) As DataTable
        Return GetDatatable("SELECT DoorLog.ID,DoorLog.[DateTime],DoorLog.EmployeeID,DoorLog.CardNo,Person.Name,Person.Department,Door.DoorID,Door.Name AS DoorName,DoorLog.InOutIndication,DoorLog.EventID" &
            ZoneLogFrom & " AND DoorLog.EventID" & If(IsAlarm, "<>", "=") & "0 ORDER BY DoorLog.[DateTime],DoorLog.ID",
            "@ZoneID", ZoneID, "@DateFrom", DateFrom, "@DateTo", DateTo)
    End Function

    ''' <summary>
    ''' Follows each person through the zone's passed logs: an entry while out opens a stay, an exit
    ''' while in closes it (NormalCount); an entry while in (ManyInCount) restarts the stay, an exit
    ''' while out (ManyOutCount) is counted alone; whoever is in at the end is in InZone (EmployeeID
    ''' to the row of the entry). Returns the closed stays.
    ''' </summary>
    Private Shared Function Track(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime, ByVal Count As InOutCountEntity, ByVal InZone As Dictionary(Of String, DataRow)) As DataTable
        Dim Stays As New DataTable
        Stays.Columns.Add("EmployeeID", GetType(String))
        Stays.Columns.Add("Name", GetType(String))
        Stays.Columns.Add("Department", GetType(String))
        Stays.Columns.Add("InTime", GetType(DateTime))
        Stays.Columns.Add("OutTime", GetType(DateTime))
        Stays.Columns.Add("StayMinutes", GetType(Integer))
        For Each row As DataRow In LoadZoneLog(ZoneID, DateFrom, DateTo, False).Rows
            Dim EmployeeID As String = row("EmployeeID").ToString
            If String.IsNullOrEmpty(EmployeeID) Then Continue For
            Select Case CInt(row("InOutIndication")) And &HF
                Case 1
                    If InZone.ContainsKey(EmployeeID) Then Count.ManyInCount += 1
                    InZone(EmployeeID) = row
                Case 2
                    If InZone.ContainsKey(EmployeeID) Then
                        Dim InTime As DateTime = CDate(InZone(EmployeeID)("DateTime"))
                        Dim OutTime As DateTime = CDate(row("DateTime"))
                        Stays.Rows.Add(EmployeeID, row("Name"), row("Department"), InTime, OutTime, CInt(Math.Floor((OutTime - InTime).TotalMinutes)))
                        InZone.Remove(EmployeeID)
                        Count.NormalCount += 1
                    Else
                        Count.ManyOutCount += 1
                    End If
            End Select
        Next
        Count.CurrentInCount = InZone.Count
        Return Stays
    End Function

    Public Shared Function GetInOutCount(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As InOutCountEntity
        Dim Count As New InOutCountEntity
        Track(ZoneID, DateFrom, DateTo, Count, New Dictionary(Of String, DataRow))
        Return Count
    End Function

    ''' <summary>Who is in the zone at AtTime, by every passed log before it, with the entry that let each in.</summary>
    Public Shared Function LoadCurrentInZone(ByVal ZoneID As Integer, ByVal AtTime As DateTime) As DataTable
        Dim InZone As New Dictionary(Of String, DataRow)
        Track(ZoneID, FirstDate, AtTime, New InOutCountEntity, InZone)
        Dim dt As New DataTable
        dt.Columns.Add("EmployeeID", GetType(String))
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Department", GetType(String))
        dt.Columns.Add("InTime", GetType(DateTime))
        dt.Columns.Add("DoorName", GetType(String))
        For Each row As DataRow In InZone.Values
            dt.Rows.Add(row("EmployeeID"), row("Name"), row("Department"), row("DateTime"), row("DoorName"))
        Next
        Return dt
    End Function

    Public Shared Function LoadStayTimeDetail(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return Track(ZoneID, DateFrom, DateTo, New InOutCountEntity, New Dictionary(Of String, DataRow))
    End Function

    ''' <summary>Per person: the number of stays and their minutes added up.</summary>
    Public Shared Function LoadStayTimeSum(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("EmployeeID", GetType(String))
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Department", GetType(String))
        dt.Columns.Add("StayCount", GetType(Integer))
        dt.Columns.Add("StayMinutes", GetType(Integer))
        dt.PrimaryKey = New DataColumn() {dt.Columns("EmployeeID")}
        For Each stay As DataRow In LoadStayTimeDetail(ZoneID, DateFrom, DateTo).Rows
            Dim row As DataRow = dt.Rows.Find(stay("EmployeeID"))
            If row Is Nothing Then
                dt.Rows.Add(stay("EmployeeID"), stay("Name"), stay("Department"), 1, stay("StayMinutes"))
            Else
                row("StayCount") = CInt(row("StayCount")) + 1
                row("StayMinutes") = CInt(row("StayMinutes")) + CInt(stay("StayMinutes"))
            End If
        Next
        Return dt
    End Function

    ''' <summary>The persons with passed logs through the zone's doors in the range, with how many.</summary>
    Public Shared Function LoadHaveRecordInZone(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return GetDatatable("SELECT Person.EmployeeID,Person.Name,Person.Department,COUNT(*) AS RecordCount" &
            ZoneLogFrom & " AND DoorLog.EventID=0 AND Person.EmployeeID IS NOT NULL GROUP BY Person.EmployeeID,Person.Name,Person.Department ORDER BY Person.EmployeeID",
            "@ZoneID", ZoneID, "@DateFrom", DateFrom, "@DateTo", DateTo)
    End Function

    ''' <summary>The persons with no passed log through the zone's doors in the range.</summary>
    Public Shared Function LoadNoRecordInZone(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return GetDatatable("SELECT EmployeeID,Name,Department FROM Person WHERE IsDeleted=0 AND EmployeeID NOT IN (SELECT Person.EmployeeID" &
            ZoneLogFrom & " AND DoorLog.EventID=0 AND Person.EmployeeID IS NOT NULL) ORDER BY EmployeeID",
            "@ZoneID", ZoneID, "@DateFrom", DateFrom, "@DateTo", DateTo)
    End Function
#End Region

End Class
