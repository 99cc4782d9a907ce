Imports Xunit

''' <summary>
''' The entry log's auto export (AutoExportEntryLog in the settings file), as
''' AutoExportEntryLogControl runs it: the logs are marked exported only when DoAutoExport succeeds.
''' </summary>
Public Class LogExportTests

    <Fact>
    Public Sub AutoTextExport_ThatCannotWriteARow_ReportsFailure()
        Dim Helper As New MyFunc.LogExportFormatHelper
        Dim Layout As List(Of ExportElement) = Helper.ReadExportElement()
        Helper.WriteExportElement(New List(Of ExportElement) From {New ExportElement With {.Type = ExportElement.ElementType.Feild, .FeildName = "Year", .Digit = 4}})
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "lorrilortests_" & Guid.NewGuid().ToString("N") & ".txt")
        Try
            Using Grid As New DataGridView With {.AllowUserToAddRows = False}
                Grid.Columns.Add("Date", "Date")
                ' A row with no date: its year cannot be written.
                Grid.Rows.Add("")
                Assert.False(New frm_LogExport(frm_LogExport.ExportType.Text, True).DoAutoExport(Grid, FileName))
            End Using
        Finally
            Helper.WriteExportElement(Layout)
            IO.File.Delete(FileName)
        End Try
    End Sub

End Class
