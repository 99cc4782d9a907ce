Imports System.IO
Imports System.Text
Imports System.Xml

Friend Class Func
    ''' <summary>
    ''' 從Protocol封包中取出指令.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <returns>Cmd列舉.</returns>
    Public Shared Function GetCommandType(B As Byte()) As Dfn.CommandType
        ' Reads bytes 6 and 7 as a big-endian UInt16 and casts it to the command enum; the value
        ' is not checked against the enum's defined members.
        Return DirectCast(GetUInt16FromBytes(B, 6), Dfn.CommandType)
    End Function
    ''' <summary>
    ''' 檢查封包的CheckSum是否正確.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <returns>正確回傳True,錯誤回傳False.</returns>
    Public Shared Function CheckSum(B As Byte()) As Boolean
        ' The checksum is the low byte of the sum of every byte except the last two. For example,
        ' bytes summing to 300 give 300 Mod 256 = 44, which must equal the second-to-last byte.
        Dim ByteCheckSum As UInteger = 0

        ' For an array shorter than two bytes, this loop does not run and the B(B.Length - 2) read
        ' below throws IndexOutOfRangeException instead of returning False.
        For I As Integer = 0 To B.Length - 3
            ByteCheckSum += CUInt(B(I))
        Next
        ByteCheckSum = ByteCheckSum Mod CUInt(256)
        If ByteCheckSum = CUInt(B(B.Length - 2)) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' 取得Protocol定義的長度.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <returns>定義的長度.</returns>
    Public Shared Function GetDefinedLength(B As Byte()) As Integer
        ' The length field is the four big-endian bytes at 2 to 5, written by GenerateBytesByXML
        ' as the whole packet length, trailer included.
        Return CInt(GetUInt32FromBytes(B, 2))
    End Function
    ''' <summary>
    ''' 取得Protocol內的XML Document.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <returns>XML Document.</returns>
    Public Shared Function GetXMLDocument(B As Byte()) As XmlDocument
        Dim ReturnXmlDocu As XmlDocument
        Dim TmpString As String
        Try
            ReturnXmlDocu = New XmlDocument()
            TmpString = String.Empty

            ' Packets of ten bytes or fewer leave TmpString empty, so LoadXml throws and the
            ' method returns Nothing.
            If B.Length > 10 Then
                ' Decoding follows the local Settings.EncryptFlag rather than the flag byte inside
                ' the packet, so sender and receiver must be configured with the same mode.
                Select Case Settings.EncryptFlag
                    Case Dfn.FlagType.TripleDES
                        ' DecB gets B.Length - 10 elements: every byte from index 8 up to, but not
                        ' including, the checksum and the trailer byte.
                        Dim DecB(B.Length - 11) As Byte
                        Array.Copy(B, 8, DecB, 0, DecB.Length)
                        DecB = Encrypt.DecryptTripleDES(DecB)
                        TmpString = Func.GetStringFromBytes(DecB, 0, DecB.Length)
                    Case Else
                        ' Reads the same span as the encrypted branch, bytes 8 through B.Length -
                        ' 3, decoding it as UTF-8 with NUL characters stripped.
                        TmpString = Func.GetStringFromBytes(B, 8, B.Length - 10)
                End Select
            End If
            ' Trimming removes surrounding whitespace before parsing. Any parse or decrypt failure
            ' lands in the Catch and yields Nothing, so callers must test for Nothing.
            TmpString = TmpString.Trim()
            ReturnXmlDocu.LoadXml(TmpString)
            Return ReturnXmlDocu
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 設定UInt32資料到byte()
    ''' </summary>
    ''' <param name="sendByte">傳出byte()</param>
    ''' <param name="startIndex">開始寫入的位置</param>
    ''' <param name="Value">寫入的數值</param>
    Public Shared Sub SetUInt32IntoBytes(ByRef sendByte() As Byte, startIndex As Integer, Value As UInt32)
        ' BitConverter gives host byte order. Reversing it on a little-endian machine puts the
        ' most significant byte at startIndex, matching GetUInt32FromBytes. For example, 113 is
        ' written as 00 00 00 71.
        Dim TmpBytes As Byte() = BitConverter.GetBytes(Value)
        Array.Reverse(TmpBytes)
        For I As Integer = 0 To 3
            sendByte(I + startIndex) = TmpBytes(I)
        Next
        TmpBytes = Nothing
    End Sub
    ''' <summary>
    ''' 設定UInt16資料到byte()
    ''' </summary>
    ''' <param name="sendByte">傳出byte()</param>
    ''' <param name="startIndex">開始寫入的位置</param>
    ''' <param name="Value">寫入的數值</param>
    Public Shared Sub SetUInt16IntoBytes(ByRef sendByte() As Byte, startIndex As Integer, Value As UInt16)
        ' Same big-endian layout as the UInt32 writer, over two bytes. For example, 0x0102 is
        ' stored as 01 then 02.
        Dim TmpBytes As Byte() = BitConverter.GetBytes(Value)
        Array.Reverse(TmpBytes)
        For I As Integer = 0 To 1
            sendByte(I + startIndex) = TmpBytes(I)
        Next
        TmpBytes = Nothing
    End Sub
    ''' <summary>
    ''' 設定Checksum.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    Public Shared Sub SetCheckSum(ByRef B As Byte())
        Dim ByteCheckSum As UInteger = 0

        For I As Integer = 0 To B.Length - 3
            ByteCheckSum += CUInt(B(I))
        Next
        ' Uses the same sum as CheckSum. Because every earlier byte is covered, this must be the
        ' last change made to the packet.
        B(B.Length - 2) = CByte(ByteCheckSum Mod 256)
    End Sub
    ''' <summary>
    ''' 設定傳輸旗號.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    Public Shared Sub SetFlag(ByRef B As Byte())
        ' Byte 8 carries the numeric value of the current encryption setting.
        B(8) = CByte(Settings.EncryptFlag)
    End Sub
    ''' <summary>
    ''' 寫入指令到指定Protocol內.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <param name="cmd">寫入的指令列舉.</param>
    Public Shared Sub SetCommand(ByRef B As Byte(), cmd As Dfn.CommandType)
        SetUInt16IntoBytes(B, 6, CUShort(cmd))
    End Sub
    ''' <summary>
    ''' 設定結果.
    ''' </summary>
    ''' <param name="B">原始Protocol封包.</param>
    ''' <param name="Result">寫入的結果值.</param>
    Public Shared Sub SetResult(ByRef B As Byte(), Result As Integer)
        ' The result occupies bytes 9 and 10, big-endian. CUShort throws for values outside 0 to
        ' 65535.
        SetUInt16IntoBytes(B, 9, CUShort(Result))
    End Sub
    ''' <summary>
    ''' 建立Protocol封包.
    ''' </summary>
    ''' <param name="Docu">XML Document.</param>
    ''' <returns>建立後的Protocol封包.</returns>
    Public Shared Function GenerateBytesByXML(Docu As XmlDocument) As Byte()
        Dim TmpBytes As Byte(), ReturnBytes As Byte()
        Using newStream As New MemoryStream()
            Docu.Save(newStream)
            TmpBytes = newStream.ToArray()
            newStream.Dispose()
            Select Case Settings.EncryptFlag
                Case Dfn.FlagType.TripleDES
                    TmpBytes = Encrypt.EncryptTripleDES(TmpBytes)
                Case Else
            End Select

            ' ReDim's upper bound makes the array TmpBytes.Length + 13 long: 11 header bytes, the
            ' payload, a checksum and a trailer. A 100-byte payload gives 113 bytes, with the
            ' payload at 11 to 110, the checksum at 111 and 0x02 at 112.
            ReDim ReturnBytes(TmpBytes.Length + 12)
            Array.Copy(TmpBytes, 0, ReturnBytes, 11, TmpBytes.Length)
        End Using
        ' Fixed leading marker bytes 0x05 and 0x07. Command, result and checksum are left zero
        ' here, so callers must call SetCommand and SetResult and then SetCheckSum.
        ReturnBytes(0) = &H5
        ReturnBytes(1) = &H7
        SetFlag(ReturnBytes)
        ReturnBytes(ReturnBytes.Length - 1) = &H2
        ' The stored length counts the full packet, header and trailer included.
        SetUInt32IntoBytes(ReturnBytes, 2, CUInt(ReturnBytes.Length))
        Return ReturnBytes
    End Function
    ''' <summary>
    ''' 建立一個空的XML Document.
    ''' </summary>
    ''' <returns>建立後的XML Document.</returns>
    Public Shared Function GetDefaultXMLDocument() As XmlDocument
        Dim ReturnDoc As New XmlDocument()
        ' Produces a document whose root element is an empty lists element, ready for callers to
        ' append children.
        Dim TmpString As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        TmpString &= vbCrLf &
            "<lists>" &
            vbCrLf &
            "</lists>"
        ReturnDoc.LoadXml(TmpString)
        Return ReturnDoc
    End Function

    ''' <summary>
    ''' 從指定的Byte Array轉換成正確字串.
    ''' </summary>
    ''' <param name="srcB">原始Byte Array.</param>
    ''' <param name="startIndex">開始轉換的Array Index.</param>
    ''' <param name="Length">長度.</param>
    ''' <returns>一個字串.</returns>
    Public Shared Function GetStringFromBytes(srcB As Byte(), startIndex As Integer, Length As Integer) As String
        Dim B(Length - 1) As Byte
        For I As Integer = 0 To Length - 1
            B(I) = srcB(startIndex + I)
        Next
        ' UTF-8 decoding followed by trimming NUL characters from both ends drops zero padding. A
        ' Length of 0 yields an empty string.
        Return Encoding.UTF8.GetString(B).Trim(Chr(0))
    End Function
    ''' <summary>
    ''' 從Byte()內取得一個UInt16數值.
    ''' </summary>
    ''' <param name="srcB">原始Byte Array.</param>
    ''' <param name="startIndex">開始轉換的Array Index.</param>
    ''' <returns>回傳一個數值.</returns>
    Public Shared Function GetUInt16FromBytes(srcB As Byte(), startIndex As Integer) As UInt16
        Dim TmpB As Byte() = New Byte(1) {}
        Array.Copy(srcB, startIndex, TmpB, 0, TmpB.Length)
        ' Reversal only happens on little-endian hosts, so the bytes are always interpreted
        ' big-endian.
        If BitConverter.IsLittleEndian Then
            Array.Reverse(TmpB)
        End If
        Return BitConverter.ToUInt16(TmpB, 0)
    End Function
    ''' <summary>
    ''' 從Byte()內取得一個UInt32數值.
    ''' </summary>
    ''' <param name="srcB">原始Byte Array.</param>
    ''' <param name="startIndex">開始轉換的Array Index.</param>
    ''' <returns>回傳一個數值.</returns>
    Public Shared Function GetUInt32FromBytes(srcB As Byte(), startIndex As Integer) As UInt32
        Dim TmpB As Byte() = New Byte(3) {}
        Array.Copy(srcB, startIndex, TmpB, 0, TmpB.Length)
        If BitConverter.IsLittleEndian Then
            Array.Reverse(TmpB)
        End If
        Return BitConverter.ToUInt32(TmpB, 0)
    End Function
    ''' <summary>
    ''' 寫Log.
    ''' </summary>
    ''' <param name="Action">動作名稱.</param>
    ''' <param name="Description">說明.</param>
    Public Shared Sub WriteLog(Action As String, Description As String)
        Dim sw As StreamWriter = Nothing
        Dim TargetPath As String
        Dim TargetFilename As String
        Try
            ' Logs go to StartupPath\SystemLog\year\two-digit month\two-digit day.txt, with
            ' folders created on demand and the file opened for appending in UTF-8.
            TargetPath = Windows.Forms.Application.StartupPath & _
                "\SystemLog\" & _
                Now.Year & _
                "\" & _
                Now.Month.ToString().PadLeft(2, "0"c) & _
                "\"
            If Not Directory.Exists(TargetPath) Then
                Directory.CreateDirectory(TargetPath)
            End If
            TargetFilename = TargetPath & _
                Now.Day.ToString().PadLeft(2, "0"c) & ".txt"
            sw = New StreamWriter(TargetFilename, True, Encoding.UTF8)
            ' Each line holds the timestamp and the action, each right-padded to 20 characters,
            ' then the description, all separated by tabs. A Nothing Action throws here, after the
            ' writer is already open.
            sw.WriteLine(Now.ToString().PadRight(20, " "c) & vbTab & _
                Action.PadRight(20, " "c) & vbTab & _
                Description)
            sw.Flush()
            sw.Close()
            sw = Nothing
        Catch ex As Exception
            ' Every logging failure is swallowed. This inner block only closes a writer left open
            ' by an exception, and ignores errors from closing it.
            Try
                If sw IsNot Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
            Catch ex2 As Exception

            End Try
        End Try
    End Sub
    Public Shared Function ToTimeString(Dt As DateTime) As String
        ' The "T" format is the current culture's long time pattern. The date helper uses the
        ' culture's short date pattern ("d"), and the date-time helper uses the default culture
        ' formatting.
        Return Dt.ToString("T")
    End Function
    Public Shared Function ToDateString(Dt As DateTime) As String
        Return Dt.ToString("d")
    End Function
    Public Shared Function ToDateTimeString(Dt As DateTime) As String
        Return Dt.ToString()
    End Function
End Class
