''' <summary>
''' Moves floor access flags and person records between entity objects and a Mifare card through
''' Mifare.Current. Each public method opens the reader with Ini, reads or writes, and then calls
''' Beep and Quit once the work has succeeded. Floors are 96 flags packed as bits into bytes 4-15 of
''' block 5. A person is flattened into one byte buffer of 48 bytes per listed sector.
''' SetNumber/GetNumber, SetText/GetText and SetDate/GetDate encode and decode its fields in both
''' directions. Data always travels to and from the reader as hex text, two characters per byte.
''' </summary>
Public Class MifareCenter
    'write the floor for one card
    Public Shared ReadOnly MaxFloorNo As Integer = 96
    Public Shared Sub Write_Floor(ByVal En As DBData.PersonFloorAccessionEntity)

        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        ' Ini must succeed before any block access; on failure Msg carries the error text that is
        ' thrown. Card is cleared afterwards and reused as the error output of WriteBlocks.
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        Dim Res(15) As Byte
        Card = String.Empty
        Msg = String.Empty
        Dim Bits As String
        Dim Floor As Integer
        Dim i As Integer
        Dim s As Integer
        Dim t As Integer
        ' Bytes 0-3 are a fixed header of 1,0,0,0; Read_Floor skips them and starts decoding at
        ' byte 4.
        Res(0) = 1
        Res(1) = 0
        Res(2) = 0
        Res(3) = 0
        ' A short FloorData array is zero-padded in place, so floors beyond its end are written as
        ' no access and the entity keeps the longer array. Entries past index 95 are never read.
        If En.FloorData.Length < MaxFloorNo Then
            ReDim Preserve En.FloorData(MaxFloorNo - 1)
        End If
        ' There are 12 groups of 8 floors, giving 96 floors. Because each flag is prepended, floor
        ' t*8 lands in bit 0. Example: in group 0, floors 0 and 2 set gives Bits "00000101", so
        ' Res(4) = 5.
        For t = 0 To 11
            Bits = String.Empty
            Floor = 0
            For s = 0 To 7
                Floor = t * 8 + s
                If En.FloorData(Floor) = 0 Then
                    Bits = "0" & Bits
                Else
                    Bits = "1" & Bits
                End If
            Next
            Res(4 + t) = Convert.ToByte(Bits, 2)
        Next

        For i = 0 To Res.Length - 1
            ' Hex drops leading zeros, so PadLeft keeps exactly two characters per byte; the 16
            ' bytes become 32 characters.
            Msg = Msg + Hex(Res(i)).PadLeft(2, "0")
        Next

        ' Writes a single block, block 5; on failure the reader's error text comes back in Card.
        If Not Mifare.Current.WriteBlocks(5, 1, Msg, Card, False) Then Throw New Exception(Card)
        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
    End Sub

    Public Shared Function Read_Floor() As DBData.PersonFloorAccessionEntity

        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        Read_Floor = New DBData.PersonFloorAccessionEntity
        Dim Bits As String
        ' Block 5 comes back as hex text, and its first 32 characters are parsed into the 16
        ' bytes.
        If Not Mifare.Current.ReadBlock(5, Msg, False) Then Throw New Exception(Msg)
        Dim result(15) As Byte
        For i As Integer = 0 To result.Length - 1
            result(i) = Convert.ToByte(Msg.Substring(i * 2, 2), 16)
        Next
        ReDim Read_Floor.FloorData(MaxFloorNo - 1)
        Bits = String.Empty
        For i As Integer = 4 To result.Length - 1 'get binary strings
            ' Each byte's bits are prepended, so the 96-character string ends with byte 4 and runs
            ' from floor 95 down to floor 0.
            Bits = Convert.ToString(result(i), 2).PadLeft(8, "0") & Bits
        Next
        For i As Integer = 0 To Read_Floor.FloorData.Length - 1
            ' The character at 95 - i is floor i: for i = 0 it is the last character, which is bit
            ' 0 of byte 4. The "0"/"1" text is converted implicitly to FloorData's element type.
            Read_Floor.FloorData(i) = Bits.Substring(MaxFloorNo - 1 - i, 1)
        Next

        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
    End Function

    ' A person on the card: sector 2 holds the record (byte 0 = 1; 1-4 UserID; 5 UserType; 6 bypass
    ' level; 7 bit 0 enabled, bit 1 check expire; 8-15 card number; 16-20 and 21-25 expire from and
    ' to as year-2000, month, day, hour, minute; 26-33 personal password; 34-41 groups 1-4, two bytes
    ' each), sector 3 the employee ID and the name (24 bytes each, UTF-8), and sectors 4-12, 14 and
    ' 15 the fingerprints that fit, each as its index, two bytes of length and the template, ended by
    ' &HFF. Numbers are big-endian. Only the three data blocks of a sector are used: block 5 keeps
    ' the floors and sector 13 the consumption account.
    Private Shared ReadOnly PersonSectors As Integer() = {2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 14, 15}

    Public Shared Sub Write_Person(ByVal En As DBData.PersonEntity)
        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        ' The buffer is 13 sectors × 48 bytes = 624 zeroed bytes. Fields left unset stay zero,
        ' which GetText reads as empty.
        Dim Data(PersonSectors.Length * 48 - 1) As Byte
        Data(0) = 1
        SetNumber(Data, 1, 4, CULng(En.UserID))
        Data(5) = CByte(En.UserType)
        Data(6) = CByte(En.BypassTimeZoneLevel)
        If En.UserEnabled Then Data(7) = Data(7) Or &H1
        If En.CheckExpire Then Data(7) = Data(7) Or &H2
        ' An empty card number stays all zeros, and Read_Person maps 0 back to an empty string.
        ' Non-numeric text makes CULng throw.
        If Not String.IsNullOrEmpty(En.CardNo) Then SetNumber(Data, 8, 8, CULng(En.CardNo))
        SetDate(Data, 16, En.ExpireFrom)
        SetDate(Data, 21, En.ExpireTo)
        SetText(Data, 26, 8, En.PersonalPassword)
        SetNumber(Data, 34, 2, CULng(En.Group01))
        SetNumber(Data, 36, 2, CULng(En.Group02))
        SetNumber(Data, 38, 2, CULng(En.Group03))
        SetNumber(Data, 40, 2, CULng(En.Group04))
        SetText(Data, 48, 24, En.EmployeeID)
        SetText(Data, 72, 24, En.Name)
        ' Fingerprints start at byte 96, the first byte of the third listed sector.
        Dim Pos As Integer = 96
        If Not IsNothing(En.FPList) Then
            ' The index is stored in one byte, and capping at 255 entries keeps it at 254 or
            ' below. It therefore never equals the &HFF end marker.
            For i As Integer = 0 To Math.Min(En.FPList.Count, 255) - 1
                Dim FP As Byte() = En.FPList(i)
                ' Skipped entries keep their index gaps, so each template is read back into its
                ' original list position.
                If IsNothing(FP) OrElse FP.Length = 0 Then Continue For
                ' A template that does not fit in what is left is not written.
                If Pos + 3 + FP.Length > Data.Length Then Continue For
                Data(Pos) = CByte(i)
                SetNumber(Data, Pos + 1, 2, CULng(FP.Length))
                Array.Copy(FP, 0, Data, Pos + 3, FP.Length)
                Pos += 3 + FP.Length
            Next
        End If
        ' When templates fill the buffer exactly there is no room for the marker; Read_Person then
        ' stops at the buffer end instead.
        If Pos < Data.Length Then Data(Pos) = &HFF

        ' Each 48-byte slice becomes 96 hex characters, written to three blocks from the sector's
        ' first block. Example: sector 2 goes to blocks 8-10, so the trailer at block 11 is not
        ' touched.
        For s As Integer = 0 To PersonSectors.Length - 1
            Msg = String.Empty
            For i As Integer = s * 48 To s * 48 + 47
                Msg = Msg + Hex(Data(i)).PadLeft(2, "0")
            Next
            If Not Mifare.Current.WriteBlocks(PersonSectors(s) * 4, 3, Msg, Card, False) Then Throw New Exception(Card)
        Next
        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
    End Sub

    ''' <summary>
    ''' Nothing when the card holds no person (written by Write_Person).
    ''' </summary>
    Public Shared Function Read_Person() As DBData.PersonEntity
        Dim Msg As String = String.Empty
        Dim Card As String = String.Empty
        If Not Mifare.Current.Ini(Msg, Card) Then Throw New Exception(Msg)
        Dim Data(PersonSectors.Length * 48 - 1) As Byte
        For s As Integer = 0 To PersonSectors.Length - 1
            ' A sector reads as its four blocks; the fourth is the sector trailer.
            If Not Mifare.Current.ReadSector(PersonSectors(s), Msg, False) Then Throw New Exception(Msg)
            For i As Integer = 0 To 47
                ' Only the first 96 hex characters, the three data blocks, are used; the trailer
                ' block's text is ignored.
                Data(s * 48 + i) = Convert.ToByte(Msg.Substring(i * 2, 2), 16)
            Next
        Next
        Mifare.Current.Beep(10)
        Mifare.Current.Quit()
        ' The card is closed before decoding; any first byte other than the marker written by
        ' Write_Person means no person.
        If Data(0) <> 1 Then Return Nothing

        Dim En As New DBData.PersonEntity
        En.UserID = GetNumber(Data, 1, 4)
        En.UserType = Data(5)
        En.BypassTimeZoneLevel = Data(6)
        En.UserEnabled = (Data(7) And &H1) <> 0
        En.CheckExpire = (Data(7) And &H2) <> 0
        Dim CardNo As ULong = GetNumber(Data, 8, 8)
        En.CardNo = IIf(CardNo = 0, String.Empty, CardNo.ToString)
        En.ExpireFrom = GetDate(Data, 16)
        En.ExpireTo = GetDate(Data, 21)
        En.PersonalPassword = GetText(Data, 26, 8)
        En.Group01 = GetNumber(Data, 34, 2)
        En.Group02 = GetNumber(Data, 36, 2)
        En.Group03 = GetNumber(Data, 38, 2)
        En.Group04 = GetNumber(Data, 40, 2)
        En.EmployeeID = GetText(Data, 48, 24)
        En.Name = GetText(Data, 72, 24)
        ' Ten empty slots are added so callers can index 0-9 even when the card holds fewer
        ' templates. The list grows further when a stored index is 10 or more.
        En.FPList = New List(Of Byte())
        For i As Integer = 1 To 10
            En.FPList.Add(Nothing)
        Next
        Dim Pos As Integer = 96
        ' Decoding stops at the &HFF marker, at the buffer end, or when a stored length runs past
        ' the buffer. Example: index 0 with length 500 at byte 96 puts the next entry at byte 599.
        Do While Pos + 3 <= Data.Length AndAlso Data(Pos) <> &HFF
            Dim Index As Integer = Data(Pos)
            Dim Length As Integer = GetNumber(Data, Pos + 1, 2)
            If Pos + 3 + Length > Data.Length Then Exit Do
            Dim FP(Length - 1) As Byte
            Array.Copy(Data, Pos + 3, FP, 0, Length)
            Do While En.FPList.Count <= Index
                En.FPList.Add(Nothing)
            Loop
            En.FPList(Index) = FP
            Pos += 3 + Length
        Loop
        Return En
    End Function

    ''' <summary>
    ''' Writes big-endian by filling from the last byte backwards. Example: Value &amp;H1234 with
    ''' Length 2 gives B(Start) = &amp;H12 and B(Start+1) = &amp;H34. Bytes above Length are
    ''' silently dropped.
    ''' </summary>
    Private Shared Sub SetNumber(ByVal B As Byte(), ByVal Start As Integer, ByVal Length As Integer, ByVal Value As ULong)
        For i As Integer = Length - 1 To 0 Step -1
            B(Start + i) = CByte(Value And &HFFUL)
            Value >>= 8
        Next
    End Sub

    ''' <summary>
    ''' The inverse of SetNumber: each byte shifts the value left by 8, most significant byte first.
    ''' Length may be up to 8 before bits overflow the ULong.
    ''' </summary>
    Private Shared Function GetNumber(ByVal B As Byte(), ByVal Start As Integer, ByVal Length As Integer) As ULong
        Dim Value As ULong = 0
        For i As Integer = 0 To Length - 1
            Value = (Value << 8) Or B(Start + i)
        Next
        Return Value
    End Function

    ''' <summary>
    ''' The text is cut at a whole character so that it fits in Length bytes; the rest is zeros.
    ''' </summary>
    Private Shared Sub SetText(ByVal B As Byte(), ByVal Start As Integer, ByVal Length As Integer, ByVal Text As String)
        ' The rest of the area is not cleared here; its zeros come from the freshly allocated
        ' buffer in Write_Person.
        If String.IsNullOrEmpty(Text) Then Return
        Dim T As Byte() = System.Text.Encoding.UTF8.GetBytes(Text)
        ' Drops one UTF-16 character at a time and re-encodes until the UTF-8 bytes fit within
        ' Length.
        Do While T.Length > Length
            Text = Text.Substring(0, Text.Length - 1)
            T = System.Text.Encoding.UTF8.GetBytes(Text)
        Loop
        Array.Copy(T, 0, B, Start, T.Length)
    End Sub

    Private Shared Function GetText(ByVal B As Byte(), ByVal Start As Integer, ByVal Length As Integer) As String
        Dim n As Integer = 0
        ' Stops at the first zero byte. Text that fills all Length bytes has no terminator and is
        ' read in full.
        Do While n < Length AndAlso B(Start + n) <> 0
            n += 1
        Loop
        Return System.Text.Encoding.UTF8.GetString(B, Start, n)
    End Function

    ''' <summary>
    ''' Years before 2000 are written as 2000 and after 2255 as 2255.
    ''' </summary>
    Private Shared Sub SetDate(ByVal B As Byte(), ByVal Start As Integer, ByVal D As DateTime)
        ' Seconds are not stored. A default DateTime (year 1, January 1, 00:00) is written as
        ' 0,1,1,0,0 and reads back as 2000-01-01 00:00, not as MinValue.
        B(Start) = CByte(Math.Max(0, Math.Min(255, D.Year - 2000)))
        B(Start + 1) = D.Month
        B(Start + 2) = D.Day
        B(Start + 3) = D.Hour
        B(Start + 4) = D.Minute
    End Sub

    Private Shared Function GetDate(ByVal B As Byte(), ByVal Start As Integer) As DateTime
        ' A blank card area (month or day 0) gives DateTime.MinValue.
        If B(Start + 1) = 0 OrElse B(Start + 2) = 0 Then Return DateTime.MinValue
        ' Stored values outside the calendar, such as month 13, make the DateTime constructor
        ' throw.
        Return New DateTime(2000 + B(Start), B(Start + 1), B(Start + 2), B(Start + 3), B(Start + 4), 0)
    End Function

End Class
