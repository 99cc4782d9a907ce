Imports TaldaLia.Entity

Namespace AppLink
    ''' <summary>
    ''' Receives ZoneApp's zone status changes (joined in frmMain.ini) and writes each into the system
    ''' log.
    ''' </summary>
    Public Class ZoneLogManager
        Public Shared Sub HandleZoneStatusChanged(ByVal ZoneID As Integer, ByVal ZoneName As String, ByVal En As DoorLogEntity, ByVal IsIn As Boolean)
            MyFunc.WriteLog("Zone", "[" & ZoneID & "]" & ZoneName & ": [" & En.EmployeeID & "]" & En.UserName & " " & En.InOutIndication & " " & En.EntryDate.ToString("yyyy-MM-dd HH:mm:ss"))
        End Sub
    End Class
End Namespace
