' Plain data records for zones, holding an ID, name, note and door ID list, plus a set of in/out
' counters that each start at zero.
Namespace DBEntity
    Public Class InOutCountEntity
        Public NormalCount As Integer = 0
        Public CurrentInCount As Integer = 0
        Public ManyInCount As Integer = 0
        Public ManyOutCount As Integer = 0
    End Class
    Public Class ZoneEntity
        Public ZoneID As Integer = 0
        Public ZoneName As String = 0
        Public Note As String = 0
        ''' <summary>
        ''' 不属于本区域的读卡器，该区域内的非法刷卡进区域门的情况
        ''' </summary>
        Public DoorIDList As New List(Of Integer)
    End Class
End Namespace
