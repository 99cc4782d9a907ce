Imports Xunit
Imports Lorrilor

''' <summary>
''' System > Time zone > Modify: frm_TimeZone_Add in edit mode, as frm_TimeZone's Modify fills it,
''' changed and saved with OK.
''' </summary>
Public Class TimeZoneTests
    Implements IClassFixture(Of StandIns)

    Private ReadOnly S As StandIns

    Public Sub New(ByVal S As StandIns)
        Me.S = S
    End Sub

    <Fact>
    Public Sub EditedTimeZone_WhoseTimeSetWasDeleted_IsSaved()
        S.Main()
        Dim Store As New MSSQLDBStore()
        Store.AddTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 5, .Name = "Mornings", .StartTime = Date.Today.AddHours(8), .EndTime = Date.Today.AddHours(12), .Note = ""})
        Dim Zone As New DBData.TimeZoneEntity With {.TimeZoneID = 5, .Name = "Mornings", .Note = ""}
        Zone.ZoneData(0) = 5
        Store.AddTimeZone(Zone)
        Store.DeleteTimeSet(New List(Of Integer) From {5})
        S.OnUi(Function()
                   Using Dialog As New frm_TimeZone_Add
                       Dialog.IsAdd = False
                       Dialog.Controls.Find("txt_TimeZoneID", True)(0).Text = "5"
                       Dialog.Controls.Find("txt_Name", True)(0).Text = "Closed"
                       Dialog.ZoneData = Zone.ZoneData
                       Dialog.Show()
                       CType(Dialog.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                   End Using
                   Return Nothing
               End Function)
        Dim Row As DataRow = Store.LoadTimeZone(" AND TimeZoneID=5").Rows(0)
        Assert.Equal("Closed", Row("Name"))
        Assert.Equal(CByte(5), CType(Row("ZoneData"), Byte())(0))
    End Sub

End Class
