Namespace DBData
Public Class TimeZoneEntity
    Public TimeZoneID As Integer = 0
    Public Name As String = String.Empty
    Public IsFixed As Boolean = False

    ''' <summary>
    ''' Each instance gets its own 128-byte buffer, all zeros until filled.
    ''' </summary>
    Public ZoneData As Byte() = New Byte(127) {}
    Public Note As String = String.Empty
End Class
End Namespace
