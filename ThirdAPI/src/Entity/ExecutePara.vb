' Carries the target address, port, device type, command code and free-form arguments that
' DataCenter reads before forwarding a call. DeviceType defaults to Hanvon.
Imports ThirdAPI.Entity

Namespace Entity
Public Class ExecutePara

   Public IPaddress As String = String.Empty

   Public Port As Integer = 9922

   Public DeviceType As Dfn.TypeOfTerminalDevice = Dfn.TypeOfTerminalDevice.Hanvon
   Public CMDType As Dfn.CommandType = Dfn.CommandType.None
   Public Para1 As String = String.Empty
   Public Para2 As String = String.Empty
   Public Para3 As String = String.Empty


End Class
End Namespace
