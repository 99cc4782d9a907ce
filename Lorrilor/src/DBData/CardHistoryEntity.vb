' Holds one card history record: the card, the person's identity and post details, an event time
' and a note.
Namespace DBData
    Public Class CardHistoryEntity
        Public UserID As String = String.Empty
        Public CardNo As String = String.Empty
        Public EmployeeID As String = String.Empty
        Public Name As String = String.Empty
        Public Department As String = String.Empty
        Public Postion As String = String.Empty
        Public Title As String = String.Empty
        ''' <summary>
        ''' Defaults to the local time when the object is created, not to any event's time.
        ''' </summary>
        Public EventDate As Date = Now
        Public Note As String = String.Empty
    End Class
End Namespace
