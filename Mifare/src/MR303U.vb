Imports MR303UDevice

''' <summary>
''' The MR-303U desktop reader: selects the card, opens each sector with the key Func keeps for it
''' (key A, or key B for the KeyB writes) and moves blocks as hex text, 32 characters a block.
''' </summary>
Friend Class MR303U
    Implements iMifare

    Public Function Ini(ByRef Result As String, ByRef CardNo As String) As Boolean Implements iMifare.Ini
        If Not Reader.Open() Then
            Result = "MR-303U reader not found"
            Return False
        End If
        Dim Serial As Byte() = Nothing
        If Not Reader.Request(Serial) Then
            Result = "No card on the reader"
            Return False
        End If
        CardNo = BitConverter.ToUInt32(Serial, 0).ToString()
        Result = String.Empty
        Return True
    End Function

    Private Function Login(ByVal Block As Integer, ByVal UseKeyB As Boolean, ByRef Result As String) As Boolean
        Dim Sector As Integer = Block \ 4
        Dim Key As Byte()
        If UseKeyB Then
            Dim Str As String = Func.GetKeyBString(Sector)
            Key = New Byte(5) {}
            For I As Integer = 0 To 5
                Key(I) = Convert.ToByte(Str.Substring(I * 2, 2), 16)
            Next
        Else
            Key = Func.GetKeyABytes(Sector)
        End If
        If Reader.Authenticate(Block, IIf(UseKeyB, 1, 0), Key) Then Return True
        Result = "Key of sector " & Sector & " refused"
        Return False
    End Function

    Private Function ReadBlocks(ByVal Block As Integer, ByVal Length As Integer, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        Dim Str As New System.Text.StringBuilder
        For B As Integer = Block To Block + Length - 1
            If B = Block OrElse B Mod 4 = 0 Then
                If Not Login(B, False, Result) Then Return False
            End If
            Dim Data As Byte() = Nothing
            If Not Reader.ReadBlock(B, Data) Then
                Result = "Read of block " & B & " failed"
                Return False
            End If
            For Each D As Byte In Data
                Str.Append(D.ToString("X2"))
            Next
        Next
        Result = Str.ToString()
        If IsBeep Then Beep()
        Return True
    End Function

    Public Function ReadBlock_Hex(ByVal Block As UShort, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean Implements iMifare.ReadBlock_Hex
        Return ReadBlocks(Block, 1, Result, IsBeep)
    End Function

    Public Function ReadSector_Hex(ByVal Sector As UShort, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean Implements iMifare.ReadSector_Hex
        Return ReadBlocks(Sector * 4, 4, Result, IsBeep)
    End Function

    Private Function WriteBlocks(ByVal startBlockIndex As Integer, ByVal Length As Integer, ByVal WriteData As String, ByVal UseKeyB As Boolean, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean
        If WriteData Is Nothing OrElse WriteData.Length <> Length * 32 Then
            Result = "Data must be " & (Length * 32) & " hex characters"
            Return False
        End If
        For B As Integer = startBlockIndex To startBlockIndex + Length - 1
            If B = startBlockIndex OrElse B Mod 4 = 0 Then
                If Not Login(B, UseKeyB, Result) Then Return False
            End If
            Dim Data As Byte() = New Byte(15) {}
            For I As Integer = 0 To 15
                Data(I) = Convert.ToByte(WriteData.Substring((B - startBlockIndex) * 32 + I * 2, 2), 16)
            Next
            If Not Reader.WriteBlock(B, Data) Then
                Result = "Write of block " & B & " failed"
                Return False
            End If
        Next
        Result = String.Empty
        If IsBeep Then Beep()
        Return True
    End Function

    Public Function WriteBlocks_Hex(ByVal startBlockIndex As UShort, ByVal Length As UShort, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean Implements iMifare.WriteBlocks_Hex
        Return WriteBlocks(startBlockIndex, Length, WriteData, False, Result, IsBeep)
    End Function

    Public Function WriteBlocks_KeyB6Bytes_Hex(ByVal startBlockIndex As UShort, ByVal Length As UShort, ByVal WriteData As String, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean Implements iMifare.WriteBlocks_KeyB6Bytes_Hex
        Return WriteBlocks(startBlockIndex, Length, WriteData, True, Result, IsBeep)
    End Function

    ''' <summary>
    ''' Writes the sector trailer (block 3 of the sector) anew: key A as Func keeps it, the access
    ''' bits the card has, and KeyB as the new key B.
    ''' </summary>
    Public Function ChangeB3(ByVal Sector As Integer, ByVal KeyB() As Byte, ByRef Result As String, ByVal IsBeep As Boolean) As Boolean Implements iMifare.ChangeB3
        If Sector < 0 OrElse Sector > 15 OrElse KeyB Is Nothing OrElse KeyB.Length <> 6 Then
            Result = "Bad sector or key B"
            Return False
        End If
        Dim Block As Integer = Sector * 4 + 3
        If Not Login(Block, False, Result) Then Return False
        Dim Data As Byte() = Nothing
        If Not Reader.ReadBlock(Block, Data) Then
            Result = "Read of block " & Block & " failed"
            Return False
        End If
        Array.Copy(Func.GetKeyABytes(Sector), 0, Data, 0, 6)
        Array.Copy(KeyB, 0, Data, 10, 6)
        If Not Reader.WriteBlock(Block, Data) Then
            Result = "Write of block " & Block & " failed"
            Return False
        End If
        Result = String.Empty
        If IsBeep Then Beep()
        Return True
    End Function

    Public Sub Beep(Optional ByVal Time As Integer = 10) Implements iMifare.Beep
        Reader.Beep(Time)
    End Sub

    Public Sub Quit() Implements iMifare.Quit
        Reader.Close()
    End Sub

End Class
