Imports System.Windows.Forms
Imports Xunit

Public Class PagingTests
    Inherits SettingsFixture

    Private Source As DataTable
    Private ReadOnly Calls As New List(Of String)

    Private Shared Function MakeTable(ByVal Count As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        For i As Integer = 1 To Count
            dt.Rows.Add(i, "P" & i)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' A store's paging query over Source: page counted from 1.
    ''' </summary>
    Private Function LoadPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable
        Calls.Add(CurrentPage & "," & PageSize & "," & FindStr & "," & Note)
        TotalCount = Source.Rows.Count
        Dim dt As DataTable = Source.Clone()
        For i As Integer = (CurrentPage - 1) * PageSize To Math.Min(CurrentPage * PageSize, Source.Rows.Count) - 1
            dt.ImportRow(Source.Rows(i))
        Next
        Return dt
    End Function

    Private Shared Function Ids(ByVal ctl As Pub.MultiPageDatagridviewControl) As String
        Dim list As New List(Of String)
        For Each row As DataGridViewRow In ctl.DataGridView1.Rows
            list.Add(CStr(row.Cells("ID").Value))
        Next
        Return String.Join(" ", list)
    End Function

    Private Shared Sub Click(ByVal ctl As Control, ByVal Name As String)
        CType(ctl.Controls.Find(Name, True)(0), Button).PerformClick()
    End Sub

    Private Shared Function Shown(ByVal ctl As Control, ByVal Name As String) As String
        Return ctl.Controls.Find(Name, True)(0).Text
    End Function

    <Fact>
    Public Sub Handler_EachPageShowsItsRowsAndTheTotal()
        Pub.Func.WriteConfig(New Dictionary(Of String, String) From {{"DefaultPageSize", "10"}}, "Option/PageSize")
        Source = MakeTable(25)
        Using frm As New Form
            Dim ctl As New Pub.MultiPageDatagridviewControl(New Pub.MultiPageDatagridviewControl.DoPagingHandler(AddressOf LoadPage))
            frm.Controls.Add(ctl)
            frm.Show()

            ctl.LoadFirstPage(" AND ID>0", "n")
            Assert.Equal("1,10, AND ID>0,n", Calls(0))
            Assert.Equal("1 2 3 4 5 6 7 8 9 10", Ids(ctl))
            Assert.Equal("1 / 3", Shown(ctl, "lbl_Page"))
            Assert.EndsWith("25", Shown(ctl, "lbl_Total"))

            Click(ctl, "btn_Next")
            Assert.Equal("11 12 13 14 15 16 17 18 19 20", Ids(ctl))
            Click(ctl, "btn_Last")
            Assert.Equal("21 22 23 24 25", Ids(ctl))
            Assert.Equal("3 / 3", Shown(ctl, "lbl_Page"))
            Assert.False(ctl.Controls.Find("btn_Next", True)(0).Enabled)
            Assert.Equal("3,10, AND ID>0,n", Calls(Calls.Count - 1))

            ' Rows gone since: the reload falls back to the last page there still is.
            Source = MakeTable(15)
            ctl.ReloadCurrentPage()
            Assert.Equal("11 12 13 14 15", Ids(ctl))
            Assert.Equal("2 / 2", Shown(ctl, "lbl_Page"))
            Assert.EndsWith("15", Shown(ctl, "lbl_Total"))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Table_IsCutIntoPages()
        Pub.Func.WriteConfig(New Dictionary(Of String, String) From {{"DefaultPageSize", "10"}}, "Option/PageSize")
        Using frm As New Form
            Dim ctl As New Pub.MultiPageDatagridviewControl
            frm.Controls.Add(ctl)
            frm.Show()

            ctl.LoadFirstPage(MakeTable(12))
            Assert.Equal("1 2 3 4 5 6 7 8 9 10", Ids(ctl))
            Click(ctl, "btn_Next")
            Assert.Equal("11 12", Ids(ctl))
            Click(ctl, "btn_First")
            Assert.Equal("1 / 2", Shown(ctl, "lbl_Page"))
            Assert.EndsWith("12", Shown(ctl, "lbl_Total"))
            frm.Close()
        End Using
    End Sub

End Class
