''' <summary>
''' Base of every request sent to a terminal. Callers name it both TaldaLia.IRequest and
''' TaldaLia.Request.IRequest; the requests inherit Request.IRequest, which inherits this one, so
''' either name holds them all. The request files reach the Shared frame helpers below also as
''' ParentRequest.X.
''' Host-to-terminal frame: 0 = &amp;H06 (ACK), 1 = &amp;H02 (STX), 2-5 total length, 6-7
''' terminal ID, 8 command, payload from 9, checksum at Length - 2 (Func.GetCheckSum, the one the
''' replies are checked with), &amp;H03 (ETX) last. Numbers are big-endian, like the replies.
''' </summary>
Public MustInherit Class IRequest

    Public TerminalID As Integer = 0

    Public MustOverride ReadOnly Property ByteData() As Byte()

    Public MustOverride ReadOnly Property CommandType() As Define.CommandType

    Public Overridable ReadOnly Property ToMyString() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Shared Sub SetACK_STX_ETX(ByVal B() As Byte)
        B(0) = &H6
        B(1) = &H2
        B(B.Length - 1) = &H3
    End Sub

    Public Shared Sub SetLength(ByVal B() As Byte)
        SetIntegerIntoBytes(B, 2, B.Length)
    End Sub

    Public Shared Sub SetTerminlID(ByVal B() As Byte, ByVal TerminalID As Integer)
        SetShortIntoBytes(B, 6, CUShort(TerminalID And &HFFFF))
    End Sub

    Public Shared Function GetCmdTypeIndex() As Integer
        Return 8
    End Function

    Public Shared Sub SetCommand(ByVal B() As Byte, ByVal CommandType As Define.CommandType)
        B(GetCmdTypeIndex) = CByte(CommandType)
    End Sub

    Public Shared Function GetCheckSum(ByVal B() As Byte) As Byte
        Return Func.GetCheckSum(B)
    End Function

    Public Shared Sub SetChecksum(ByVal B() As Byte)
        B(B.Length - 2) = GetCheckSum(B)
    End Sub

    Public Shared Sub SetIntegerIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Value As Integer)
        SetUIntegerIntoBytes(B, StartIndex, CUInt(Value And &HFFFFFFFFL))
    End Sub

    Public Shared Sub SetUIntegerIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Value As UInteger)
        SetNumberIntoBytes(B, StartIndex, 4, Value)
    End Sub

    Public Shared Sub SetShortIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Value As UShort)
        SetNumberIntoBytes(B, StartIndex, 2, Value)
    End Sub

    ''' <summary>
    ''' A card number (decimal text or a number) written as one unsigned number over Length bytes,
    ''' as Func.GetInt64ofHexFromBytes reads it back.
    ''' </summary>
    Public Shared Sub SetDoubleIntoHexIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer, ByVal Value As Decimal)
        SetNumberIntoBytes(B, StartIndex, Length, CULng(Value))
    End Sub

    ''' <summary>
    ''' Text in Encoding.Default, cut to Length bytes; the rest of the field is zero.
    ''' </summary>
    Public Shared Sub SetStringIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer, ByVal Value As String)
        SetTextIntoBytes(B, StartIndex, Length, System.Text.Encoding.Default.GetBytes(If(Value, String.Empty)))
    End Sub

    Public Shared Sub SetAsciiIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer, ByVal Value As String)
        SetTextIntoBytes(B, StartIndex, Length, System.Text.Encoding.ASCII.GetBytes(If(Value, String.Empty)))
    End Sub

    Public Shared Sub SetZeroIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer)
        Array.Clear(B, StartIndex, Length)
    End Sub

    Private Shared Sub SetTextIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer, ByVal Text() As Byte)
        SetZeroIntoBytes(B, StartIndex, Length)
        Array.Copy(Text, 0, B, StartIndex, Math.Min(Length, Text.Length))
    End Sub

    Private Shared Sub SetNumberIntoBytes(ByVal B() As Byte, ByVal StartIndex As Integer, ByVal Length As Integer, ByVal Value As ULong)
        For I As Integer = StartIndex + Length - 1 To StartIndex Step -1
            B(I) = CByte(Value And &HFFUL)
            Value >>= 8
        Next
    End Sub
End Class

Namespace Request
    Public MustInherit Class IRequest
        Inherits TaldaLia.IRequest

        ''' <summary>
        ''' A frame of 11 + PayloadLength bytes with header, length, terminal ID, command and ETX
        ''' set; the payload goes from byte 9, and SetChecksum closes it.
        ''' </summary>
        Protected Function NewFrame(ByVal PayloadLength As Integer) As Byte()
            Dim B(10 + PayloadLength) As Byte
            SetACK_STX_ETX(B)
            SetLength(B)
            SetTerminlID(B, TerminalID)
            SetCommand(B, CommandType)
            Return B
        End Function

        ''' <summary>
        ''' A closed frame of fixed-size blocks: the count at 9, then each block from 10.
        ''' </summary>
        Protected Function BlocksFrame(ByVal Blocks As List(Of Byte()), ByVal Size As Integer) As Byte()
            Dim B() As Byte = NewFrame(1 + Blocks.Count * Size)
            B(9) = CByte(Blocks.Count)
            For i As Integer = 0 To Blocks.Count - 1
                Array.Copy(Blocks(i), 0, B, 10 + i * Size, Size)
            Next
            SetChecksum(B)
            Return B
        End Function
    End Class

    ''' <summary>
    ''' The parent of Request.IRequest under the name the request files use for its Shared frame
    ''' helpers (ParentRequest.SetLength and so on).
    ''' </summary>
    Friend MustInherit Class ParentRequest
        Inherits TaldaLia.IRequest
    End Class
End Namespace
