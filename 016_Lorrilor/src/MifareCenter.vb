''' <summary>
''' Floor rights occupy block 5: byte 0 = 1, bytes 1-3 = 0, and bytes 4-15 hold 12 x 8 = 96 floor
''' bits.
''' </summary>
Public Class MifareCenter
    'write the floor for one card
    Public Shared ReadOnly MaxFloorNo As Integer = 96
    Public Shared Sub Write_Floor(ByVal En As DBData.PersonFloorAccessionEntity)

        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        Dim Res(15) As Byte
        Card = String.Empty
        Msg = String.Empty
        Dim OW As String
        Dim Str As Integer
        Dim i As Integer
        Dim s As Integer
        Dim t As Integer
        Res(0) = 1
        Res(1) = 0
        Res(2) = 0
        Res(3) = 0
        ' Short arrays are padded with zeros, which are written as no access. This replaces the
        ' caller's FloorData, and entries past 96 are ignored.
        If En.FloorData.Length < MaxFloorNo Then
            ReDim Preserve En.FloorData(MaxFloorNo - 1)
        End If
        For t = 0 To 11
            OW = String.Empty
            Str = 0
            For s = 0 To 7
                Str = t * 8 + s
                ' Any non-zero value counts as access. Floor t*8+s becomes bit s of byte 4+t; for
                ' example, floors 0 and 2 give "00000101", which is 0x05.
                If En.FloorData(Str) = 0 Then
                    OW = "0" & OW
                Else
                    OW = "1" & OW
                End If
            Next
            Res(4 + t) = Convert.ToByte(OW, 2)
        Next

        For i = 0 To Res.Length - 1
            ' Padding gives two hex characters per byte, 32 in total.
            Msg = Msg + Hex(Res(i)).PadLeft(2, "0")
        Next

        ' The text returned in Card is used as the error message.
        If Not Mifare.Current.WriteBlocks(5, 1, Msg, Card, False) Then Throw New Exception(Card)
        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
    End Sub

    Public Shared Function Read_Floor() As DBData.PersonFloorAccessionEntity

        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        Read_Floor = New DBData.PersonFloorAccessionEntity
        Dim OW As String
        If Not Mifare.Current.ReadBlock(5, Msg, False) Then Throw New Exception(Msg)
        Dim result(15) As Byte
        For i As Integer = 0 To result.Length - 1
            ' The block text must hold at least 32 hex characters, or Substring throws.
            result(i) = Convert.ToByte(Msg.Substring(i * 2, 2), 16)
        Next
        ReDim Read_Floor.FloorData(MaxFloorNo - 1)
        OW = String.Empty
        For i As Integer = 4 To result.Length - 1 'get binary strings
            ' Prepending puts byte 15 first and byte 4 last, so floor i sits at position 95-i; for
            ' example, byte 4 = 0x05 sets floors 0 and 2.
            OW = Convert.ToString(result(i), 2).PadLeft(8, "0") & OW
        Next
        For i As Integer = 0 To Read_Floor.FloorData.Length - 1
            Read_Floor.FloorData(i) = OW.Substring(MaxFloorNo - 1 - i, 1)
        Next

        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
    End Function

End Class
