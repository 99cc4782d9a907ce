Namespace Entity
''' <summary>
''' Settings the server pushes to the client.
''' </summary>
Public Class ServerSetting
    Implements iEntity

    Public IncludeTerminalGroupCanceled As Boolean
    Public TerminalGroupCanceled As Boolean
End Class
End Namespace
