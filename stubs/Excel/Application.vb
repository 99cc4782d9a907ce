' Stand-in for Excel's automation object model, which the client reaches late-bound through
' CreateObject("Excel.Application"): the person import and the import connection test open a
' workbook and read its active sheet's cells; the log export adds a workbook, writes cells (some
' in bold) and saves it. Only those members are here. The workbook is held in memory; reading and
' writing the .xls (BIFF8) and .xlsx files is NPOI's.
' CreateObject finds this class by its ProgId among the assemblies beside the program, so
' Excel.dll (and NPOI's) must be in the program's folder.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

<ProgId("Excel.Application")>
Public Class Application

    Public ReadOnly Property Workbooks As New Workbooks

End Class

Public Class Workbooks

    ''' <summary>Reads the workbook at FileName; its active sheet becomes the ActiveSheet.</summary>
    Public Function Open(ByVal FileName As String) As Workbook
        Dim book As New Workbook
        Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim source As IWorkbook = WorkbookFactory.Create(fs)
            book.ActiveSheet.Load(source.GetSheetAt(source.ActiveSheetIndex))
            source.Close()
        End Using
        Return book
    End Function

    ''' <summary>A new workbook with one empty sheet.</summary>
    Public Function Add() As Workbook
        Return New Workbook
    End Function

End Class

Public Class Workbook

    Public ReadOnly Property ActiveSheet As New Worksheet

    ''' <summary>Writes the workbook to FileName: BIFF8 for ".xls", Office Open XML otherwise.</summary>
    Public Sub SaveAs(ByVal FileName As String)
        Dim target As IWorkbook
        If String.Equals(Path.GetExtension(FileName), ".xls", StringComparison.OrdinalIgnoreCase) Then
            target = New HSSFWorkbook
        Else
            target = New XSSFWorkbook
        End If
        ActiveSheet.Save(target)
        Using fs As New FileStream(FileName, FileMode.Create, FileAccess.Write)
            target.Write(fs)
        End Using
        target.Close()
    End Sub

    ''' <summary>Lets the workbook go; nothing is saved.</summary>
    Public Sub Close()
        ActiveSheet.Clear()
    End Sub

End Class

Public Class Worksheet

    Private _Name As String = "Sheet1"
    Private ReadOnly _Cells As New Dictionary(Of Long, Range)

    ''' <summary>The cell at Row and Column, both counted from 1.</summary>
    Public ReadOnly Property Cells(ByVal Row As Integer, ByVal Column As Integer) As Range
        Get
            If Row < 1 OrElse Column < 1 Then Throw New COMException("Cells: row and column start at 1")
            Dim r As Range = Nothing
            If _Cells.TryGetValue(Key(Row, Column), r) Then Return r
            ' A cell not yet written is kept only once something is set on it.
            Return New Range(Me, Row, Column)
        End Get
    End Property

    Friend Sub Keep(ByVal r As Range)
        Dim k As Long = Key(r.Row, r.Column)
        If Not _Cells.ContainsKey(k) Then _Cells.Add(k, r)
    End Sub

    Friend Sub Clear()
        _Cells.Clear()
    End Sub

    Private Shared Function Key(ByVal Row As Integer, ByVal Column As Integer) As Long
        Return CLng(Row) << 20 Or Column
    End Function

    Friend Sub Load(ByVal sheet As ISheet)
        _Name = sheet.SheetName
        For Each row As IRow In sheet
            For Each cell As ICell In row.Cells
                Dim v As Object = CellValue(cell, cell.CellType)
                If v Is Nothing Then Continue For
                Dim r As New Range(Me, cell.RowIndex + 1, cell.ColumnIndex + 1)
                r.Value = v
                If cell.CellStyle IsNot Nothing AndAlso cell.CellStyle.GetFont(sheet.Workbook).IsBold Then r.Font.Bold = True
            Next
        Next
    End Sub

    ''' <summary>The value as Excel hands it out: Double, Date, String, Boolean, an Integer error code, or Nothing.</summary>
    Private Shared Function CellValue(ByVal cell As ICell, ByVal type As CellType) As Object
        Select Case type
            Case CellType.Numeric
                If DateUtil.IsCellDateFormatted(cell) Then Return cell.DateCellValue
                Return cell.NumericCellValue
            Case CellType.String
                Dim s As String = cell.StringCellValue
                If String.IsNullOrEmpty(s) Then Return Nothing
                Return s
            Case CellType.Boolean
                Return cell.BooleanCellValue
            Case CellType.Formula
                Return CellValue(cell, cell.CachedFormulaResultType)
            Case CellType.Error
                Return &H800A07D0 + CInt(cell.ErrorCellValue)
            Case Else
                Return Nothing
        End Select
    End Function

    Friend Sub Save(ByVal book As IWorkbook)
        Dim sheet As ISheet = book.CreateSheet(_Name)
        Dim bold As ICellStyle = Nothing
        Dim dateStyle As ICellStyle = Nothing
        For Each r As Range In _Cells.Values
            If r.Value Is Nothing AndAlso Not r.Font.Bold Then Continue For
            Dim row As IRow = If(sheet.GetRow(r.Row - 1), sheet.CreateRow(r.Row - 1))
            Dim cell As ICell = row.CreateCell(r.Column - 1)
            Dim v As Object = r.Value
            If TypeOf v Is String Then
                cell.SetCellValue(CStr(v))
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(CBool(v))
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(CDate(v))
                If dateStyle Is Nothing Then
                    dateStyle = book.CreateCellStyle()
                    dateStyle.DataFormat = book.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss")
                End If
                cell.CellStyle = dateStyle
            ElseIf v IsNot Nothing AndAlso IsNumeric(v) AndAlso Not TypeOf v Is Char Then
                cell.SetCellValue(CDbl(v))
            ElseIf v IsNot Nothing Then
                cell.SetCellValue(v.ToString)
            End If
            If r.Font.Bold Then
                If bold Is Nothing Then
                    Dim f As IFont = book.CreateFont()
                    f.IsBold = True
                    bold = book.CreateCellStyle()
                    bold.SetFont(f)
                End If
                cell.CellStyle = bold
            End If
        Next
    End Sub

End Class

Public Class Range

    Private ReadOnly _Sheet As Worksheet
    Private _Value As Object = Nothing
    Private _Font As Font = Nothing

    Friend ReadOnly Row As Integer
    Friend ReadOnly Column As Integer

    Friend Sub New(ByVal Sheet As Worksheet, ByVal Row As Integer, ByVal Column As Integer)
        _Sheet = Sheet
        Me.Row = Row
        Me.Column = Column
    End Sub

    ''' <summary>Nothing for an empty cell. A DBNull or empty string set here empties the cell.</summary>
    Public Property Value As Object
        Get
            Return _Value
        End Get
        Set(ByVal v As Object)
            If TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then v = Nothing
            _Value = v
            _Sheet.Keep(Me)
        End Set
    End Property

    Public ReadOnly Property Font As Font
        Get
            If _Font Is Nothing Then
                _Font = New Font
                _Sheet.Keep(Me)
            End If
            Return _Font
        End Get
    End Property

End Class

Public Class Font

    Public Property Bold As Boolean = False

End Class
