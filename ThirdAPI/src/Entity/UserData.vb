' Describes one employee record held on a terminal, including card and face data. DataCenter
' returns it from the employee queries and raises it through OnUserDataChanged.
Namespace Entity
Public Class UserData

    Public UserID As ULong = 0
   Public UserName As String = String.Empty
   Public EmployeeID As String = String.Empty
   Public CardNo As String = String.Empty

   Public TerminalDeviceType As Dfn.TypeOfTerminalDevice = Dfn.TypeOfTerminalDevice.Hanvon
   Public TerminalSerialNo As String = String.Empty
   Public TerminalID As Integer = 0
   Public FaceDataString As String = String.Empty


End Class
End Namespace
