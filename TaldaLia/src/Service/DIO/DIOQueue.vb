' Hands a request and its target MAC address to the OnSendCommand subscribers, and swallows any
' exception a handler throws.
Namespace Service.DIO
Public Class DIOQueue
    Friend Shared Event OnSendCommand(ByVal Re As Request.IRequest, ByVal MacAddress As String)
    Public Shared Sub Send(ByVal Re As Request.IRequest, ByVal MacAddress As String)
        Try
            RaiseEvent OnSendCommand(Re, MacAddress)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
