' MSSQLDBStore: the Terminal table (TerminalID, Name, Note, IsTA, IP, SerialNo, Port, TerminalType,
' Department).
Imports TaldaLia.Entity

Partial Public Class MSSQLDBStore

    Public Function IsExistTerminal(ByVal Ter As TerminalEntity) As Boolean Implements iDBStore.IsExistTerminal
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Terminal WHERE TerminalID=@TerminalID", P("@TerminalID", Ter.TerminalID))) > 0
    End Function

    Public Function AddTerminal(ByVal Ter As TerminalEntity) As Boolean Implements iDBStore.AddTerminal
        Return ExecuteNonQuery("INSERT INTO Terminal (TerminalID,Name,Note,IsTA,IP,SerialNo,Port,TerminalType,Department) VALUES (@TerminalID,@Name,@Note,@IsTA,@IP,@SerialNo,@Port,@TerminalType,@Department)", TerminalParameters(Ter)) > 0
    End Function

    Public Function UpdateTerminal(ByVal Ter As TerminalEntity) As Boolean Implements iDBStore.UpdateTerminal
        Return ExecuteNonQuery("UPDATE Terminal SET Name=@Name,Note=@Note,IsTA=@IsTA,IP=@IP,SerialNo=@SerialNo,Port=@Port,TerminalType=@TerminalType,Department=@Department WHERE TerminalID=@TerminalID", TerminalParameters(Ter)) > 0
    End Function

    Private Function TerminalParameters(ByVal Ter As TerminalEntity) As Common.DbParameter()
        Return {P("@TerminalID", Ter.TerminalID), P("@Name", Ter.Name), P("@Note", Ter.Note), P("@IsTA", Ter.IsTA), P("@IP", Ter.IPAddress), P("@SerialNo", Ter.SerialNo), P("@Port", Ter.Port), P("@TerminalType", CInt(Ter.DeviceType)), P("@Department", Ter.Department)}
    End Function

    Public Function LoadTerminal(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadTerminal
        Return GetDataTable("SELECT TerminalID,Name,Note,IsTA,Port,TerminalType,IP,SerialNo,Department FROM Terminal WHERE 1=1" & FindStr & " ORDER BY TerminalID")
    End Function

    Public Function DeleteTerminal(ByRef IDList As List(Of Integer)) As Boolean Implements iDBStore.DeleteTerminal
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return False
        Return ExecuteNonQuery("DELETE FROM Terminal WHERE TerminalID IN (" & InList(IDList) & ")") > 0
    End Function

    Public Sub ClearTerminal() Implements iDBStore.ClearTerminal
        ExecuteNonQuery("DELETE FROM Terminal")
    End Sub
End Class
