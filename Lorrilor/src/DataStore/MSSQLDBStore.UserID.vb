' MSSQLDBStore, UserID allocation. A UserID is taken while a person (the recycle bin included)
' holds it in Person.UserID. UserIDStatus lists the UserIDs the terminals can hold, 1 to their user
' capacity (CheckUserIDStatus builds it), each NerverUsed, IsUsing (with the EmployeeID) or
' StopUsed; with the list built, only UserIDs in it are handed out, else any UserID up to
' 4294967295 (the largest a terminal takes).

Partial Public Class MSSQLDBStore

    Private Const MaxUserID As Long = 4294967295L

    Private Sub MarkUserIDInUse(ByVal UserID As Long, ByVal EmployeeID As String)
        ExecuteNonQuery("UPDATE UserIDStatus SET Status=1, EmployeeID=@EmployeeID WHERE UserID=@UserID", P("@EmployeeID", EmployeeID), P("@UserID", UserID))
    End Sub

    Private Sub ReleaseUserID(ByVal UserID As Long)
        ExecuteNonQuery("UPDATE UserIDStatus SET Status=2, EmployeeID=NULL WHERE UserID=@UserID AND Status=1", P("@UserID", UserID))
    End Sub

    ''' <summary>The person's UserID if it holds one, else the next free one (-1 when none is free).</summary>
    Public Function GetExistedUserIDOrNewOne(ByVal EmployeeID As String) As Long Implements iDBStore.GetExistedUserIDOrNewOne
        Dim o As Object = ExecuteScalar("SELECT UserID FROM Person WHERE EmployeeID=@EmployeeID", P("@EmployeeID", If(EmployeeID, String.Empty)))
        If o IsNot Nothing AndAlso o IsNot DBNull.Value AndAlso CLng(o) > 0 Then Return CLng(o)
        Return LoadUserIDStatusAvailable()
    End Function

    ''' <summary>The UserID of the on-work person outside the recycle bin with this EmployeeID, or -1.</summary>
    Public Function GetExistedUserIDOnWork(ByVal EmployeeID As String) As Long Implements iDBStore.GetExistedUserIDOnWork
        Dim o As Object = ExecuteScalar("SELECT UserID FROM Person WHERE EmployeeID=@EmployeeID AND WorkStatus='1' AND IsDeleted=0 AND UserID>0",
                                        P("@EmployeeID", If(EmployeeID, String.Empty)))
        If o Is Nothing OrElse o Is DBNull.Value Then Return -1
        Return CLng(o)
    End Function

    ''' <summary>
    ''' Makes UserIDStatus hold the UserIDs 1 to MaxAmount (a terminal's user capacity) and marks
    ''' each IsUsing by the person holding it, a formerly used one no person holds StopUsed.
    ''' Returns how many are in use; 0 when MaxAmount is 0 or less.
    ''' </summary>
    Public Function CheckUserIDStatus(ByVal MaxAmount As Integer) As Integer Implements iDBStore.CheckUserIDStatus
        If MaxAmount <= 0 Then Return 0
        Dim max As Long = MaxAmount
        ExecuteNonQuery("DELETE FROM UserIDStatus WHERE UserID>@Max", P("@Max", max))
        Dim k As Long = CLng(ExecuteScalar("SELECT ISNULL(MAX(UserID),0) FROM UserIDStatus"))
        If k = 0 Then
            ExecuteNonQuery("INSERT INTO UserIDStatus (UserID, Status) VALUES (1, 0)")
            k = 1
        End If
        ' the list holds 1..k; each pass copies it k higher, so it grows by doubling
        While k < max
            ExecuteNonQuery("INSERT INTO UserIDStatus (UserID, Status) SELECT UserID+@K, 0 FROM UserIDStatus WHERE UserID<=@K AND UserID+@K<=@Max",
                            P("@K", k), P("@Max", max))
            k = Math.Min(k * 2, max)
        End While
        ExecuteNonQuery("UPDATE UserIDStatus SET Status=2, EmployeeID=NULL WHERE Status=1 AND UserID NOT IN (SELECT UserID FROM Person)")
        ExecuteNonQuery("UPDATE UserIDStatus SET Status=1, EmployeeID=P.EmployeeID FROM Person P WHERE P.UserID=UserIDStatus.UserID")
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM UserIDStatus WHERE Status=1"))
    End Function

    ''' <summary>The smallest UserID no person holds, or -1 when none is free.</summary>
    Public Function LoadUserIDStatusAvailable() As Long Implements iDBStore.LoadUserIDStatusAvailable
        Dim o As Object
        If CLng(ExecuteScalar("SELECT COUNT(*) FROM UserIDStatus")) > 0 Then
            o = ExecuteScalar("SELECT TOP 1 S.UserID FROM UserIDStatus S LEFT JOIN Person P ON P.UserID=S.UserID WHERE P.UserID IS NULL ORDER BY S.UserID")
        Else
            ' 1 if free, else the lowest UserID after a held one that no person holds
            o = ExecuteScalar("SELECT MIN(K) FROM (SELECT 1 AS K WHERE NOT EXISTS (SELECT 1 FROM Person WHERE UserID=1)" &
                              " UNION ALL SELECT A.UserID+1 AS K FROM Person A LEFT JOIN Person B ON B.UserID=A.UserID+1 WHERE A.UserID>0 AND B.UserID IS NULL) FreeUserID")
        End If
        If o Is Nothing OrElse o Is DBNull.Value Then Return -1
        If CLng(o) > MaxUserID Then Return -1
        Return CLng(o)
    End Function

End Class
