''' <summary>
''' Startup entry point; it only wires the terminal table to socket-client events.
''' </summary>
Public Class Current
    Public Shared Sub ini()
        Terminals.ini()
    End Sub

End Class
