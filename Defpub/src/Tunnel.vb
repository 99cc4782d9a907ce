Namespace Global.Tunnel
    ''' <summary>
    ''' Values the server hands over that the terminal screens read.
    ''' </summary>
    Public Class DataHolder
        Public Shared FingerSize As Integer = 0
        Public Shared IsZoneManagementEnabled As Boolean = False
    End Class
End Namespace
