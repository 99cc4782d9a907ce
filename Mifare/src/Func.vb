''' <summary>
''' Holds byte-order helpers that write and read numbers most significant byte first, plus
''' process-wide tables of sector keys kept as 12-character hex strings. The setters pad short keys
''' with '0', and the getters fall back to twelve 'f' characters for any sector never set.
''' </summary>
Friend Class Func

    Private Shared KeyADic As New Dictionary(Of Integer, String)
    Private Shared KeyBDic As New Dictionary(Of Integer, String)

    Public Shared Sub SetUInt32IntoBytes(ByRef sendByte As Byte(), ByVal startIndex As Integer, ByVal Value As UInt32)
        Dim B As Byte() = BitConverter.GetBytes(Value)
        ' BitConverter uses machine order, so reversing on little-endian hosts gives big-endian
        ' output: 1234 is written as 00 00 04 D2.
        If BitConverter.IsLittleEndian Then Array.Reverse(B)
        For I As Integer = 0 To 3
            sendByte(I + startIndex) = B(I)
        Next
        B = Nothing
    End Sub

    Public Shared Function GetUInt32FromBytes(ByVal srcB As Byte(), ByVal startIndex As Integer, ByVal Length As Integer) As UInt32
        Dim B As Byte() = New Byte(Length - 1) {}
        ' Shorter fields are right-aligned into four bytes with leading zeros, so 01 02 03 reads
        ' as 66051. When Length exceeds 4, only the last four source bytes count.
        If Length < 4 Then B = New Byte(3) {}
        For I As Integer = B.Length - Length To B.Length - 1
            B(I) = srcB(startIndex + I - (B.Length - Length))
        Next
        If BitConverter.IsLittleEndian Then Array.Reverse(B)
        Return BitConverter.ToUInt32(B, 0)
    End Function

    Public Shared Function GetUInt16FromBytes(ByVal srcB As Byte(), ByVal startIndex As Integer) As UInt16
        Dim B As Byte() = New Byte(1) {}
        For I As Integer = 0 To B.Length - 1
            B(I) = srcB(startIndex + I)
        Next
        If BitConverter.IsLittleEndian Then Array.Reverse(B)
        Return BitConverter.ToUInt16(B, 0)
    End Function

    Public Shared Sub SetShortIntoBytes(ByRef sendByte As Byte(), ByVal startIndex As Integer, ByVal intValue As UInt16)
        Dim B As Byte() = BitConverter.GetBytes(intValue)
        If BitConverter.IsLittleEndian Then Array.Reverse(B)
        For I As Integer = 0 To 1
            sendByte(I + startIndex) = B(I)
        Next
        B = Nothing
    End Sub

    ''' <summary>
    ''' Keys shorter than 12 characters are padded with '0' and longer ones are stored unchanged; a
    ''' later call for the same sector replaces the earlier key.
    ''' </summary>
    Friend Shared Sub SetKeyA(ByVal KeyA As String, ByVal SectorIndex As Integer)
        If Not KeyADic.ContainsKey(SectorIndex) Then
            KeyADic.Add(SectorIndex, KeyA.PadRight(12, "0"))
        Else
            KeyADic(SectorIndex) = KeyA.PadRight(12, "0")
        End If
    End Sub

    Friend Shared Sub SetKeyB(ByVal KeyB As String, ByVal SectorIndex As Integer)
        If Not KeyBDic.ContainsKey(SectorIndex) Then
            KeyBDic.Add(SectorIndex, KeyB.PadRight(12, "0"))
        Else
            KeyBDic(SectorIndex) = KeyB.PadRight(12, "0")
        End If
    End Sub

    ''' <summary>
    ''' Converts the first 12 hex characters into 6 bytes; a key that is not hex throws
    ''' FormatException.
    ''' </summary>
    Friend Shared Function GetKeyABytes(ByVal Sector As Integer) As Byte()
        Dim B As Byte() = New Byte(5) {}
        Dim Str As String = GetKeyAString(Sector)
        For I As Integer = 0 To B.Length - 1
            B(I) = Convert.ToByte(Str.Substring(I * 2, 2), 16)
        Next
        Return B
    End Function

    Friend Shared Function GetKeyAString(ByVal Sector As Integer) As String
        If KeyADic.ContainsKey(Sector) Then Return KeyADic(Sector)
        Return "ffffffffffff"
    End Function

    Friend Shared Function GetKeyBString(ByVal Sector As Integer) As String
        If KeyBDic.ContainsKey(Sector) Then Return KeyBDic(Sector)
        Return "ffffffffffff"
    End Function

End Class
