' Builds a 43-byte frame that sends eight dotted IP strings to one terminal. Callers set the
' public WebpassIP fields after construction. Each ByteData read splits every string on dots and
' collects the parts into a 32-entry integer table, four per address. It then copies that table
' into bytes 9 to 40 and puts the checksum at byte 41.
Imports TaldaLia.Define

Namespace Request
Public Class SetWebpassIPRequest
    Inherits IRequest

    Public WebpassIP01 As String = "0.0.0.0"
    Public WebpassIP02 As String = "0.0.0.0"
    Public WebpassIP03 As String = "0.0.0.0"
    Public WebpassIP04 As String = "0.0.0.0"
    Public WebpassIP05 As String = "0.0.0.0"
    Public WebpassIP06 As String = "0.0.0.0"
    Public WebpassIP07 As String = "0.0.0.0"
    Public WebpassIP08 As String = "0.0.0.0"

    Public Sub New(ByVal TerminalID As Integer)
        Me.TerminalID = TerminalID
    End Sub

    Private Function GetByteData() As Byte()

        Dim bytData(42) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData)
        '長度設定
        ParentRequest.SetLength(bytData)

        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType

        ' IPData holds four slots per address in field order, so address k (counted from 0) fills
        ' slots 4k to 4k+3; the third address, for example, uses slots 8 to 11 and ends up in
        ' bytes 17 to 20.
        Dim IPData(31) As Integer

        '  WebpassIP01
        Dim t() As String = WebpassIP01.Split(".")
        ' Only the first four parts are read. A string with fewer parts leaves its remaining slots
        ' zero, and a part CInt cannot parse throws; the same rule holds for each of the eight
        ' loops.
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i) = CInt(t(i))
        Next

        '  WebpassIP02
        t = WebpassIP02.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 4) = CInt(t(i))
        Next

        '  WebpassIP03
        t = WebpassIP03.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 8) = CInt(t(i))
        Next

        '  WebpassIP04
        t = WebpassIP04.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 12) = CInt(t(i))
        Next

        '  WebpassIP05
        t = WebpassIP05.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 16) = CInt(t(i))
        Next

        '  WebpassIP06
        t = WebpassIP06.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 20) = CInt(t(i))
        Next

        '  WebpassIP07
        t = WebpassIP07.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 24) = CInt(t(i))
        Next

        '  WebpassIP08
        t = WebpassIP08.Split(".")
        For i As Integer = 0 To t.Length - 1
            If i = 4 Then
                Exit For
            End If
            IPData(i + 28) = CInt(t(i))
        Next

        For i As Integer = 0 To IPData.Length - 1
            bytData(9 + i) = IPData(i)
        Next

        bytData(bytData.Length - 2) = ParentRequest.GetCheckSum(bytData)

        Return bytData

    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.SetWebpassIP
        End Get
    End Property
End Class
End Namespace
