Imports Xunit
Imports Lorrilor

''' <summary>
''' System > Door related > Door: a door edited in frm_Door_Add, which frm_Door's Modify opens as a
''' modal dialog over the main window.
''' </summary>
Public Class DoorTests
    Implements IClassFixture(Of StandIns)

    Private ReadOnly S As StandIns

    Public Sub New(ByVal S As StandIns)
        Me.S = S
    End Sub

    <Fact>
    Public Sub EditedDoor_IsSaved_AndTheMainWindowIsEnabledAgain()
        Dim Main As frmMain = S.Main()
        Dim Store As New MSSQLDBStore()
        Store.AddTerminal(New TaldaLia.Entity.TerminalEntity With {.TerminalID = 9, .Name = "Gate"})
        Store.AddDoor(New DBData.DoorEntity With {.DoorID = 9, .Name = "Old", .TerminalID = 9, .DoorIndex = 1})
        Dim Enabled As Boolean = CBool(S.OnUi(Function()
                                                  Dim Screen As New frm_Door
                                                  Main.AttachControl(Screen)
                                                  Dim Grid As DataGridView = CType(Screen.Controls.Find("DataGridView1", True)(0), DataGridView)
                                                  Grid.Rows.Cast(Of DataGridViewRow)().First(Function(R) CInt(R.Cells("DoorID").Value) = 9).Selected = True
                                                  ' The user changes the name and clicks OK once the dialog shows.
                                                  Using Tick As New Timer With {.Interval = 200}
                                                      AddHandler Tick.Tick, Sub()
                                                                                Dim Dialog As frm_Door_Add = Application.OpenForms.OfType(Of frm_Door_Add)().FirstOrDefault()
                                                                                If Dialog Is Nothing OrElse Not Dialog.Visible Then Return
                                                                                Tick.Stop()
                                                                                Dialog.Controls.Find("txt_Name", True)(0).Text = "New"
                                                                                CType(Dialog.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                                                                            End Sub
                                                      Tick.Start()
                                                      CType(Screen.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("btn_Modify").PerformClick()
                                                  End Using
                                                  Return Main.Enabled
                                              End Function))
        Assert.Equal("New", Store.LoadDoorName(9, 1))
        Assert.True(Enabled)
    End Sub

End Class
