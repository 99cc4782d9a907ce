' Describes one door access event, returned by DataCenter.GetDoorLogs and raised through
' OnRealtimeDoorLog.
Namespace Entity
Public Class RecordLog
    Public UserID As ULong = 0
   Public UserName As String = String.Empty
   ''' <summary>
   ''' Defaults to the time this object is created.
   ''' </summary>
   Public EntryDate As Date = Now
   Public TerminalDeviceType As Dfn.TypeOfTerminalDevice = Nothing
   Public TerminalSerialNo As String = String.Empty
   Public TerminalID As Integer = 0
   Public InOut As Dfn.Direction = Dfn.Direction.None

End Class
End Namespace
