' Stands in for Microsoft SQL Server's query engine: one session of a client, running the T-SQL the
' project sends on the SQLite file of its catalog (Mono.Data.Sqlite). Only the T-SQL the project uses
' is rewritten: brackets, N'', TOP, GETDATE, ISNULL, LEN, IF [NOT] EXISTS ... BEGIN ... END [ELSE],
' sysobjects/syscolumns/sysfiles/object_id/OBJECTPROPERTY, T-SQL column types with ON [PRIMARY]-style clauses,
' IDENTITY with SCOPE_IDENTITY()/@@IDENTITY, multi-column ALTER TABLE ADD, SET NOCOUNT, transactions,
' and BACKUP/RESTORE DATABASE as copies of the database file.
' A column keeps its declared T-SQL type in the SQLite schema, and results are sent with that type.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Friend Class Tok
    Public Kind As Char ' W word, Q quoted identifier, S string, N number, X hex, V variable, O operator
    Public Text As String

    Sub New(ByVal kind As Char, ByVal text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    Function IsWord(ByVal ParamArray words As String()) As Boolean
        If Kind <> "W"c Then Return False
        For Each w As String In words
            If String.Equals(Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    Function IsOp(ByVal op As String) As Boolean
        Return Kind = "O"c AndAlso Text = op
    End Function

    Function Render() As String
        Select Case Kind
            Case "Q"c : Return If(Text.Contains("]"), """" & Text.Replace("""", """""") & """", "[" & Text & "]")
            Case "S"c : Return "'" & Text.Replace("'", "''") & "'"
            Case "X"c : Return "X'" & Text & "'"
            Case Else : Return Text
        End Select
    End Function
End Class

Friend Class Stmt
    Public Kind As String ' sql, if, block
    Public Toks As List(Of Tok)
    Public Cond As List(Of Tok)
    Public ThenS As Stmt
    Public ElseS As Stmt
    Public Body As New List(Of Stmt)
End Class

Friend Class SqlError
    Inherits Exception
    Public Number As Integer

    Sub New(ByVal number As Integer, ByVal message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Friend Class Session
    Private Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%S','now','localtime')"
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly Starts As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "IF", "BEGIN", "END", "ELSE", "DECLARE", "SET", "EXEC", "EXECUTE", "BACKUP", "RESTORE", "TRUNCATE", "USE", "PRINT", "RETURN", "COMMIT", "ROLLBACK", "WHILE"}
    Private ReadOnly _folder As String
    Private ReadOnly _catalog As String
    Private _db As SqliteConnection
    Private _lastIdentity As Object = Nothing
    Private _noCount As Boolean
    ' per request
    Private _w As TdsWriter
    Private _rpc As Boolean
    Private _params As Dictionary(Of String, KeyValuePair(Of String, Object))
    Private _pending As Boolean
    Private _pStatus, _pCmd As Integer
    Private _pCount As Long
    Private _toks As List(Of Tok)
    Private _p As Integer

    Sub New(ByVal folder As String, ByVal catalog As String)
        If catalog.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then Throw New ArgumentException("Bad catalog name.")
        _folder = folder
        _catalog = catalog
        _db = OpenCatalog(catalog)
    End Sub

    Private Function FileOf(ByVal catalog As String) As String
        Return Path.Combine(_folder, catalog & ".db")
    End Function

    Private Function OpenCatalog(ByVal catalog As String) As SqliteConnection
        Dim c As New SqliteConnection("Data Source=" & FileOf(catalog) & ";Version=3")
        c.Open()
        Return c
    End Function

    Sub Close()
        _db.Close()
    End Sub

    ''' <summary>Runs one batch (or the statement of sp_executesql) and writes its tokens.</summary>
    Sub Execute(ByVal sql As String, ByVal params As List(Of KeyValuePair(Of String, Object)), ByVal w As TdsWriter, ByVal rpc As Boolean)
        _w = w
        _rpc = rpc
        _pending = False
        _params = New Dictionary(Of String, KeyValuePair(Of String, Object))(StringComparer.OrdinalIgnoreCase)
        If params IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, Object) In params
                Dim n As String = If(kv.Key.StartsWith("@"), kv.Key, "@" & kv.Key)
                _params(n) = New KeyValuePair(Of String, Object)(n, kv.Value)
            Next
        End If
        Dim failed As Boolean = False
        Try
            _toks = Lex(If(sql, ""))
            _p = 0
            Dim list As New List(Of Stmt)
            Do
                Dim s As Stmt = ParseStmt()
                If s Is Nothing Then Exit Do
                list.Add(s)
            Loop
            For Each s As Stmt In list
                RunStmt(s)
            Next
        Catch ex As Exception
            failed = True
            FlushPending(True)
            Dim se As SqlError = TryCast(ex, SqlError)
            w.ErrorToken(If(se Is Nothing, 50000, se.Number), ex.Message, 16)
        End Try
        Dim status As Integer = If(failed, 2, 0)
        If rpc Then
            FlushPending(True)
            If Not failed Then w.ReturnStatus(0)
            w.Done(TdsWriter.TokDoneProc, status, 0, 0)
        ElseIf _pending AndAlso Not failed Then
            FlushPending(False)
        Else
            w.Done(TdsWriter.TokDone, status, 0, 0)
        End If
    End Sub

    Private Sub AddDone(ByVal curCmd As Integer, ByVal count As Long)
        FlushPending(True)
        _pending = True
        _pCmd = curCmd
        _pCount = If(count < 0 OrElse _noCount, 0, count)
        _pStatus = If(count < 0 OrElse _noCount, 0, &H10)
    End Sub

    Private Sub FlushPending(ByVal more As Boolean)
        If Not _pending Then Return
        _w.Done(If(_rpc, TdsWriter.TokDoneInProc, TdsWriter.TokDone), _pStatus Or If(more, 1, 0), _pCmd, _pCount)
        _pending = False
    End Sub

#Region "Lexer and parser"
    Private Shared Function Lex(ByVal s As String) As List(Of Tok)
        Dim l As New List(Of Tok)
        Dim i As Integer = 0
        Dim n As Integer = s.Length
        While i < n
            Dim c As Char = s(i)
            Dim nx As Char = If(i + 1 < n, s(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso s(i) <> vbLf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e As Integer = s.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                Do
                    If i >= n Then Throw New SqlError(105, "Unclosed quotation mark after the character string.")
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then
                            sb.Append("'"c)
                            i += 2
                        Else
                            i += 1
                            Exit Do
                        End If
                    Else
                        sb.Append(s(i))
                        i += 1
                    End If
                Loop
                l.Add(New Tok("S"c, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                Dim sb As New StringBuilder()
                i += 1
                While i < n
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then
                            sb.Append(close)
                            i += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(s(i))
                    i += 1
                End While
                i += 1
                l.Add(New Tok("Q"c, sb.ToString()))
            ElseIf c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                Dim j As Integer = i + 2
                While j < n AndAlso Uri.IsHexDigit(s(j))
                    j += 1
                End While
                l.Add(New Tok("X"c, s.Substring(i + 2, j - i - 2)))
                i = j
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                Dim j As Integer = i
                While j < n AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c OrElse
                      ((s(j) = "e"c OrElse s(j) = "E"c) AndAlso j + 1 < n AndAlso (Char.IsDigit(s(j + 1)) OrElse s(j + 1) = "-"c OrElse s(j + 1) = "+"c)) OrElse
                      ((s(j) = "-"c OrElse s(j) = "+"c) AndAlso (s(j - 1) = "e"c OrElse s(j - 1) = "E"c)))
                    j += 1
                End While
                l.Add(New Tok("N"c, s.Substring(i, j - i)))
                i = j
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim j As Integer = i + 1
                While j < n AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c OrElse s(j) = "#"c OrElse s(j) = "$"c OrElse (s(j) = "@"c AndAlso j = i + 1))
                    j += 1
                End While
                l.Add(New Tok(If(c = "@"c, "V"c, "W"c), s.Substring(i, j - i)))
                i = j
            Else
                Dim two As String = If(i + 1 < n, s.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then
                    l.Add(New Tok("O"c, two))
                    i += 2
                Else
                    l.Add(New Tok("O"c, c.ToString()))
                    i += 1
                End If
            End If
        End While
        Return l
    End Function

    Private Function Peek(Optional ByVal ahead As Integer = 0) As Tok
        Return If(_p + ahead < _toks.Count, _toks(_p + ahead), New Tok("E"c, ""))
    End Function

    Private Sub SkipSemicolons()
        While _p < _toks.Count AndAlso _toks(_p).IsOp(";")
            _p += 1
        End While
    End Sub

    Private Function IsStart(ByVal t As Tok) As Boolean
        Return t.Kind = "W"c AndAlso Array.IndexOf(Starts, t.Text.ToUpperInvariant()) >= 0
    End Function

    Private Function ParseStmt() As Stmt
        SkipSemicolons()
        If _p >= _toks.Count Then Return Nothing
        Dim t As Tok = Peek()
        If t.IsWord("BEGIN") AndAlso Not Peek(1).IsWord("TRAN", "TRANSACTION") Then
            _p += 1
            Dim b As New Stmt With {.Kind = "block"}
            Do
                SkipSemicolons()
                If _p >= _toks.Count Then Throw New SqlError(102, "Incorrect syntax: BEGIN without END.")
                If Peek().IsWord("END") Then
                    _p += 1
                    Exit Do
                End If
                b.Body.Add(ParseStmt())
            Loop
            Return b
        End If
        If t.IsWord("IF") Then
            _p += 1
            Dim s As New Stmt With {.Kind = "if", .Cond = New List(Of Tok)}
            Dim depth As Integer = 0
            While _p < _toks.Count
                Dim c As Tok = _toks(_p)
                If depth = 0 AndAlso IsStart(c) Then Exit While
                If c.IsOp("(") Then depth += 1
                If c.IsOp(")") Then depth -= 1
                s.Cond.Add(c)
                _p += 1
            End While
            s.ThenS = ParseStmt()
            If s.ThenS Is Nothing Then Throw New SqlError(102, "Incorrect syntax near the end of IF.")
            SkipSemicolons()
            If Peek().IsWord("ELSE") Then
                _p += 1
                s.ElseS = ParseStmt()
            End If
            Return s
        End If
        Dim st As New Stmt With {.Kind = "sql", .Toks = New List(Of Tok)}
        Dim d As Integer = 0
        Dim caseDepth As Integer = 0
        While _p < _toks.Count
            Dim c As Tok = _toks(_p)
            If d = 0 AndAlso caseDepth = 0 AndAlso st.Toks.Count > 0 Then
                If c.IsOp(";") Then Exit While
                If IsStart(c) AndAlso Not Continues(c, st.Toks, Peek(1)) Then Exit While
            End If
            If c.IsOp("(") Then d += 1
            If c.IsOp(")") Then d -= 1
            If c.IsWord("CASE") Then caseDepth += 1
            If c.IsWord("END") AndAlso caseDepth > 0 Then caseDepth -= 1
            st.Toks.Add(c)
            _p += 1
        End While
        Return st
    End Function

    ''' <summary>Whether a statement keyword belongs to the statement being read.</summary>
    Private Shared Function Continues(ByVal c As Tok, ByVal cur As List(Of Tok), ByVal nextTok As Tok) As Boolean
        Dim first As Tok = cur(0)
        Dim prev As Tok = cur(cur.Count - 1)
        Select Case c.Text.ToUpperInvariant()
            Case "SELECT"
                If prev.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") Then Return True
                Return first.IsWord("INSERT") AndAlso Not cur.Exists(Function(x) x.IsWord("VALUES", "SELECT"))
            Case "SET"
                Return first.IsWord("UPDATE") AndAlso Not cur.Exists(Function(x) x.IsWord("SET"))
            Case "DELETE", "UPDATE"
                Return prev.IsWord("ON")
            Case "DROP", "ALTER"
                Return first.IsWord("ALTER") AndAlso nextTok.IsWord("COLUMN", "CONSTRAINT")
        End Select
        Return False
    End Function
#End Region

#Region "Running statements"
    Private Sub RunStmt(ByVal s As Stmt)
        Select Case s.Kind
            Case "block"
                For Each b As Stmt In s.Body
                    RunStmt(b)
                Next
            Case "if"
                If CLng(Scalar("SELECT CASE WHEN " & Translate(s.Cond) & " THEN 1 ELSE 0 END")) = 1 Then
                    RunStmt(s.ThenS)
                ElseIf s.ElseS IsNot Nothing Then
                    RunStmt(s.ElseS)
                End If
            Case Else
                RunSimple(s.Toks)
        End Select
    End Sub

    Private Sub RunSimple(ByVal t As List(Of Tok))
        Dim first As String = t(0).Text.ToUpperInvariant()
        Select Case first
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = "V"c AndAlso t(2).IsOp("=") Then Throw New SqlError(50000, "The stand-in does not keep variables.")
                Query(Translate(t))
            Case "INSERT", "UPDATE", "DELETE"
                Dim n As Integer = NonQuery(Translate(t))
                If first = "INSERT" Then RememberIdentity(t, n)
                AddDone(If(first = "INSERT", &HC3, If(first = "UPDATE", &HC5, &HC4)), n)
            Case "TRUNCATE"
                NonQuery("DELETE FROM " & Translate(t.GetRange(2, t.Count - 2)))
                AddDone(0, -1)
            Case "CREATE"
                If t.Count > 1 AndAlso t(1).IsWord("TABLE") Then
                    CreateTable(t)
                Else
                    NonQuery(Translate(t.Where(Function(x) Not x.IsWord("CLUSTERED", "NONCLUSTERED")).ToList(), True))
                End If
                AddDone(0, -1)
            Case "ALTER"
                AlterTable(t)
                AddDone(0, -1)
            Case "DROP"
                NonQuery(Translate(t))
                AddDone(0, -1)
            Case "SET"
                If t.Count > 1 AndAlso t(1).Kind = "V"c Then Throw New SqlError(50000, "The stand-in does not keep variables.")
                If t.Count > 2 AndAlso t(1).IsWord("NOCOUNT") Then _noCount = t(2).IsWord("ON")
                ' The other SET options (ANSI_NULLS, NO_BROWSETABLE, ...) change nothing in SQLite.
                AddDone(0, -1)
            Case "BEGIN"
                NonQuery("BEGIN")
                AddDone(0, -1)
            Case "COMMIT", "ROLLBACK"
                NonQuery(first)
                AddDone(0, -1)
            Case "BACKUP", "RESTORE"
                BackupOrRestore(t)
                AddDone(0, -1)
            Case Else
                Throw New SqlError(156, "Incorrect syntax near the keyword '" & t(0).Text & "'.")
        End Select
    End Sub

    Private Function NewCommand(ByVal sql As String) As SqliteCommand
        Dim cmd As SqliteCommand = _db.CreateCommand()
        cmd.CommandText = sql
        ' bind the parameters the statement names
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(sql, "'(?:[^']|'')*'|\[[^\]]*\]|""(?:[^""]|"""")*""|(?<![@\w])@\w+")
            If Not m.Value.StartsWith("@") OrElse cmd.Parameters.Contains(m.Value) Then Continue For
            Dim kv As KeyValuePair(Of String, Object)
            If Not _params.TryGetValue(m.Value, kv) Then Throw New SqlError(137, "Must declare the scalar variable """ & m.Value & """.")
            cmd.Parameters.Add(New SqliteParameter(m.Value, ToSqlite(kv.Value)))
        Next
        Return cmd
    End Function

    Private Shared Function ToSqlite(ByVal v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return DateText(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is TimeSpan Then Return v.ToString()
        Return v
    End Function

    Private Shared Function DateText(ByVal d As DateTime) As String
        Return d.ToString(If(d.Millisecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff"), Inv)
    End Function

    Private Function NonQuery(ByVal sql As String) As Integer
        Try
            Using cmd As SqliteCommand = NewCommand(sql)
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As SqliteException
            Throw New SqlError(50000, ex.Message)
        End Try
    End Function

    Private Function Scalar(ByVal sql As String) As Object
        Try
            Using cmd As SqliteCommand = NewCommand(sql)
                Return cmd.ExecuteScalar()
            End Using
        Catch ex As SqliteException
            Throw New SqlError(50000, ex.Message)
        End Try
    End Function

    Private Sub Query(ByVal sql As String)
        Dim cols As New List(Of ResultColumn)
        Dim rows As New List(Of Object())
        Try
            Using cmd As SqliteCommand = NewCommand(sql)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    For i As Integer = 0 To r.FieldCount - 1
                        Dim c As New ResultColumn With {.Name = r.GetName(i)}
                        KindOf(r.GetDataTypeName(i), c)
                        cols.Add(c)
                    Next
                    While r.Read()
                        Dim vals(r.FieldCount - 1) As Object
                        For i As Integer = 0 To r.FieldCount - 1
                            vals(i) = RawValue(r, i)
                        Next
                        rows.Add(vals)
                    End While
                End Using
            End Using
        Catch ex As SqliteException
            Throw New SqlError(50000, ex.Message)
        End Try
        For i As Integer = 0 To cols.Count - 1
            Dim c As ResultColumn = cols(i)
            If c.Kind Is Nothing Then
                ' an expression: the type of its values; text when there is no value to tell
                For Each row As Object() In rows
                    Dim v As Object = row(i)
                    If v Is Nothing Then Continue For
                    If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
                        c.Kind = "int"
                        Continue For
                    End If
                    c.Kind = If(TypeOf v Is Double OrElse TypeOf v Is Single, "float", If(TypeOf v Is Byte(), "varbinary", If(TypeOf v Is Boolean, "bit", If(TypeOf v Is DateTime, "datetime", If(TypeOf v Is Decimal, "decimal", "nvarchar")))))
                    If c.Kind = "decimal" Then c.Scale = 4 : c.Precision = 38
                    ' GETDATE() and MIN/MAX of a datetime column come back as text in the stored form
                    If c.Kind = "nvarchar" AndAlso rows.TrueForAll(Function(rw) rw(i) Is Nothing OrElse (TypeOf rw(i) Is String AndAlso StoredDate.IsMatch(CStr(rw(i))))) Then c.Kind = "datetime"
                    Exit For
                Next
                If c.Kind Is Nothing Then c.Kind = "nvarchar"
            End If
            If c.Kind = "int" AndAlso rows.Exists(Function(row) row(i) IsNot Nothing AndAlso Not IsInt32(row(i))) Then c.Kind = "bigint"
            For Each row As Object() In rows
                row(i) = ToKind(row(i), c.Kind)
            Next
        Next
        _w.ColMetadata(cols)
        For Each row As Object() In rows
            _w.Row(cols, row)
        Next
        AddDone(&HC1, rows.Count)
    End Sub

    Private Shared ReadOnly StoredDate As New System.Text.RegularExpressions.Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d{1,7})?$")

    Private Shared Function IsInt32(ByVal v As Object) As Boolean
        Try
            Dim l As Long = Convert.ToInt64(v, Inv)
            Return l >= Integer.MinValue AndAlso l <= Integer.MaxValue
        Catch ex As Exception
            Return True
        End Try
    End Function

    Private Shared Function RawValue(ByVal r As SqliteDataReader, ByVal i As Integer) As Object
        Dim v As Object
        Try
            v = r.GetValue(i)
        Catch ex As Exception
            Try
                v = r.GetString(i)
            Catch ex2 As Exception
                v = Nothing
            End Try
        End Try
        If v Is DBNull.Value Then Return Nothing
        Return v
    End Function

    ''' <summary>The SQL Server type a declared column type is sent as; Nothing for expressions.</summary>
    Private Shared Sub KindOf(ByVal decl As String, ByVal c As ResultColumn)
        If String.IsNullOrEmpty(decl) Then Return
        Dim d As String = decl.Trim().ToLowerInvariant()
        Dim word As String = d.Split(" "c, "("c)(0)
        Select Case word
            Case "bigint" : c.Kind = "bigint"
            Case "int", "integer" : c.Kind = "int"
            Case "smallint" : c.Kind = "smallint"
            Case "tinyint" : c.Kind = "tinyint"
            Case "bit", "boolean" : c.Kind = "bit"
            Case "datetime", "smalldatetime", "date", "datetime2" : c.Kind = "datetime"
            Case "float", "real", "double" : c.Kind = "float"
            Case "money", "smallmoney" : c.Kind = "money"
            Case "decimal", "numeric"
                c.Kind = "decimal"
                Dim m = System.Text.RegularExpressions.Regex.Match(d, "\(\s*(\d+)\s*(?:,\s*(\d+)\s*)?\)")
                If m.Success Then
                    c.Precision = CInt(m.Groups(1).Value)
                    c.Scale = If(m.Groups(2).Success, CInt(m.Groups(2).Value), 0)
                End If
            Case "varbinary", "binary", "image", "blob", "timestamp" : c.Kind = "varbinary"
            Case "nvarchar", "varchar", "nchar", "char", "ntext", "text", "uniqueidentifier", "xml", "sysname" : c.Kind = "nvarchar"
        End Select
    End Sub

    Private Shared Function ToKind(ByVal v As Object, ByVal kind As String) As Object
        If v Is Nothing Then Return Nothing
        Try
            Select Case kind
                Case "int", "bigint", "smallint", "tinyint"
                    If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
                    If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return Nothing
                    Return Convert.ToInt64(v, Inv)
                Case "bit"
                    If TypeOf v Is String Then
                        Dim s As String = CStr(v).Trim()
                        Return s = "1" OrElse s.Equals("true", StringComparison.OrdinalIgnoreCase)
                    End If
                    Return Convert.ToDouble(v, Inv) <> 0
                Case "float" : Return Convert.ToDouble(v, Inv)
                Case "money", "decimal" : Return Convert.ToDecimal(v, Inv)
                Case "datetime"
                    If TypeOf v Is DateTime Then Return v
                    Return DateTime.Parse(CStr(v), Inv)
                Case "varbinary"
                    If TypeOf v Is Byte() Then Return v
                    Return Encoding.Unicode.GetBytes(Convert.ToString(v, Inv))
                Case Else
                    If TypeOf v Is DateTime Then Return DateText(CDate(v))
                    If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
                    If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
                    If TypeOf v Is Byte() Then Return Encoding.Unicode.GetString(CType(v, Byte()))
                    Return Convert.ToString(v, Inv)
            End Select
        Catch ex As FormatException
            ' a value that does not fit the declared type (SQLite does not enforce types)
            Return Nothing
        Catch ex As InvalidCastException
            Return Nothing
        End Try
    End Function

    Private Sub RememberIdentity(ByVal t As List(Of Tok), ByVal rows As Integer)
        Dim i As Integer = 1
        If Peek2(t, i).IsWord("INTO") Then i += 1
        If Peek2(t, i + 1).IsOp(".") Then i += 2
        Dim table As String = Peek2(t, i).Text
        Dim col As String = IdentityColumn(table)
        If col Is Nothing OrElse rows <= 0 Then Return
        _lastIdentity = Scalar("SELECT [" & col & "] FROM [" & table & "] WHERE rowid=last_insert_rowid()")
    End Sub

    Private Shared Function Peek2(ByVal t As List(Of Tok), ByVal i As Integer) As Tok
        Return If(i < t.Count, t(i), New Tok("E"c, ""))
    End Function

    Private Function IdentityColumn(ByVal table As String) As String
        Using cmd As SqliteCommand = _db.CreateCommand()
            cmd.CommandText = "SELECT name FROM pragma_table_info(@t) WHERE upper(type) LIKE '%IDENTITY%'"
            cmd.Parameters.Add(New SqliteParameter("@t", table))
            Dim o As Object = cmd.ExecuteScalar()
            Return If(o Is Nothing OrElse o Is DBNull.Value, Nothing, CStr(o))
        End Using
    End Function
#End Region

#Region "Rewriting T-SQL for SQLite"
    ''' <summary>Renders tokens as SQLite, rewriting the T-SQL forms listed at the top.</summary>
    Private Function Translate(ByVal source As List(Of Tok), Optional ByVal dropStorage As Boolean = False) As String
        ' "dbo." is left out: SQLite has no schemas
        Dim t As New List(Of Tok)
        For k As Integer = 0 To source.Count - 1
            Dim x As Tok = source(k)
            If (x.Kind = "W"c OrElse x.Kind = "Q"c) AndAlso x.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso Peek2(source, k + 1).IsOp(".") Then
                k += 1
                Continue For
            End If
            t.Add(x)
        Next
        Dim o As New List(Of String)
        Dim limits As New Dictionary(Of Integer, String)
        Dim depth As Integer = 0
        Dim i As Integer = 0
        While i < t.Count
            Dim c As Tok = t(i)
            Dim nx As Tok = Peek2(t, i + 1)
            If c.IsOp("(") Then depth += 1
            If c.IsOp(")") Then
                If limits.ContainsKey(depth) Then
                    o.Add(limits(depth))
                    limits.Remove(depth)
                End If
                depth -= 1
            End If
            If c.IsWord("TOP") AndAlso i > 0 AndAlso (t(i - 1).IsWord("SELECT") OrElse (t(i - 1).IsWord("DISTINCT", "ALL") AndAlso i > 1 AndAlso t(i - 2).IsWord("SELECT"))) Then
                Dim n As String
                If nx.IsOp("(") Then
                    Dim e As Integer = Matching(t, i + 1)
                    n = "(" & Translate(t.GetRange(i + 2, e - i - 2)) & ")"
                    i = e + 1
                Else
                    n = Render(nx)
                    i += 2
                End If
                If Peek2(t, i).IsWord("PERCENT") Then Throw New SqlError(50000, "The stand-in does not run TOP ... PERCENT.")
                limits(depth) = "LIMIT " & n
                Continue While
            End If
            If c.Kind = "W"c AndAlso nx.IsOp("(") Then
                Select Case c.Text.ToUpperInvariant()
                    Case "GETDATE"
                        o.Add(NowSql)
                        i = Matching(t, i + 1) + 1
                        Continue While
                    Case "SCOPE_IDENTITY"
                        o.Add(Literal(_lastIdentity))
                        i = Matching(t, i + 1) + 1
                        Continue While
                    Case "ISNULL"
                        o.Add("IFNULL")
                        i += 1
                        Continue While
                    Case "LEN"
                        o.Add("LENGTH")
                        i += 1
                        Continue While
                    Case "OBJECT_ID"
                        Dim e As Integer = Matching(t, i + 1)
                        o.Add("(SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name=" & Render(New Tok("S"c, ObjectName(t(i + 2).Text))) & " COLLATE NOCASE)")
                        i = e + 1
                        Continue While
                    Case "OBJECTPROPERTY"
                        Dim e As Integer = Matching(t, i + 1)
                        Dim comma As Integer = TopComma(t, i + 2, e)
                        Dim prop As String = t(comma + 1).Text
                        If Not prop.Equals("IsUserTable", StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(50000, "The stand-in does not know OBJECTPROPERTY " & prop & ".")
                        o.Add("(SELECT COUNT(*) FROM sqlite_master WHERE type='table' AND name=(" & Translate(t.GetRange(i + 2, comma - i - 2)) & "))")
                        i = e + 1
                        Continue While
                End Select
            End If
            If c.Kind = "V"c AndAlso c.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                o.Add(Literal(_lastIdentity))
                i += 1
                Continue While
            End If
            If c.Kind = "V"c AndAlso Not c.Text.StartsWith("@@") Then
                Dim kv As KeyValuePair(Of String, Object)
                o.Add(If(_params.TryGetValue(c.Text, kv), kv.Key, c.Text))
                i += 1
                Continue While
            End If
            If (c.Kind = "W"c OrElse c.Kind = "Q"c) AndAlso Not nx.IsOp(".") AndAlso i > 0 AndAlso (t(i - 1).IsWord("FROM", "JOIN") OrElse t(i - 1).IsOp(",")) AndAlso
               (c.Text.Equals("sysobjects", StringComparison.OrdinalIgnoreCase) OrElse c.Text.Equals("syscolumns", StringComparison.OrdinalIgnoreCase) OrElse c.Text.Equals("sysfiles", StringComparison.OrdinalIgnoreCase)) Then
                Dim aliasText As String = If(nx.Kind = "E"c OrElse nx.Kind = "O"c OrElse nx.IsWord("WHERE", "INNER", "LEFT", "RIGHT", "JOIN", "ON", "GROUP", "ORDER", "UNION", "CROSS"), " " & c.Text, "")
                If c.Text.Equals("sysobjects", StringComparison.OrdinalIgnoreCase) Then
                    o.Add("(SELECT name AS id, name COLLATE NOCASE AS name, CASE type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' WHEN 'trigger' THEN 'TR' ELSE 'K' END AS xtype FROM sqlite_master)" & aliasText)
                ElseIf c.Text.Equals("sysfiles", StringComparison.OrdinalIgnoreCase) Then
                    o.Add("(SELECT c.page_count * s.page_size / 8192 AS size FROM pragma_page_count() c, pragma_page_size() s)" & aliasText)
                Else
                    o.Add("(SELECT m.name AS id, p.name COLLATE NOCASE AS name, p.type AS type, p.cid+1 AS colid FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type='table')" & aliasText)
                End If
                i += 1
                Continue While
            End If
            If c.IsWord("COLLATE") AndAlso nx.Kind <> "E"c Then
                o.Add("COLLATE " & If(nx.Text.ToUpperInvariant().Contains("_CS"), "BINARY", "NOCASE"))
                i += 2
                Continue While
            End If
            If c.IsWord("WITH") AndAlso nx.IsOp("(") AndAlso Peek2(t, i + 2).IsWord("NOLOCK") Then
                i = Matching(t, i + 1) + 1
                Continue While
            End If
            If dropStorage AndAlso c.IsWord("ON", "WITH", "TEXTIMAGE_ON") AndAlso depth = 0 AndAlso i > 0 AndAlso t(i - 1).IsOp(")") Then Exit While
            If c.IsOp("+") AndAlso (nx.Kind = "S"c OrElse (i > 0 AndAlso t(i - 1).Kind = "S"c)) Then
                o.Add("||")
                i += 1
                Continue While
            End If
            o.Add(Render(c))
            i += 1
        End While
        If limits.ContainsKey(0) Then o.Add(limits(0))
        Return String.Join(" ", o)
    End Function

    Private Shared Function Render(ByVal t As Tok) As String
        Return t.Render()
    End Function

    Private Shared Function Literal(ByVal v As Object) As String
        If v Is Nothing OrElse v Is DBNull.Value Then Return "NULL"
        Return Convert.ToString(v, Inv)
    End Function

    ''' <summary>"[dbo].[Person]" or "dbo.Person" to "Person".</summary>
    Private Shared Function ObjectName(ByVal s As String) As String
        Dim parts As String() = s.Split("."c)
        Return parts(parts.Length - 1).Trim().Trim("["c, "]"c, """"c)
    End Function

    Private Shared Function Matching(ByVal t As List(Of Tok), ByVal open As Integer) As Integer
        Dim d As Integer = 0
        For i As Integer = open To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then
                d -= 1
                If d = 0 Then Return i
            End If
        Next
        Throw New SqlError(102, "Incorrect syntax: missing ')'.")
    End Function

    Private Shared Function TopComma(ByVal t As List(Of Tok), ByVal from As Integer, ByVal until As Integer) As Integer
        Dim d As Integer = 0
        For i As Integer = from To until - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsOp(",") Then Return i
        Next
        Return until
    End Function

    ''' <summary>Splits t(from..until-1) at its top-level commas, leaving out empty parts.</summary>
    Private Shared Function SplitTop(ByVal t As List(Of Tok), ByVal from As Integer, ByVal until As Integer) As List(Of List(Of Tok))
        Dim parts As New List(Of List(Of Tok))
        Dim i As Integer = from
        While i < until
            Dim e As Integer = TopComma(t, i, until)
            If e > i Then parts.Add(t.GetRange(i, e - i))
            i = e + 1
        End While
        Return parts
    End Function

    Private Class ColumnDef
        Public Name As String
        Public Type As String
        Public Identity As Boolean
        Public NotNull As Boolean
        Public DefaultSql As String
        Public DefaultConstant As Boolean = True
        Public Extra As String = ""
        Public Collate As String
        Function Render(ByVal forAdd As Boolean) As String
            Dim sb As New StringBuilder("[" & Name & "] " & Type)
            If Identity Then sb.Append(" IDENTITY")
            If NotNull AndAlso Not Identity AndAlso Not (forAdd AndAlso DefaultSql Is Nothing) Then sb.Append(" NOT NULL")
            If DefaultSql IsNot Nothing Then sb.Append(" DEFAULT (" & DefaultSql & ")")
            If Not forAdd Then sb.Append(Extra)
            If Collate IsNot Nothing Then sb.Append(" COLLATE " & Collate)
            Return sb.ToString()
        End Function
    End Class

    Private Function ParseColumn(ByVal el As List(Of Tok)) As ColumnDef
        Dim c As New ColumnDef With {.Name = el(0).Text}
        Dim j As Integer = 1
        If j >= el.Count Then Throw New SqlError(173, "The definition for column '" & c.Name & "' must include a data type.")
        c.Type = el(j).Text
        j += 1
        If Peek2(el, j).IsOp("(") Then
            Dim e As Integer = Matching(el, j)
            Dim args As String = String.Join(",", el.GetRange(j + 1, e - j - 1).Where(Function(x) Not x.IsOp(",")).Select(Function(x) x.Text))
            ' SQLite takes only numbers here: (max) is left out
            If Not args.Equals("max", StringComparison.OrdinalIgnoreCase) Then c.Type &= "(" & args & ")"
            j = e + 1
        End If
        Dim lower As String = c.Type.ToLowerInvariant()
        If lower.Contains("char") OrElse lower.Contains("text") Then c.Collate = "NOCASE"
        While j < el.Count
            Dim x As Tok = el(j)
            If x.IsWord("IDENTITY") Then
                c.Identity = True
                j += 1
                If Peek2(el, j).IsOp("(") Then j = Matching(el, j) + 1
            ElseIf x.IsWord("NOT") AndAlso Peek2(el, j + 1).IsWord("NULL") Then
                c.NotNull = True
                j += 2
            ElseIf x.IsWord("NULL", "CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL", "ASC", "DESC") Then
                j += 1
            ElseIf x.IsWord("CONSTRAINT") Then
                j += 2
            ElseIf x.IsWord("DEFAULT") Then
                Dim e As Integer = If(Peek2(el, j + 1).IsOp("("), Matching(el, j + 1), j + 1)
                Dim expr As List(Of Tok) = If(Peek2(el, j + 1).IsOp("("), el.GetRange(j + 2, e - j - 2), el.GetRange(j + 1, 1))
                c.DefaultConstant = expr.TrueForAll(Function(y) y.Kind = "N"c OrElse y.Kind = "S"c OrElse y.Kind = "X"c OrElse y.IsOp("(") OrElse y.IsOp(")") OrElse y.IsOp("-") OrElse y.IsWord("NULL"))
                c.DefaultSql = Translate(expr)
                j = e + 1
            ElseIf x.IsWord("PRIMARY") Then
                c.Extra &= " PRIMARY KEY"
                j += 2
            ElseIf x.IsWord("UNIQUE") Then
                c.Extra &= " UNIQUE"
                j += 1
            ElseIf x.IsWord("COLLATE") Then
                c.Collate = If(Peek2(el, j + 1).Text.ToUpperInvariant().Contains("_CS"), "BINARY", "NOCASE")
                j += 2
            Else
                Throw New SqlError(50000, "The stand-in does not know '" & x.Text & "' in the definition of column " & c.Name & ".")
            End If
        End While
        Return c
    End Function

    Private Shared Function TableNameAt(ByVal t As List(Of Tok), ByRef i As Integer) As String
        If Peek2(t, i + 1).IsOp(".") Then i += 2
        i += 1
        Return t(i - 1).Text
    End Function

    Private Sub CreateIdentityTrigger(ByVal table As String, ByVal col As String)
        NonQuery("CREATE TRIGGER IF NOT EXISTS [identity_" & table & "_" & col & "] AFTER INSERT ON [" & table & "] FOR EACH ROW WHEN NEW.[" & col & "] IS NULL BEGIN " &
                 "UPDATE [" & table & "] SET [" & col & "]=(SELECT IFNULL(MAX([" & col & "]),0)+1 FROM [" & table & "]) WHERE rowid=NEW.rowid; END")
    End Sub

    Private Sub CreateTable(ByVal t As List(Of Tok))
        Dim i As Integer = 2
        Dim table As String = TableNameAt(t, i)
        If Not Peek2(t, i).IsOp("(") Then Throw New SqlError(102, "Incorrect syntax near '" & table & "'.")
        Dim e As Integer = Matching(t, i)
        Dim defs As New List(Of String)
        Dim identity As String = Nothing
        For Each el As List(Of Tok) In SplitTop(t, i + 1, e)
            If el(0).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                defs.Add(Translate(el.Where(Function(x) Not x.IsWord("CLUSTERED", "NONCLUSTERED")).ToList(), True))
            Else
                Dim c As ColumnDef = ParseColumn(el)
                If c.Identity Then identity = c.Name
                defs.Add(c.Render(False))
            End If
        Next
        NonQuery("CREATE TABLE [" & table & "] (" & String.Join(", ", defs) & ")")
        If identity IsNot Nothing Then CreateIdentityTrigger(table, identity)
    End Sub

    Private Sub AlterTable(ByVal t As List(Of Tok))
        If Not Peek2(t, 1).IsWord("TABLE") Then Throw New SqlError(156, "Incorrect syntax near the keyword 'ALTER'.")
        Dim i As Integer = 2
        Dim table As String = TableNameAt(t, i)
        Dim verb As Tok = Peek2(t, i)
        If verb.IsWord("ADD") AndAlso Not Peek2(t, i + 1).IsWord("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
            For Each el As List(Of Tok) In SplitTop(t, i + 1, t.Count)
                Dim c As ColumnDef = ParseColumn(el)
                ' SQLite adds a column only with a constant default
                If c.DefaultSql IsNot Nothing AndAlso Not c.DefaultConstant Then c.DefaultSql = Render(New Tok("S"c, Literal(Scalar("SELECT " & c.DefaultSql))))
                NonQuery("ALTER TABLE [" & table & "] ADD COLUMN " & c.Render(True))
                If c.Identity Then
                    NonQuery("UPDATE [" & table & "] SET [" & c.Name & "]=rowid")
                    CreateIdentityTrigger(table, c.Name)
                End If
            Next
        ElseIf verb.IsWord("DROP") AndAlso Peek2(t, i + 1).IsWord("COLUMN") Then
            For Each el As List(Of Tok) In SplitTop(t, i + 2, t.Count)
                NonQuery("ALTER TABLE [" & table & "] DROP COLUMN [" & el(0).Text & "]")
            Next
        Else
            Throw New SqlError(50000, "The stand-in does not run ALTER TABLE ... " & verb.Text & " " & Peek2(t, i + 1).Text & ".")
        End If
    End Sub

    ''' <summary>A path the client names on the server; a Windows path is placed under the data folder.</summary>
    Private Function ServerPath(ByVal p As String) As String
        If p.Length >= 2 AndAlso p(1) = ":"c Then
            Return Path.Combine(_folder, p.Substring(0, 1).ToUpperInvariant(), p.Substring(2).Replace("\"c, "/"c).TrimStart("/"c))
        End If
        Return If(Path.IsPathRooted(p), p, Path.Combine(_folder, p.Replace("\"c, "/"c)))
    End Function

    ''' <summary>BACKUP DATABASE [x] TO DISK = 'file' / RESTORE DATABASE [x] FROM DISK = 'file' (or a parameter).</summary>
    Private Sub BackupOrRestore(ByVal t As List(Of Tok))
        If Not Peek2(t, 1).IsWord("DATABASE") Then Throw New SqlError(50000, "The stand-in only backs up and restores whole databases.")
        Dim catalog As String = Peek2(t, 2).Text
        Dim k As Integer = t.FindIndex(Function(x) x.IsWord("DISK"))
        If k < 0 OrElse (Peek2(t, k + 2).Kind <> "S"c AndAlso Peek2(t, k + 2).Kind <> "V"c) Then Throw New SqlError(102, "Incorrect syntax: DISK = 'file' expected.")
        Dim disk As String = If(t(k + 2).Kind = "V"c, CStr(_params(t(k + 2).Text).Value), t(k + 2).Text)
        Dim file As String = ServerPath(disk)
        Dim dbFile As String = FileOf(catalog)
        If t(0).IsWord("BACKUP") Then
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            If Not IO.File.Exists(dbFile) Then Throw New SqlError(911, "Database '" & catalog & "' does not exist.")
            If IO.File.Exists(file) Then IO.File.Delete(file)
            Using c As SqliteConnection = If(catalog.Equals(_catalog, StringComparison.OrdinalIgnoreCase), Nothing, OpenCatalog(catalog))
                Using cmd As SqliteCommand = If(c, _db).CreateCommand()
                    cmd.CommandText = "VACUUM INTO @f"
                    cmd.Parameters.Add(New SqliteParameter("@f", file))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Else
            If Not IO.File.Exists(file) Then Throw New SqlError(3201, "Cannot open backup device '" & disk & "'.")
            Dim current As Boolean = catalog.Equals(_catalog, StringComparison.OrdinalIgnoreCase)
            If current Then _db.Close()
            Try
                IO.File.Copy(file, dbFile, True)
            Finally
                If current Then _db = OpenCatalog(_catalog)
            End Try
        End If
    End Sub
#End Region
End Class
