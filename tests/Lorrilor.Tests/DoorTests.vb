Imports Xunit
Imports Lorrilor

''' <summary>
''' System > Door related > Door: a door edited in frm_Door_Add, which frm_Door's Modify opens as a
''' modal dialog over the main window. The door and its terminal are the rows the server stand-in
''' writes for the connected controller, as after a first start. Door related > Control center: its
''' remote-control menu against that controller, read back in the terminal information panel. Door
''' configure's dialog for the DortavoD models (frm_Door_EntrySettingD) on that controller's doors,
''' read back from it.
''' </summary>
Public Class DoorTests
    Implements IClassFixture(Of UploadFixture)

    Private ReadOnly S As StandIns
    Private ReadOnly F As UploadFixture

    Public Sub New(ByVal F As UploadFixture)
        S = F.S
        Me.F = F
    End Sub

    <Fact>
    Public Sub EditedDoor_IsSaved_AndTheMainWindowIsEnabledAgain()
        Dim Main As frmMain = S.Main()
        Dim Store As New MSSQLDBStore()
        Dim Enabled As Boolean = CBool(S.OnUi(Function()
                                                  Dim Screen As New frm_Door
                                                  Main.AttachControl(Screen)
                                                  Dim Grid As DataGridView = CType(Screen.Controls.Find("DataGridView1", True)(0), DataGridView)
                                                  Grid.Rows.Cast(Of DataGridViewRow)().First(Function(R) CInt(R.Cells("TerminalID").Value) = UploadFixture.TerminalID AndAlso CInt(R.Cells("DoorIndex").Value) = 1).Selected = True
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
        Assert.Equal("New", Store.LoadDoorName(UploadFixture.TerminalID, 1))
        Assert.True(Enabled)
    End Sub

    <Fact>
    Public Sub WebpassSetting_OfflineTerminalFirst_ReadsTheConnectedOne()
        S.Main()
        ' Terminal 99 is not connected; the connected controller comes second in the selection.
        Dim Screen As frm_WebPassConfig = CType(S.OnUi(Function()
                                                            Dim F As New frm_WebPassConfig(New List(Of Integer) From {99, UploadFixture.TerminalID})
                                                            F.Show()
                                                            Return F
                                                        End Function), frm_WebPassConfig)
        Dim Write As Control = CType(S.OnUi(Function() Screen.Controls.Find("btn_Write", True)(0)), Control)
        Dim Until As Date = Now.AddSeconds(10)
        Do Until CBool(S.OnUi(Function() Write.Enabled)) OrElse Now > Until
            Threading.Thread.Sleep(200)
        Loop
        Dim Enabled As Boolean = CBool(S.OnUi(Function() Write.Enabled))
        S.OnUi(Function()
                   Screen.Close()
                   Return Nothing
               End Function)
        Assert.True(Enabled)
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
                   ClickClosingTheFinishedWindow(AddressOf CType(Tools.Items("btn_RemoteControl"), ToolStripDropDownItem).DropDownItems("btn_AlarmStop").PerformClick)
                   InfoItem.PerformClick()
                   Return Nothing
               End Function)
        Dim Defense As String = Nothing
        Dim Wait As Date = Now.AddSeconds(20)
        Do While Defense Is Nothing AndAlso Now < Wait
            Threading.Thread.Sleep(200)
            Defense = CStr(S.OnUi(Function() Info.Items.Cast(Of ListViewItem)().Where(Function(I) I.Text = Pub.Lang.GetString("Form_Terminal_DefenseState")).Select(Function(I) I.SubItems(1).Text).FirstOrDefault()))
        Loop
        Assert.Equal(Pub.Lang.GetString("Form_Terminal_Disable"), Defense)
    End Sub

    <Fact>
    Public Sub DoorList_OfADoorInAlarm_ShowsItsRowRed()
        Dim Main As frmMain = S.Main()
        ' The door's alarm reaches the client (Doors' own handler runs first) before the list loads.
        Using Pushed As New Threading.ManualResetEventSlim
            Dim Handler As New sckClient.Events.OnDoorStatusChangedEventHandler(
                Sub(L As Dictionary(Of Integer, List(Of Defpub.Entity.DoorStatus)))
                    If L.ContainsKey(UploadFixture.TerminalID) AndAlso L(UploadFixture.TerminalID).Any(Function(D) D.DoorNo = 2 AndAlso D.DoorSensorStatus = TaldaLia.Entity.DoorStatusEntity.DoorSensorType.OpenTooLong) Then Pushed.Set()
                End Sub)
            AddHandler sckClient.Events.OnDoorStatusChanged, Handler
            F.Controller.TypeLine("held 2")
            Dim Arrived As Boolean = Pushed.Wait(20000)
            RemoveHandler sckClient.Events.OnDoorStatusChanged, Handler
            Assert.True(Arrived, "the door's alarm did not reach the client")
        End Using
        Try
            Dim Back As Drawing.Color = CType(S.OnUi(Function()
                                                          Dim Screen As New frm_Door
                                                          Main.AttachControl(Screen)
                                                          Dim Grid As DataGridView = CType(Screen.Controls.Find("DataGridView1", True)(0), DataGridView)
                                                          Return Grid.Rows.Cast(Of DataGridViewRow)().First(Function(R) CInt(R.Cells("TerminalID").Value) = UploadFixture.TerminalID AndAlso CInt(R.Cells("DoorIndex").Value) = 2).DefaultCellStyle.BackColor
                                                      End Function), Drawing.Color)
            Assert.Equal(Drawing.Color.Red, Back)
        Finally
            F.Controller.TypeLine("close 2")
        End Try
    End Sub

    ''' <summary>
    ''' Time zones 2 and 3, and no 1: each zone's ID differs from its place in the dialog's boxes.
    ''' </summary>
    Private Shared Sub AddTimeZones()
        Dim Store As New MSSQLDBStore()
        For Each ID As Integer In {2, 3}
            Dim Zone As New DBData.TimeZoneEntity With {.TimeZoneID = ID, .Name = "Zone " & ID}
            If Not Store.IsExistTimeZoneID(Zone) Then Store.AddTimeZone(Zone)
        Next
    End Sub

    ''' <summary>
    ''' Opens frm_Door_EntrySettingD on a door of the controller, waits until it shows what the
    ''' controller holds, picks the first time zone in each box left blank (out of the box the
    ''' controller holds zone 0, none), lets Change (if any) do what the user does, clicks OK,
    ''' closes the run window once finished, and returns the door's settings as the controller then
    ''' holds them.
    ''' </summary>
    Private Function WriteEntrySettingD(ByVal Door As Integer, ByVal Change As Action(Of Form)) As TaldaLia.Entity.GetDoorSettingForBFEntity
        S.Main()
        AddTimeZones()
        Dim Dialog As Form = CType(S.OnUi(Function()
                                              Dim D As New frm_Door_EntrySettingD(UploadFixture.TerminalID, Door)
                                              D.Show()
                                              Return D
                                          End Function), Form)
        ' The last box the reply fills.
        Dim Last As ComboBox = CType(S.OnUi(Function() Dialog.Controls.Find("cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out", True)(0)), ComboBox)
        Dim Until As Date = Now.AddSeconds(10)
        Do Until CInt(S.OnUi(Function() Last.SelectedIndex)) >= 0 OrElse Now > Until
            Threading.Thread.Sleep(200)
        Loop
        S.OnUi(Function()
                   ' The boxes are on the dialog and on its exit-side panel.
                   For Each Box As ComboBox In Dialog.Controls.OfType(Of ComboBox)().Concat(Dialog.Controls("pnlOut").Controls.OfType(Of ComboBox)())
                       If Box.SelectedIndex < 0 AndAlso Box.Items.Count > 0 Then Box.SelectedIndex = 0
                   Next
                   If Change IsNot Nothing Then Change(Dialog)
                   ClickClosingTheFinishedWindow(AddressOf CType(Dialog.Controls.Find("btn_Write", True)(0), Button).PerformClick)
                   If Not Dialog.IsDisposed Then Dialog.Close()
                   Return Nothing
               End Function)
        Dim Got As TaldaLia.Service.ExecuteArgz = Nothing
        Using Done As New Threading.ManualResetEventSlim
            Dim Read As New ExecuteOneCommand(New TaldaLia.Service.ExecuteArgz(Terminal.GetChannelID(UploadFixture.TerminalID), New TaldaLia.Request.GetDoorSettingForBFRequest(UploadFixture.TerminalID, Door)))
            AddHandler Read.OnExecuteArgzArrival, Sub(Ea As TaldaLia.Service.ExecuteArgz)
                                                      Got = Ea
                                                      Done.Set()
                                                  End Sub
            Read.Send()
            Done.Wait(10000)
        End Using
        Assert.True(Got IsNot Nothing AndAlso Got.IsCompleted, "the controller did not answer")
        Return CType(Got.CallbackEntity, TaldaLia.Entity.GetDoorSettingForBFEntity)
    End Function

    <Fact>
    Public Sub EntrySettingD_ExitZoneOfMultiCardAndAdminPassword_IsSentAsTheZonesID()
        ' The user picks time zone 3, second in the box, for that entry mode's exit side.
        Dim Held As TaldaLia.Entity.GetDoorSettingForBFEntity = WriteEntrySettingD(1, Sub(D) CType(D.Controls.Find("cbo_MultipleBadgeAndAdminPasswordTimeZoneIndex_Out", True)(0), ComboBox).SelectedIndex = 1)
        Assert.Equal(3, Held.MultipleBadgeAndAdminPasswordTimeZoneIndex_Out)
    End Sub

    <Fact>
    Public Sub EntrySettingD_OKWithTheExitTimesUntouched_KeepsTheControllersExitTimes()
        ' Out of the box the controller releases the lock for 5 s and lets the door stand open 10 s.
        Dim Held As TaldaLia.Entity.GetDoorSettingForBFEntity = WriteEntrySettingD(2, Nothing)
        Assert.Equal(5, Held.LockReleaseTime_Out)
        Assert.Equal(10, Held.DoorOpenDelayTime_Out)
    End Sub

    ''' <summary>
    ''' Clicks (Click) an item whose command runs in a modal progress window, and closes that window once it
    ''' shows it has finished (or after 30 s). Runs on the UI thread.
    ''' </summary>
    Private Shared Sub ClickClosingTheFinishedWindow(ByVal Click As Action)
        Dim Until As Date = Now.AddSeconds(30)
        Using Tick As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler Tick.Tick,
                Sub()
                    For Each D As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If D.Modal AndAlso (D.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished") OrElse Now > Until) Then D.Close()
                    Next
                End Sub
            Tick.Start()
            Click()
        End Using
    End Sub
End Class
