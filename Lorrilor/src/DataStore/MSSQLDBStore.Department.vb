' MSSQLDBStore: Department (a department is a path "parent\child\...", one row each, with the
' group auto registration gives its members) and Title (job titles, with their group likewise).
' Renaming a department or title renames it in Person too; renaming a department renames its
' sub-departments, and deleting it deletes them.

Partial Public Class MSSQLDBStore

    ''' <summary>Whether Name is Path or lies below it.</summary>
    Private Shared Function IsDepartmentOrBelow(ByVal Name As String, ByVal Path As String) As Boolean
        Return Name = Path OrElse Name.StartsWith(Path & "\", StringComparison.Ordinal)
    End Function

    Public Function IsExistDepartment(ByVal Department As String) As Boolean Implements iDBStore.IsExistDepartment
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Department WHERE Department=@Department", P("@Department", If(Department, "")))) > 0
    End Function

    Public Function AddDepartment(ByVal Department As String) As Integer Implements iDBStore.AddDepartment
        Return ExecuteNonQuery("INSERT INTO Department (Department, DepChild, GroupID) VALUES (@Department, '', 0)", P("@Department", If(Department, "")))
    End Function

    Public Function UpdateDepartment(ByVal OldDepartment As String, ByVal NewDepartment As String) As Integer Implements iDBStore.UpdateDepartment
        Dim n As Integer = 0
        Using dt As DataTable = GetDataTable("SELECT DepartmentID, Department FROM Department")
            For Each dr As DataRow In dt.Rows
                Dim name As String = CStr(dr("Department"))
                If Not IsDepartmentOrBelow(name, OldDepartment) Then Continue For
                n += ExecuteNonQuery("UPDATE Department SET Department=@Department WHERE DepartmentID=@ID",
                                     P("@Department", NewDepartment & name.Substring(OldDepartment.Length)), P("@ID", dr("DepartmentID")))
            Next
        End Using
        Using dt As DataTable = GetDataTable("SELECT DISTINCT Department FROM Person WHERE Department IS NOT NULL")
            For Each dr As DataRow In dt.Rows
                Dim name As String = CStr(dr("Department"))
                If Not IsDepartmentOrBelow(name, OldDepartment) Then Continue For
                ExecuteNonQuery("UPDATE Person SET Department=@New WHERE Department=@Old",
                                P("@New", NewDepartment & name.Substring(OldDepartment.Length)), P("@Old", name))
            Next
        End Using
        Return n
    End Function

    ''' <summary>Sets the group of each department: key DepartmentID, value GroupID.</summary>
    Public Function UpdateDepartment(ByVal DepartmentIDGroupID As Dictionary(Of Integer, Integer)) As Integer Implements iDBStore.UpdateDepartment
        Dim n As Integer = 0
        For Each kv As KeyValuePair(Of Integer, Integer) In DepartmentIDGroupID
            n += ExecuteNonQuery("UPDATE Department SET GroupID=@GroupID WHERE DepartmentID=@ID", P("@GroupID", kv.Value), P("@ID", kv.Key))
        Next
        Return n
    End Function

    Public Function DeleteDepartment(ByVal Department As String) As Integer Implements iDBStore.DeleteDepartment
        Dim ids As New List(Of Integer)
        Using dt As DataTable = GetDataTable("SELECT DepartmentID, Department FROM Department")
            For Each dr As DataRow In dt.Rows
                If IsDepartmentOrBelow(CStr(dr("Department")), Department) Then ids.Add(CInt(dr("DepartmentID")))
            Next
        End Using
        If ids.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM Department WHERE DepartmentID IN (" & InList(ids) & ")")
    End Function

    Public Function LoadDepartment(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadDepartment
        Return GetDataTable("SELECT DepartmentID, Department, DepChild, GroupID FROM Department WHERE 1=1" & FindStr & " ORDER BY DepartmentID")
    End Function

    Public Sub ClearDepartment() Implements iDBStore.ClearDepartment
        ExecuteNonQuery("DELETE FROM Department")
    End Sub

    Public Function IsExistTitle(ByVal Department As String) As Boolean Implements iDBStore.IsExistTitle
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Title WHERE Title=@Title", P("@Title", If(Department, "")))) > 0
    End Function

    Public Function AddTitle(ByVal Title As String, Optional ByVal GroupID As Integer = 0) As Integer Implements iDBStore.AddTitle
        Return ExecuteNonQuery("INSERT INTO Title (Title, GroupID) VALUES (@Title, @GroupID)", P("@Title", If(Title, "")), P("@GroupID", GroupID))
    End Function

    Public Function UpdateTitle(ByVal ID As Integer, ByVal Title As String) As Integer Implements iDBStore.UpdateTitle
        Dim old As Object = ExecuteScalar("SELECT Title FROM Title WHERE TitleID=@ID", P("@ID", ID))
        Dim n As Integer = ExecuteNonQuery("UPDATE Title SET Title=@Title WHERE TitleID=@ID", P("@Title", If(Title, "")), P("@ID", ID))
        If n > 0 AndAlso old IsNot Nothing AndAlso old IsNot DBNull.Value Then
            ExecuteNonQuery("UPDATE Person SET Title=@New WHERE Title=@Old", P("@New", If(Title, "")), P("@Old", CStr(old)))
        End If
        Return n
    End Function

    ''' <summary>Sets the group of each title: key TitleID, value GroupID.</summary>
    Public Function UpdateTitle(ByVal TitleIDGroupID As Dictionary(Of Integer, Integer)) As Integer Implements iDBStore.UpdateTitle
        Dim n As Integer = 0
        For Each kv As KeyValuePair(Of Integer, Integer) In TitleIDGroupID
            n += ExecuteNonQuery("UPDATE Title SET GroupID=@GroupID WHERE TitleID=@ID", P("@GroupID", kv.Value), P("@ID", kv.Key))
        Next
        Return n
    End Function

    ''' <summary>Deletes one title, or every title when TitleID is -1.</summary>
    Public Function DeleteTitle(Optional ByVal TitleID As Integer = -1) As Integer Implements iDBStore.DeleteTitle
        If TitleID = -1 Then Return ExecuteNonQuery("DELETE FROM Title")
        Return ExecuteNonQuery("DELETE FROM Title WHERE TitleID=@ID", P("@ID", TitleID))
    End Function

    Public Function LoadTitle(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadTitle
        Return GetDataTable("SELECT TitleID, Title, GroupID FROM Title WHERE 1=1" & FindStr & " ORDER BY TitleID")
    End Function

    Public Sub ClearTitle() Implements iDBStore.ClearTitle
        ExecuteNonQuery("DELETE FROM Title")
    End Sub

End Class
