Imports System.IO
Imports Xunit

Public Class ToolsServiceTests

    <Fact>
    Public Sub ExcelSheet_IsReadWithOrWithoutAHeaderRow()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "PubTests_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Try
            Using Book As New ClosedXML.Excel.XLWorkbook
                Dim Sheet = Book.Worksheets.Add("Person")
                Sheet.Cell(1, 1).Value = "EmployeeID"
                Sheet.Cell(1, 2).Value = "Name"
                Sheet.Cell(2, 1).Value = "E5"
                Sheet.Cell(2, 2).Value = "Ann"
                Book.SaveAs(FileName)
            End Using

            Dim WithHeader As DataTable = Pub.Tools.GetDatatableFromExcel(FileName, True)
            Assert.Equal(1, WithHeader.Rows.Count)
            Assert.Equal("Ann", WithHeader.Rows(0)("Name"))

            Dim NoHeader As DataTable = Pub.Tools.GetDatatableFromExcel(FileName, False)
            Assert.Equal(2, NoHeader.Rows.Count)
            Assert.Equal("EmployeeID", NoHeader.Rows(0)("F1"))
            Assert.Equal("E5", NoHeader.Rows(1)("F1"))
        Finally
            File.Delete(FileName)
        End Try
    End Sub

End Class
