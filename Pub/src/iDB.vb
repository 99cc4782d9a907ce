' Declares internal database operations: PatchDoorlog, PatchIPCameraCaptured and PatchDIOlog on
' entities, a door-name lookup by terminal and door index, and writing a log entry.
Imports TaldaLia

Friend Interface iDB
    Sub PatchDoorlog(ByVal En As Entity.DoorLogEntity, ByVal cmd As Data.Common.DbCommand)
    Sub PatchIPCameraCaptured(ByVal En As Entity.IPCameraCapturedInJPEGEntity)
    Sub PatchDIOlog(ByVal En As Entity.DIOLogEntity)

    Function GetDoorName(ByVal TerminalID As Integer, ByVal DoorIndex As Integer) As String

    Sub WriteLog(ByVal Action As String, ByVal Detail As String)

End Interface
