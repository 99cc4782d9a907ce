Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Service
Imports Lorrilor.LorrilorDefine
Imports Tunnel
Imports Pub
Imports DAL = TaldaLia.Dal
Imports PM = TaldaLia.PacketManager

''' <summary>
''' Hosts the terminal control center: a terminal grid, a terminal info panel and a newest-first run
''' log, with a toolbar that sends commands to the terminals selected in the grid. Service events
''' are subscribed in Load and unsubscribed in FormClosing. Their handlers are written to run off
''' the UI thread, so each builds a ListViewItem or picks an entity and posts it through BeginInvoke
''' to one of the two InvokeRunInfo overloads. Command handlers read the grid under the
''' Terminal.TerminalTable lock and turn each usable row into an ExecuteArgz that pairs its
''' ChannelID with a request for its TerminalID. The batch then goes to the Executor window, to
''' frm_AsyncExecuteCommand, or is sent directly with ExecuteOneCommand. Most paths skip rows with
''' an empty ChannelID, some let lift rows through without one, some abort the whole batch when a
''' lift row is selected, and the constructor's IsLift flag decides whether only the elevator menu
''' or everything except it is shown.
''' </summary>
Public Class frm_ControlCenter
    Implements IForm
    ''' <summary>
    ''' Used with BeginInvoke to reach the IEntity overload of InvokeRunInfo. The delegate's
    ''' parameter type decides which overload AddressOf InvokeRunInfo binds to.
    ''' </summary>
    Private Delegate Sub AddEntityInfoHandler(ByVal En As IEntity)
    ''' <summary>
    ''' Counterpart delegate whose ListViewItem parameter binds AddressOf InvokeRunInfo to the
    ''' log-row overload. Every log row posted by the service event handlers goes through it.
    ''' </summary>
    Private Delegate Sub AddRunInfoHandler(ByVal item As ListViewItem)

    ''' <summary>
    ''' Grid control placed in pnl_Terminal by the constructor. Its dgv1 rows carry the
    ''' ChannelIDColumn, TerminalIDColumn, TerminalTypeColumn and ModelNameColumn cells that the
    ''' command paths read. Its OnSelectionChangedEvent drives GetTerminalInfo once Load has
    ''' attached the handler.
    ''' </summary>
    Private WithEvents TerminalListControl As New TerminalListControl
    ''' <summary>
    ''' Info panel docked into Panel1 of spl_Vertical. Whether that panel is collapsed decides if
    ''' GetTerminalInfo sends any request.
    ''' </summary>
    Private WithEvents TerminalInfoControl1 As New TerminalInfoControl

    ''' <summary>
    ''' Both list controls are created as fields rather than by the designer. They are docked and
    ''' added to their containers here, after InitializeComponent has built those containers.
    ''' </summary>
    Public Sub New(ByVal IsLift As Boolean)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        TerminalInfoControl1.Dock = DockStyle.Fill
        Me.spl_Vertical.Panel1.Controls.Add(TerminalInfoControl1)

        lst_RunInfo.Dock = DockStyle.Fill
        pnl_Terminal.Dock = DockStyle.Fill
        TerminalListControl.Dock = DockStyle.Fill
        pnl_Terminal.Controls.Add(TerminalListControl)
        ' In lift mode every toolbar item except the elevator menu is hidden, and the list shows
        ' only elevators. The match is by control name, so renaming btn_Elevator breaks this.
        If IsLift Then
            For Each Item As ToolStripItem In ToolStrip1.Items
                If Not Item.Name = "btn_Elevator" Then
                    Item.Visible = False
                End If
            Next
            TerminalListControl.Filter = TerminalDisplayType.Elevator
        Else
            ' Outside lift mode the elevator menu is always hidden.
            btn_Elevator.Visible = False
        End If
        ' Styling and language are applied after the toolbar items are hidden or shown, so they
        ' work on the final set of visible items.
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(Me.ToolStrip1)
        SetLang()

    End Sub

    ''' <summary>
    ''' Each RemoveHandler mirrors one AddHandler in Load, so a subscription added or dropped in one
    ''' place must change in the other. Otherwise the service event keeps a reference to this form's
    ''' handler after the form closes. HandleEntityData is attached to three different service
    ''' events, so it is removed three times.
    ''' </summary>
    Private Sub frm_ControlCenter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
        RemoveHandler Service.Events.OnIPCameraCapturedInJpegEvent, AddressOf HandleEntityData
        RemoveHandler Service.Events.OnSendErrorEvent, AddressOf HandleEntityData
        RemoveHandler Service.ServiceModel.OnConnectedEvent, AddressOf HandleConnected
        RemoveHandler Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleDisconnected
        RemoveHandler Service.Events.OnEntityListArrivalEvent, AddressOf HandleEntityList
        RemoveHandler Service.Events.OnRealtimeTransactionEvent, AddressOf HandleRealtimeTransactionEntityList
        RemoveHandler TerminalListControl.OnSelectionChangedEvent, AddressOf GetTerminalInfo
    End Sub

    ''' <summary>
    ''' Subscribes in Load, which runs after the window handle exists. The handlers still check
    ''' IsHandleCreated because BeginInvoke needs a handle. Data arrival, IP camera JPEG capture and
    ''' send errors all carry an ExecuteArgz and share HandleEntityData.
    ''' </summary>
    Private Sub frm_ControlCenter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Starts with an empty info panel until a terminal is selected.
        TerminalInfoControl1.SetVaue(Nothing)
        AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
        AddHandler Service.Events.OnIPCameraCapturedInJpegEvent, AddressOf HandleEntityData
        AddHandler Service.Events.OnSendErrorEvent, AddressOf HandleEntityData
        AddHandler Service.ServiceModel.OnConnectedEvent, AddressOf HandleConnected
        AddHandler Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleDisconnected
        AddHandler Service.Events.OnEntityListArrivalEvent, AddressOf HandleEntityList
        AddHandler Service.Events.OnRealtimeTransactionEvent, AddressOf HandleRealtimeTransactionEntityList
        AddHandler TerminalListControl.OnSelectionChangedEvent, AddressOf GetTerminalInfo

    End Sub
    ''' <summary>
    ''' Serves both as the grid's selection handler and as the direct call from
    ''' btn_GetTerminalInfo_Click. It only sends the GetSystemInformation request and does not wait
    ''' for it. The panel is filled later, when HandleEntityData receives an ExecuteArgz of that
    ''' command type and posts its CallbackEntity to InvokeRunInfo.
    ''' </summary>
    Public Sub GetTerminalInfo(ByVal Row As DataGridViewRow)
        ' While the info panel is hidden, no request is sent at all.
        If spl_Vertical.Panel1Collapsed Then Exit Sub
        ' A Nothing row, as when the selection is cleared, empties the panel. The IsEmpty check
        ' avoids resetting a panel that is already blank.
        If Not IsNothing(Row) Then
            ' An empty ChannelID means the terminal has no live channel, so the panel is cleared
            ' instead of querying it.
            If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then
                If Not TerminalInfoControl1.IsEmpty Then TerminalInfoControl1.SetVaue(Nothing)
            Else
                ' Selecting a row with a channel sends one request, with no window and no log row.
                ' A quick series of selection changes sends one request per row, and each reply
                ' that arrives overwrites the panel.
                Dim newCommand As New CommonRequest(Row.Cells("TerminalIDColumn").Value, CommandType.GetSystemInformation)
                Dim NewArgz As New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, newCommand)
                Dim newExecutor As New ExecuteOneCommand(NewArgz)
                newExecutor.Send()
            End If
        Else
            If Not TerminalInfoControl1.IsEmpty Then TerminalInfoControl1.SetVaue(Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The For Each itself casts each entry to DoorLogEntity before the command type is checked, so
    ''' an entry of another type throws, is logged by the Catch and ends the loop. For
    ''' RealtimeTransaction, one row per entry is posted with the entry's text. For any other
    ''' command type, the first pass posts a single "Success.Amount:n" row and leaves, so an empty
    ''' list posts nothing at all.
    ''' </summary>
    Public Sub HandleRealtimeTransactionEntityList(ByVal Ea As ExecuteArgz)
        Try
            ' A Nothing list posts nothing here. HandleEntityList posts an "Error." row for the
            ' same case.
            If Ea.EntityList Is Nothing Then Exit Sub
            ' BeginInvoke throws when the form has no window handle, so events that arrive before
            ' the handle exists or after it is destroyed are dropped here.
            If Me.IsHandleCreated = True Then
                For Each LOG As DoorLogEntity In Ea.EntityList
                    ' The time shown is when the event was handled, not a time carried by the log
                    ' entry. It is taken anew for each entry.
                    Dim datenow As Date = Now()
                    Dim information As New ListViewItem(datenow.ToString("T"))
                    information.SubItems.Add(Ea.CommandType.ToString)
                    ' Example: a non-realtime list of 25 entries yields one row reading
                    ' "Success.Amount:25", because the loop exits after its first pass.
                    If Ea.CommandType <> TaldaLia.Define.CommandType.RealtimeTransaction Then
                        information.SubItems.Add("Success.Amount:" & Ea.EntityList.Count.ToString)
                        Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
                        Exit Sub
                    End If
                    information.SubItems.Add(LOG.ToMyString)
                    Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
                Next

            End If
        Catch ex As Exception
            ' Only the exception message is logged. Rows posted before the failure stay in the
            ' list.
            MyFunc.WriteLog("ControlCenter.HanderEntityList", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike HandleRealtimeTransactionEntityList, a Nothing list produces an "Error." row, and the
    ''' command type is checked once before the loop instead of per entry. RealtimeTransaction lists
    ''' post one row per DoorLogEntity. Any other type posts one "Success.Amount:n" row, which reads
    ''' "Success.Amount:0" for an empty list.
    ''' </summary>
    Public Sub HandleEntityList(ByVal Ea As ExecuteArgz)
        Try
            If Me.IsHandleCreated = True Then
                If Ea.EntityList Is Nothing Then
                    Dim datenow As Date = Now()
                    Dim information1 As New ListViewItem(datenow.ToString("T"))
                    information1.SubItems.Add(Ea.CommandType.ToString)
                    information1.SubItems.Add("Error.")
                    Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information1})
                    Exit Sub
                End If
                Select Case Ea.CommandType
                    Case TaldaLia.Define.CommandType.RealtimeTransaction
                        ' One timestamp is taken before the loop, so every row from one list shows
                        ' the same time.
                        Dim datenow As Date = Now()
                        For Each LOG As DoorLogEntity In Ea.EntityList
                            Dim information As New ListViewItem(datenow.ToString("T"))
                            information.SubItems.Add(Ea.CommandType.ToString)
                            information.SubItems.Add(LOG.ToMyString)
                            ' Each row is posted separately and InvokeRunInfo inserts at index 0,
                            ' so the last entry of the list ends up on top: entries A, B, C appear
                            ' as C, B, A.
                            Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
                        Next
                    Case Else
                        Dim datenow As Date = Now()
                        Dim information As New ListViewItem(datenow.ToString("T"))
                        information.SubItems.Add(Ea.CommandType.ToString)

                        information.SubItems.Add("Success.Amount:" & Ea.EntityList.Count.ToString)
                        Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
                End Select
            End If
        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.HanderEntityList", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Attached to three service events, so it must cope with any command type. When the handle
    ''' exists, the first part posts one log row. That row holds the command type and then either
    ''' "Success." with the callback entity's text when Ea.IsCompleted, or "Fail。" with the error
    ''' message. The second part also routes GetSystemInformation results to the info panel.
    ''' </summary>
    Public Sub HandleEntityData(ByVal Ea As ExecuteArgz)
        Try

            If Me.IsHandleCreated = True Then
                Dim datenow As Date, information As ListViewItem
                datenow = Now
                information = New ListViewItem(datenow.ToString("T"))
                Try

                    information.SubItems.Add(Ea.CommandType.ToString)
                    If Ea.IsCompleted Then

                        information.SubItems.Add("Success." & Ea.CallbackEntity.ToMyString)
                        Select Case Ea.CommandType
                            ' A completed ShutDown also ends the terminal on the service side.
                            ' Other command types only produce the log row.
                            Case TaldaLia.Define.CommandType.RebootSystem
                                ServiceModel.ShutDown(Ea.ChannelID)
                        End Select
                    Else
                        information.SubItems.Add("Fail。" & Ea.ErrorMessage)
                    End If

                Catch ex As Exception
                    ' If reading the result throws, the row is rebuilt to show "Error" and the
                    ' exception text, so a log row is still posted.
                    information.SubItems.Clear()
                    information.SubItems.Add(Now.ToString("T"))
                    information.SubItems.Add("Error")
                    information.SubItems.Add(ex.Message)
                End Try
                ' Posted after the inner Try, so the row goes out in its normal or its error form
                ' before any info-panel update is queued. The two BeginInvoke calls run on the UI
                ' thread in that order.
                Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})

                Select Case Ea.CommandType
                    ' The entity is posted even when the command did not complete. InvokeRunInfo
                    ' ignores a Nothing CallbackEntity, so in that case the panel keeps its
                    ' previous content.
                    Case TaldaLia.Define.CommandType.GetSystemInformation
                        ' The AddEntityInfoHandler delegate binds this call to the IEntity
                        ' overload of InvokeRunInfo, which fills the info panel. The ListViewItem
                        ' overload only appends a log row.
                        Me.BeginInvoke(New AddEntityInfoHandler(AddressOf InvokeRunInfo), New Object() {Ea.CallbackEntity})

                    Case Else
                End Select
            End If

        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.HanderEntityData", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread through AddEntityInfoHandler. Unlike GetTerminalInfo, a Nothing entity
    ''' leaves the panel unchanged instead of clearing it.
    ''' </summary>
    Public Sub InvokeRunInfo(ByVal En As IEntity)
        ' Casts to TerminalEntity, so only terminal info entities can be shown here. Any other
        ' type throws and is only logged.
        Try
            If Not IsNothing(En) Then
                Dim TE As TerminalEntity = En
                TerminalInfoControl1.SetVaue(TE)
            End If

        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.InvokeRunInfo", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread, either through AddRunInfoHandler or by a direct call from
    ''' SendCommonRequest. New rows go on top, and the list is capped at 1000 items: inserting the
    ''' 1001st row removes the oldest one at the bottom, so the count stays at 1000. A ListViewItem
    ''' can belong to only one list view at a time, so each caller builds a new item for every row.
    ''' </summary>
    Public Sub InvokeRunInfo(ByVal Item As ListViewItem)
        Try
            ' Locks on the form instance, so these steps are serialized with any other code that
            ' locks the same form.
            SyncLock Me
                lst_RunInfo.Items.Insert(0, Item)
                ' The check runs after every insert and removes at most one row. The cap holds
                ' because each call adds exactly one row.
                If lst_RunInfo.Items.Count > 1000 Then
                    lst_RunInfo.Items.RemoveAt(lst_RunInfo.Items.Count - 1)
                End If
            End SyncLock

        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.InvokeRunInfo", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Logs a connection as a "Connected" row followed by the terminal's text, and touches only the
    ''' log, not the grid or the info panel. If building that text throws, the row is rebuilt as an
    ''' error row and still posted.
    ''' </summary>
    Public Sub HandleConnected(ByVal En As TerminalEntity)
        Try
            If Me.IsHandleCreated = True Then
                Dim information As New ListViewItem(Now.ToString("T"))
                Try
                    information.SubItems.Add("Connected")
                    information.SubItems.Add(En.ToMyString)
                Catch ex As Exception
                    information.SubItems.Clear()
                    information.SubItems.Add(Now.ToString("T"))
                    information.SubItems.Add("Error")
                    information.SubItems.Add(ex.Message)
                End Try
                Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
            End If

        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.HandleConnected", ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of HandleConnected, with "Disconnected" as the event text. Both keep the same layout
    ''' of time, event and detail, so the three log columns stay aligned.
    ''' </summary>
    Public Sub HandleDisconnected(ByVal En As TerminalEntity)
        Try
            If Me.IsHandleCreated = True Then
                Dim information As New ListViewItem(Now.ToString("T"))
                Try
                    information.SubItems.Add("Disconnected")
                    information.SubItems.Add(En.ToMyString)
                Catch ex As Exception
                    information.SubItems.Clear()
                    information.SubItems.Add(Now.ToString("T"))
                    information.SubItems.Add("Error")
                    information.SubItems.Add(ex.Message)
                End Try
                Me.BeginInvoke(New AddRunInfoHandler(AddressOf InvokeRunInfo), New Object() {information})
            End If

        Catch ex As Exception
            MyFunc.WriteLog("ControlCenter.HandleDisconnected", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The three door buttons differ only in the LockState they pass to RemoteOpenOrCloseAllDoor:
    ''' ForceOpen, ForceClose or Normal.
    ''' </summary>
    Private Sub btn_ForceOpenDoor_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_ForceOpenDoor_All.Click
        RemoteOpenOrCloseAllDoor(RelayRemoteControlForDoorLockRequest.LockState.ForceOpen)
    End Sub
    Private Sub btn_ForceCloseDoor_ALl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
           Handles btn_ForceCloseDoor_ALl.Click
        RemoteOpenOrCloseAllDoor(RelayRemoteControlForDoorLockRequest.LockState.ForceClose)
    End Sub
    Private Sub btn_DoorBacktoNormalStatus_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
           Handles btn_DoorBacktoNormalStatus_All.Click
        RemoteOpenOrCloseAllDoor(RelayRemoteControlForDoorLockRequest.LockState.Normal)
    End Sub
    ''' <summary>
    ''' Unlike the other command paths, it ignores the selection and targets every grid row that has
    ''' a ChannelID. There is no confirmation step and no lift-type check. Rows are read from last
    ''' to first, so EaList is in reverse grid order. An exception while building the list is shown
    ''' by the Catch, and no window opens.
    ''' </summary>
    Public Sub RemoteOpenOrCloseAllDoor(ByVal ActionType As RelayRemoteControlForDoorLockRequest.LockState)
        Try
            Dim EaList As New List(Of ExecuteArgz), Frm As Form
            ' The grid is read under the TerminalTable lock, so other code that locks the same
            ' table cannot change the rows during the loop.
            SyncLock Terminal.TerminalTable
                For i As Integer = Me.TerminalListControl.dgv1.Rows.Count - 1 To 0 Step -1
                    Dim Row As DataGridViewRow = Me.TerminalListControl.dgv1.Rows(i)
                    If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                    Dim NewCmd As New RelayRemoteControlForDoorLockRequest(Row.Cells("TerminalIDColumn").Value, _
                                                                           &HFF, ActionType)
                    EaList.Add(New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, NewCmd))
                Next
            End SyncLock

            ' Shows "not connected" when no row had a channel, and opens no executor window.
            If EaList.Count = 0 Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The executor window sends the batch and shows its progress. ShowDialog blocks until
            ' it is closed.
            Frm = Executor.CreateForm(EaList, Nothing, "")
            Frm.ShowDialog()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Keeps the Detail column filling the remaining width. The Time (60) and Command (130) columns
    ''' take 190 of the 200 reserved pixels. For example, a list 575 px wide gives Detail 375 px.
    ''' </summary>
    Private Sub lst_RunInfo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_RunInfo.Resize
        DetailListViewColumn.Width = lst_RunInfo.Width - 200
    End Sub

    ''' <summary>
    ''' Fire alarm start and stop send the same AlarmType with opposite EnabledOrNot values.
    ''' btn_AlarmStop uses AlarmType.All with Disabled.
    ''' </summary>
    Private Sub btn_FireAlarmStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FireAlarmStart.Click
        ChangeAlarmDefenseState(ChangeAlarmDefenseStateRequest.AlarmType.Fire, ChangeAlarmDefenseStateRequest.EnabledOrNot.Enabled)

    End Sub

    Private Sub btn_FireAlarmStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FireAlarmStop.Click
        ChangeAlarmDefenseState(ChangeAlarmDefenseStateRequest.AlarmType.Fire, ChangeAlarmDefenseStateRequest.EnabledOrNot.Disabled)

    End Sub

    Private Sub btn_AlarmStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AlarmStop.Click
        ChangeAlarmDefenseState(ChangeAlarmDefenseStateRequest.AlarmType.All, ChangeAlarmDefenseStateRequest.EnabledOrNot.Disabled)

    End Sub
    ''' <summary>
    ''' Sends an alarm state change to the TerminalIDs of the selected rows. Rows are not filtered
    ''' by channel here.
    ''' </summary>
    Public Sub ChangeAlarmDefenseState(ByVal AlarmType As ChangeAlarmDefenseStateRequest.AlarmType, ByVal EnableStatus As ChangeAlarmDefenseStateRequest.EnabledOrNot)
        ' Returns early when Verify.IsRowsSelected reports no selection. TerminalIDs are gathered
        ' from the last selected row to the first and passed in one call to
        ' RemoteControlClass.ChangeAlarmDefenseState, which does the sending. No executor window
        ' is opened here, and no lock on Terminal.TerminalTable is taken.
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim EaList As New List(Of Integer)
            For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                Dim Row As DataGridViewRow = TerminalListControl.dgv1.SelectedRows(i)
                EaList.Add(Row.Cells("TerminalIDColumn").Value)
            Next
            RemoteControlClass.ChangeAlarmDefenseState(EaList, AlarmType, EnableStatus)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_GetTerminalInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GetTerminalInfo.Click
        ' This menu item toggles the info panel. When it is opened, info for the first selected
        ' row is fetched at once.
        spl_Vertical.Panel1Collapsed = Not spl_Vertical.Panel1Collapsed

        If spl_Vertical.Panel1Collapsed Then Exit Sub
        ' Only the first entry of the grid's SelectedRows collection is queried, even when several
        ' rows are selected.
        If TerminalListControl.dgv1.SelectedRows.Count > 0 Then GetTerminalInfo(TerminalListControl.dgv1.SelectedRows(0))

    End Sub

    ''' <summary>
    ''' Both BF50BF20 commands go through SendCommandOnWindow, where they are not in the lift
    ''' allowlist. A selected lift row therefore aborts the whole batch with a "not supported"
    ''' message.
    ''' </summary>
    Private Sub btn_SearchBF50BF20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SearchBF50BF20.Click
        SendCommandOnWindow(CommandType.AutoSearchBF50BF20)

    End Sub

    Private Sub btn_GetBF50BF20Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GetBF50BF20Status.Click
        SendCommandOnWindow(CommandType.GetBF50BF20Status)

    End Sub
    ''' <summary>
    ''' Builds one CommonRequest per selected row and hands the batch to the list overload. Lift
    ''' rows are accepted only for AskingCurrentTimeAndDate, SetNewTimeAndDate and
    ''' DeletingAllEntryExitLog. For any other command, the first lift row met (scanning backwards
    ''' from the last selected row) shows its model name with "not supported" and exits, discarding
    ''' rows already queued, so nothing is sent. Exit Sub inside SyncLock still releases the lock.
    ''' </summary>
    Public Sub SendCommandOnWindow(ByVal cmdType As CommandType)
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim EaList As New List(Of ExecuteArgz)
            SyncLock Terminal.TerminalTable
                For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                    Dim Row As DataGridViewRow = TerminalListControl.dgv1.SelectedRows(i)
                    Dim t As TypeOfDevice = Row.Cells("TerminalTypeColumn").Value
                    Select Case t
                        Case TypeOfDevice.Lift
                            Select Case cmdType
                                Case CommandType.AskingCurrentTimeAndDate, CommandType.SetNewTimeAndDate, CommandType.DeletingAllEntryExitLog
                                Case Else
                                    Dim para As String = Row.Cells("ModelNameColumn").Value.ToString
                                    Message.Show(para & " " & Lang.GetString("Message_NoSupport"), Me.Text)
                                    Exit Sub
                            End Select

                        ' Lift rows bypass the ChannelID check and are queued even with an empty
                        ' channel. Other rows without a channel are skipped.
                        Case Else
                            If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                    End Select

                    ' Lift rows reach this line even with an empty ChannelID, so their ExecuteArgz
                    ' carries the empty channel.
                    Dim NewCmd As New CommonRequest(Row.Cells("TerminalIDColumn").Value, cmdType)
                    Dim arg As ExecuteArgz = New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, NewCmd)
                    ' DeviceType is passed along so the executor can tell lift rows from door
                    ' terminals.
                    arg.DeviceType = t
                    EaList.Add(arg)
                Next
            End SyncLock


            SendCommandOnWindow(EaList)

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Shared end point for the batch builders. An empty list shows "not connected" instead of
    ''' opening an empty Executor window. Otherwise the window runs the batch modally, and this call
    ''' returns only after it closes.
    ''' </summary>
    Public Sub SendCommandOnWindow(ByVal EaList As List(Of ExecuteArgz))

        If EaList.Count = 0 Then
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim Frm As Form = Executor.CreateForm(EaList, Nothing, "")
        Frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Unlike SendCommandOnWindow, each request is sent at once through its own ExecuteOneCommand,
    ''' no executor window is opened, and the outcome is not awaited here. There is no lift-type
    ''' check, and rows without a ChannelID are skipped.
    ''' </summary>
    Public Sub SendCommonRequest(ByVal Types As CommandType)
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim NeedWindow As Boolean = False
            SyncLock Terminal.TerminalTable
                For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                    Dim Row As DataGridViewRow = TerminalListControl.dgv1.SelectedRows(i)
                    If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                    Dim NewCmd As New CommonRequest(Row.Cells("TerminalIDColumn").Value, Types)
                    Dim NewArgz As New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, NewCmd)
                    Dim NewExecutor As New ExecuteOneCommand(NewArgz)
                    Dim datenow As Date = Now()
                    ' A "Send request" row is logged before each send. If Send throws, the Catch
                    ' shows the message and the remaining rows are not sent, while requests
                    ' already sent stay sent.
                    Dim information As New ListViewItem(datenow.ToString("T"))
                    information.SubItems.Add(Types.ToString)
                    information.SubItems.Add("Send request")
                    ' Called on the UI thread, so the row is added directly instead of through
                    ' BeginInvoke.
                    InvokeRunInfo(information)
                    NewExecutor.Send()
                    NeedWindow = True
                    ' Sends are spaced 50 ms apart while the UI thread is blocked and the table
                    ' lock is held. For example, 20 selected terminals block for about one second.
                    Thread.Sleep(50)
                Next
            End SyncLock

            ' NeedWindow is only set when at least one row had a channel. If none did, the "not
            ' connected" message is shown.
            If Not NeedWindow Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' The full log download goes through ExecuteDownload, which allows lift rows only for this
    ''' command.
    ''' </summary>
    Private Sub btn_DownloadRecord_All_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_GetRecord_All.Click
        ExecuteDownload(CommandType.RetrievingAllEntryExitLog)

    End Sub
    ''' <summary>
    ''' The log count query goes through SendCommandOnWindow, so unlike the full download it is
    ''' refused when a lift row is selected.
    ''' </summary>
    Private Sub btn_GetEntryLogAmount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GetEntryLogAmount.Click
        SendCommandOnWindow(CommandType.QueryingTheNumberOfLog)

    End Sub
    ''' <summary>
    ''' Non-retrieved logs are not in ExecuteDownload's lift allowlist, so a selected lift row
    ''' aborts this download.
    ''' </summary>
    Private Sub btn_GetAllNonRetreivedLogs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetAllNonRetreivedLogs.Click
        ExecuteDownload(CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO)

    End Sub

    ''' <summary>
    ''' Uses the same row rules as SendCommandOnWindow except for the lift allowlist, which holds
    ''' only RetrievingAllEntryExitLog. Any other download with a lift row selected shows "not
    ''' supported" and sends nothing. Unlike SendCommandOnWindow, DeviceType is not set on the
    ''' ExecuteArgz here.
    ''' </summary>
    Public Sub ExecuteDownload(ByVal cmdType As CommandType)
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim EaList As New List(Of ExecuteArgz)
            SyncLock Terminal.TerminalTable
                For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                    Dim Row As DataGridViewRow = TerminalListControl.dgv1.SelectedRows(i)
                    Dim t As TypeOfDevice = Row.Cells("TerminalTypeColumn").Value
                    Select Case t
                        Case TypeOfDevice.Lift
                            Select Case cmdType
                                Case CommandType.RetrievingAllEntryExitLog
                                Case Else
                                    Dim para As String = Row.Cells("ModelNameColumn").Value.ToString
                                    Message.Show(para & " " & Lang.GetString("Message_NoSupport"), Me.Text)
                                    Exit Sub
                            End Select
                        Case Else
                            If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For

                    End Select

                    Dim NewCmd As New CommonRequest(Row.Cells("TerminalIDColumn").Value, cmdType)
                    Dim NewArgz As New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, NewCmd)
                    EaList.Add(NewArgz)
                Next
            End SyncLock


            If EaList.Count = 0 Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Downloads run in frm_AsyncExecuteCommand, not in the Executor form used for other
            ' batch commands.
            Dim frm As New frm_AsyncExecuteCommand(EaList)
            ' Allows 600000 ms (10 minutes) for downloads, since full entry log transfers can take
            ' long.
            frm.TimeOutMiniSecond = 600000
            frm.ShowDialog()

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the automatic download settings modally. Nothing here depends on the selection.
    ''' </summary>
    Private Sub btn_AutoDownloadRecordSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AutoDownloadRecordSetting.Click
        Dim frm As New frm_ControlCenter_AutoDownloadLogSetting
        frm.ShowDialog()
    End Sub

    Private Sub btn_ClearRecordsFromTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ClearRecordsFromTerminal.Click
        Dim count As Integer = TerminalListControl.dgv1.SelectedRows.Count
        ' Nothing happens without a selection. With one, the operator must confirm, and the dialog
        ' shows how many terminals are selected.
        If count > 0 Then
            ' The prompt, a blank line and the selected count are joined. With 3 rows selected,
            ' the dialog ends with the SelectedAmount text followed by "3".
            If MyBox.Show(Lang.GetString("Message_ClearEntryLogFromTerminal_Confirm") & vbCrLf & vbCrLf _
            & Lang.GetString("Message_SelectedAmount") & count.ToString, Lang.GetString("Message_Confirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
            = Windows.Forms.DialogResult.No Then Exit Sub
            ' ExecuteCommand refuses lift terminals, so this clear applies only to door terminals.
            ExecuteCommand(CommandType.DeletingAllEntryExitLog)

        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Reboot goes through SendCommandOnWindow, so lift rows abort it. When a completed
    ''' RebootSystem result arrives, HandleEntityData calls ServiceModel.ShutDown with that result's
    ''' channel.
    ''' </summary>
    Private Sub btn_RebootTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_RebootTerminal.Click
        SendCommandOnWindow(CommandType.RebootSystem)

    End Sub

    ''' <summary>
    ''' Now is read once per row when the batch is built, not when the Executor window sends it, so
    ''' each request carries the time of the click. Lift rows are included even without a channel,
    ''' and DeviceType is set as in SendCommandOnWindow.
    ''' </summary>
    Private Sub btn_SyncDateTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SyncDateTime.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim EaList As New List(Of ExecuteArgz)
            SyncLock Terminal.TerminalTable
                For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                    Dim Row As DataGridViewRow = TerminalListControl.dgv1.SelectedRows(i)
                    Dim t As TypeOfDevice = Row.Cells("TerminalTypeColumn").Value
                    Select Case t
                        ' Lift rows are queued even without a channel. Other rows without a
                        ' channel are skipped.
                        Case TypeOfDevice.Lift
                        Case Else
                            If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                    End Select

                    Dim NewCmd As New SetNewTimeAndDateRequest(Row.Cells("TerminalIDColumn").Value, Now)
                    Dim arg As ExecuteArgz = New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, NewCmd)
                    arg.DeviceType = t
                    EaList.Add(arg)
                Next
            End SyncLock

            SendCommandOnWindow(EaList)

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves both btn_GetTerminalDatetime and btn_GetDateTime.
    ''' AskingCurrentTimeAndDate is in the lift allowlist, so lift rows are queued too.
    ''' </summary>
    Private Sub btn_GetDateTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetTerminalDatetime.Click, btn_GetDateTime.Click
        SendCommandOnWindow(CommandType.AskingCurrentTimeAndDate)

    End Sub
    ''' <summary>
    ''' Opens the automatic time-sync settings modally, independent of the selection.
    ''' </summary>
    Private Sub btn_AutoSyncDateTimeSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AutoSyncDateTimeSetting.Click
        Dim frm As New frm_ControlCenter_AutoSyncDateTimeSetting
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Every selected row must be of ModelType DORTAVO. The first row that is not shows "not
    ''' supported" and returns before the form opens. Rows without a ChannelID are left out of the
    ''' list.
    ''' </summary>
    Private Sub btn_WebpassConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_WebpassConfig.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Dim list As List(Of Integer) = New List(Of Integer)()
        For Each Row As DataGridViewRow In TerminalListControl.SelectedRows
            Dim model As LorrilorDefine.ModelType = TerminalListControl.ModelType(Row)
            If model <> LorrilorDefine.ModelType.DORTAVO Then
                MyBox.Show(Row.Cells("ModelNameColumn").Value.ToString() + " " + Lang.GetString("Message_NoSupport"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Only terminals with a channel are passed on, so the list can be empty even when rows
            ' are selected.
            If Not String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then list.Add(Row.Cells("TerminalIDColumn").Value)
        Next

        Dim frm As New frm_WebPassConfig(list)
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Collects the TerminalIDs of selected rows that have a ChannelID, with no per-row model
    ''' check. The list may be empty, and the form still opens.
    ''' </summary>
    Private Sub btn_IPCameraConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_IPCameraConfig.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Dim list As List(Of Integer) = New List(Of Integer)()
        For Each Row As DataGridViewRow In TerminalListControl.SelectedRows
            If Not String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then list.Add(Row.Cells("TerminalIDColumn").Value)
        Next
        ' The model is taken from the grid's current row, not from each selected row, and it is
        ' applied to the whole list.
        Dim model As LorrilorDefine.ModelType = TerminalListControl.ModelType(TerminalListControl.CurrentRow)
        Dim frm As New frm_IPCameraConfig(list, model)
        frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Collects the same list as the IP camera path but passes no model value. An empty list still
    ''' opens frm_PasswordConfig.
    ''' </summary>
    Private Sub btn_PasswordConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PasswordSetting.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Dim list As List(Of Integer) = New List(Of Integer)()
        For Each Row As DataGridViewRow In TerminalListControl.SelectedRows
            If Not String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then list.Add(Row.Cells("TerminalIDColumn").Value)
        Next
        Dim frm As New frm_PasswordConfig(list)
        frm.ShowDialog()
    End Sub
    Private Sub btn_Lift_SetFirstFloor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lift_SetFirstFloor.Click
        ' Dic maps each TerminalID to its ChannelID, limited to selected rows that have a channel.
        Dim Dic As Dictionary(Of Integer, String) = GetSelectedTerminal_OnlyOnline()
        Dim frm As New frm_Elevator_FirstFloor(Dic)
        frm.ShowDialog()
    End Sub
    Private Sub btn_Lift_SetLiftUserType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lift_SetLiftUserType.Click
        Dim Dic As Dictionary(Of Integer, String) = GetSelectedTerminal_OnlyOnline()
        ' Nothing means either no selection or no online terminal, and the message has already
        ' been shown.
        If IsNothing(Dic) Then Exit Sub
        Dim frm As New frm_Lift_SetUserlistType(Dic)
        frm.ShowDialog()
    End Sub
    Private Sub btn_Lift_RemoteCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lift_RemoteCall.Click
        Try
            Dim Dic As Dictionary(Of Integer, String) = GetSelectedTerminal_OnlyOnline()
            If Dic Is Nothing Then Exit Sub
            ' Para.StartFloorNumber is read at each click, so a changed start floor changes both
            ' the range shown in the prompt and the index sent.
            Dim Min As Integer = Para.StartFloorNumber
            ' The range always spans 128 floors, from the start floor to start + 127.
            Dim Max As Integer = Min + 127
            Dim frm As New Pub.InputBox(Min.ToString, btn_Lift_RemoteCall.Text)
            frm.Description = Lang.GetString("Form_Elevator_Label_RemoteCall_ToTheFollowingFloor") & "(" & Min & "~" & Max.ToString & ")"
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim value As String = frm.Value
                ' Input that is empty, not a number or outside Min..Max ends the call quietly,
                ' without a message and without sending anything.
                If Not Pub.Verify.IsPureNumberInRangeAndNotEmpty(value, Min, Max) Then Exit Sub
                Dim floor As Integer = CInt(value)
                ' Converts the entered floor to a 1-based index counted from the start floor. For
                ' example, with a start floor of -2 the allowed range is -2 to 125 (128 floors);
                ' entering -2 sends 1, entering 3 sends 6, and entering 125 sends 128.
                floor = floor + (1 - Min)
                Dim EaList As New List(Of ExecuteArgz)
                For Each KVP As KeyValuePair(Of Integer, String) In Dic
                    ' Every online terminal in Dic gets the same floor index, addressed by its
                    ' TerminalID key and sent on its ChannelID value. The batch then runs in the
                    ' Executor window.
                    Dim Req As New RemotePulseOpenOneFloorRequest(KVP.Key, floor)
                    Dim Ea As New ExecuteArgz(KVP.Value, Req)
                    EaList.Add(Ea)
                Next
                Dim Win As Form = Executor.CreateForm(EaList, Nothing, "")
                Win.ShowDialog()
            Else
            End If
        Catch ex As Exception
            ' Any exception, including one from GetSelectedTerminal_OnlyOnline, is shown as a
            ' plain message box.
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Lift_ClearSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lift_ClearSetting.Click
        ' Nothing happens without a selection. The LiftReset command runs only after the operator
        ' confirms.
        If TerminalListControl.SelectedRows.Count > 0 Then
            If MyBox.Show(btn_Lift_ClearSetting.Text & "?", btn_Elevator.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                Windows.Forms.DialogResult.Yes Then
                ' ExecuteCommandForm sends ClearAllFloorInfo only to selected rows that have a
                ' channel and checks no device type, so door terminals in the selection receive it
                ' too.
                ExecuteCommandForm(CommandType.ClearAllFloorInfo)
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing in two cases: Verify.IsRowsSelected reports no selection, or no selected row
    ''' has a ChannelID, in which case "not connected" has been shown. Otherwise it maps each
    ''' TerminalID to its ChannelID. Dic.Add throws ArgumentException if two selected rows share a
    ''' TerminalID, and the exception reaches the caller.
    ''' </summary>
    Private Function GetSelectedTerminal_OnlyOnline() As Dictionary(Of Integer, String)
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Return Nothing
        Dim Dic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
        SyncLock Terminal.TerminalTable
            For Each Row As DataGridViewRow In TerminalListControl.dgv1.SelectedRows
                If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                Dic.Add(Row.Cells("TerminalIDColumn").Value, Row.Cells("ChannelIDColumn").Value)
            Next
        End SyncLock
        If Dic.Count = 0 Then
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        Else
            Return Dic
        End If
    End Function
    ''' <summary>
    ''' Turns the online selection into one CommonRequest per terminal, in the dictionary's
    ''' enumeration order, and runs them in the Executor window. Exceptions, including those from
    ''' GetSelectedTerminal_OnlyOnline, are shown without a title or icon.
    ''' </summary>
    Public Sub ExecuteCommandForm(ByVal cmd As CommandType)
        Try
            Dim Dic As Dictionary(Of Integer, String) = GetSelectedTerminal_OnlyOnline()
            If IsNothing(Dic) Then Exit Sub
            Dim EaList As New List(Of ExecuteArgz)
            For Each KVP As KeyValuePair(Of Integer, String) In Dic
                Dim Req As New CommonRequest(KVP.Key, cmd)
                Dim Ea As New ExecuteArgz(KVP.Value, Req)
                EaList.Add(Ea)
            Next
            Dim Win As Form = Executor.CreateForm(EaList, Nothing, "")
            Win.ShowDialog()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Stricter than SendCommandOnWindow: any selected lift row, whatever the command, shows "not
    ''' supported" with its model name and exits with nothing sent, even if door rows were already
    ''' queued. The other rows follow the usual channel rule, and the batch runs in the Executor
    ''' window.
    ''' </summary>
    Public Sub ExecuteCommand(ByVal cmd As CommandType)
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        Try
            Dim EaList As New List(Of ExecuteArgz), Win As Form, Row As DataGridViewRow
            SyncLock Terminal.TerminalTable
                For i As Integer = TerminalListControl.dgv1.SelectedRows.Count - 1 To 0 Step -1
                    Row = TerminalListControl.dgv1.SelectedRows(i)
                    Dim t As TypeOfDevice = Row.Cells("TerminalTypeColumn").Value
                    Select Case t
                        Case TypeOfDevice.Lift
                            Dim para As String = Row.Cells("ModelNameColumn").Value.ToString
                            Message.Show(para & " " & Lang.GetString("Message_NoSupport"), Me.Text)
                            Exit Sub
                        Case Else

                            ' Offline door terminals are skipped silently. The "not connected"
                            ' message appears only when every selected row was skipped.
                            If String.IsNullOrEmpty(Row.Cells("ChannelIDColumn").Value) Then Continue For
                            Dim Req As New CommonRequest(Row.Cells("TerminalIDColumn").Value, cmd)
                            EaList.Add(New ExecuteArgz(Row.Cells("ChannelIDColumn").Value, Req))
                    End Select


                Next
            End SyncLock
            If EaList.Count = 0 Then
                MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Win = Executor.CreateForm(EaList, Nothing, "")
            Win.ShowDialog()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Pulls every visible caption from Lang by key. The constructor calls it once, and code
    ''' holding the form as an IForm can call it again to reapply the texts. btn_GetDateTime and
    ''' btn_GetTerminalDatetime share one key, matching their shared click handler.
    ''' </summary>
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ControlCenter_Title")
        lbl_Description_RunInfo.Text = Lang.GetString("Form_ControlCenter_Label_InstanceInformation")
        btn_RebootTerminal.Text = Lang.GetString("Form_ControlCenter_Button_RebootTerminal")
        btn_DateTime.Text = Lang.GetString("DateTime_DateTime")

        btn_EntryLog.Text = Lang.GetString("Form_ControlCenter_Item_EntryLog")
        btn_ToView.Text = Lang.GetString("Form_Button_View")
        btn_RemoteControl.Text = Lang.GetString("Form_ControlCenter_Item_RemoteControl")
        btn_MoreAction.Text = Lang.GetString("Form_Button_MoreAction")

        btn_SyncDateTime.Text = Lang.GetString("Form_ControlCenter_Button_SyncDatetime")
        btn_GetDateTime.Text = Lang.GetString("Form_ControlCenter_Button_GetTerminalDatetime")
        btn_AutoSyncDateTimeSetting.Text = Lang.GetString("Form_AutoSyncTerminalDateTimeSetting_Title")

        btn_GetAllNonRetreivedLogs.Text = Lang.GetString("Form_ControlCenter_Button_GetAllNonRetreivedLog")
        btn_GetRecord_All.Text = Lang.GetString("Form_ControlCenter_Button_GetAllEntryLog")
        btn_GetEntryLogAmount.Text = Lang.GetString("Form_ControlCenter_Button_GetEntryLogAmount")
        btn_ClearRecordsFromTerminal.Text = Lang.GetString("Form_ControlCenter_Button_ClearAllEntryLog")
        btn_AutoDownloadRecordSetting.Text = Lang.GetString("Form_ControlCenter_Button_AutoDownloadEntryLogConfigure")

        btn_FireAlarmStart.Text = Lang.GetString("Form_ControlCenter_Button_FireAlarmStart")
        btn_FireAlarmStop.Text = Lang.GetString("Form_ControlCenter_Button_FireAlarmStop")
        btn_AlarmStop.Text = Lang.GetString("Form_ControlCenter_Button_AlarmStop")
        btn_ForceOpenDoor_All.Text = Lang.GetString("Form_ControlCenter_Button_EmergencyStart")
        btn_ForceCloseDoor_ALl.Text = Lang.GetString("Form_ControlCenter_Button_EmergencyStop")
        btn_DoorBacktoNormalStatus_All.Text = Lang.GetString("Form_ControlCenter_Button_AllDoor_BackToNormalState")

        btn_GetTerminalInfo.Text = Lang.GetString("Form_ControlCenter_Button_TerminalInformation")
        btn_GetTerminalDatetime.Text = Lang.GetString("Form_ControlCenter_Button_GetTerminalDatetime")
        btn_SearchBF50BF20.Text = Lang.GetString("Form_ControlCenter_Button_SearchBF50BF20")
        btn_GetBF50BF20Status.Text = Lang.GetString("Form_ControlCenter_Button_GetBF50BF20Status")

        btn_Elevator.Text = Lang.GetString("Form_Elevator_Title")
        btn_Lift_SetFirstFloor.Text = Lang.GetString("Form_Elevator_Button_SetStartFloor")
        btn_Lift_RemoteCall.Text = Lang.GetString("Form_Elevator_Button_RemoteCall")
        btn_Lift_ClearSetting.Text = Lang.GetString("Form_Elevator_Button_ClearAllFloorInfo")
        btn_Lift_SetLiftUserType.Text = Lang.GetString("Form_Elevator_Button_SetUserType")


        btn_IPCameraConfig.Text = Lang.GetString("Form_ControlCenter_Button_IPCameraConfigure")
        btn_WebpassConfig.Text = Lang.GetString("Form_ControlCenter_Button_WebpassConfigure")
        btn_PasswordSetting.Text = Lang.GetString("Form_PasswordSetting_Title")

        TimeListViewColumn.Text = Lang.GetString("DateTime_Time")
        ActionListViewColumn.Text = Lang.GetString("Form_ControlCenter_Label_Command")
        DetailListViewColumn.Text = Lang.GetString("Form_ControlCenter_Label_Detail")

    End Sub

    ''' <summary>
    ''' Rights are applied by disabling controls, not by hiding them. Setting Enabled to False on
    ''' the form disables every child control.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        ' Without read access the whole form is disabled and the other rights are not checked.
        If Not Smc.Read Then Enabled = False : Exit Sub
        If Not Smc.WriteDatabase Then
        End If

        ' Without terminal rights the whole toolbar is disabled, so no command can be sent, but
        ' the live log keeps updating.
        If Not Smc.OperateTerminal Then
            ToolStrip1.Enabled = False
        End If
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub


End Class
