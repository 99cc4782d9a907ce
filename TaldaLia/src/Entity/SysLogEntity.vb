' Describes one terminal system log entry, with an optional detail object and a memo.
Namespace Entity
Public Class SysLogEntity
    Inherits TaldaLia.IEntity

    Public LogIndex As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to a DateTime gives DateTime.MinValue, so an unset LogDate prints as that
    ''' date.
    ''' </summary>
    Public LogDate As DateTime = Nothing
    Public TerminalID As Integer = 0
    Public LogFormat As Integer = 0
    Public Description As String = String.Empty

    ''' <summary>
    ''' DetailEntity is typed Object, so a reader must check its type before casting it.
    ''' </summary>
    Public DetailEntity As Object = Nothing

    Public Memo As String = String.Empty

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "TerminalID:" & TerminalID & ",Date:" & LogDate.ToString() & ",Des:" & Description
        End Get
    End Property

    ''' <summary>
    ''' The defaults Register and Machine are each enum's first member, value 0.
    ''' </summary>
    Public Class UserDetail
        Public UserID As UInteger = 0
        Public Action As ActionType = ActionType.Register
        Public FromWhere As WhereType = WhereType.Machine

        Public Enum ActionType
            Register
            Delete
        End Enum

        Public Enum WhereType
            Machine
            Menu
            Web
            Software
        End Enum
    End Class

End Class
End Namespace
