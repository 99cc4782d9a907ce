Namespace Entity
''' <summary>
''' A realtime transaction of a terminal, pushed by the server (doorLog), with the fields of
''' TaldaLia's DoorLogEntity that the client reads.
''' </summary>
Public Class DoorLog
    Implements iEntity

    Public LogIndex As Integer
    Public EntryDate As Date
    Public UserID As UInteger
    Public CardNo As String = String.Empty
    Public EmployeeID As String = String.Empty
    Public UserName As String = String.Empty
    Public Department As String = String.Empty
    Public DoorName As String = String.Empty
    Public DoorNo As Integer
    Public TerminalID As Integer
    Public InOutIndication As String = String.Empty
    Public InOutIndicationInt32 As Integer
    Public VerificationSource As String = String.Empty
    Public VerificationSourceInt32 As Integer
    Public EventAlarmCode As String = String.Empty
    Public EventAlarmCodeInt32 As Integer
End Class
End Namespace
