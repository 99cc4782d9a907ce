' Static entry point: incoming bytes go to a Worker, and terminal connect and disconnect events go
' to ServiceModel.
Namespace Service
Public Class DataCarrier
    ''' <summary>
    ''' One Worker is shared by every DoArrival call.
    ''' </summary>
    Shared wrk As New Worker()
    Public Shared HostFunc As iHost = Nothing

    Public Shared Sub DoArrival(ByVal B() As Byte)
        wrk.DoArrival(B)
    End Sub

    Public Shared Sub DoTerminalConnected(ByVal Ter As Entity.TerminalEntity)
        ServiceModel.RaiseConnected(Ter)
    End Sub

    Public Shared Sub DoTerminalDisConnected(ByVal Ter As Entity.TerminalEntity)
        ServiceModel.RaiseDisconnected(Ter)
    End Sub
End Class
End Namespace
