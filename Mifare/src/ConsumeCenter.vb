' Encodes one card account record into two 16-byte blocks and writes it through Current, which
' owns the reader session. Card-number reads pass straight through to Current. UpdateCard opens
' the session with Ini and fills the buffer field by field, using Func for big-endian numbers.
' GetCheckSum closes each 16-byte half, and Quit runs in Finally even after an early failure.
' ConsumptionType is shared state for the whole process, and it decides whether Value is stored
' times 100 or unchanged.
Imports Mifare.Entity
Public Class ConsumeCenter

    Public Enum AccountType
        Money
        Times
    End Enum

    Private Shared ReadOnly SectorIndex As UInt16 = 13

    Private Shared _Tp As AccountType = AccountType.Money
    Public Shared Property ConsumptionType() As AccountType
        Get
            Return _Tp
        End Get
        Set(ByVal value As AccountType)
            _Tp = value
        End Set
    End Property

    ''' <summary>
    ''' Sums the 15 bytes from startIndex, adds the first 10 of them a second time, inverts the
    ''' total, adds 2013 and keeps the low byte. For 15 zero bytes, Not 0 is 4294967295, and adding
    ''' 2013 then taking mod 256 gives 220.
    ''' </summary>
    Private Shared Function GetCheckSum(ByVal B As Byte(), ByVal startIndex As Integer) As Byte
        Dim Sum As UInt32 = 0
        For I As Integer = startIndex To startIndex + 14
            Sum += B(I)
        Next
        For I As Integer = startIndex To startIndex + 9
            Sum += B(I)
        Next
        Sum = Not Sum
        Return (CType(Sum, Long) + 2013) Mod 256
    End Function

    ''' <summary>
    ''' Reads BLength bytes from pairs of hex digits, so ReadStr needs at least 2 × BLength
    ''' characters; text that is not hex throws.
    ''' </summary>
    Private Shared Function GetBytes(ByVal BLength As Integer, ByVal ReadStr As String) As Byte()
        Dim B As Byte() = New Byte(BLength - 1) {}
        For I As Integer = 0 To B.Length - 1
            B(I) = Convert.ToByte(ReadStr.Substring(I * 2, 2), 16)
        Next
        Return B
    End Function

    Public Shared Function ReadCardNo(ByRef Message As String, ByRef CardNo As String) As Boolean
        Return Current.ReadCardNo(Message, CardNo)
    End Function

    Public Shared Function UpdateCard(ByVal En As Consumption, ByRef Message As String) As Boolean
        Try
            Dim No As String = String.Empty
            If Not Current.Ini(Message, No) Then Return False
            Dim sendByte As Byte() = New Byte(31) {}
            sendByte(0) = 1
            If En.IsEnabled Then sendByte(1) = &H1
            ' Flag byte: bit 0 means enabled and bit 1 means check expiry, so both together give
            ' 3.
            If En.IsCheckExpiration Then sendByte(1) += &H2

            ' Narrowing to Byte is checked, so a year outside 2000–2255 throws here and ends in
            ' the Catch with the exception text.
            sendByte(2) = En.DateOfExpiration.Year - 2000
            sendByte(3) = En.DateOfExpiration.Month
            sendByte(4) = En.DateOfExpiration.Day
            sendByte(5) = En.DateOfExpiration.Hour
            sendByte(6) = En.DateOfExpiration.Minute
            Select Case _Tp
                ' Money is stored in hundredths, so 12.34 becomes 1234 after rounding; a negative
                ' Value overflows UInt32 and throws.
                Case AccountType.Money : Func.SetUInt32IntoBytes(sendByte, 7, En.Value * 100)
                Case AccountType.Times : Func.SetUInt32IntoBytes(sendByte, 7, En.Value)
            End Select
            Func.SetUInt32IntoBytes(sendByte, 11, En.UserID)
            sendByte(15) = GetCheckSum(sendByte, 0)

            ' The second block repeats the value next to the current time and carries its own
            ' checksum over bytes 16–30.
            Func.SetUInt32IntoBytes(sendByte, 16, 0)
            Dim dtNow As DateTime = Now
            sendByte(20) = dtNow.Year - 2000
            sendByte(21) = dtNow.Month
            sendByte(22) = dtNow.Day
            sendByte(23) = dtNow.Hour
            sendByte(24) = dtNow.Minute
            Select Case _Tp
                Case AccountType.Money : Func.SetUInt32IntoBytes(sendByte, 25, En.Value * 100)
                Case AccountType.Times : Func.SetUInt32IntoBytes(sendByte, 25, En.Value)
            End Select
            sendByte(29) = 0
            sendByte(30) = 0
            sendByte(31) = GetCheckSum(sendByte, 16)

            Dim Str As String = String.Empty
            For I As Integer = 0 To sendByte.Length - 1
                ' Each byte becomes two uppercase hex digits, which gives 64 characters for the
                ' two blocks.
                Str += Hex(sendByte(I)).PadLeft(2, "0")
            Next
            ' Block 52 is SectorIndex × 4, the first block of sector 13 on a card with four blocks
            ' per sector.
            If Not Current.WriteBlocks(52, 2, Str, Message, True) Then Return False
            Return True
        Catch ex As Exception
            Message = ex.Message
            Return False
        Finally
            Current.Quit()
        End Try
    End Function

    Public Shared Sub SetKeyA(ByVal KeyA As String)
        Current.SetKeyA(KeyA, SectorIndex)
    End Sub

End Class
