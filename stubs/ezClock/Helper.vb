' Stand-in for ezClock.Helper of the maker's ezClock time-attendance module: it keeps what the
' client hands it at start (frmMain.iniEzClock): the database connection, the log writer, the
' department limit and the account name. No attendance logic is rebuilt.
Public Class Helper

    Public Enum DatabaseType
        SqlServer2005
    End Enum

    Private Shared _ConnectionString As String = String.Empty
    Private Shared _DatabaseType As DatabaseType = DatabaseType.SqlServer2005
    Private Shared _WriteLog As Action(Of String, String) = Nothing
    Private Shared _LimitedDepartment As String = String.Empty
    Private Shared _AccountName As String = String.Empty

    Public Shared Sub ini(ByVal ConnectionString As String, ByVal DBType As DatabaseType)
        _ConnectionString = ConnectionString
        _DatabaseType = DBType
    End Sub

    ''' <summary>The client's log writer, called with an action and its detail.</summary>
    Public Shared Sub SetWriteLog(ByVal WriteLog As Action(Of String, String))
        _WriteLog = WriteLog
    End Sub

    Public Shared Sub SetLimitedDepartment(ByVal Department As String)
        _LimitedDepartment = Department
    End Sub

    Public Shared Sub SetAccountName(ByVal AccountName As String)
        _AccountName = AccountName
    End Sub

End Class
