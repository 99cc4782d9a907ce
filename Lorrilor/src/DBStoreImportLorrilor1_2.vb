' Copies data from a Lorrilor SQL Server database, reached through
' DatabaseApp.CreateSqlConnection, into the application's store through the shared DBStore
' methods, with one public method per kind of record. The imports read a source table into a
' DataTable with a SqlDataAdapter, map each row onto an entity and hand it to DBStore. Apart from
' the map import, each record first goes through a DBStore existence check, so running an import
' again skips records that are already there. The methods share no state with one another. The
' person import gets its rows from GetPersonTable, which picks a query by the version type held in
' the import form's shared LorrilorType.
Imports System.Collections.Generic
Imports TaldaLia

''' <summary>
''' Lorrilor DB Data store.vb
''' </summary>
Public Class DBStoreImportLorrilor1_2

    Private LorrilorType As frm_Import_Lorrilor1_2.LorrilorVersionType = frm_Import_Lorrilor1_2.LorrilorVersionType.Lorrilor1_2

    ''' <summary>
    ''' Terminal rows become TerminalEntity objects. Their columns are assigned directly, so each
    ''' value must convert to the matching property type, and a terminal is added only when
    ''' IsExistTerminal reports no match.
    ''' </summary>
    Public Sub ImportTerminal()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from Terminal", Conn)
        Dim dt As New System.Data.DataTable
        ' Fill opens the closed connection, reads every row and closes it again, so no explicit
        ' Open is needed here or in the other adapter-based imports.
        da.Fill(dt)
        Dim e As TaldaLia.Entity.TerminalEntity
        For Each dr As System.Data.DataRow In dt.Rows
            e = New TaldaLia.Entity.TerminalEntity
            e.TerminalID = dr("TerminalID")
            e.Name = dr("Name")
            e.Note = dr("Description")
            If Not DBStore.IsExistTerminal(e) Then
                DBStore.AddTerminal(e)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Holiday rows are mapped from the Month column and the column named Date into Month and Day,
    ''' with an empty note. A holiday is added only when IsExistHolidayIDOrDatetime reports no
    ''' match.
    ''' </summary>
    Public Sub ImportHoliday()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from Holiday", Conn)
        Dim dt As New System.Data.DataTable
        da.Fill(dt)
        Dim e As DBData.HolidayEntity
        For Each dr As System.Data.DataRow In dt.Rows
            e = New DBData.HolidayEntity
            e.HolidayID = dr("HolidayId")
            e.Name = dr("Name")
            e.Month = dr("Month")
            e.Day = dr("Date")
            e.Note = String.Empty
            If Not DBStore.IsExistHolidayIDOrDatetime(e) Then
                DBStore.AddHoliday(e)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Department names come from the distinct Department values stored on the source users, not
    ''' from a department table.
    ''' </summary>
    Public Sub ImportDepartment()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        da = New System.Data.SqlClient.SqlDataAdapter("Select distinct Department  from [User]", Conn)
        Dim dt As New System.Data.DataTable
        da.Fill(dt)
        Dim value As String
        For Each dr As System.Data.DataRow In dt.Rows
            ' ToString turns a NULL into an empty string and Trim strips spaces, so NULL, empty
            ' and blank values are all skipped below. Because DISTINCT runs before the trim,
            ' "Sales" and " Sales " both arrive here, and the second one then depends on
            ' IsExistDepartment.
            value = dr(0).ToString.Trim
            If String.IsNullOrEmpty(value) Then
                Continue For
            End If
            If Not DBStore.IsExistDepartment(value) Then
                DBStore.AddDepartment(value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same steps as ImportDepartment, reading the distinct Designation values as work
    ''' titles. AddTitle gets the trimmed value with a second argument of 0.
    ''' </summary>
    Public Sub ImportWorkTitle()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        da = New System.Data.SqlClient.SqlDataAdapter("Select distinct Designation  from [User]", Conn)
        Dim dt As New System.Data.DataTable
        da.Fill(dt)
        Dim value As String
        For Each dr As System.Data.DataRow In dt.Rows
            value = dr(0).ToString.Trim
            If String.IsNullOrEmpty(value) Then
                Continue For
            End If
            If Not DBStore.IsExistTitle(value) Then
                DBStore.AddTitle(value, 0)
            End If
        Next
    End Sub

    Public Sub ImportCardHisotry()

    End Sub

    ''' <summary>
    ''' Time sets and time zones come first, then doors, then groups with their door accessions,
    ''' which name doors and time zones. Records whose IDs are already present are skipped, as in
    ''' the other imports.
    ''' </summary>
    Public Sub ImportTimeSetTimeZoneDoorGroup()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        Dim dt As New System.Data.DataTable
        ' One connection object serves all five adapters in this method, and each Fill opens and
        ' closes it on its own.
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from TimeSet", Conn)
        da.Fill(dt)
        Dim ts As DBData.TimeSetEntity
        For Each dr As System.Data.DataRow In dt.Rows
            ts = New DBData.TimeSetEntity
            ts.TimeSetID = dr("TimeSetId")
            ts.Name = dr("Name")
            ts.StartTime = dr("StartTime")
            ts.EndTime = dr("EndTime")
            ' Description goes through ToString so that a NULL becomes an empty note, while Name,
            ' StartTime and EndTime are assigned directly.
            ts.Note = dr("Description").ToString
            If Not DBStore.IsExistTimeSetID(ts) Then
                DBStore.AddTimeSet(ts)
            End If
        Next

        ' Each table needs a fresh DataTable, because filling the old one would merge the new rows
        ' and columns into it.
        dt = New System.Data.DataTable
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from TimeZone", Conn)
        da.Fill(dt)
        Dim tz As DBData.TimeZoneEntity
        For Each dr As System.Data.DataRow In dt.Rows
            tz = New DBData.TimeZoneEntity
            tz.TimeZoneID = dr("TimeZoneId")
            tz.Name = dr("Name")
            tz.Note = dr("Description").ToString
            ' A time zone without slot data keeps the new entity's empty slots.
            If Not dr("ZoneData") Is System.DBNull.Value Then
                tz.ZoneData = dr("ZoneData")
            End If
            If Not DBStore.IsExistTimeZoneID(tz) Then
                DBStore.AddTimeZone(tz)
            End If
        Next

        dt = New System.Data.DataTable
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from Door", Conn)
        da.Fill(dt)
        Dim d As DBData.DoorEntity
        For Each dr As System.Data.DataRow In dt.Rows
            d = New DBData.DoorEntity
            d.DoorID = dr("DoorId")
            d.Name = dr("Name")
            d.TerminalID = dr("TerminalId")
            d.DoorIndex = dr("DoorIndex")
            d.Note = dr("Description").ToString
            ' A door is skipped when IsExistDoorID_or_TIDandDoorIndex reports a match for the
            ' whole door entity passed to it.
            If Not DBStore.IsExistDoorID_or_TIDandDoorIndex(d) Then
                DBStore.AddDoor(d)
            End If
        Next

        dt = New System.Data.DataTable
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from [Group]", Conn)
        da.Fill(dt)
        ' All accession rows are read once and then scanned again for every group, so the work
        ' grows with groups times accessions. For example, 3 groups and 30 accession rows mean 90
        ' GroupId comparisons.
        Dim dtAccession As New System.Data.DataTable
        da = New System.Data.SqlClient.SqlDataAdapter("Select * from GroupAccession", Conn)
        da.Fill(dtAccession)
        Dim g As DBData.GroupEntity
        For Each dr As System.Data.DataRow In dt.Rows
            g = New DBData.GroupEntity
            g.GroupID = dr("GroupId")
            g.Name = dr("Name")
            g.Note = dr("Description").ToString
            For Each dra As System.Data.DataRow In dtAccession.Rows
                ' Both sides are compared through late binding on Object values, and rows that
                ' belong to other groups are passed over.
                If dra("GroupId") <> g.GroupID Then Continue For
                Dim ga As New DBData.GroupEntity.GroupAccession
                ga.GroupID = g.GroupID
                ga.DoorID = dra("DoorId")
                ga.TimeZoneID = dra("TimeZoneId")
                ga.Accessible = dra("Accessible")
                g.AccessionList.Add(ga)
            Next
            ' A group is added with all of its accessions, or not at all when its ID exists.
            If Not DBStore.IsExistGroupID(g) Then
                DBStore.AddGroup(g)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each map zone row becomes a MapEntity with its points from MapPoint, and each kept row goes
    ''' to AddMap with no existence check. The LEFT JOIN keeps zones that have no photo row, and
    ''' those arrive with a NULL PhotoImage.
    ''' </summary>
    Public Sub ImportMap()
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        da = New System.Data.SqlClient.SqlDataAdapter("Select MapZone.MapZoneId,Name,Description,PhotoImage from [MapZone] LEFT JOIN MapZonePhoto ON MapZone.MapZoneId=MapZonePhoto.MapZoneId", Conn)
        Dim dt As New System.Data.DataTable
        da.Fill(dt)
        Dim e As DBData.MapEntity
        Dim ep As List(Of DBData.MapPointEntity)
        Dim dr1 As System.Data.SqlClient.SqlDataReader = Nothing
        Dim mp As DBData.MapPointEntity
        ' The earlier Fill left the connection closed, and ExecuteReader needs it open.
        If Conn.State <> ConnectionState.Open Then
            Conn.Open()
        End If
        Try
            ' One command object is reused for every zone, and only its parameter value changes
            ' between zones.
            Dim Cmd As New System.Data.SqlClient.SqlCommand
            Cmd.Connection = Conn
            For Each dr As System.Data.DataRow In dt.Rows
                ep = New List(Of DBData.MapPointEntity)
                e = New DBData.MapEntity
                e.Name = dr("Name")
                e.Note = dr("Description")
                If Not dr("PhotoImage") Is System.DBNull.Value Then
                    e.Photo = dr("PhotoImage")
                End If
                e.MapID = dr("MapZoneId")
                ' A zone with an empty name and no photo is skipped before its points are read.
                If String.IsNullOrEmpty(e.Name) AndAlso e.Photo Is Nothing Then
                    Continue For
                End If
                Cmd.CommandText = "Select * from MapPoint where MapZoneId=@MapZoneId"
                ' Clearing is needed because the command is reused; without it, a second
                ' @MapZoneId parameter would be added for the next zone.
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@MapZoneId", dr("MapZoneId"))
                dr1 = Cmd.ExecuteReader
                Do While dr1.Read = True
                    mp = New DBData.MapPointEntity
                    mp.X = dr1("X")
                    mp.Y = dr1("Y")
                    mp.MapID = e.MapID
                    mp.DoorID = dr1("DoorId")
                    ' Points are kept once per door. MapID always equals e.MapID here, so the
                    ' check works by DoorID in effect, and the first row wins. Rows for door 5 at
                    ' (10,20), door 5 at (30,40) and door 7 leave door 5 at (10,20) and door 7.
                    For Each mpe As DBData.MapPointEntity In ep
                        If mpe.DoorID = mp.DoorID AndAlso mpe.MapID = mp.MapID Then
                            Continue Do
                        End If
                    Next
                    ep.Add(mp)
                Loop
                ' The reader must be closed before the next zone's ExecuteReader, since a
                ' SqlConnection without MARS allows only one open reader.
                dr1.Close()
                DBStore.AddMap(e, ep)
            Next
        Finally
            ' If an exception leaves the loop, the reader and the connection are still closed
            ' here.
            If dr1 IsNot Nothing Then
                dr1.Close()
            End If
            Conn.Close()
        End Try
        Conn = Nothing
    End Sub

    ''' <summary>
    ''' Each row from GetPersonTable becomes a PersonEntity. A row is logged through MyFunc.WriteLog
    ''' and skipped when its UserID or its EmployeeID is already in use; otherwise it is added with
    ''' AddPerson.
    ''' </summary>
    Public Sub ImportPerson()
        Dim dt As System.Data.DataTable = GetPersonTable()
        Dim e As DBData.PersonEntity
        Dim obj As Object
        For Each dr As System.Data.DataRow In dt.Rows
            e = New DBData.PersonEntity
            e.UserID = dr("UserId")
            e.EmployeeID = dr("EmployeeId")
            If DBStore.IsExistPersonUserIDInUse(e) Then
                MyFunc.WriteLog("Import User", "Ignored because of existed UserID.UserID:" + e.UserID.ToString)
                Continue For
            End If
            ' An empty EmployeeID falls back to the UserID before the second check, so UserId 12
            ' with an empty EmployeeId is checked with EmployeeID 12. The 1.2 query already copies
            ' UserId into EmployeeId.
            If String.IsNullOrEmpty(e.EmployeeID) Then
                e.EmployeeID = e.UserID
            End If
            If DBStore.IsExistPersonEmployeeID(e) Then
                MyFunc.WriteLog("Import User", "Ignored because of existed EmployeeID.EmployeeID:" + e.EmployeeID)
                Continue For
            End If
            e.Name = dr("UserName")
            e.Department = dr("Department")
            e.CardNo = dr("CardNo")
            e.Title = dr("Designation")
            e.PersonalPassword = dr("PersonalPassword")
            ' Only the text Disabled turns expiry checking off, and any other value, such as
            ' Enabled, turns it on.
            e.CheckExpire = IIf(dr("CardExpiredState") = "Disabled", False, True)
            e.ExpireFrom = dr("CardExpiredStartDateTime")
            e.ExpireTo = dr("CardExpiredEndDateTime")
            ' This rule runs the other way: only Activate enables the user, and every other value
            ' disables it.
            e.UserEnabled = IIf(dr("ActivateStatus") = "Activate", True, False)
            e.Group01 = dr("Group01")
            e.Group02 = dr("Group02")
            e.Group03 = dr("Group03")
            e.Group04 = dr("Group04")
            e.EnglishName = dr("UserEnglishName")

            ' The strings None and Lv1 to Lv10 map to the matching level, and any other text
            ' leaves the new entity's default value.
            obj = dr("BypassTimeZoneLevel")
            If obj = "None" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.None
            ElseIf obj = "Lv1" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level1
            ElseIf obj = "Lv2" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level2
            ElseIf obj = "Lv3" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level3
            ElseIf obj = "Lv4" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level4
            ElseIf obj = "Lv5" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level5
            ElseIf obj = "Lv6" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level6
            ElseIf obj = "Lv7" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level7
            ElseIf obj = "Lv8" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level8
            ElseIf obj = "Lv9" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level9
            ElseIf obj = "Lv10" Then
                e.BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level10
            End If

            ' Unknown user type text likewise leaves the entity's default UserType.
            obj = dr("UserType")
            If obj = "NormalUser" Then
                e.UserType = TaldaLia.Define.UserType.NormalUser
            ElseIf obj = "SuperUser" Then
                e.UserType = TaldaLia.Define.UserType.SuperUser
            ElseIf obj = "Visitor" Then
                e.UserType = TaldaLia.Define.UserType.Visitor
            ElseIf obj = "GuardTouring" Then
                e.UserType = TaldaLia.Define.UserType.GuardTouring
            ElseIf obj = "DefenseCard" Then
                e.UserType = TaldaLia.Define.UserType.DefenseCard
            End If

            ' Photo is set only when the joined UserPhoto row has an image, so persons without one
            ' keep no photo.
            If Not dr("PhotoImage") Is System.DBNull.Value Then
                e.Photo = dr("PhotoImage")
            End If
            DBStore.AddPerson(e)
        Next
    End Sub

    ''' <summary>
    ''' Returns every person row from the source, choosing the query by version type. Both queries
    ''' yield the same column names, which ImportPerson reads by name.
    ''' </summary>
    Private Function GetPersonTable() As System.Data.DataTable
        Dim sql As String
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim Conn As System.Data.SqlClient.SqlConnection = DatabaseApp.CreateSqlConnection
        sql = String.Empty
        ' The query depends on the LorrilorType shared by the import form. Any other value leaves
        ' sql empty.
        Select Case frm_Import_Lorrilor1_2.LorrilorType
            Case frm_Import_Lorrilor1_2.LorrilorVersionType.Lorrilor1_2
                ' For 1.2, UserId doubles as EmployeeId and UserEnglishName is an empty literal,
                ' so the rows have the same shape as those from the 1.1 query.
                sql = "Select [User].UserId,[User].UserId as EmployeeId,CardNo,Department,UserName,Designation,PersonalPassword,CardExpiredState,CardExpiredStartDateTime,CardExpiredEndDateTime,ActivateStatus,Group01,Group02,Group03," &
                    "Group04,BypassTimeZoneLevel,UserType,'' as UserEnglishName,PhotoImage from [User] left join UserPhoto on [User].UserId=UserPhoto.UserId"
            Case frm_Import_Lorrilor1_2.LorrilorVersionType.Lorrilor1_1
                ' In this schema the photo is keyed by LorrilorUserId rather than UserId.
                sql = "Select UserId,EmployeeId,CardNo,Department,UserName,Designation,PersonalPassword,CardExpiredState,CardExpiredStartDateTime,CardExpiredEndDateTime,ActivateStatus,Group01,Group02,Group03," &
                     "Group04,BypassTimeZoneLevel,UserType,UserEnglishName,PhotoImage from [User] left join UserPhoto on [User].LorrilorUserId=UserPhoto.LorrilorUserId"
        End Select
        da = New System.Data.SqlClient.SqlDataAdapter(sql, Conn)
        Dim dt As New System.Data.DataTable
        da.Fill(dt)
        Return dt
    End Function

End Class
