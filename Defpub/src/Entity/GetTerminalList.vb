Namespace Entity
''' <summary>
''' The terminals connected to the server.
''' </summary>
Public Class GetTerminalList
    Implements iEntity

    Public TerminalList As New List(Of Terminal)
End Class
End Namespace
