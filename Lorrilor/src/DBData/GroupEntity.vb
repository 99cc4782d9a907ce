' Holds a group with its per-door access entries and a raw floor data byte array.
Namespace DBData
Public Class GroupEntity
    Public GroupID As Integer = Integer.MinValue
    Public Name As String = String.Empty
    Public Note As String = String.Empty
    Public AccessionList As New List(Of GroupAccession)

    Public FloorData As Byte() = Nothing

    ''' <summary>
    ''' One door's access rule within a group; TimeZoneID starts at 0 while both IDs start at
    ''' Integer.MinValue.
    ''' </summary>
    Public Class GroupAccession
        Public GroupID As Integer = Integer.MinValue
        Public DoorID As Integer = Integer.MinValue
        Public Accessible As Boolean = False
        Public TimeZoneID As Integer = 0
    End Class
End Class
End Namespace
