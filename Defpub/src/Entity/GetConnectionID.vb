Namespace Entity
''' <summary>
''' The server's answer to Hello.
''' </summary>
Public Class GetConnectionID
    Implements iEntity

    Public ChannelID As String = String.Empty
    Public ClientID As String = String.Empty
End Class
End Namespace
