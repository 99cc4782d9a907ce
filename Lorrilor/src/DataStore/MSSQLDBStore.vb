' MSSQLDBStore: the data store every screen reads and writes through (Globals.DBStore), over the
' connection Pub.DBFactory hands out (the string the server gives at logon). The class is split by
' table group over DataStore/MSSQLDBStore.*.vb; this file holds what every part shares:
'   OpenConnection() As DbConnection                    an open connection from Pub.DBFactory
'   P(Name, Value) As DbParameter                       a parameter; Nothing becomes DBNull
'   PBytes(Name, Bytes) As DbParameter                  a varbinary parameter (also when Nothing)
'   GetDataTable(Sql, ParamArray Paras()) As DataTable  (columns the screens may write to)
'   ExecuteNonQuery(Sql, ParamArray Paras()) As Integer
'   ExecuteScalar(Sql, ParamArray Paras()) As Object
'   GetDataTablePage(SelectSql, OrderBy, CurrentPage, PageSize, ByRef TotalCount, ParamArray Paras())
'       one page (pages counted from 1) of SelectSql (no ORDER BY in it) ordered by OrderBy, and
'       the row count of the whole SelectSql in TotalCount
'   InList(IDs) As String                               "1,2,3" for IN (...) from numeric IDs
'   DBValue(Object) As Object                           Nothing -> DBNull
' Files: this one and Terminal, TimeSet (with TimeZone), Holiday, Door, Group, SystemLog, Map
' (with the event colours), DoorLog (with the error log), Roles, Users, FunctionKey (with the
' triggers), Misc (ini, database size, operator limits, lift start floor, backup/restore);
' MSSQLDBStore.Person*.vb etc. hold the person side (Person*, UserID status, PersonFloorData,
' CardHistory, AutoRegisterUser, Department, PersonGroup, Title, Update/GetFloorAccession).
' After logon, ini_Dep_Ter_FindStr (Misc) sets _DepartmentFindStr (" AND (Person.Department=...)")
' and _TerminalFindStr (" AND DoorLog.TerminalID IN (...)") from the operator's role; the door log
' loads append _TerminalFindStr, the person page load _DepartmentFindStr (parameter @RoleDepartment).
Imports System.Data.Common

Partial Public Class MSSQLDBStore
    Implements iDBStore

    Private Function OpenConnection() As DbConnection
        Dim cn As DbConnection = Pub.DBFactory.CreateConnection()
        cn.Open()
        Return cn
    End Function

    Private Function P(ByVal Name As String, ByVal Value As Object) As DbParameter
        If TypeOf Value Is Byte() Then Return PBytes(Name, Value)
        Return New SqlClient.SqlParameter(Name, DBValue(Value))
    End Function

    Private Function PBytes(ByVal Name As String, ByVal Value As Byte()) As DbParameter
        Dim pa As New SqlClient.SqlParameter(Name, SqlDbType.VarBinary, -1)
        pa.Value = DBValue(Value)
        Return pa
    End Function

    Private Shared Function DBValue(ByVal Value As Object) As Object
        If Value Is Nothing Then Return DBNull.Value
        Return Value
    End Function

    Private Function NewCommand(ByVal cn As DbConnection, ByVal Sql As String, ByVal Paras() As DbParameter) As DbCommand
        Dim cmd As DbCommand = cn.CreateCommand()
        cmd.CommandText = Sql
        If Paras IsNot Nothing Then
            For Each pa As DbParameter In Paras
                cmd.Parameters.Add(pa)
            Next
        End If
        Return cmd
    End Function

    Private Function GetDataTable(ByVal Sql As String, ByVal ParamArray Paras() As DbParameter) As DataTable
        Using cn As DbConnection = OpenConnection()
            Using cmd As DbCommand = NewCommand(cn, Sql, Paras)
                Using rd As DbDataReader = cmd.ExecuteReader()
                    Return ReadTable(rd, 0, Integer.MaxValue)
                End Using
            End Using
        End Using
    End Function

    ' Rows skip to skip+take-1 of the reader, in a table whose columns the screens may write to.
    Private Shared Function ReadTable(ByVal rd As DbDataReader, ByVal skip As Integer, ByVal take As Integer) As DataTable
        Dim dt As New DataTable
        For i As Integer = 0 To rd.FieldCount - 1
            Dim name As String = rd.GetName(i)
            Dim k As Integer = 1
            While dt.Columns.Contains(name)
                name = rd.GetName(i) & k
                k += 1
            End While
            dt.Columns.Add(name, rd.GetFieldType(i))
        Next
        Dim n As Integer = 0
        While rd.Read()
            If n - skip >= take Then Exit While
            If n >= skip Then
                Dim vals(rd.FieldCount - 1) As Object
                rd.GetValues(vals)
                dt.Rows.Add(vals)
            End If
            n += 1
        End While
        Return dt
    End Function

    Private Function ExecuteNonQuery(ByVal Sql As String, ByVal ParamArray Paras() As DbParameter) As Integer
        Using cn As DbConnection = OpenConnection()
            Using cmd As DbCommand = NewCommand(cn, Sql, Paras)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Private Function ExecuteScalar(ByVal Sql As String, ByVal ParamArray Paras() As DbParameter) As Object
        Using cn As DbConnection = OpenConnection()
            Using cmd As DbCommand = NewCommand(cn, Sql, Paras)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Function GetDataTablePage(ByVal SelectSql As String, ByVal OrderBy As String, ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByRef TotalCount As Integer, ByVal ParamArray Paras() As DbParameter) As DataTable
        If CurrentPage < 1 Then CurrentPage = 1
        Using cn As DbConnection = OpenConnection()
            Using cmd As DbCommand = NewCommand(cn, "SELECT COUNT(*) FROM (" & SelectSql & ") PageCountTable", Paras)
                TotalCount = CInt(cmd.ExecuteScalar())
                cmd.Parameters.Clear()
            End Using
            Using cmd As DbCommand = NewCommand(cn, SelectSql & " ORDER BY " & OrderBy, Paras)
                Using rd As DbDataReader = cmd.ExecuteReader()
                    Return ReadTable(rd, (CurrentPage - 1) * PageSize, PageSize)
                End Using
            End Using
        End Using
    End Function

    Private Shared Function InList(Of T)(ByVal IDs As IEnumerable(Of T)) As String
        Dim lst As New List(Of String)
        For Each id As T In IDs
            lst.Add(CDec(CObj(id)).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        If lst.Count = 0 Then Return "NULL"
        Return String.Join(",", lst)
    End Function
End Class
