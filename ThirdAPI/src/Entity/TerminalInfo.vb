' Describes one terminal's identity, network address, firmware and online state, as returned by
' DataCenter.GetTerminalInfo.
Namespace Entity
Public Class TerminalInfo

   Public IsOnline As Boolean = False
   Public IPaddress As String = String.Empty
   Public SerialNo As String = String.Empty
   Public DeviceType As Dfn.TypeOfTerminalDevice = Dfn.TypeOfTerminalDevice.Hanvon
   Public TerminalID As Integer = 0
   Public MacAddress As String = String.Empty
   Public FWVersion As String = String.Empty
   ''' <summary>
   ''' Has no initializer, so it starts at 0.
   ''' </summary>
   Public Port As Integer
   Public InOut As Dfn.Direction = Dfn.Direction.None


End Class
End Namespace
