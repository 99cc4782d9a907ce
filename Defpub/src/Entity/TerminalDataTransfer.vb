Namespace Entity
''' <summary>
''' A terminal's frame relayed by the server to the client.
''' </summary>
Public Class TerminalDataTransfer
    Implements iEntity

    ''' <summary>
    ''' One whole terminal frame, as the terminal sent it.
    ''' </summary>
    Public Value As Byte()
End Class
End Namespace
