' Holds a map's name, note and image bytes; Photo starts as Nothing.
Namespace DBData
Public Class MapEntity
    Public MapID As Integer = 0
    Public Name As String = String.Empty
    Public Note As String = String.Empty
    Public Photo As Byte() = Nothing
End Class
End Namespace
