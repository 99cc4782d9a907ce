' Reads column names and row data for a person import from an Excel workbook, an Access database
' or SQL Server, picking the source from DBType. Every connection property only forwards to the
' shared DatabaseApp settings, so values set here apply to anything else that reads DatabaseApp.
' GetColumns returns the header names a caller can choose from. LoadData then reads the rows and
' keeps only the chosen columns. Callers set DBType, the location settings and, for database
' sources, TableName before calling either method.
Imports System.Data.SqlClient
Imports System.Data.OleDb


Public Class DBStoreImportPerson
    ''' <summary>
    ''' Used only by the Access and SQL Server branches; the Excel branches always read the
    ''' workbook's active sheet.
    ''' </summary>
    Public TableName As String = String.Empty
    ''' <summary>
    ''' Writing DBType here changes the shared DatabaseApp value, not a per-instance copy.
    ''' </summary>
    Public Sub New(ByVal DBType As LorrilorDefine.DataType)
        Me.DBType = DBType
    End Sub


    Property DBType() As LorrilorDefine.DataType
        Get
            Return DatabaseApp.DBType
        End Get
        Set(ByVal Value As LorrilorDefine.DataType)
            DatabaseApp.DBType = Value
        End Set
    End Property

    ''' <summary>
    ''' 資料庫位置檔案
    ''' </summary>
    Property FileName() As String
        Get
            ' The Excel branches open this path directly as the workbook to read.
            Return DatabaseApp.FileName
        End Get
        Set(ByVal Value As String)
            DatabaseApp.FileName = Value
        End Set
    End Property
    ''' <summary>
    ''' 資料庫登入帳號
    ''' </summary>
    Property Account() As String
        Get
            Return DatabaseApp.Account
        End Get
        Set(ByVal Value As String)
            DatabaseApp.Account = Value
        End Set
    End Property
    ''' <summary>
    ''' 資料庫登入密碼
    ''' </summary>
    Property Password() As String
        Get
            Return DatabaseApp.Password
        End Get
        Set(ByVal Value As String)
            DatabaseApp.Password = Value
        End Set
    End Property


    ''' <summary>
    ''' 伺服器資訊
    ''' </summary>
    Property ServerName() As String
        Get
            Return DatabaseApp.ServerName
        End Get
        Set(ByVal Value As String)
            DatabaseApp.ServerName = Value
        End Set
    End Property

    ''' <summary>
    ''' 資料庫名稱
    ''' </summary>
    Property DatabaseName() As String
        Get
            Return DatabaseApp.DatabaseName
        End Get
        Set(ByVal Value As String)
            DatabaseApp.DatabaseName = Value
        End Set
    End Property

    Property IsNTIntegrated() As Boolean
        Get
            Return DatabaseApp.IsNTIntegrated
        End Get
        Set(ByVal value As Boolean)
            DatabaseApp.IsNTIntegrated = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps the name in brackets and doubles any closing bracket, so a]b becomes [a]]b]; a Nothing
    ''' name gives [].
    ''' </summary>
    Private Function QuotedTableName() As String
        Return "[" & If(TableName, "").Replace("]", "]]") & "]"
    End Function


    ''' <summary>
    ''' Returns distinct column names in source order; a DBType matching no case returns an empty
    ''' list.
    ''' </summary>
    Public Function GetColumns() As List(Of String)
        Dim L As New List(Of String)
        Select Case DBType
            Case LorrilorDefine.DataType.Excel
                Dim MyObj As Object
                MyObj = CreateObject("Excel.Application")
                Dim book As Object
                Dim sheet As Object
                book = MyObj.Workbooks.Open(FileName)
                sheet = book.ActiveSheet
                Dim i As Integer
                ' Scans at most 100 header cells in row 1 and stops at the first empty one; a
                ' repeated header is kept once, so ID, Name, ID gives ID, Name.
                For i = 1 To 100
                    If IsNothing(sheet.cells(1, i)) Then Exit For
                    If String.IsNullOrEmpty(sheet.cells(1, i).value) Then Exit For
                    If Not L.Contains(sheet.cells(1, i).value) Then
                        L.Add(sheet.cells(1, i).value)
                    End If
                Next
                book.Close()
                sheet = Nothing
                MyObj = Nothing
            Case LorrilorDefine.DataType.Access
                Dim Conn As OleDbConnection = DatabaseApp.CreateOledbConnection
                Conn.Open()
                Dim Cmnd As New OleDbCommand
                Cmnd.Connection = Conn
                ' One row at most is requested only to get the field names, which the reader
                ' exposes even when the table is empty.
                Cmnd.CommandText = "SELECT TOP 1 * FROM " & QuotedTableName()
                Dim DR As OleDbDataReader
                DR = Cmnd.ExecuteReader()
                If Not IsNothing(DR) Then
                    For i As Integer = 0 To DR.FieldCount - 1
                        If Not L.Contains(DR.GetName(i)) Then
                            L.Add(DR.GetName(i))
                        End If
                    Next
                End If
                DR.Close()
                Conn.Close()
                Conn.Dispose()
                Conn = Nothing

            Case LorrilorDefine.DataType.MSSQLExpress, LorrilorDefine.DataType.MSSQLServer
                Dim Conn As SqlConnection = DatabaseApp.CreateSqlConnection
                Conn.Open()
                Dim Cmnd As New SqlClient.SqlCommand
                Cmnd.Connection = Conn
                ' The always-false condition returns no rows while the reader still carries the
                ' column schema.
                Cmnd.CommandText = "SELECT * FROM " & QuotedTableName() & " WHERE 1<>1"
                Dim DR As SqlClient.SqlDataReader
                DR = Cmnd.ExecuteReader()
                If Not IsNothing(DR) Then
                    For i As Integer = 0 To DR.FieldCount - 1
                        If Not L.Contains(DR.GetName(i)) Then
                            L.Add(DR.GetName(i))
                        End If
                    Next
                End If
                DR.Close()
                Conn.Close()
                Conn.Dispose()
                Conn = Nothing
        End Select
        Return L
    End Function

    ''' <summary>
    ''' Returns all rows of the source, narrowed afterwards to the columns named in ColList;
    ''' EmployeeIDFeild only affects the Excel branch.
    ''' </summary>
    Public Function LoadData(ByVal ColList As List(Of String), Optional ByVal EmployeeIDFeild As String = "") As DataTable
        Dim DT As New DataTable()
        Select Case DBType
            Case LorrilorDefine.DataType.Excel
                Dim MyObj As Object
                MyObj = CreateObject("Excel.Application")
                Dim book As Object
                Dim sheet As Object
                book = MyObj.Workbooks.Open(FileName)
                sheet = book.ActiveSheet
                Dim i As Integer
                ' Header cells become string columns, so every Excel value is stored as text.
                For i = 1 To 100
                    If IsNothing(sheet.cells(1, i)) Then Exit For
                    If String.IsNullOrEmpty(sheet.cells(1, i).value) Then Exit For
                    Dim column As New DataColumn
                    column.ColumnName = sheet.cells(1, i).value
                    column.DataType = GetType(String)
                    DT.Columns.Add(column)
                Next


                ' Data starts under the header row and can run to row 65535. Given
                ' EmployeeIDFeild, reading stops at the first row whose value in that column is
                ' DBNull; if the ID first goes empty at row 12, rows 2 to 11 give 10 rows. Without
                ' it, every row up to 65535 is added, blank ones included.
                For L As Integer = 2 To 65535
                    Dim DR As DataRow
                    DR = DT.NewRow
                    For L2 As Integer = 1 To DT.Columns.Count
                        DR(L2 - 1) = sheet.cells(L, L2).value
                    Next
                    If Not String.IsNullOrEmpty(EmployeeIDFeild) Then
                        ' The blank-row row is built but never added, because the loop exits
                        ' before Rows.Add.
                        If DR(EmployeeIDFeild) Is DBNull.Value Then
                            Exit For
                        End If
                    End If
                    DT.Rows.Add(DR)
                Next

                book.Close()
                sheet = Nothing
                MyObj = Nothing
            Case LorrilorDefine.DataType.Access
                Dim Conn As OleDbConnection = DatabaseApp.CreateOledbConnection
                Dim cmnd As New OleDbCommand
                cmnd.Connection = Conn
                cmnd.CommandText = "SELECT  * FROM " & QuotedTableName()
                Dim DA As New OleDbDataAdapter
                DA.SelectCommand = cmnd
                ' Fill opens a closed connection itself and closes it again, so no explicit Open
                ' is needed here.
                DA.Fill(DT)
                Conn.Dispose()
                Conn = Nothing
            Case LorrilorDefine.DataType.MSSQLExpress, LorrilorDefine.DataType.MSSQLServer
                Dim Conn As SqlConnection = DatabaseApp.CreateSqlConnection
                Dim cmnd As New SqlCommand
                cmnd.Connection = Conn
                cmnd.CommandText = "SELECT  * FROM " & QuotedTableName()
                Dim DA As New SqlDataAdapter
                DA.SelectCommand = cmnd
                DA.Fill(DT)
                Conn.Dispose()
                Conn = Nothing
        End Select

        ' Walking backwards keeps RemoveAt from shifting the indexes still to be checked; the
        ' match uses ordinary case-sensitive string equality.
        For i As Integer = DT.Columns.Count - 1 To 0 Step -1
            If Not ColList.Contains(DT.Columns(i).ColumnName) Then
                DT.Columns.RemoveAt(i)
            End If
        Next
        Return DT
    End Function

End Class
