' Holds a holiday fixed by month and day only, with no year.
Namespace DBData
Public Class HolidayEntity
    Public HolidayID As Integer = 0
    Public Name As String = String.Empty
    Public Month As Integer = 0
    Public Day As Integer = 0
    Public Note As String = String.Empty
End Class
End Namespace
