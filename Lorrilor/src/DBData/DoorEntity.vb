' Holds one door's data; its ID, terminal and index start at Integer.MinValue rather than zero
' until assigned.
Namespace DBData
Public Class DoorEntity
    Public DoorID As Integer = Integer.MinValue
    Public Name As String = String.Empty
    Public TerminalID As Integer = Integer.MinValue
    Public DoorIndex As Integer = Integer.MinValue
    Public Note As String = String.Empty
    Public IsTA As Boolean = False
End Class
End Namespace
