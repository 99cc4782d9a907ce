Namespace Entity
''' <summary>
''' A terminal command the client sends through the server.
''' </summary>
Public Class ClientDataTransfer
    Implements iEntity

    Public ChannelID As String = String.Empty
    ''' <summary>
    ''' A TaldaLia.Define.CommandType, by value.
    ''' </summary>
    Public Command As Integer
    Public TerminalID As Integer
    ''' <summary>
    ''' One whole terminal request frame, as TaldaLia builds it.
    ''' </summary>
    Public BytesData As Byte()
End Class
End Namespace
