' Holds one named time segment: start and end times, an IsFixed flag governing how the span is
' read, and a note.
Namespace DBData
    Public Class TimeSetEntity
        Public TimeSetID As Integer
        Public Name As String
        Public IsFixed As Boolean '=true, 时间段只在有限的范围之类有效，例如10点到20点，如果超过了终止时间20点，就变为无效。如果未超过20点，则有效  'False 表示时间段长期有效，如23点到12点。如果没有超过12点，则继续有效，如果超过了终止时间12点，则继续从00点算起，也可以是10：00am到2:00pm
        Public StartTime As DateTime
        Public EndTime As DateTime
        Public Note As String
    End Class
End Namespace
