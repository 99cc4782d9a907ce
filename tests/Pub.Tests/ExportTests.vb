Imports System.IO
Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports Xunit

Public Class ExportTests

    ''' <summary>
    ''' What the grid shows: hidden columns left out, columns in display order, cells as formatted.
    ''' </summary>
    Private Shared ReadOnly Expected As String() = {
        "Name" & vbTab & "Count" & vbTab & "Day",
        "Ann" & vbTab & "3" & vbTab & "2024-01-02",
        "Bob" & vbTab & "12" & vbTab & "2024-02-03"}

    Private Shared Function MakeGrid() As DataGridView
        Dim dgv As New DataGridView
        dgv.Columns.Add("Name", "Name")
        dgv.Columns.Add("Secret", "Secret")
        dgv.Columns.Add("Day", "Day")
        dgv.Columns.Add("Count", "Count")
        dgv.Columns("Secret").Visible = False
        dgv.Columns("Day").DefaultCellStyle.Format = "yyyy-MM-dd"
        dgv.Columns("Count").DisplayIndex = 1
        dgv.Rows.Add("Ann", "x", New DateTime(2024, 1, 2, 8, 0, 0), 3)
        dgv.Rows.Add("Bob", "y", New DateTime(2024, 2, 3), 12)
        Return dgv
    End Function

    ''' <summary>
    ''' Answers the export dialog the way a user does: picks the type, types the file, clicks OK.
    ''' Whatever is still open after the deadline is closed, so a failed export cannot hang.
    ''' </summary>
    Private Shared Sub AnswerExportDialog(ByVal TypeIndex As Integer, ByVal FileName As String)
        Dim deadline As DateTime = Now.AddSeconds(20)
        Dim answered As Boolean = False
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                Dim dlg As Form = Application.OpenForms.OfType(Of Pub.frmExport)().FirstOrDefault()
                If Not answered AndAlso dlg IsNot Nothing AndAlso dlg.Visible Then
                    answered = True
                    CType(dlg.Controls("cbo_FileType"), ComboBox).SelectedIndex = TypeIndex
                    dlg.Controls("txt_FileName").Text = FileName
                    CType(dlg.Controls("btn_OK"), Button).PerformClick()
                ElseIf Now > deadline Then
                    t.Stop()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        f.Close()
                    Next
                ElseIf answered AndAlso dlg Is Nothing Then
                    t.Stop()
                End If
            End Sub
        t.Start()
    End Sub

    Private Shared Function ReadExcel(ByVal FileName As String) As String()
        Using wb As New XLWorkbook(FileName)
            Dim ws As IXLWorksheet = wb.Worksheet(1)
            Dim lines As New List(Of String)
            For r As Integer = 1 To ws.LastRowUsed().RowNumber()
                Dim cells As New List(Of String)
                For c As Integer = 1 To ws.LastColumnUsed().ColumnNumber()
                    cells.Add(ws.Cell(r, c).GetFormattedString())
                Next
                lines.Add(String.Join(vbTab, cells))
            Next
            Return lines.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub TextOrExcel_UserPicksText_FileMatchesGrid()
        Dim file As String = Path.Combine(Path.GetTempPath(), "pub_export_" & Guid.NewGuid.ToString("N") & ".txt")
        Try
            Using dgv As DataGridView = MakeGrid()
                AnswerExportDialog(0, file)
                Pub.Export.ExportDGV(dgv)
            End Using
            Assert.Equal(Expected, IO.File.ReadAllLines(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub Excel_FileMatchesGrid()
        Dim file As String = Path.Combine(Path.GetTempPath(), "pub_export_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Try
            Using dgv As DataGridView = MakeGrid()
                AnswerExportDialog(0, file)
                Pub.Export.ExportDGV(dgv, Pub.Export.FileType.Excel)
            End Using
            Assert.Equal(Expected, ReadExcel(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
