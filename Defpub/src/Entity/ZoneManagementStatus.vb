Namespace Entity
''' <summary>
''' Whether zone management is enabled.
''' </summary>
Public Class ZoneManagementStatus
    Implements iEntity

    Public IsZoneEnabled As Boolean
End Class
End Namespace
