' Collects card numbers into a grid and then registers each one as a new person record. Capture is
' started and stopped by buttons, and cards come from one of two sources. The MR303U source polls
' Mifare.Current on a timer. The Terminal source takes realtime door-log events from EventCenter,
' filtered by the chosen terminal and door. Both sources feed AddCardNo, which keeps each card
' number once in CardTbl. Save stops capture, writes one person per row through DBStore, notes
' each outcome in the row, then raises the shared OnRefresh event.
Imports Pub
Imports System.Data
Imports Lorrilor.LorrilorDefine

Public Class frm_Person_FastReg
    ''' <summary>
    ''' The member order matches the item order in cmbDevice (0 = MR303U, 1 = Terminal), so
    ''' SelectedIndex is assigned straight to this type elsewhere.
    ''' </summary>
    Enum Devices
        MR303U
        Terminal
    End Enum

    Dim CurrentDevice As Devices = Devices.MR303U
    ''' <summary>
    ''' Backing table for the grid with two string columns, CardNo and Note; new cards are inserted
    ''' at row 0.
    ''' </summary>
    Dim CardTbl As DataTable = Nothing
    ''' <summary>
    ''' Taken by OnRealtime's loop and by row deletion, so adding and removing rows do not
    ''' interleave.
    ''' </summary>
    Dim LockObj As Object = New Object()
    Dim sTotal As String = Lang.GetString("Form_Main_Label_Total")
    Dim CurrentTid As Integer = 0
    Dim CurrentDoorIndex As Integer = 0
    Dim Msg As String = String.Empty
    Public Delegate Sub OnRefreshEventHandler()
    ''' <summary>
    ''' Shared event, so a subscriber hears saves from any instance of this form; it is raised after
    ''' every save pass, whether or not rows failed.
    ''' </summary>
    Public Shared Event OnRefresh As OnRefreshEventHandler

    Public Sub New()
        MyBase.New()

        '此调用是设计器所必需的。
        InitializeComponent()
        ' Runs in the constructor before Load binds CardTbl, so the CardNo and Note grid columns
        ' it renames must already exist on the grid by then.
        SetLang()

        '在 InitializeComponent() 调用之后添加任何初始化。
        Formator.SetCommonBackColor(Me)

        btnStop.Enabled = False
        lblDes.Text = String.Empty
    End Sub

    Private Sub frm_Person_FastReg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing goes through the stop path so the realtime handler is detached and the polling
        ' timer is disabled before the form is gone.
        btnStop_Click(sender, e)
    End Sub

    Private Sub frm_Person_FastReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ini()
    End Sub

    Public Sub ini()
        CardTbl = New DataTable
        Dim ColList() As String = New String() {"CardNo", "Note"}
        For Each col As String In ColList
            Dim dc As New DataColumn
            dc.ColumnName = col
            dc.DataType = GetType(String)
            CardTbl.Columns.Add(dc)
        Next
        DataGridView1.DataSource = CardTbl

        With cmbDevice
            .Items.Clear()
            .Items.Add("MR303U")
            .Items.Add(Lang.GetString("Form_Terminal_Title"))
            .SelectedIndex = 0
            ' Index 0 maps to Devices.MR303U, so capture defaults to the polled reader.
            CurrentDevice = .SelectedIndex
        End With

        ' A copy is bound so the combo does not share rows with the source table.
        Dim dtmp As DataTable = Terminal.Copy

        With cmbTerminal
            .DisplayMember = "Name"
            .ValueMember = "TerminalID"
            ' DisplayMember and ValueMember are set before DataSource; binding selects the first
            ' terminal, which fires cmbTerminal_SelectedIndexChanged and fills cmbDoor.
            .DataSource = dtmp
        End With

        With cmbDoor
            .DisplayMember = "Name"
            .ValueMember = "DoorIndex"
        End With
    End Sub
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_FastRegUser")
        With DataGridView1
            .Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
            .Columns("Note").HeaderText = Lang.GetString("Form_Person_Note")
        End With

        btnStart.Text = Lang.GetString("Form_Button_Start")
        btnStop.Text = Lang.GetString("Form_Button_Stop")
        btnSave.Text = Lang.GetString("Form_Button_Save")
        btnCancel.Text = Lang.GetString("Form_Button_Cancel")
        btnDelete.Text = Lang.GetString("Form_Button_Delete")

        lblFrom.Text = Lang.GetString("Form_Label_SelectDevice")

        lblTerminal.Text = Lang.GetString("Form_Terminal_Title")
        lblDoor.Text = Lang.GetString("Form_Door_Title")
    End Sub
    Public Sub UpdateTotal()
        lblTotal.Text = sTotal & DataGridView1.Rows.Count.ToString
    End Sub
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            CurrentDevice = cmbDevice.SelectedIndex
            Select Case CurrentDevice
                Case Devices.Terminal
                    ' These SelectedValue objects are converted to Integer; they fix the terminal
                    ' and door filters for the whole capture run.
                    CurrentTid = cmbTerminal.SelectedValue
                    CurrentDoorIndex = cmbDoor.SelectedValue
                    ' The handler is removed before being added so that pressing Start again never
                    ' subscribes OnRealtime twice.
                    RemoveHandler EventCenter.OnRealtimeTransaction, AddressOf OnRealtime
                    AddHandler EventCenter.OnRealtimeTransaction, AddressOf OnRealtime
                Case Devices.MR303U
                    Timer_303U.Enabled = True
            End Select

            btnStart.Enabled = False
            btnStop.Enabled = True
            pnlFrom.Enabled = False
            pnlTerminal.Enabled = False

        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Select Case CurrentDevice
            Case Devices.Terminal
                RemoveHandler EventCenter.OnRealtimeTransaction, AddressOf OnRealtime
            Case Devices.MR303U
                Timer_303U.Enabled = False
        End Select

        btnStart.Enabled = True
        btnStop.Enabled = False
        pnlFrom.Enabled = True
        pnlTerminal.Enabled = True
    End Sub

    Private Sub cmbDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDevice.SelectedIndexChanged
        Select Case cmbDevice.SelectedIndex
            Case Devices.MR303U
                pnlTerminal.Visible = False
            Case Devices.Terminal
                pnlTerminal.Visible = True
        End Select
        CurrentDevice = cmbDevice.SelectedIndex
    End Sub

    Private Sub cmbTerminal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTerminal.SelectedIndexChanged
        Dim cd As String = String.Empty
        ' With no terminal selected, the appended condition can never be true, so LoadDoor returns
        ' no doors and only the "Any" row below remains.
        If cmbTerminal.SelectedIndex = -1 Then
            cd = " AND 1=2"
        Else
            Dim TID As Integer = CInt(cmbTerminal.SelectedValue)
            cd = " AND Door.TerminalID=" & TID.ToString
        End If
        Dim dt As DataTable = DBStore.LoadDoor(cd)
        Dim dr As DataRow = dt.NewRow
        With dr
            ' DoorIndex 0 is the "Any" entry; OnRealtime treats a CurrentDoorIndex of 0 as no door
            ' filter.
            .Item("DoorIndex") = 0
            .Item("Name") = Lang.GetString("Form_lbl_Any")
        End With
        dt.Rows.InsertAt(dr, 0)
        cmbDoor.DataSource = dt
    End Sub

    ''' <summary>
    ''' May be called off the UI thread. It returns early if the form has no handle or the event is
    ''' from another terminal, then re-posts itself to the UI thread with BeginInvoke. On the UI
    ''' thread it adds each entry's card number if the door matches and EventAlarmCodeInt32 is 7.
    ''' Every exception is discarded.
    ''' </summary>
    Private Sub OnRealtime(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Not Me.IsHandleCreated Then Return
            If Ea.TerminalID <> CurrentTid Then Return

            If InvokeRequired Then
                BeginInvoke(New HandleExecuteArgz(AddressOf OnRealtime), New Object() {Ea})
            Else
                SyncLock LockObj
                    Dim CardNo As String = String.Empty

                    For Each e As TaldaLia.Entity.DoorLogEntity In Ea.EntityList
                        If CurrentDoorIndex > 0 Then
                            If e.DoorNo <> CurrentDoorIndex Then Continue For
                        End If
                        CardNo = e.CardNo
                        If String.IsNullOrEmpty(CardNo) Then Continue For

                        Dim EventCode As Integer = e.EventAlarmCodeInt32
                        If EventCode = 7 Then
                            AddCardNo(CardNo)
                        Else
                            Continue For
                        End If
                    Next
                End SyncLock
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Scans the grid for an equal CardNo; a duplicate only moves the current cell to that row's
    ''' Note cell, so a card read several times appears once. A new card goes to the top. Setting
    ''' CurrentCell fires CurrentCellChanged, which refreshes the total and the Save button.
    ''' </summary>
    Public Sub AddCardNo(ByVal CardNo As String)
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("CardNo").Value = CardNo Then
                DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(1)
                Return
            End If
        Next
        Dim dr As DataRow = CardTbl.NewRow
        With dr
            .Item("CardNo") = CardNo
            .Item("Note") = String.Empty
        End With
        CardTbl.Rows.InsertAt(dr, 0)
        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(1)

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Capture is stopped first because DoEvents below would otherwise let timer ticks or
        ' queued realtime calls insert rows at index 0 and shift the indexes being walked.
        btnStop_Click(sender, e)
        Try
            lblDes.Text = String.Empty

            Dim nError As Integer = 0
            ' This local hides the Msg field that the reader call in Timer_303U_Tick writes to.
            Dim Msg As String = Lang.GetString("Form_Person_Tip_Success")
            ' Rows are walked from the last to the first. Each outcome goes into that row's Note,
            ' and rows are not removed here.
            For Rowindex As Integer = CardTbl.Rows.Count - 1 To 0 Step -1

                Dim dr As DataRow = CardTbl.Rows(Rowindex)
                Try
                    Dim p As New DBData.PersonEntity
                    With p
                        .CardNo = dr("CardNo")
                    End With
                    If DBStore.IsExistPersonCardNoInUse(p) Then
                        dr("Note") = Lang.GetString("Message_CardNo_InUsing")
                        nError += 1
                        Continue For
                    End If
                    With p
                        ' EmployeeID defaults to the new UserID. If that employee ID is already
                        ' taken, the card number is used instead.
                        .UserID = DBStore.LoadUserIDStatusAvailable
                        .EmployeeID = .UserID
                        If DBStore.IsExistPersonEmployeeID(p) Then
                            .EmployeeID = .CardNo
                        End If
                        .UserType = TaldaLia.Define.UserType.NormalUser
                        .Group01 = 1
                        .Group02 = 0
                        .Group03 = 0
                        .Group04 = 0
                        .BypassTimeZoneLevel = TaldaLia.Define.BypassTimeZoneLevel.Level1
                        .WorkStatus = "1"
                        .UserEnabled = True
                    End With
                    DBStore.AddPerson(p)
                    dr("Note") = Msg
                Catch ex As Exception
                    nError += 1
                    dr("Note") = ex.Message
                End Try

                Windows.Forms.Application.DoEvents()
            Next

            If nError = 0 Then
                lblDes.Text = Lang.GetString("Form_ExecuteCommand_ExecuteStatus_AllSuccess")
            Else
                ' The success count is the grid row count minus failures; for example, 5 rows with
                ' 2 failures reports success 3 and failure 2.
                lblDes.Text = Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success") & ":" & Me.DataGridView1.Rows.Count - nError & _
                    Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Failure") & ":" & nError
            End If
            RaiseEvent OnRefresh()
            Message.Show(lblDes.Text)

            ' The form closes with OK only when every row succeeded; otherwise it stays open with
            ' each row's Note showing why.
            If nError = 0 Then
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try

    End Sub

    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        If DataGridView1.SelectedRows.Count = 0 Then
            Return
        Else
            Try
                Dim CardNo As String = DataGridView1.SelectedRows(0).Cells("CardNo").Value

                Dim p As New DBData.PersonEntity
                With p
                    .CardNo = CardNo
                End With
                ' An in-use card only gets a Note; otherwise the card number is prefilled in
                ' frm_Person_Add, and the row is dropped from the grid (and so from CardTbl) when
                ' that dialog returns OK.
                If DBStore.IsExistPersonCardNoInUse(p) Then
                    DataGridView1.SelectedRows(0).Cells("Note").Value = Lang.GetString("Message_CardNo_InUsing")
                    Return
                End If
                Dim frm As New frm_Person_Add
                With frm
                    .IsAdd = True
                    .CloseAfterSave = True
                    .txt_CardNo.Text = CardNo
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        DataGridView1.Rows.Remove(DataGridView1.SelectedRows(0))
                    End If
                End With
            Catch ex As Exception
                Message.Show(ex.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Also handles CurrentCellChanged, so Save is enabled only while rows exist, and the total
    ''' follows every add or delete.
    ''' </summary>
    Private Sub DataGridView1_DataBindingComplete(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.DataBindingComplete, DataGridView1.CurrentCellChanged
        If DataGridView1.Rows.Count = 0 Then
            btnSave.Enabled = False
        Else
            btnSave.Enabled = True
        End If
        UpdateTotal()
    End Sub

    Private Sub btnDelete_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnDelete.LinkClicked
        Try
            If Not Verify.IsRowsSelected(DataGridView1) Then Return
            SyncLock LockObj
                ' Removal goes from the last selected row to the first, because SelectedRows
                ' shrinks as each row is removed.
                For l As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                    DataGridView1.Rows.Remove(DataGridView1.SelectedRows(l))
                Next
            End SyncLock
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub Timer_303U_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_303U.Tick
        Try
            Dim CardNo As String = String.Empty
            ' Polls the reader once per tick. ReadCardNo fills CardNo when it returns True and
            ' writes its message into the Msg field. A card left on the reader over many ticks is
            ' still added once, because AddCardNo skips duplicates. Exceptions are discarded, so
            ' one failed read leaves the timer running.
            If Mifare.Current.ReadCardNo(Msg, CardNo) Then
                AddCardNo(CardNo)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
