' MSSQLDBStore: what belongs to no table group: start-up, the operator's department and terminal
' limits, the database size, the lift's start floor (SysPara row ElevatorStartFloor), restore
' helpers, and the whole-database backup and restore the backup and restore screens call.
Partial Public Class MSSQLDBStore

    ' Set by ini_Dep_Ter_FindStr from the logged-on operator's role: " AND ..." fragments that
    ' limit person loads to the role's department and log loads to its terminals.
    Private _DepartmentFindStr As String = String.Empty
    Private _DepartmentName As String = String.Empty
    Private _TerminalFindStr As String = String.Empty

    Public Sub ini() Implements iDBStore.ini
        RefreshCapturedImageRootPath()
    End Sub

    ''' <summary>
    ''' Makes sure the "system" operator, whom the operator screen never deletes, is there.
    ''' </summary>
    Public Sub UpdateUserTable() Implements iDBStore.UpdateUserTable
        If Not IsExistUserName("system") Then
            Dim En As New DBData.UserEntity
            En.UserName = "system"
            En.NickName = "system"
            En.Password = Pub.Encrypt.EncryptString(String.Empty)
            AddUser(En)
        End If
    End Sub

    ''' <summary>
    ''' Empties time sets, time zones (the fixed ones stay), doors and groups before a restore.
    ''' </summary>
    Public Sub ClearTimesetTimezoneDoorGroup() Implements iDBStore.ClearTimesetTimezoneDoorGroup
        ExecuteNonQuery("DELETE FROM GroupAccession")
        ExecuteNonQuery("DELETE FROM [Group]")
        ExecuteNonQuery("DELETE FROM Door")
        ExecuteNonQuery("DELETE FROM TimeZone WHERE IsFixed=0")
        ExecuteNonQuery("DELETE FROM TimeSet WHERE IsFixed=0")
    End Sub

    ''' <summary>
    ''' Re-reads the captured-image folder (MonitorImage/CapturedImageRootPath) after the image
    ''' monitor's settings are saved.
    ''' </summary>
    Public Sub RefreshCapturedImageRootPath() Implements iDBStore.RefreshCapturedImageRootPath
        _CapturedImageRootPath = Pub.Func.GetNodeValue("MonitorImage/CapturedImageRootPath")
        If String.IsNullOrEmpty(_CapturedImageRootPath) Then _CapturedImageRootPath = Application.StartupPath & "\CapturedImage\"
    End Sub

    ''' <summary>
    ''' The size of the database files, as "12.34MB" or "1.8GB".
    ''' </summary>
    Public Function Get_DatabaseSpaceUsed() As String Implements iDBStore.Get_DatabaseSpaceUsed
        Dim pages As Object = ExecuteScalar("SELECT SUM(CAST(size AS bigint)) FROM sysfiles")
        Dim val As Double = If(pages Is Nothing OrElse pages Is DBNull.Value, 0, CDbl(pages)) * 8 / 1024
        Dim fs As String = "MB"
        If val > 1000 Then
            val = val / 1024
            fs = "GB"
        End If
        Return (Int(val * 100) / 100).ToString() & fs
    End Function

    ''' <summary>
    ''' Reads the limits of the operator who logged on (Pub.Func.UserName) from the role.
    ''' Returns the number of limits in force.
    ''' </summary>
    Public Function ini_Dep_Ter_FindStr() As Integer Implements iDBStore.ini_Dep_Ter_FindStr
        _DepartmentFindStr = String.Empty
        _TerminalFindStr = String.Empty
        Dim User As DBData.UserEntity = LoadUserByUserName(Pub.Func.UserName)
        If User Is Nothing Then Return 0
        Dim Role As DBData.RoleEntity = Get_RoleEntityByID(User.RoleID)
        Dim n As Integer = 0
        If Role.IsDepartmentEnabled AndAlso Not String.IsNullOrEmpty(Role.DepartmentName) Then
            _DepartmentName = Role.DepartmentName
            _DepartmentFindStr = " AND (Person.Department=@RoleDepartment OR Person.Department LIKE @RoleDepartment + N'\%')"
            n += 1
        End If
        If Role.IsTerminalEnabled Then
            _TerminalFindStr = " AND DoorLog.TerminalID IN (" & InList(Role.TerminalList) & ")"
            n += 1
        End If
        Return n
    End Function

    Public Function GetElevatorStartFloor() As Integer Implements iDBStore.GetElevatorStartFloor
        Dim o As Object = ExecuteScalar("SELECT ParaValue FROM SysPara WHERE ParaName=@ParaName", P("@ParaName", "ElevatorStartFloor"))
        If o Is Nothing OrElse o Is DBNull.Value Then Return 1
        Return CInt(o)
    End Function

    Public Function UpdateElevatorStartFloor(ByVal StartNumber As Integer) As Integer Implements iDBStore.UpdateElevatorStartFloor
        Dim n As Integer = ExecuteNonQuery("UPDATE SysPara SET ParaValue=@ParaValue WHERE ParaName=@ParaName", P("@ParaName", "ElevatorStartFloor"), P("@ParaValue", StartNumber.ToString()))
        If n = 0 Then n = ExecuteNonQuery("INSERT INTO SysPara (ParaName,ParaValue) VALUES (@ParaName,@ParaValue)", P("@ParaName", "ElevatorStartFloor"), P("@ParaValue", StartNumber.ToString()))
        Return n
    End Function

#Region "Whole database"
    Private Shared Function QuotedName(ByVal Name As String) As String
        Return "[" & Name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' BACKUP DATABASE to DatabaseName.bak on the server.
    ''' </summary>
    Public Sub BackupDatabase()
        Dim db As String = New SqlClient.SqlConnectionStringBuilder(Pub.DBFactory.ConnectionString).InitialCatalog
        ExecuteNonQuery("BACKUP DATABASE " & QuotedName(db) & " TO DISK = @File WITH INIT", P("@File", db & ".bak"))
    End Sub

    ''' <summary>
    ''' RESTORE DATABASE from the file BackupDatabase wrote, from the master database with every
    ''' pooled connection to this one closed.
    ''' </summary>
    Public Sub RestoreDatabase()
        Dim csb As New SqlClient.SqlConnectionStringBuilder(Pub.DBFactory.ConnectionString)
        Dim db As String = csb.InitialCatalog
        csb.InitialCatalog = "master"
        SqlClient.SqlConnection.ClearAllPools()
        Using cn As New SqlClient.SqlConnection(csb.ConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("RESTORE DATABASE " & QuotedName(db) & " FROM DISK = @File WITH REPLACE", cn)
                cmd.Parameters.AddWithValue("@File", db & ".bak")
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
#End Region
End Class
