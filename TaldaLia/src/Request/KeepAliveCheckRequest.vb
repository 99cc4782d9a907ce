' Builds a 64-byte frame carrying the current local clock for one terminal, by default as a
' keep-alive check. A second constructor swaps in another command code but keeps the same layout.
' ByteData reads the clock again on each access, so two reads can differ.
Imports TaldaLia.Define

Namespace Request
Public Class KeepAliveCheckRequest
    Inherits IRequest

    Private Command As CommandType = CommandType.KeepAliveCheck

    Public Sub New()

    End Sub

    Public Sub New(ByVal TerminalID As Integer, ByVal CMD As CommandType)
        Me.TerminalID = TerminalID
        Command = CMD
    End Sub

    Private Function GetByteData() As Byte()
        Dim bytData(63) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData)
        '長度設定
        ParentRequest.SetLength(bytData)

        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = Command

        ' Time fields run from seconds at byte 9 to year at byte 15, which is stored as the year
        ' minus 2000; DayOfWeek gives 0 for Sunday through 6 for Saturday.
        Dim dtNow As DateTime = Now
        bytData(9) = dtNow.Second
        bytData(10) = dtNow.Minute
        bytData(11) = dtNow.Hour
        bytData(12) = dtNow.DayOfWeek()
        bytData(13) = dtNow.Month
        bytData(14) = dtNow.Day
        bytData(15) = dtNow.Year - 2000
        bytData(16) = 0
        bytData(17) = 0 ' fixedata
        bytData(18) = 0 ' fixedata
        bytData(19) = 100 ' fixedata
        ' With i from 1 to 42 this zeroes bytes 20 through 61, leaving byte 62 (Length - 2) for
        ' the checksum.
        For i As Integer = 1 To 42
            bytData(19 + i) = 0
        Next

        bytData(62) = ParentRequest.GetCheckSum(bytData)

        Return bytData
    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Command
        End Get
    End Property

End Class
End Namespace
