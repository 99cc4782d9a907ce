Namespace Entity
''' <summary>
''' The server's answer to a login and to a keep-alive.
''' </summary>
Public Class ServerKeepAlive
    Implements iEntity

    Public FingerprintSize As Integer
End Class
End Namespace
