' Places one door on one map at coordinates X and Y.
Namespace DBData
Public Class MapPointEntity
    Public MapID As Integer = 0
    Public DoorID As Integer = 0
    Public X As Integer = 0
    Public Y As Integer = 0
End Class
End Namespace
