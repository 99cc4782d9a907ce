Imports TaldaLia.Entity

''' <summary>
''' Hands the event-filling lookups and the system log to the database's iDB implementation.
''' </summary>
Friend Class DBWorker

    Private Shared ReadOnly DB As iDB = New DB_MSSQL

    Public Shared Sub PatchDoorlog(ByVal En As DoorLogEntity, ByVal cmd As System.Data.Common.DbCommand)
        DB.PatchDoorlog(En, cmd)
    End Sub

    Public Shared Sub PatchIPCameraCaptured(ByVal En As IPCameraCapturedInJPEGEntity)
        DB.PatchIPCameraCaptured(En)
    End Sub

    Public Shared Sub PatchDIOlog(ByVal En As DIOLogEntity)
        DB.PatchDIOlog(En)
    End Sub

    Public Shared Function GetDoorName(ByVal TerminalID As Integer, ByVal DoorIndex As Integer) As String
        Return DB.GetDoorName(TerminalID, DoorIndex)
    End Function

    Public Shared Sub WriteLog(ByVal Action As String, ByVal Detail As String)
        DB.WriteLog(Action, If(Detail, String.Empty))
    End Sub

End Class
