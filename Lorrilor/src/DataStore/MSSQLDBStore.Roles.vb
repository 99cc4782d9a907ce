' MSSQLDBStore: operator roles. Roles (RoleID, RoleName, Note, IsDepartmentEnabled, DepartmentID,
' DepartmentName, IsTerminalEnabled, TerminalList: terminal IDs joined by commas) and
' RoleAccession (RoleID, ModuleID, Accession: LorrilorAccession flags, Note).
Partial Public Class MSSQLDBStore

    Public Function LoadRoles(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadRoles
        Return GetDataTable("SELECT RoleID,RoleName,Note,IsDepartmentEnabled,DepartmentID,DepartmentName,IsTerminalEnabled,TerminalList FROM Roles WHERE 1=1" & FindStr & " ORDER BY RoleID")
    End Function

    Public Function LoadRolesAccessionByRoleID(ByVal RoleID As Integer) As DataTable Implements iDBStore.LoadRolesAccessionByRoleID
        Return GetDataTable("SELECT RoleID,ModuleID,Accession,Note FROM RoleAccession WHERE RoleID=@RoleID ORDER BY ModuleID", P("@RoleID", RoleID))
    End Function

    Public Function DeleteRole(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteRole
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        ExecuteNonQuery("DELETE FROM RoleAccession WHERE RoleID IN (" & InList(IDList) & ")")
        Return ExecuteNonQuery("DELETE FROM Roles WHERE RoleID IN (" & InList(IDList) & ")")
    End Function

    Public Function IsExistRoleID(ByVal ID As Integer) As Boolean Implements iDBStore.IsExistRoleID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Roles WHERE RoleID=@RoleID", P("@RoleID", ID))) > 0
    End Function

    Private Function RoleParameters(ByVal En As DBData.RoleEntity) As Common.DbParameter()
        Return {P("@RoleID", En.RoleID), P("@RoleName", If(En.RoleName, String.Empty)), P("@Note", If(En.Note, String.Empty)), P("@IsDepartmentEnabled", En.IsDepartmentEnabled), P("@DepartmentID", En.DepartmentID), P("@DepartmentName", If(En.DepartmentName, String.Empty)), P("@IsTerminalEnabled", En.IsTerminalEnabled), P("@TerminalList", String.Join(",", En.TerminalList))}
    End Function

    Private Sub SaveRoleAccession(ByVal En As DBData.RoleEntity)
        ExecuteNonQuery("DELETE FROM RoleAccession WHERE RoleID=@RoleID", P("@RoleID", En.RoleID))
        For Each acc As DBData.RoleEntity.RoleAccession In En.AccessionList
            ExecuteNonQuery("INSERT INTO RoleAccession (RoleID,ModuleID,Accession,Note) VALUES (@RoleID,@ModuleID,@Accession,@Note)", P("@RoleID", En.RoleID), P("@ModuleID", acc.ModuleID), P("@Accession", acc.Accession), P("@Note", If(acc.Note, String.Empty)))
        Next
    End Sub

    Public Function AddRole(ByVal En As DBData.RoleEntity) As Integer Implements iDBStore.AddRole
        Dim n As Integer = ExecuteNonQuery("INSERT INTO Roles (RoleID,RoleName,Note,IsDepartmentEnabled,DepartmentID,DepartmentName,IsTerminalEnabled,TerminalList) VALUES (@RoleID,@RoleName,@Note,@IsDepartmentEnabled,@DepartmentID,@DepartmentName,@IsTerminalEnabled,@TerminalList)", RoleParameters(En))
        SaveRoleAccession(En)
        Return n
    End Function

    Public Function UpdateRole(ByVal En As DBData.RoleEntity) As Integer Implements iDBStore.UpdateRole
        Dim n As Integer = ExecuteNonQuery("UPDATE Roles SET RoleName=@RoleName,Note=@Note,IsDepartmentEnabled=@IsDepartmentEnabled,DepartmentID=@DepartmentID,DepartmentName=@DepartmentName,IsTerminalEnabled=@IsTerminalEnabled,TerminalList=@TerminalList WHERE RoleID=@RoleID", RoleParameters(En))
        SaveRoleAccession(En)
        Return n
    End Function

    ''' <summary>
    ''' The role with its accessions; a role not stored (the system account's role 0) comes back
    ''' empty, with no accession and no limit.
    ''' </summary>
    Public Function Get_RoleEntityByID(ByVal RoleID As Integer) As DBData.RoleEntity Implements iDBStore.Get_RoleEntityByID
        Dim En As New DBData.RoleEntity
        En.RoleID = RoleID
        Using dt As DataTable = LoadRoles(" AND RoleID=" & RoleID)
            If dt.Rows.Count = 0 Then Return En
            Dim row As DataRow = dt.Rows(0)
            En.RoleName = row("RoleName").ToString()
            En.Note = row("Note").ToString()
            En.IsDepartmentEnabled = row("IsDepartmentEnabled") IsNot DBNull.Value AndAlso CBool(row("IsDepartmentEnabled"))
            If row("DepartmentID") IsNot DBNull.Value Then En.DepartmentID = CInt(row("DepartmentID"))
            En.DepartmentName = row("DepartmentName").ToString()
            En.IsTerminalEnabled = row("IsTerminalEnabled") IsNot DBNull.Value AndAlso CBool(row("IsTerminalEnabled"))
            For Each s As String In row("TerminalList").ToString().Split(","c)
                If s.Trim() <> String.Empty Then En.TerminalList.Add(CInt(s))
            Next
        End Using
        For Each row As DataRow In LoadRolesAccessionByRoleID(RoleID).Rows
            Dim acc As New DBData.RoleEntity.RoleAccession
            acc.ModuleID = CInt(row("ModuleID"))
            acc.Accession = CInt(row("Accession"))
            acc.Note = row("Note").ToString()
            En.AccessionList.Add(acc)
        Next
        Return En
    End Function
End Class
