' Holds the address and port that DataCenter.StartListen passes to the Hanvon layer.
Namespace Entity
Public Class ListenPara

   Public IPaddress As String = String.Empty
   Public Port As Integer = 0

End Class
End Namespace
