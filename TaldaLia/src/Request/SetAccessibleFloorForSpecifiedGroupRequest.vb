' Packs a per-floor access table for one group into a 28-byte frame for one terminal. The
' constructor keeps the caller's array. Each ByteData read pads that array to 128 entries, folds
' it into 16 bitmask bytes after the group ID, then adds the checksum at byte 26.
Imports TaldaLia.Define

Namespace Request
Public Class SetAccessibleFloorForSpecifiedGroupRequest
    Inherits IRequest

    Private _FloorData() As Byte = Nothing

    Private _GroupID As Integer = Nothing

    Public Sub New(ByVal TerminalID As Integer, ByVal FloorData() As Byte, ByVal GroupID As Integer)
        Me.TerminalID = TerminalID
        _FloorData = FloorData
        _GroupID = GroupID
    End Sub

    Private Function GetByteData() As Byte()
        Dim bytData(27) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData) '06H+02H
        '長度設定
        ParentRequest.SetLength(bytData)
        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType
        bytData(9) = _GroupID

        ' ReDim Preserve replaces the stored array with a padded copy, so later reads see 128
        ' entries and the caller's array keeps its length; entries past index 127 are ignored by
        ' the loop.
        If _FloorData.Length < 128 Then
            ReDim Preserve _FloorData(127)
        End If

        ' Each entry is prepended, so element 0 ends up as the lowest bit: only element 0 set
        ' gives byte 10 = 1, and only element 7 set gives 128. Every eighth entry flushes a byte,
        ' filling bytes 10 through 25, and any value other than 1 counts as 0.
        Dim bytIndex As Integer = 9
        Dim strBinary As String = String.Empty
        Dim i As Integer = 0
        Do
            '  FloorData的介面設定是，第0位為B1，第1位為B2...
            If _FloorData(i) = 1 Then
                strBinary = "1" & strBinary
            Else
                strBinary = "0" & strBinary
            End If

            If ((i + 1) Mod 8 = 0) Then
                bytIndex += 1
                bytData(bytIndex) = Convert.ToByte(strBinary, 2)
                strBinary = String.Empty
            End If
            i += 1
        Loop While (i <= 127)

        ' 校正碼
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
            Return Define.CommandType.SetAccessibleFloorForSpecifiedGroup
        End Get
    End Property
End Class
End Namespace
