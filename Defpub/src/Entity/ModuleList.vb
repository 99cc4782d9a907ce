Namespace Entity
''' <summary>
''' The modules the server licenses.
''' </summary>
Public Class ModuleList
    Implements iEntity

    Public IsDoorAccession As Boolean
    Public IsMonitor As Boolean
    Public IsLift As Boolean
    Public IsZone As Boolean
    Public IsTimeAttendance As Boolean

    Public Sub New()
    End Sub
End Class
End Namespace
