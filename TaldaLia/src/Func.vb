''' <summary>
''' Byte helpers for the terminal protocol. Numbers on the wire are big-endian (most significant
''' byte first). A frame's checksum is the sum of every byte before it (all but the last two),
''' modulo 256, stored at Length - 2; the last byte is ETX. Text fields use Encoding.Default and
''' end at the first zero byte.
''' </summary>
Friend Class Func

    Friend Shared Function GetInt32FromBytes(ByVal B() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As Int32
        Dim Value As Int64 = GetInt64FromBytes(B, startIndex, Length) And &HFFFFFFFFL
        If Value > Int32.MaxValue Then Value -= &H100000000L
        Return CInt(Value)
    End Function

    Friend Shared Function GetUInt32FromBytes(ByVal B() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As UInt32
        Return CUInt(GetInt64FromBytes(B, startIndex, Length) And &HFFFFFFFFL)
    End Function

    Friend Shared Function GetUInt16FromBytes(ByVal B() As Byte, ByVal startIndex As Integer) As UInt16
        Return CUShort(GetInt64FromBytes(B, startIndex, 2))
    End Function

    Private Shared Function GetInt64FromBytes(ByVal B() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As Int64
        Dim Value As Int64 = 0
        For I As Integer = startIndex To startIndex + Length - 1
            Value = (Value << 8) Or B(I)
        Next
        Return Value
    End Function

    ''' <summary>
    ''' A card number: Length bytes read as one unsigned number, given in decimal.
    ''' </summary>
    Friend Shared Function GetInt64ofHexFromBytes(ByVal B() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As String
        Dim Value As UInt64 = 0
        For I As Integer = startIndex To startIndex + Length - 1
            Value = (Value << 8) Or B(I)
        Next
        Return Value.ToString()
    End Function

    Friend Shared Function GetStringFromBytes(ByVal B() As Byte, ByVal startIndex As Integer, ByVal Length As Integer) As String
        Length = Math.Max(0, Math.Min(Length, B.Length - startIndex))
        Dim Count As Integer = Array.IndexOf(B, CByte(0), startIndex, Length)
        If Count < 0 Then Count = Length Else Count -= startIndex
        Return System.Text.Encoding.Default.GetString(B, startIndex, Count)
    End Function

    Friend Shared Function GetTerminalIDFromBytes(ByVal B() As Byte) As Int32
        Return GetInt32FromBytes(B, 6, 2)
    End Function

    Friend Shared Function GetMacAddressFromBytes(ByVal B() As Byte) As String
        Return BitConverter.ToString(B, 10, 6)
    End Function

    Friend Shared Function GetCommandType(ByVal B() As Byte) As Define.CommandType
        Return CType(B(9), Define.CommandType)
    End Function

    Friend Shared Function GetCheckSum(ByVal B() As Byte) As Byte
        Dim Sum As Integer = 0
        For I As Integer = 0 To B.Length - 3
            Sum += B(I)
        Next
        Return CByte(Sum Mod 256)
    End Function

    Friend Shared Function CheckSum(ByVal B() As Byte) As Boolean
        If B Is Nothing OrElse B.Length < 3 Then Return False
        Return B(B.Length - 2) = GetCheckSum(B)
    End Function

    Friend Shared Function IsSuccess(ByVal B() As Byte) As Boolean
        Return B(8) = Define.ResultCode.Success
    End Function

    Friend Shared Function GetByteFromSByte(ByVal Value As SByte) As Byte
        Return CByte(Value And &HFF)
    End Function

    ''' <summary>
    ''' The answer to an MD5 passcode challenge: MD5 of the 4 challenge bytes followed by the ASCII
    ''' of Settings.TerminalPasscode. Both the request (GetHashBytes) and the entity (IsEquel) use it.
    ''' </summary>
    Friend Shared Function GetMD5Passcode(ByVal Challenge As Byte()) As Byte()
        Dim Passcode As Byte() = System.Text.Encoding.ASCII.GetBytes(If(Settings.TerminalPasscode, String.Empty))
        Dim Data(Challenge.Length + Passcode.Length - 1) As Byte
        Array.Copy(Challenge, Data, Challenge.Length)
        Array.Copy(Passcode, 0, Data, Challenge.Length, Passcode.Length)
        Using Md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return Md5.ComputeHash(Data)
        End Using
    End Function

    Friend Shared Sub WriteLog(ByVal Where As String, ByVal Message As String)
        System.Diagnostics.Trace.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Where & ": " & Message)
    End Sub
End Class
