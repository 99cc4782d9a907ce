' A plain holder that pairs a byte frame with a terminal ID and a command number.
Namespace Service
Friend Class CarryObject
    Public BytesData() As Byte = Nothing
    Public TerminalID As Integer = Integer.MinValue
    Public Command As Integer = 0
End Class
End Namespace
