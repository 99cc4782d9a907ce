' Holds one function-key trigger row: key ID and name, an active time window, and a note.
Namespace DBData
    Public Class FunctionKeyTriggerEntity
        Public FKeyID As Integer
        Public FKeyName As String
        Public StartTime As DateTime
        Public EndTime As DateTime
        Public Note As String
    End Class
End Namespace
