' Stands in for Microsoft SQL Server, which can't be had here: a TDS 7.x listener on 127.0.0.1 that
' System.Data.SqlClient logs into with a SQL login (no encryption: PRELOGIN answers ENCRYPT_NOT_SUP).
' SQL batches and RPC calls of sp_executesql are run by Session (TSql.vb) on SQLite files, one file
' per catalog, in the data folder.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Server
    Private _listener As TcpListener
    Private _folder As String
    Private ReadOnly _clients As New List(Of TcpClient)

    ''' <summary>Listens on 127.0.0.1:port (0 = any free port) and returns the bound port.</summary>
    Public Function Start(ByVal port As Integer, ByVal folder As String) As Integer
        _folder = Path.GetFullPath(folder)
        Directory.CreateDirectory(_folder)
        _listener = New TcpListener(IPAddress.Loopback, port)
        _listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop)
        t.IsBackground = True
        t.Start()
        Return CType(_listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Public Sub [Stop]()
        _listener.Stop()
        SyncLock _clients
            For Each c As TcpClient In _clients
                c.Close()
            Next
            _clients.Clear()
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim c As TcpClient
            Try
                c = _listener.AcceptTcpClient()
            Catch ex As Exception
                Return
            End Try
            SyncLock _clients
                _clients.Add(c)
            End SyncLock
            Dim t As New Thread(Sub() Serve(c))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal c As TcpClient)
        Dim conn As New TdsConnection(c.GetStream(), _folder)
        Try
            conn.Run()
        Catch ex As IOException
            ' the client went away
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
        End Try
        conn.Close()
        SyncLock _clients
            _clients.Remove(c)
        End SyncLock
        c.Close()
    End Sub
End Class

''' <summary>One client connection: packets in, tokens out.</summary>
Friend Class TdsConnection
    Private ReadOnly _ns As Stream
    Private ReadOnly _folder As String
    Private _packetSize As Integer = 4096
    Private _packetId As Byte = 1
    Private _tdsVersion As UInteger = &H74000004UI
    Private _session As Session

    Sub New(ByVal ns As Stream, ByVal folder As String)
        _ns = ns
        _folder = folder
    End Sub

    Sub Close()
        If _session IsNot Nothing Then _session.Close()
    End Sub

    Sub Run()
        Do
            Dim type As Byte
            Dim msg As Byte() = ReadMessage(type)
            If msg Is Nothing Then Return
            Select Case type
                Case &H12 : PreLogin()
                Case &H10 : Login(msg)
                Case &H1 : Batch(msg)
                Case &H3 : Rpc(msg)
                Case &H6
                    ' ATTENTION: the work already finished; acknowledge with DONE_ATTN.
                    Dim w As New TdsWriter()
                    w.Done(TdsWriter.TokDone, &H20, 0, 0)
                    Send(w)
                Case Else
                    Dim w As New TdsWriter()
                    w.ErrorToken(40000, "The stand-in does not serve TDS message type " & type & ".", 16)
                    w.Done(TdsWriter.TokDone, 2, 0, 0)
                    Send(w)
            End Select
        Loop
    End Sub

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim all As New MemoryStream()
        Dim head(7) As Byte
        Do
            If Not ReadFull(head, 8) Then Return Nothing
            type = head(0)
            Dim len As Integer = (CInt(head(2)) << 8) Or head(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(body, len - 8) Then Return Nothing
            all.Write(body, 0, len - 8)
            If (head(1) And 1) <> 0 Then Exit Do
        Loop
        Return all.ToArray()
    End Function

    Private Function ReadFull(ByVal buf As Byte(), ByVal count As Integer) As Boolean
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = _ns.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub Send(ByVal w As TdsWriter)
        Dim data As Byte() = w.ToArray()
        Dim room As Integer = _packetSize - 8
        Dim pos As Integer = 0
        Do
            Dim n As Integer = Math.Min(room, data.Length - pos)
            Dim last As Boolean = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4
            pkt(1) = CByte(If(last, 1, 0))
            pkt(2) = CByte((n + 8) >> 8)
            pkt(3) = CByte((n + 8) And &HFF)
            pkt(6) = _packetId
            _packetId = CByte((_packetId + 1) And &HFF)
            Buffer.BlockCopy(data, pos, pkt, 8, n)
            _ns.Write(pkt, 0, pkt.Length)
            pos += n
            If last Then Exit Do
        Loop
        _ns.Flush()
    End Sub

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (NOT_SUP), INSTOPT, THREADID, MARS (off)
        Dim opts As Byte() = {0, 1, 2, 3, 4}
        Dim lens As Integer() = {6, 1, 1, 4, 1}
        Dim data As Byte()() = {New Byte() {11, 0, 12, 56, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim w As New TdsWriter()
        Dim offset As Integer = opts.Length * 5 + 1
        For i As Integer = 0 To opts.Length - 1
            w.U8(opts(i))
            w.U8(CByte(offset >> 8)) : w.U8(CByte(offset And &HFF))
            w.U8(0) : w.U8(CByte(lens(i)))
            offset += lens(i)
        Next
        w.U8(&HFF)
        For Each d As Byte() In data
            w.Bytes(d)
        Next
        Send(w)
    End Sub

    Private Shared Function LoginString(ByVal p As Byte(), ByVal at As Integer) As String
        Dim ib As Integer = BitConverter.ToUInt16(p, at)
        Dim cch As Integer = BitConverter.ToUInt16(p, at + 2)
        Return Encoding.Unicode.GetString(p, ib, cch * 2)
    End Function

    Private Sub Login(ByVal p As Byte())
        _tdsVersion = BitConverter.ToUInt32(p, 4)
        Dim wanted As Integer = BitConverter.ToInt32(p, 8)
        Dim user As String = LoginString(p, 40)
        Dim catalog As String = LoginString(p, 68)
        If catalog = "" Then catalog = "master"
        Dim w As New TdsWriter()
        Try
            _session = New Session(_folder, catalog)
        Catch ex As Exception
            w.ErrorToken(4060, "Cannot open database """ & catalog & """ requested by the login. " & ex.Message, 11)
            w.Done(TdsWriter.TokDone, 2, 0, 0)
            Send(w)
            Return
        End Try
        If wanted < 512 OrElse wanted > 32767 Then wanted = 4096
        w.EnvChange(1, catalog, "master")
        ' collation: SQL_Latin1_General_CP1_CI_AS
        w.U8(&HE3) : w.U16(8) : w.U8(7) : w.U8(5) : w.Bytes(New Byte() {9, 4, &HD0, 0, &H34}) : w.U8(0)
        Dim prog As String = "SqlServer stand-in"
        w.U8(&HAD)
        w.U16(CUShort(1 + 4 + 1 + prog.Length * 2 + 4))
        w.U8(1)
        ' TDS version, most significant byte first
        Dim v As UInteger = Math.Min(_tdsVersion >> 24, &H74UI)
        w.Bytes(If(v >= &H74, New Byte() {&H74, 0, 0, 4}, If(v >= &H73, New Byte() {&H73, &HB, 0, 3}, New Byte() {&H72, 9, 0, 2})))
        w.BVarChar(prog)
        w.Bytes(New Byte() {11, 0, 12, 56})
        w.EnvChange(4, wanted.ToString(), "4096")
        w.Done(TdsWriter.TokDone, 0, 0, 0)
        Send(w)
        _packetSize = wanted
        Console.WriteLine("login " & user & " to " & catalog)
    End Sub

    Private Shared Function SkipHeaders(ByVal p As Byte()) As Integer
        If p.Length < 4 Then Return 0
        Dim total As Integer = BitConverter.ToInt32(p, 0)
        If total >= 4 AndAlso total <= p.Length Then Return total
        Return 0
    End Function

    Private Sub Batch(ByVal p As Byte())
        Dim start As Integer = SkipHeaders(p)
        Dim sql As String = Encoding.Unicode.GetString(p, start, p.Length - start)
        Dim w As New TdsWriter()
        _session.Execute(sql, Nothing, w, False)
        Send(w)
    End Sub

    Private Sub Rpc(ByVal p As Byte())
        Dim w As New TdsWriter()
        Dim r As New TdsReader(p, SkipHeaders(p))
        Dim nameLen As Integer = r.U16()
        Dim procName As String
        If nameLen = &HFFFF Then
            Dim id As Integer = r.U16()
            procName = If(id = 10, "sp_executesql", "#" & id)
        Else
            procName = r.Chars(nameLen)
        End If
        r.U16() ' option flags
        If Not procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            w.ErrorToken(2812, "Could not find stored procedure '" & procName & "'.", 16)
            w.Done(TdsWriter.TokDoneProc, 2, 0, 0)
            Send(w)
            Return
        End If
        Dim values As New List(Of KeyValuePair(Of String, Object))
        Dim stmt As String = Nothing
        Dim index As Integer = 0
        Try
            While r.Pos < p.Length
                If p(r.Pos) = &HFF OrElse p(r.Pos) = &H80 Then Exit While
                Dim name As String = r.Chars(r.U8())
                r.U8() ' status flags
                Dim value As Object = r.TypedValue()
                If index = 0 Then
                    stmt = CStr(value)
                ElseIf index >= 2 Then
                    values.Add(New KeyValuePair(Of String, Object)(name, value))
                End If
                index += 1
            End While
        Catch ex As Exception
            w.ErrorToken(8016, "The stand-in could not read the RPC parameters: " & ex.Message, 16)
            w.Done(TdsWriter.TokDoneProc, 2, 0, 0)
            Send(w)
            Return
        End Try
        _session.Execute(stmt, values, w, True)
        Send(w)
    End Sub
End Class

''' <summary>Reads RPC parameter values (TYPE_INFO followed by the value).</summary>
Friend Class TdsReader
    Private ReadOnly _p As Byte()
    Public Pos As Integer

    Sub New(ByVal p As Byte(), ByVal pos As Integer)
        _p = p
        Me.Pos = pos
    End Sub

    Function U8() As Integer
        Pos += 1
        Return _p(Pos - 1)
    End Function

    Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(_p, Pos - 2)
    End Function

    Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(_p, Pos - 4)
    End Function

    Function Take(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(_p, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Function Chars(ByVal n As Integer) As String
        Dim s As String = Encoding.Unicode.GetString(_p, Pos, n * 2)
        Pos += n * 2
        Return s
    End Function

    Private Function Plp() As Byte()
        Dim total As ULong = BitConverter.ToUInt64(_p, Pos)
        Pos += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n As Integer = I32()
            If n = 0 Then Exit Do
            ms.Write(_p, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function FromDays(ByVal days As Integer, ByVal ticks300 As Long) As DateTime
        Return New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks300 / 0.3))
    End Function

    Private Shared Function FromScaledTime(ByVal b As Byte(), ByVal n As Integer, ByVal scale As Integer) As TimeSpan
        Dim v As Long = 0
        For i As Integer = n - 1 To 0 Step -1
            v = (v << 8) Or b(i)
        Next
        Return TimeSpan.FromTicks(v * CLng(Math.Pow(10, 7 - scale)))
    End Function

    Private Shared Function FromDate3(ByVal b As Byte(), ByVal at As Integer) As DateTime
        Return New DateTime(1, 1, 1).AddDays(b(at) Or (CInt(b(at + 1)) << 8) Or (CInt(b(at + 2)) << 16))
    End Function

    Private Shared Function Fixed(ByVal t As Integer, ByVal b As Byte()) As Object
        Select Case t
            Case &H30 : Return CLng(b(0))
            Case &H32 : Return b(0) <> 0
            Case &H34 : Return CLng(BitConverter.ToInt16(b, 0))
            Case &H38 : Return CLng(BitConverter.ToInt32(b, 0))
            Case &H7F : Return BitConverter.ToInt64(b, 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(b, 0))
            Case &H3E : Return BitConverter.ToDouble(b, 0)
            Case &H3D : Return FromDays(BitConverter.ToInt32(b, 0), BitConverter.ToUInt32(b, 4))
            Case &H3A : Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
            Case &H3C : Return CDec((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H7A : Return CDec(BitConverter.ToInt32(b, 0)) / 10000D
        End Select
        Throw New NotSupportedException("type 0x" & Hex(t))
    End Function

    Private Shared Function FixedLength(ByVal t As Integer) As Integer
        Select Case t
            Case &H30, &H32 : Return 1
            Case &H34 : Return 2
            Case &H38, &H3B, &H3A, &H7A : Return 4
            Case &H7F, &H3E, &H3D, &H3C : Return 8
        End Select
        Return 0
    End Function

    ''' <summary>Reads TYPE_INFO and then the value; Nothing stands for NULL.</summary>
    Function TypedValue() As Object
        Dim t As Integer = U8()
        Dim fl As Integer = FixedLength(t)
        If fl > 0 Then Return Fixed(t, Take(fl))
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN BITN FLTN MONEYN DATETIMN GUID
                U8()
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Dim b As Byte() = Take(n)
                Select Case t
                    Case &H26 : Return Fixed(If(n = 1, &H30, If(n = 2, &H34, If(n = 4, &H38, &H7F))), b)
                    Case &H68 : Return b(0) <> 0
                    Case &H6D : Return Fixed(If(n = 4, &H3B, &H3E), b)
                    Case &H6E : Return Fixed(If(n = 4, &H7A, &H3C), b)
                    Case &H6F : Return Fixed(If(n = 4, &H3A, &H3D), b)
                    Case Else : Return New Guid(b).ToString()
                End Select
            Case &H6A, &H6C ' DECIMALN NUMERICN
                U8()
                U8()
                Dim scale As Integer = U8()
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Dim b As Byte() = Take(n)
                Dim v As Decimal = 0
                For i As Integer = n - 1 To 1 Step -1
                    v = v * 256D + b(i)
                Next
                For i As Integer = 1 To scale
                    v /= 10D
                Next
                Return If(b(0) = 0, -v, v)
            Case &H28 ' DATEN
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Return FromDate3(Take(3), 0)
            Case &H29, &H2A, &H2B ' TIMEN DATETIME2N DATETIMEOFFSETN
                Dim scale As Integer = U8()
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Dim b As Byte() = Take(n)
                Dim tl As Integer = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim ts As TimeSpan = FromScaledTime(b, tl, scale)
                If t = &H29 Then Return ts
                Dim d As DateTime = FromDate3(b, tl).Add(ts)
                If t = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(b, tl + 3))
                Return d
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' n/var/char, var/binary
                Dim maxLen As Integer = U16()
                Dim isText As Boolean = t <> &HA5 AndAlso t <> &HAD
                If isText Then Take(5)
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = Plp()
                Else
                    Dim n As Integer = U16()
                    b = If(n = &HFFFF, Nothing, Take(n))
                End If
                If b Is Nothing Then Return Nothing
                If Not isText Then Return b
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.GetEncoding(28591).GetString(b))
            Case &H63, &H23, &H22 ' NTEXT TEXT IMAGE
                I32()
                If t <> &H22 Then Take(5)
                Dim n As Integer = I32()
                If n = -1 Then Return Nothing
                Dim b As Byte() = Take(n)
                If t = &H22 Then Return b
                Return If(t = &H63, Encoding.Unicode.GetString(b), Encoding.GetEncoding(28591).GetString(b))
        End Select
        Throw New NotSupportedException("TDS type 0x" & Hex(t))
    End Function
End Class

''' <summary>Column of a result set, with the SQL Server type it is sent as.</summary>
Friend Class ResultColumn
    Public Name As String
    Public Kind As String ' int bigint smallint tinyint bit datetime float decimal money nvarchar varbinary
    Public Precision As Integer = 18
    Public Scale As Integer = 0
End Class

''' <summary>Builds the token stream of one reply.</summary>
Friend Class TdsWriter
    Public Const TokDone As Byte = &HFD
    Public Const TokDoneProc As Byte = &HFE
    Public Const TokDoneInProc As Byte = &HFF
    Private ReadOnly _ms As New MemoryStream()
    Private ReadOnly _w As New BinaryWriter(_ms)
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    Function ToArray() As Byte()
        _w.Flush()
        Return _ms.ToArray()
    End Function

    Sub U8(ByVal v As Byte)
        _w.Write(v)
    End Sub

    Sub U16(ByVal v As UShort)
        _w.Write(v)
    End Sub

    Sub Bytes(ByVal b As Byte())
        _w.Write(b)
    End Sub

    Sub BVarChar(ByVal s As String)
        _w.Write(CByte(s.Length))
        _w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub EnvChange(ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        _w.Write(CByte(&HE3))
        _w.Write(CUShort(3 + (newValue.Length + oldValue.Length) * 2))
        _w.Write(type)
        BVarChar(newValue)
        BVarChar(oldValue)
    End Sub

    Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal curCmd As Integer, ByVal count As Long)
        _w.Write(token)
        _w.Write(CUShort(status))
        _w.Write(CUShort(curCmd))
        _w.Write(count)
    End Sub

    Sub ErrorToken(ByVal number As Integer, ByVal message As String, ByVal severity As Byte)
        Dim server As String = "127.0.0.1"
        _w.Write(CByte(&HAA))
        _w.Write(CUShort(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        _w.Write(number)
        _w.Write(CByte(1))
        _w.Write(severity)
        _w.Write(CUShort(message.Length))
        _w.Write(Encoding.Unicode.GetBytes(message))
        BVarChar(server)
        BVarChar("")
        _w.Write(1)
    End Sub

    Sub ReturnStatus(ByVal v As Integer)
        _w.Write(CByte(&H79))
        _w.Write(v)
    End Sub

    Sub ColMetadata(ByVal cols As List(Of ResultColumn))
        _w.Write(CByte(&H81))
        _w.Write(CUShort(cols.Count))
        For Each c As ResultColumn In cols
            _w.Write(0) ' user type
            _w.Write(CUShort(&H9)) ' nullable, read/write
            Select Case c.Kind
                Case "int" : _w.Write(CByte(&H26)) : _w.Write(CByte(4))
                Case "bigint" : _w.Write(CByte(&H26)) : _w.Write(CByte(8))
                Case "smallint" : _w.Write(CByte(&H26)) : _w.Write(CByte(2))
                Case "tinyint" : _w.Write(CByte(&H26)) : _w.Write(CByte(1))
                Case "bit" : _w.Write(CByte(&H68)) : _w.Write(CByte(1))
                Case "float" : _w.Write(CByte(&H6D)) : _w.Write(CByte(8))
                Case "datetime" : _w.Write(CByte(&H6F)) : _w.Write(CByte(8))
                Case "money" : _w.Write(CByte(&H6E)) : _w.Write(CByte(8))
                Case "decimal" : _w.Write(CByte(&H6A)) : _w.Write(CByte(17)) : _w.Write(CByte(c.Precision)) : _w.Write(CByte(c.Scale))
                Case "varbinary" : _w.Write(CByte(&HA5)) : _w.Write(CUShort(&HFFFF))
                Case Else : _w.Write(CByte(&HE7)) : _w.Write(CUShort(&HFFFF)) : _w.Write(Collation)
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    Private Sub WritePlp(ByVal b As Byte())
        If b Is Nothing Then
            _w.Write(ULong.MaxValue)
            Return
        End If
        _w.Write(CULng(b.Length))
        If b.Length > 0 Then
            _w.Write(b.Length)
            _w.Write(b)
        End If
        _w.Write(0)
    End Sub

    ''' <summary>Values must already be of the column's .NET type (see Session.ToKind), or Nothing.</summary>
    Sub Row(ByVal cols As List(Of ResultColumn), ByVal values As Object())
        _w.Write(CByte(&HD1))
        For i As Integer = 0 To cols.Count - 1
            Dim v As Object = values(i)
            Dim k As String = cols(i).Kind
            If v Is Nothing AndAlso k <> "nvarchar" AndAlso k <> "varbinary" Then
                _w.Write(CByte(0))
                Continue For
            End If
            Select Case k
                Case "int" : _w.Write(CByte(4)) : _w.Write(CInt(v))
                Case "bigint" : _w.Write(CByte(8)) : _w.Write(CLng(v))
                Case "smallint" : _w.Write(CByte(2)) : _w.Write(CShort(v))
                Case "tinyint" : _w.Write(CByte(1)) : _w.Write(CByte(v))
                Case "bit" : _w.Write(CByte(1)) : _w.Write(CByte(If(CBool(v), 1, 0)))
                Case "float" : _w.Write(CByte(8)) : _w.Write(CDbl(v))
                Case "datetime"
                    Dim d As DateTime = CDate(v)
                    Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                    Dim days As Integer = (d.Date - New DateTime(1900, 1, 1)).Days
                    If ticks >= 25920000 Then ticks -= 25920000 : days += 1
                    _w.Write(CByte(8)) : _w.Write(days) : _w.Write(CUInt(ticks))
                Case "money"
                    Dim m As Long = CLng(Decimal.Round(CDec(v) * 10000D))
                    _w.Write(CByte(8)) : _w.Write(CInt(m >> 32)) : _w.Write(CUInt(m And &HFFFFFFFFL))
                Case "decimal"
                    Dim d As Decimal = CDec(v)
                    For s As Integer = 1 To cols(i).Scale
                        d *= 10D
                    Next
                    Dim bits As Integer() = Decimal.GetBits(Decimal.Truncate(Decimal.Round(d)))
                    _w.Write(CByte(17)) : _w.Write(CByte(If(d < 0, 0, 1)))
                    _w.Write(bits(0)) : _w.Write(bits(1)) : _w.Write(bits(2)) : _w.Write(0)
                Case "varbinary" : WritePlp(CType(v, Byte()))
                Case Else : WritePlp(If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v))))
            End Select
        Next
    End Sub
End Class
