' MSSQLDBStore: CardHistory (what a person's record looked like before an edit, written by the
' person screen) and AutoRegUser (the staging table of auto registration: Action 1 add, 2 delete,
' 3 modify, 4 delete on the terminals only).

Partial Public Class MSSQLDBStore

    Private Const CardHistoryColumns As String = "ID,UserID,CardNo,EmployeeID,Name,Department,Position,Title,EventDate,Note"

    Public Function LoadCardHistory(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadCardHistory
        Return GetDataTable("SELECT " & CardHistoryColumns & " FROM CardHistory WHERE 1=1" & FindStr & " ORDER BY EventDate, ID")
    End Function

    Public Function LoadCardHistoryPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable Implements iDBStore.LoadCardHistoryPage
        Return GetDataTablePage("SELECT " & CardHistoryColumns & " FROM CardHistory WHERE 1=1" & FindStr, "EventDate, ID", CurrentPage, PageSize, TotalCount)
    End Function

    Public Function AddCardHistory(ByVal En As DBData.CardHistoryEntity) As Integer Implements iDBStore.AddCardHistory
        Dim userID As Long = 0
        If Not String.IsNullOrEmpty(En.UserID) AndAlso IsNumeric(En.UserID) Then userID = CLng(En.UserID)
        Return ExecuteNonQuery("INSERT INTO CardHistory (UserID,CardNo,EmployeeID,Name,Department,Position,Title,EventDate,Note)" &
                               " VALUES (@UserID,@CardNo,@EmployeeID,@Name,@Department,@Position,@Title,@EventDate,@Note)",
                               P("@UserID", userID), P("@CardNo", If(En.CardNo, "")), P("@EmployeeID", If(En.EmployeeID, "")),
                               P("@Name", If(En.Name, "")), P("@Department", If(En.Department, "")), P("@Position", If(En.Postion, "")),
                               P("@Title", If(En.Title, "")), P("@EventDate", En.EventDate), P("@Note", If(En.Note, "")))
    End Function

    ' the screens copy the string columns into strings, so NULL comes back empty
    Private Const AutoRegUserColumns As String = "ID,Action,UserID,ISNULL(EmployeeID,'') AS EmployeeID,ISNULL(Name,'') AS Name," &
        "ISNULL(CardNo,'') AS CardNo,ISNULL(Department,'') AS Department,ISNULL(Title,'') AS Title,UserType,BypassTimeZoneLevel," &
        "UserEnabled,CheckExpire,ExpireFrom,ExpireTo,ISNULL(PersonalPassword,'') AS PersonalPassword,Group01,Group02,Group03,Group04," &
        "TargetTerminal,Note"

    Public Function LoadAutoRegisterUserAddOrModify() As DataTable Implements iDBStore.LoadAutoRegisterUserAddOrModify
        Return GetDataTable("SELECT " & AutoRegUserColumns & " FROM AutoRegUser WHERE Action IN (1,3) ORDER BY ID")
    End Function

    Public Function LoadAutoRegisterUserDelete() As DataTable Implements iDBStore.LoadAutoRegisterUserDelete
        Return GetDataTable("SELECT " & AutoRegUserColumns & " FROM AutoRegUser WHERE Action IN (2,4) ORDER BY ID")
    End Function

    Public Function LoadAutoRegisterUserAll() As DataTable Implements iDBStore.LoadAutoRegisterUserAll
        Return GetDataTable("SELECT " & AutoRegUserColumns & " FROM AutoRegUser ORDER BY ID")
    End Function

    Public Function DeleteAutoRegisterUser(ByVal IDList As List(Of Long)) As Integer Implements iDBStore.DeleteAutoRegisterUser
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM AutoRegUser WHERE ID IN (" & InList(IDList) & ")")
    End Function

    Public Function UpdateAutoRegisterUserNote(ByVal ID As Long, ByVal Note As String) As Integer Implements iDBStore.UpdateAutoRegisterUserNote
        Return ExecuteNonQuery("UPDATE AutoRegUser SET Note=@Note WHERE ID=@ID", P("@Note", If(Note, "")), P("@ID", ID))
    End Function

    Public Function UpdateAutoRegisterUserNoteAll(ByVal Note As String) As Integer Implements iDBStore.UpdateAutoRegisterUserNoteAll
        Return ExecuteNonQuery("UPDATE AutoRegUser SET Note=@Note", P("@Note", If(Note, "")))
    End Function

    ''' <summary>
    ''' An add row still staged after a run has had its person added already, so the next run
    ''' retries it as a modify.
    ''' </summary>
    Public Function UpdateAutoRegisterUserAddToModify() As Integer Implements iDBStore.UpdateAutoRegisterUserAddToModify
        Return ExecuteNonQuery("UPDATE AutoRegUser SET Action=3 WHERE Action=1")
    End Function

End Class
