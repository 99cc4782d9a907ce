' MSSQLDBStore: the SystemLog table (ID identity, [DateTime], UserName, Action, Detail) that
' Pub.Func.WriteLog writes.
Partial Public Class MSSQLDBStore

    Private Const SystemLogSelect As String = "SELECT ID,[DateTime],UserName,Action,Detail FROM SystemLog WHERE 1=1"

    Public Function LoadSystemLog(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadSystemLog
        Return GetDataTable(SystemLogSelect & FindStr & " ORDER BY [DateTime] DESC,ID DESC")
    End Function

    Public Function DeleteSystemLog(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteSystemLog
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM SystemLog WHERE ID IN (" & InList(IDList) & ")")
    End Function

    Public Function LoadSystemLogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable Implements iDBStore.LoadSystemLogPage
        Return GetDataTablePage(SystemLogSelect & FindStr, "[DateTime] DESC,ID DESC", CurrentPage, PageSize, TotalCount)
    End Function
End Class
