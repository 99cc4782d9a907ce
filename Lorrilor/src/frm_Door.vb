' Shows the door list from the database in a grid and keeps each row's status columns in step with
' live door state, and lets the user edit doors, open per-model entry settings and send relay lock
' commands. LoadData reads the table, fills its status columns from the shared
' Doors.doorCollection through ApplyAllDoorStatus, binds it and recolors the rows. The event
' handlers later rewrite the rows of that same bound DataTable in place. All of these writers take
' SyncLock Me, so a reload and a status event do not interleave. Subscriptions are made in Load
' and removed in FormClosing, and SetRight disables controls according to the user's rights.
Imports Defpub.Entity
Imports Lorrilor.Globals
Imports TaldaLia.Entity

Imports Pub

''' <summary>
''' Implementing Pub.IForm lets the hosting code call SetLang and SetRight on this form without
''' knowing its concrete type.
''' </summary>
Public Class frm_Door
    Implements Pub.IForm
    ''' <summary>
    ''' These three texts are looked up once, when the form instance is created, and the event
    ''' handlers reuse them; ApplyAllDoorStatus looks the same keys up again for each row.
    ''' </summary>
    Dim strOffLine As String = Pub.Lang.GetString("Form_Door_Status_OffLine")
    Dim strOnLine As String = Pub.Lang.GetString("Form_Door_Status_OnLine")
    Dim strNoResponse As String = Pub.Lang.GetString("Form_Door_Status_NoResponse")
    ''' <summary>
    ''' SetLang runs here, before Load, so captions and column headers are already localized when
    ''' the first LoadData binds the grid.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub

    ''' <summary>
    ''' The handlers are removed so these event sources stop calling LoadData or writing rows of a
    ''' closed form. frm_Door_Add's event is reached through the class name, so it is not tied to
    ''' any one instance.
    ''' </summary>
    Private Sub frm_Door_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler frm_Door_Add.OnRefreshEvent, AddressOf LoadData
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected
        RemoveHandler sckClient.Events.OnDoorStatusChanged, AddressOf HandleDoorStatusChanged
        RemoveHandler TaldaLia.Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleTerminalDisConnected
    End Sub

    Private Sub frm_Door_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid's columns are set up in advance, so automatic generation is turned off to keep
        ' binding a table from adding a column for each of its fields.
        DataGridView1.AutoGenerateColumns = False

        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)

        LoadData()

        ' Each RemoveHandler before its AddHandler keeps a single subscription per event even if
        ' Load runs again for this instance, so one status change is not applied twice.
        RemoveHandler frm_Door_Add.OnRefreshEvent, AddressOf LoadData
        AddHandler frm_Door_Add.OnRefreshEvent, AddressOf LoadData

        RemoveHandler sckClient.Events.OnDoorStatusChanged, AddressOf HandleDoorStatusChanged
        AddHandler sckClient.Events.OnDoorStatusChanged, AddressOf HandleDoorStatusChanged

        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected
        AddHandler sckClient.Events.OnServerDisconnected, AddressOf HandleServerDisconnected

        RemoveHandler TaldaLia.Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleTerminalDisConnected
        AddHandler TaldaLia.Service.ServiceModel.OnDisconnectedEvent, AddressOf HandleTerminalDisConnected
    End Sub

    Sub LoadData()
        Try

            ' DoEvents lets the status bar repaint the loading message before the database read
            ' blocks the UI thread.
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()

            Dim myTable As New DataTable
            ' Unbinding first means a status event that arrives during the reload finds DataSource
            ' Nothing and skips its row updates.
            DataGridView1.DataSource = Nothing

            myTable = DBStore.LoadDoor("")

            ' The status columns are filled before the table is bound, so the grid shows live
            ' state from its first paint.
            ApplyAllDoorStatus(myTable)
            DataGridView1.DataSource = myTable
            ' The grid has its rows only now, so they are colored again, under the lock the status
            ' handlers hold.
            SyncLock Me
                RefreshBackColor()
            End SyncLock
            ' RowCount, taken after binding, is the number of doors shown in the status bar.
            MyFunc.SetStatusBarOfMainForm(DataGridView1.RowCount, frmMain.StatusItemType.ItemCount)

        Catch ex As Exception
            ' Any failure while reading or binding is shown to the user, and the Finally still
            ' sets the status bar back to ready.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Status, DoorSensorStatus, SecurityStatus, BF50AliveStatus and DoorSensorID columns
    ''' of each row from Doors.doorCollection. A row is matched first by its TerminalID key and then
    ''' by a DoorNo equal to its DoorIndex. The locks are taken as Me and then the collection, and
    ''' other code that holds both should take them in the same order to avoid a deadlock.
    ''' </summary>
    Sub ApplyAllDoorStatus(ByVal myTable As DataTable)
        SyncLock Me
            SyncLock Doors.doorCollection
                For Each dr As DataRow In myTable.Rows
                    ' Example: for a row with TerminalID 4 and DoorIndex 2, only the list under
                    ' key 4 is searched. The first entry with TerminalID 4 and DoorNo 2 supplies
                    ' the values, and Exit For ignores any later duplicates.
                    Dim TerminalID As Integer = dr("TerminalID")
                    If Doors.doorCollection.ContainsKey(TerminalID) Then

                        For Each door As DoorStatus In Doors.doorCollection(TerminalID)
                            If door.TerminalID = TerminalID AndAlso door.DoorNo = dr("DoorIndex") Then
                                Select Case door.Alive
                                    ' An offline door has its detail columns cleared so stale
                                    ' sensor and security text is not shown. The emptied
                                    ' DoorSensorID also makes RefreshBackColor paint the row
                                    ' white.
                                    Case DoorStatus.AliveStatus.OFF_LINE
                                        dr("Status") = Lang.GetString("Form_Door_Status_OffLine")
                                        dr("DoorSensorStatus") = ""
                                        dr("SecurityStatus") = ""
                                        dr("BF50AliveStatus") = ""
                                        dr("DoorSensorID") = ""

                                    Case DoorStatus.AliveStatus.NO_ACTION, DoorStatus.AliveStatus.ON_LINE
                                        If door.Alive = DoorStatus.AliveStatus.NO_EVENT Then
                                            dr("Status") = Lang.GetString("Form_Door_Status_NoResponse")
                                        Else
                                            dr("Status") = Lang.GetString("Form_Door_Status_OnLine")
                                        End If

                                        ' DoorSensorID keeps the numeric sensor code beside its
                                        ' display text, and RefreshBackColor reads that code
                                        ' rather than the text to choose the row color.
                                        dr("DoorSensorStatus") = LorrilorDefine.GetDoorSensorStatusString(door.DoorSensorStatus)
                                        dr("SecurityStatus") = LorrilorDefine.GetSecurityStatusString(door.SecurityStatus)
                                        dr("BF50AliveStatus") = LorrilorDefine.GetBF50AliveStatusString(door.BF50AliveStatus)
                                        dr("DoorSensorID") = CInt(door.DoorSensorStatus)
                                End Select
                                Exit For
                            End If
                        Next
                    End If

                    ' A row whose Status is still empty at this point, for example because its
                    ' terminal or door has no entry in the collection, is shown as offline.
                    If String.IsNullOrEmpty(dr("Status")) Then
                        dr("Status") = Lang.GetString("Form_Door_Status_OffLine")
                    End If
                Next
            End SyncLock
            ' When this is reached from LoadData the grid has just been unbound, so this pass
            ' colors no rows there; LoadData colors the rows again after binding.
            RefreshBackColor()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Applies a batch of door status changes, keyed by terminal ID, to the rows already bound in
    ''' the grid. It writes the same columns as ApplyAllDoorStatus but uses the cached texts. The
    ''' rows of the bound DataTable are changed directly, so the grid shows the new values through
    ''' data binding. Nothing is written while no table is bound, such as during a reload.
    ''' </summary>
    Sub HandleDoorStatusChanged(ByVal Dic As Dictionary(Of Integer, System.Collections.Generic.List(Of DoorStatus)))
        SyncLock Me
            Dim dt As System.Data.DataTable = DataGridView1.DataSource
            If Not IsNothing(dt) Then
                For Each kvp As KeyValuePair(Of Integer, System.Collections.Generic.List(Of DoorStatus)) In Dic
                    ' For each terminal in the batch every row is scanned, and rows of other
                    ' terminals are skipped. Within that terminal's list, the first status whose
                    ' DoorNo equals the row's DoorIndex is used. Example: the batch {7: [door 1
                    ' offline]} clears the status columns only of the row with TerminalID 7 and
                    ' DoorIndex 1.
                    For r As Integer = dt.Rows.Count - 1 To 0 Step -1
                        Dim dr As DataRow = dt.Rows(r)
                        Dim TerminalNo As Integer = dr("TerminalID")
                        If TerminalNo <> kvp.Key Then Continue For
                        Dim lst As List(Of DoorStatus) = kvp.Value
                        For i As Integer = 0 To lst.Count - 1
                            If lst(i).DoorNo = dr("DoorIndex") Then
                                Select Case lst(i).Alive
                                    Case DoorStatus.AliveStatus.OFF_LINE
                                        dr("Status") = strOffLine
                                        dr("DoorSensorStatus") = ""
                                        dr("SecurityStatus") = ""
                                        dr("BF50AliveStatus") = ""
                                        dr("DoorSensorID") = ""
                                    Case DoorStatus.AliveStatus.NO_ACTION, DoorStatus.AliveStatus.ON_LINE
                                        If lst(i).Alive = DoorStatus.AliveStatus.NO_EVENT Then
                                            dr("Status") = strNoResponse
                                        Else
                                            dr("Status") = strOnLine
                                        End If
                                        dr("DoorSensorStatus") = LorrilorDefine.GetDoorSensorStatusString(lst(i).DoorSensorStatus)
                                        dr("SecurityStatus") = LorrilorDefine.GetSecurityStatusString(lst(i).SecurityStatus)
                                        dr("BF50AliveStatus") = LorrilorDefine.GetBF50AliveStatusString(lst(i).BF50AliveStatus)
                                        dr("DoorSensorID") = CInt(lst(i).DoorSensorStatus)
                                End Select
                                Exit For
                            End If
                        Next
                    Next
                Next
            End If
            ' Recoloring runs once after the whole batch and inside the lock, so the colors match
            ' the DoorSensorID values just written.
            RefreshBackColor()
        End SyncLock
    End Sub

    ''' <summary>
    ''' When the server connection is lost, every bound row is marked offline and its detail columns
    ''' are cleared. Exceptions are swallowed, so this handler raises no error to its caller. Exit
    ''' Sub inside the SyncLock still releases the lock.
    ''' </summary>
    Sub HandleServerDisconnected()
        Try
            SyncLock Me
                Dim dt As System.Data.DataTable = DataGridView1.DataSource
                If IsNothing(dt) Then Exit Sub

                For Each dr As System.Data.DataRow In dt.Rows
                    dr("Status") = strOffLine
                    dr("DoorSensorStatus") = ""
                    dr("SecurityStatus") = ""
                    dr("BF50AliveStatus") = ""
                    dr("DoorSensorID") = ""
                Next
            End SyncLock

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does the same reset as HandleServerDisconnected, but only for rows whose TerminalID equals
    ''' the disconnected terminal's, so rows of other terminals keep their state.
    ''' </summary>
    Sub HandleTerminalDisConnected(ByVal En As TaldaLia.Entity.TerminalEntity)
        Try
            SyncLock Me
                Dim dt As DataTable = DataGridView1.DataSource
                If IsNothing(dt) Then Exit Sub

                For Each dr As DataRow In dt.Rows
                    If dr("TerminalID") = En.TerminalID Then
                        dr("Status") = strOffLine
                        dr("DoorSensorStatus") = ""
                        dr("SecurityStatus") = ""
                        dr("BF50AliveStatus") = ""
                        dr("DoorSensorID") = ""
                    End If
                Next
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal, and UpdateDoorTable is called once it closes. This handler does not
    ''' reload the grid itself; LoadData runs only if frm_Door_Add raises OnRefreshEvent, which Load
    ''' subscribed it to.
    ''' </summary>
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New frm_Door_Add
        frm.IsAdd = True
        frm.ShowDialog()
        LorrilorEventCenter.UpdateDoorTable()
    End Sub

    ''' <summary>
    ''' Only the first selected row is edited, and its cell values are copied into the dialog's
    ''' controls before the dialog is shown.
    ''' </summary>
    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try

            Dim frm As New frm_Door_Add
            frm.IsAdd = False
            Dim dgvRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            frm.txt_DoorID.Text = dgvRow.Cells("DoorID").Value
            frm.txt_Name.Text = dgvRow.Cells("NameColumn").Value
            frm.txt_Note.Text = Convert.ToString(dgvRow.Cells("Note").Value)
            frm.chk_IsTA.Checked = dgvRow.Cells("IsTA").Value
            Try
                ' DoorIndex counts from one and the combo index from zero, so DoorIndex 2 selects
                ' item 1. Failures in this inner block are swallowed, so the dialog still opens
                ' with whatever fields were already set.
                frm.cbo_DoorIndex.SelectedIndex = dgvRow.Cells("DoorIndex").Value - 1
                Dim TerminalID As String = dgvRow.Cells("TerminalID").Value
                For i As Integer = 0 To frm.cbo_Terminal.Items.Count - 1
                    Dim t As String = frm.cbo_Terminal.Items(i).ToString
                    ' Each terminal item is expected to begin with its ID in brackets. For "[12]
                    ' Gate", IndexOf("]") is 3 and Substring(1, 2) gives "12". An item without "]"
                    ' makes Substring throw, and the enclosing Try swallows it and ends the
                    ' search.
                    If t.Substring(1, t.IndexOf("]") - 1) = TerminalID Then
                        frm.cbo_Terminal.SelectedIndex = i
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
            frm.ShowDialog()
            LorrilorEventCenter.UpdateDoorTable()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-click follows the Modify button's enabled state, so the write restriction in
        ' SetRight also blocks editing by double-click.
        If btn_Modify.Enabled Then btn_Modify_Click(sender, e)
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        ' Nothing is deleted unless the user answers Yes.
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        ' All selected rows are deleted in one call, by DoorID. The grid is then reloaded from the
        ' database before UpdateDoorTable is called.
        Dim lst As New List(Of Integer)
        For Each dgvr As System.Windows.Forms.DataGridViewRow In DataGridView1.SelectedRows
            lst.Add(dgvr.Cells("DoorID").Value)
        Next
        Try
            DBStore.DeleteDoor(lst)
            LoadData()
            LorrilorEventCenter.UpdateDoorTable()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Only the first selected row is used. Nothing opens unless Terminal.IsAlive reports that
    ''' row's terminal as connected; otherwise the user is told it is not connected.
    ''' </summary>
    Private Sub btn_DoorEntrySetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DoorEntrySetting.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Dim dgvr As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim TerminalID As Integer = dgvr.Cells("TerminalID").Value
        If Not Terminal.IsAlive(TerminalID) Then
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Dim tp As LorrilorDefine.ModelType = Terminal.GetModelType(TerminalID)
            ' The terminal's model type picks which settings dialog opens. BF830W, BF630W and
            ' BioSense share one dialog, which also receives the type, and any model not listed
            ' falls through to frm_Door_EntrySettingBF.
            Select Case tp
                Case LorrilorDefine.ModelType.DORTAVO
                    Dim frm As New frm_Door_EntrySetting(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.WebPass
                    Dim frm As New frm_Door_EntrySettingWebpass(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.DortavoS3
                    Dim frm As New frm_Door_EntrySettingS3(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.BF830W, LorrilorDefine.ModelType.BF630W, LorrilorDefine.ModelType.BioSense
                    Dim frm As New frm_Door_EntrySettingB(TerminalID, dgvr.Cells("DoorIndex").Value, tp) 'tp就是本机类型
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.BF670W
                    Dim frm As New frm_Door_EntrySettingBF670W(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.BiosenseAC
                    Dim frm As New frm_Door_EntrySettingAC(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.DortavoD
                    Dim frm As New frm_Door_EntrySettingD(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.BiosenseCOMBO
                    Dim frm As New frm_Door_EntrySettingBiosenseCOMBO(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case LorrilorDefine.ModelType.BiosenseT
                    Dim frm As New frm_Door_EntrySettingBiosenseT(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
                Case Else
                    Dim frm As New frm_Door_EntrySettingBF(TerminalID, dgvr.Cells("DoorIndex").Value)
                    frm.ShowDialog()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Passes straight through to Terminal.GetChannelID. ChannelID is filled by reference, and the
    ''' Boolean is that call's result.
    ''' </summary>
    Function GetChannelID(ByRef ChannelID As String, ByVal TerminalID As Integer) As Boolean
        If Not Terminal.GetChannelID(ChannelID, TerminalID) Then Return False
        Return True
    End Function

    Private Sub btn_OpenDoor_Normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OpenDoor_Normal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try

            Dim DoorNames As New List(Of String)
            Dim TerminalIDs As New List(Of Integer)
            Dim DoorIndexs As New List(Of Integer)

            ' The three lists are filled in the same row order, so index i in each refers to the
            ' same door. The name column's header text is passed along as the label for the names.
            For Each dgvr As DataGridViewRow In DataGridView1.SelectedRows
                TerminalIDs.Add(dgvr.Cells("TerminalID").Value)
                DoorIndexs.Add(dgvr.Cells("DoorIndex").Value)
                DoorNames.Add(dgvr.Cells("NameColumn").Value)
            Next
            RemoteControlClass.NormalOpenDoor(TerminalIDs, DoorIndexs, DoorNames, DataGridView1.Columns("NameColumn").HeaderText)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btn_CloseDoor_Force_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CloseDoor_Force.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.SingleDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceClose)
    End Sub

    Private Sub btn_Door_BackToNormalStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Door_BackToNormalStatus.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.SingleDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.Normal)
    End Sub

    Private Sub btn_OpenDoor_Force_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OpenDoor_Force.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.SingleDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceOpen)
    End Sub

    Private Sub btn_OpenDoor_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OpenDoor_All.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.AllDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceOpen)
    End Sub

    Private Sub btn_CloseDoor_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CloseDoor_All.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.AllDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.ForceClose)
    End Sub

    Private Sub btn_Door_BackNormalStatus_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Door_BackNormalStatus_All.Click
        RemoteControl(RemoteControlClass.RelayControlDoorType.AllDoor, TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState.Normal)
    End Sub

    ''' <summary>
    ''' Shared path for the six lock buttons. SingleDoor needs a selection and sends each selected
    ''' door's terminal ID, door index and name as parallel lists; AllDoor ignores the selection.
    ''' </summary>
    Sub RemoteControl(ByVal RowType As RemoteControlClass.RelayControlDoorType, ByVal ActionType As TaldaLia.Request.RelayRemoteControlForDoorLockRequest.LockState)
        If RowType = RemoteControlClass.RelayControlDoorType.SingleDoor Then
            If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        End If

        Dim DoorNames As New List(Of String)
        Try
            ' For AllDoor each terminal is sent once, so rows with TerminalIDs 3, 3, 7 give the
            ' list [3, 7]. No door lists are passed, and Exit Sub skips the single-door path.
            If RowType = RemoteControlClass.RelayControlDoorType.AllDoor Then
                Dim lst As New List(Of Integer)
                For Each dgvr As DataGridViewRow In DataGridView1.Rows
                    If Not lst.Contains(dgvr.Cells("TerminalID").Value) Then lst.Add(dgvr.Cells("TerminalID").Value)
                Next
                RemoteControlClass.RelayControlDoor(lst, ActionType, RemoteControlClass.RelayControlDoorType.AllDoor, Nothing, Nothing, "")
                Exit Sub
            End If

            Dim lstTerminalIDs2 As New List(Of Integer)
            Dim lstDoorIndexs As New List(Of Integer)
            For Each dgvr As DataGridViewRow In DataGridView1.SelectedRows
                lstTerminalIDs2.Add(dgvr.Cells("TerminalID").Value)
                lstDoorIndexs.Add(dgvr.Cells("DoorIndex").Value)
                DoorNames.Add(dgvr.Cells("NameColumn").Value)
            Next
            RemoteControlClass.RelayControlDoor(lstTerminalIDs2, ActionType, RemoteControlClass.RelayControlDoorType.SingleDoor, lstDoorIndexs, DoorNames, DataGridView1.Columns("NameColumn").HeaderText)

        Catch ex As Exception
            ' A failure on either path is shown as an information message and is not rethrown.
            MyBox.Show((ex.Message), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Paints a row red when its DoorSensorID holds a sensor code from 3 to 8, and white otherwise,
    ''' including rows whose code was cleared. The comparison is late-bound, so an integer 5
    ''' compared with "5" is equal, and the numeric codes written by the status methods match these
    ''' strings. Every caller here holds SyncLock Me, so rows are not rewritten while they are being
    ''' colored.
    ''' </summary>
    Sub RefreshBackColor()
        Try
            For r As Integer = DataGridView1.RowCount - 1 To 0 Step -1
                Dim dgvr As DataGridViewRow = DataGridView1.Rows(r)
                Dim val As Object = dgvr.Cells("DoorSensorID").Value
                If (val = "3" OrElse val = "4" _
                OrElse val = "5" OrElse val = "6" _
                OrElse val = "7" OrElse val = "8") Then
                    dgvr.DefaultCellStyle.BackColor = Color.Red
                Else
                    dgvr.DefaultCellStyle.BackColor = Color.White
                End If
            Next
        Catch ex As Exception
            ' A failure stops coloring the remaining rows and is shown in a message box.
            MyBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the localized captions for the form, the toolbar buttons and the grid's column headers.
    ''' NameColumn's header is later passed to the remote-control calls as the label for door names.
    ''' </summary>
    Sub SetLang() Implements Pub.IForm.SetLang
        Text = Pub.Lang.GetString("Form_Door_Title")
        btn_Add.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Pub.Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Pub.Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Pub.Lang.GetString("Form_Button_Refresh")
        btn_DoorEntrySetting.Text = Pub.Lang.GetString("Form_Door_DoorConfigure")

        btn_RemoteControl.Text = Pub.Lang.GetString("Form_Door_RemoteControl")
        btn_OpenDoor_Normal.Text = Pub.Lang.GetString("Form_Door_OpenDoor_Normal")
        btn_OpenDoor_Force.Text = Pub.Lang.GetString("Form_Door_OpenDoor_Force")
        btn_OpenDoor_All.Text = Pub.Lang.GetString("Form_Door_OpenAllDoor_Force")
        btn_CloseDoor_All.Text = Pub.Lang.GetString("Form_Door_CloseAllDoor_Force")
        btn_CloseDoor_Force.Text = Pub.Lang.GetString("Form_Door_CloseDoor_Force")
        btn_Door_BackToNormalStatus.Text = Pub.Lang.GetString("Form_Door_ToNormalState")
        btn_Door_BackNormalStatus_All.Text = Pub.Lang.GetString("Form_Door_ToNormalState_All")

        Status.HeaderText = Pub.Lang.GetString("Form_Door_Status")
        DoorID.HeaderText = Pub.Lang.GetString("Form_Door_DoorID")
        NameColumn.HeaderText = Pub.Lang.GetString("Form_Door_DoorName")
        TerminalID.HeaderText = Pub.Lang.GetString("Form_Door_WithTerminal")
        DoorIndex.HeaderText = Pub.Lang.GetString("Form_Door_DoorIndex")
        DoorSensorStatus.HeaderText = Pub.Lang.GetString("Form_Door_DoorSensorStatus")
        DoorManagementStatus.HeaderText = Pub.Lang.GetString("Form_Door_DoorManagementStatus")
        BF50Status.HeaderText = Pub.Lang.GetString("Form_Door_BF50Status")
        Note.HeaderText = Pub.Lang.GetString("Form_Door_Note")
        IsTA.HeaderText = Pub.Lang.GetString("Form_Door_For_TimeAttendance")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled and no other right is checked. WriteDatabase
    ''' controls add, modify and delete, and through Modify's state also double-click editing.
    ''' OperateTerminal controls the entry settings button and btn_RemoteControl.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
            btn_DoorEntrySetting.Enabled = False
            btn_RemoteControl.Enabled = False


        End If
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub
End Class
