' MSSQLDBStore: function keys. FunctionKey (FKeyID, FKeyName, FKeyDescription) gives a key's
' meaning; FunctionKeyTrigger (FKeyID, FKeyName, StartTime, EndTime, Note) the times a key is
' pressed for. The screens show FKeyName rebuilt from FKeyID, so rows are found by FKeyID.
Partial Public Class MSSQLDBStore

    Public Function LoadFunctionKey(ByVal FindStr As String) As DataTable Implements iDBStore.LoadFunctionKey
        Return GetDataTable("SELECT FKeyID,FKeyName,FKeyDescription FROM FunctionKey WHERE 1=1" & FindStr & " ORDER BY FKeyID")
    End Function

    ''' <summary>
    ''' Adds the key's definition, or replaces it when the key is defined (the modify dialog saves
    ''' through here too).
    ''' </summary>
    Public Sub AddFunctionKey(ByVal FkeyID As Integer, ByVal Fkey As String) Implements iDBStore.AddFunctionKey
        If ExecuteNonQuery("UPDATE FunctionKey SET FKeyDescription=@FKeyDescription WHERE FKeyID=@FKeyID", P("@FKeyID", FkeyID), P("@FKeyDescription", If(Fkey, String.Empty))) = 0 Then
            ExecuteNonQuery("INSERT INTO FunctionKey (FKeyID,FKeyName,FKeyDescription) VALUES (@FKeyID,@FKeyName,@FKeyDescription)", P("@FKeyID", FkeyID), P("@FKeyName", String.Empty), P("@FKeyDescription", If(Fkey, String.Empty)))
        End If
    End Sub

    Public Sub DeleteFunctionKey(ByVal FkeyID As Integer, ByVal Fkey As String) Implements iDBStore.DeleteFunctionKey
        ExecuteNonQuery("DELETE FROM FunctionKey WHERE FKeyID=@FKeyID", P("@FKeyID", FkeyID))
    End Sub

    Public Function IsExistFunctionKeyDefinition(ByVal FkeyID As Integer) As Boolean Implements iDBStore.IsExistFunctionKeyDefinition
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM FunctionKey WHERE FKeyID=@FKeyID", P("@FKeyID", FkeyID))) > 0
    End Function

    Public Function LoadFunctionKeyTrigger(ByVal FindStr As String) As DataTable Implements iDBStore.LoadFunctionKeyTrigger
        Return GetDataTable("SELECT FKeyID,FKeyName,StartTime,EndTime,Note FROM FunctionKeyTrigger WHERE 1=1" & FindStr & " ORDER BY FKeyID")
    End Function

    Private Function FunctionKeyTriggerParameters(ByVal En As DBData.FunctionKeyTriggerEntity) As Common.DbParameter()
        Return {P("@FKeyID", En.FKeyID), P("@FKeyName", If(En.FKeyName, String.Empty)), P("@StartTime", En.StartTime), P("@EndTime", En.EndTime), P("@Note", If(En.Note, String.Empty))}
    End Function

    Public Sub AddFunctionKeyTrigger(ByVal En As DBData.FunctionKeyTriggerEntity) Implements iDBStore.AddFunctionKeyTrigger
        ExecuteNonQuery("INSERT INTO FunctionKeyTrigger (FKeyID,FKeyName,StartTime,EndTime,Note) VALUES (@FKeyID,@FKeyName,@StartTime,@EndTime,@Note)", FunctionKeyTriggerParameters(En))
    End Sub

    Public Sub ModifyFunctionKeyTrigger(ByVal En As DBData.FunctionKeyTriggerEntity) Implements iDBStore.ModifyFunctionKeyTrigger
        ExecuteNonQuery("UPDATE FunctionKeyTrigger SET FKeyName=@FKeyName,StartTime=@StartTime,EndTime=@EndTime,Note=@Note WHERE FKeyID=@FKeyID", FunctionKeyTriggerParameters(En))
    End Sub

    Public Sub DeleteFunctionKeyTrigger(ByVal FkeyID As Integer, ByVal Fkey As String) Implements iDBStore.DeleteFunctionKeyTrigger
        ExecuteNonQuery("DELETE FROM FunctionKeyTrigger WHERE FKeyID=@FKeyID", P("@FKeyID", FkeyID))
    End Sub

    Public Function IsExistFunctionKeyTriggerID(ByVal FkeyID As Integer) As Boolean Implements iDBStore.IsExistFunctionKeyTriggerID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM FunctionKeyTrigger WHERE FKeyID=@FKeyID", P("@FKeyID", FkeyID))) > 0
    End Function
End Class
