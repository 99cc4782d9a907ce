Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Writes the visible rows and columns of a grid, in display order and as the grid shows them,
''' to a text file (tab-separated, header line first) or an Excel workbook (header row first).
''' Export asks for the file (and the type, when both are allowed); ExportBackground writes at
''' once, taking the type from the file's extension when both are allowed.
''' </summary>
Public Class frmExport

    Private ReadOnly _FileType As Global.Pub.Export.FileType
    Private ReadOnly _Offered As New List(Of Global.Pub.Export.FileType)
    Private _Grid As DataGridView = Nothing

    ''' <summary>
    ''' In Excel files, each cell also takes the back colour the grid shows it with.
    ''' </summary>
    Public Property ExportBackColor As Boolean = False

    Public Sub New(ByVal T As Global.Pub.Export.FileType)
        InitializeComponent()
        _FileType = T
        Select Case T
            Case Global.Pub.Export.FileType.Text
                _Offered.Add(Global.Pub.Export.FileType.Text)
            Case Global.Pub.Export.FileType.Excel
                _Offered.Add(Global.Pub.Export.FileType.Excel)
            Case Global.Pub.Export.FileType.TextOrExcel
                _Offered.Add(Global.Pub.Export.FileType.Text)
                _Offered.Add(Global.Pub.Export.FileType.Excel)
        End Select
        For Each ft As Global.Pub.Export.FileType In _Offered
            cbo_FileType.Items.Add(Filter(ft).Split("|"c)(0))
        Next
        If cbo_FileType.Items.Count > 0 Then cbo_FileType.SelectedIndex = 0
        cbo_FileType.Enabled = cbo_FileType.Items.Count > 1
        SetLang()
    End Sub

    Private Sub SetLang()
        Me.Text = Lang.GetString("Form_Button_Export")
        lbl_FileName.Text = Lang.GetString("Form_ImportPerson_Label_FilePath")
        btn_Browse.Text = Lang.GetString("Form_Button_Browse")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public Sub Export(ByVal dgv As DataGridView, ByVal FileName As String)
        _Grid = dgv
        txt_FileName.Text = FileName
        Me.ShowDialog()
    End Sub

    Public Sub ExportBackground(ByVal dgv As DataGridView, ByVal FileName As String)
        Dim T As Global.Pub.Export.FileType = _FileType
        If T = Global.Pub.Export.FileType.TextOrExcel Then
            Select Case Path.GetExtension(FileName).ToLower
                Case ".xls", ".xlsx", ".xlsm"
                    T = Global.Pub.Export.FileType.Excel
                Case Else
                    T = Global.Pub.Export.FileType.Text
            End Select
        End If
        WriteFile(dgv, FileName, T)
    End Sub

    Private Shared Function Filter(ByVal T As Global.Pub.Export.FileType) As String
        If T = Global.Pub.Export.FileType.Excel Then Return "Microsoft Excel (*.xlsx)|*.xlsx"
        Return "Text (*.txt)|*.txt"
    End Function

    Private Function SelectedType() As Global.Pub.Export.FileType
        If cbo_FileType.SelectedIndex < 0 Then Return _FileType
        Return _Offered(cbo_FileType.SelectedIndex)
    End Function

    Private Sub btn_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browse.Click
        Using dlg As New SaveFileDialog
            dlg.Filter = Filter(SelectedType())
            dlg.FileName = txt_FileName.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txt_FileName.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim FileName As String = txt_FileName.Text.Trim
        If String.IsNullOrEmpty(FileName) Then
            Message.Show(Lang.GetString("Message_NoFileSelected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_FileName.Focus()
            Exit Sub
        End If
        Dim T As Global.Pub.Export.FileType = SelectedType()
        If String.IsNullOrEmpty(Path.GetExtension(FileName)) Then
            FileName &= If(T = Global.Pub.Export.FileType.Excel, ".xlsx", ".txt")
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            WriteFile(_Grid, FileName, T)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub WriteFile(ByVal dgv As DataGridView, ByVal FileName As String, ByVal T As Global.Pub.Export.FileType)
        Dim cols As New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In dgv.Columns
            If col.Visible Then cols.Add(col)
        Next
        cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        Dim rows As New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In dgv.Rows
            If row.Visible AndAlso Not row.IsNewRow Then rows.Add(row)
        Next

        Select Case T
            Case Global.Pub.Export.FileType.Text
                WriteText(cols, rows, FileName)
            Case Global.Pub.Export.FileType.Excel
                WriteExcel(cols, rows, FileName)
            Case Else
                Throw New NotSupportedException(T.ToString)
        End Select
    End Sub

    Private Shared Function CellText(ByVal cell As DataGridViewCell) As String
        Dim value As Object = cell.FormattedValue
        If value Is Nothing OrElse TypeOf value Is Image Then Return String.Empty
        Return value.ToString
    End Function

    Private Shared Sub WriteText(ByVal cols As List(Of DataGridViewColumn), ByVal rows As List(Of DataGridViewRow), ByVal FileName As String)
        Using sw As New StreamWriter(FileName, False, System.Text.Encoding.UTF8)
            Dim fields As New List(Of String)
            For Each col As DataGridViewColumn In cols
                fields.Add(OneLine(col.HeaderText))
            Next
            sw.WriteLine(String.Join(vbTab, fields))
            For Each row As DataGridViewRow In rows
                fields.Clear()
                For Each col As DataGridViewColumn In cols
                    fields.Add(OneLine(CellText(row.Cells(col.Index))))
                Next
                sw.WriteLine(String.Join(vbTab, fields))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Tabs and line breaks inside a value would split its field or line.
    ''' </summary>
    Private Shared Function OneLine(ByVal s As String) As String
        If s Is Nothing Then Return String.Empty
        Return s.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
    End Function

    Private Sub WriteExcel(ByVal cols As List(Of DataGridViewColumn), ByVal rows As List(Of DataGridViewRow), ByVal FileName As String)
        Using wb As New XLWorkbook()
            Dim ws As IXLWorksheet = wb.Worksheets.Add("Sheet1")
            For c As Integer = 0 To cols.Count - 1
                ws.Cell(1, c + 1).Value = cols(c).HeaderText
                ws.Cell(1, c + 1).Style.Font.Bold = True
                ws.Column(c + 1).Width = Math.Max(8, cols(c).Width / 7)
            Next
            For r As Integer = 0 To rows.Count - 1
                For c As Integer = 0 To cols.Count - 1
                    Dim cell As DataGridViewCell = rows(r).Cells(cols(c).Index)
                    Dim target As IXLCell = ws.Cell(r + 2, c + 1)
                    If IsNumber(cell.Value) AndAlso String.IsNullOrEmpty(cell.InheritedStyle.Format) Then
                        target.Value = CDbl(cell.Value)
                    Else
                        target.Value = CellText(cell)
                    End If
                    If ExportBackColor Then
                        Dim back As Color = cell.InheritedStyle.BackColor
                        If Not back.IsEmpty AndAlso back.ToArgb <> Color.White.ToArgb Then
                            target.Style.Fill.BackgroundColor = XLColor.FromArgb(back.R, back.G, back.B)
                        End If
                    End If
                Next
            Next
            ' Saving to a stream leaves the name as given, whatever its extension.
            Using fs As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                wb.SaveAs(fs)
            End Using
        End Using
    End Sub

    Private Shared Function IsNumber(ByVal value As Object) As Boolean
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return False
        Select Case Type.GetTypeCode(value.GetType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return True
        End Select
        Return False
    End Function

End Class
