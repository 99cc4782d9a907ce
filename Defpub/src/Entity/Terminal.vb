Namespace Entity
''' <summary>
''' A terminal connected to the server.
''' </summary>
Public Class Terminal
    Implements iEntity

    Public ChannelID As String = String.Empty
    Public TerminalID As Integer
    Public Port As Integer
    Public SerialNo As String = String.Empty
    Public ModelName As String = String.Empty
    Public MacAddress As String = String.Empty
    Public FirmwareVersion As String = String.Empty
    Public IPAddress As String = String.Empty
    Public ModelID As Integer
    Public IsOnline As Boolean
    Public Status As String = String.Empty
    Public Name As String = String.Empty
    Public Note As String = String.Empty
End Class
End Namespace
