Imports System.Threading
Imports Xunit
Imports Lorrilor

''' <summary>
''' Door related > Control center: the remote-control menu against the connected controller, its
''' result read back in the screen's terminal information panel, as a user reads it.
''' </summary>
Public Class ControlCenterTests
    Implements IClassFixture(Of UploadFixture)

    Private ReadOnly S As StandIns

    Public Sub New(ByVal F As UploadFixture)
        S = F.S
    End Sub

    <Fact>
    Public Sub AlarmStop_LeavesTheControllerDisarmed()
        Dim Screen As New frm_ControlCenter(False)
        Dim Info As ListView = Nothing
        S.OnUi(Function()
                   S.Main().AttachControl(Screen)
                   Dim Tools As ToolStrip = CType(Screen.Controls.Find("ToolStrip1", True)(0), ToolStrip)
                   Dim InfoItem As ToolStripItem = CType(Tools.Items("btn_ToView"), ToolStripDropDownItem).DropDownItems("btn_GetTerminalInfo")
                   Info = CType(Screen.Controls.Find("lv_Info", True)(0), ListView)
                   ' The information panel is hidden first, so it is read only after the stop.
                   InfoItem.PerformClick()
                   Dim Grid As DataGridView = CType(Screen.Controls.Find("dgv1", True)(0), DataGridView)
                   For Each Row As DataGridViewRow In Grid.Rows
                       Row.Selected = (CInt(Row.Cells("TerminalIDColumn").Value) = UploadFixture.TerminalID)
                   Next
                   Dim Until As Date = Now.AddSeconds(30)
                   Using Tick As New Windows.Forms.Timer With {.Interval = 100}
                       AddHandler Tick.Tick,
                           Sub()
                               For Each D As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If D.Modal AndAlso (D.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished") OrElse Now > Until) Then D.Close()
                               Next
                           End Sub
                       Tick.Start()
                       CType(Tools.Items("btn_RemoteControl"), ToolStripDropDownItem).DropDownItems("btn_AlarmStop").PerformClick()
                   End Using
                   InfoItem.PerformClick()
                   Return Nothing
               End Function)
        Dim Defense As String = Nothing
        Dim Wait As Date = Now.AddSeconds(20)
        Do While Defense Is Nothing AndAlso Now < Wait
            Thread.Sleep(200)
            Defense = CStr(S.OnUi(Function() Info.Items.Cast(Of ListViewItem)().Where(Function(I) I.Text = Pub.Lang.GetString("Form_Terminal_DefenseState")).Select(Function(I) I.SubItems(1).Text).FirstOrDefault()))
        Loop
        Assert.Equal(Pub.Lang.GetString("Form_Terminal_Disable"), Defense)
    End Sub

End Class
