' Manages time zone records shown in a list grid. It loads them from DBStore, opens
' frm_TimeZone_Add to add or edit them, deletes them, and sends them to or removes them from
' terminals picked in frm_ChooseTerminal, using forms built by Executor. Each record carries a
' ZoneData byte array, which the detail pane decodes into a 16-slot by 8-day grid of time set
' labels using a lookup loaded once from DBStore. Load subscribes LoadData to
' frm_TimeZone_Add.OnRefreshEvent, and FormClosing unsubscribes it. Rows flagged IsFixed are not
' edited, deleted, uploaded or decoded here.
Imports Pub
Imports TaldaLia.Service
Imports TaldaLia.Define
Public Class frm_TimeZone
    Implements Pub.IForm
#Region "Member"
    ''' <summary>
    ''' Built on first use by InitialzeDetailTable with one TimeSetNo column, eight day columns and
    ''' 16 rows. It is then reused for every selection, and LoadTimeZoneDetail overwrites its cells
    ''' in place.
    ''' </summary>
    Private TimeZoneDetailTable As DataTable
    'Key is TimeSetID,Value is TimeSetName<StartTime-EndTime>
    Private TimeSetList As Dictionary(Of Integer, String)
#End Region

#Region "Initialize Form"
    Public Sub New()
        InitializeComponent()
        ' Grid and toolbar formatting runs before SetLang so that the localized header texts are
        ' applied to the already formatted columns.
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        Formator.FormatDatagridview(dgv_Detail)
        Me.SetLang()
    End Sub

    Private Sub frm_TimeZone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Undoes the AddHandler in Load, so a closed form no longer gets its LoadData called by
        ' later refresh events.
        RemoveHandler frm_TimeZone_Add.OnRefreshEvent, AddressOf Me.LoadData
        MyFunc.SetStatusBarOfMainForm("False", frmMain.StatusItemType.ItemCountVisible)
    End Sub

    Private Sub frm_TimeZone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets an add or edit dialog trigger a reload of this grid; it is paired with the
        ' RemoveHandler in FormClosing.
        AddHandler frm_TimeZone_Add.OnRefreshEvent, AddressOf Me.LoadData
        spl_main.Dock = DockStyle.Fill
        ' The detail pane starts hidden and is only filled once btn_ShowDetail expands it.
        spl_main.Panel2Collapsed = True
        dgv_Detail.AutoGenerateColumns = False
        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        DataGridView1.AutoGenerateColumns = False
        Me.LoadData()
    End Sub
#End Region

#Region "Btn_Add Function"
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim add As New frm_TimeZone_Add
        add.IsAdd = True
        add.ShowDialog()
    End Sub

#End Region

#Region "Load Data and Btn_Modify Function"
    ''' <summary>
    ''' Reloads every time zone, because the empty string is passed as the filter. The status bar
    ''' shows loading, then ready, then the grid's row count; the Finally block updates it even when
    ''' the load fails.
    ''' </summary>
    Public Sub LoadData()
        ' The grid is cleared first, so a failed load leaves an empty grid rather than stale rows.
        DataGridView1.DataSource = Nothing
        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            ' Lets the status bar repaint the loading text before the database call blocks the UI
            ' thread.
            Application.DoEvents()
            DataGridView1.DataSource = DBStore.LoadTimeZone("")
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
            MyFunc.SetStatusBarOfMainForm(CStr(DataGridView1.RowCount), frmMain.StatusItemType.ItemCount)
        End Try
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        ' Only the first selected row is edited, even when several rows are selected.
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Dim selectedRow As DataGridViewRow = DataGridView1.SelectedRows(0)

        ' System-defined zones are refused here; the same IsFixed check guards delete, upload and
        ' the detail view.
        If selectedRow.Cells("IsFixed").Value Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotEditable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Try
                Dim add As New frm_TimeZone_Add
                add.IsAdd = False
                add.txt_Name.Text = selectedRow.Cells("NameColumn").Value
                ' Convert.ToString turns a DBNull note into an empty string instead of throwing.
                add.txt_Note.Text = Convert.ToString(selectedRow.Cells("Note").Value)
                add.txt_TimeZoneID.Text = selectedRow.Cells("TimeZoneID").Value
                ' The raw ZoneData array is passed to the dialog so that it can edit the existing
                ' day and slot assignments.
                add.ZoneData = selectedRow.Cells("ZoneData").Value
                add.ShowDialog()
            Catch ex As Exception
                MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Without write permission SetRight disables btn_Modify, and this check makes double-click
        ' editing obey the same rule.
        If Not btn_Modify.Enabled Then Exit Sub
        btn_Modify_Click(sender, e)
    End Sub
#End Region

#Region "Btn_Delete Function"
    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        Me.LoadData()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            Dim IDList As New List(Of Integer)
            ' Fixed rows are dropped without notice, so a selection made only of fixed rows does
            ' nothing after the confirmation.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                If Not row.Cells("IsFixed").Value Then
                    IDList.Add(row.Cells("TimeZoneID").Value)
                End If
            Next
            ' Skips both the database call and the reload when nothing deletable was selected.
            If IDList.Count > 0 Then
                DBStore.DeleteTimeZone(IDList)
                Me.LoadData()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Btn_Upload Function"
    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub

        ' Builds one packet per non-fixed row: byte 0 holds the TimeZoneID and bytes 1 to 128 hold
        ' the first 128 bytes of ZoneData.
        Dim ZoneDataList As New List(Of Byte())
        Dim zoneData As Byte()
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            If row.Cells("IsFixed").Value Then Continue For
            Dim ZoneDataOfByteArr As Byte() = row.Cells("ZoneData").Value
            ' The upper bound is 128, so the array has 129 elements, indices 0 to 128.
            zoneData = New Byte(128) {}
            zoneData(0) = row.Cells("TimeZoneID").Value
            For i As Integer = 0 To 127
                zoneData(i + 1) = ZoneDataOfByteArr(i)
            Next
            ZoneDataList.Add(zoneData)
        Next
        ' Reached when every selected row was fixed, so the terminal chooser is never shown for
        ' them.
        If ZoneDataList.Count <= 0 Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotUploadable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ZoneDataList = Nothing
            Exit Sub
        End If


        Dim Choose As New frm_ChooseTerminal
        If Choose.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim terminalDic As Dictionary(Of Integer, String) = Choose.SelectedTerminalList
            Dim ArgList As New List(Of ExecuteArgz)
            For Each terminal As KeyValuePair(Of Integer, String) In terminalDic
                ' Every chosen terminal gets the same packet list, so two terminals and three
                ' zones give two requests carrying three packets each.
                Dim request As New TaldaLia.Request.AddTimeZoneRequest(terminal.Key, ZoneDataList)
                Dim arg As New ExecuteArgz(terminal.Value, request)
                ArgList.Add(arg)
            Next
            Dim myForm As Form = Executor.CreateForm(ArgList, Nothing, "")
            myForm.ShowDialog()
        End If
    End Sub
#End Region

#Region "Btn_Download Function"
    ''' <summary>
    ''' Although the name says download, this handles btn_ShowDetail: it toggles the detail pane and
    ''' fills it only when the pane becomes visible.
    ''' </summary>
    Private Sub btn_DownLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ShowDetail.Click
        spl_main.Panel2Collapsed = Not spl_main.Panel2Collapsed
        If Not spl_main.Panel2Collapsed Then LoadTimeZoneDetail()
    End Sub

    ''' <summary>
    ''' Builds the TimeSetID-to-label lookup and the 16 by 9 detail table, each only once; a second
    ''' call does nothing.
    ''' </summary>
    Public Sub InitialzeDetailTable()
        If TimeSetList Is Nothing Then
            TimeSetList = New Dictionary(Of Integer, String)
            Dim tmpTs As New DataTable
            tmpTs = DBStore.LoadTimeSet("")
            For Each row As DataRow In tmpTs.Rows
                Dim TimeSetID As Integer = CInt(row("TimeSetID"))
                Dim startTime As DateTime = CDate(row("StartTime"))
                Dim endTime As DateTime = CDate(row("EndTime"))
                ' The short time is left-padded with zeros to five characters. Under a culture
                ' whose short time is H:mm, ID 3 running 8:00 to 17:30 gives "[3]:08:00-17:30".
                TimeSetList.Add(TimeSetID, "[" & TimeSetID & "]:" & startTime.ToString("t").PadLeft(5, "0"c) & "-" & endTime.ToString("t").PadLeft(5, "0"c))
            Next
        End If
        If Not TimeZoneDetailTable Is Nothing Then Exit Sub
        TimeZoneDetailTable = New DataTable
        Dim col As DataColumn
        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "TimeSetNo"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Monday"
        ' This default text fills any day column that LoadTimeZoneDetail has not yet written.
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Tuesday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Wednesday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Thursday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Friday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Saturday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Sunday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)

        col = New DataColumn
        col.DataType = GetType(String)
        col.ColumnName = "Holiday"
        col.DefaultValue = "[0]:00:00-00:00"
        TimeZoneDetailTable.Columns.Add(col)


        ' One row per slot, 16 in all, matching the 16 bytes per day that LoadTimeZoneDetail
        ' reads.
        For i As Integer = 1 To &H10
            Dim row As DataRow = TimeZoneDetailTable.NewRow
            row.Item("TimeSetNo") = Lang.GetString("Form_TimeSet_Name") & CStr(i)
            TimeZoneDetailTable.Rows.Add(row)
        Next
    End Sub

    Public Sub LoadTimeZoneDetail()
        ' Does nothing while the pane is hidden, which is why SelectionChanged can call this on
        ' every selection.
        If spl_main.Panel2Collapsed Then Exit Sub
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        ' System-defined zones have no detail to decode, so the grid is unbound instead of showing
        ' the previous zone's slots.
        If CBool(DataGridView1.SelectedRows(0).Cells("IsFixed").Value) Then
            'System TimeZone,no detail
            dgv_Detail.DataSource = Nothing
        Else
            Application.DoEvents()
            If IsNothing(TimeZoneDetailTable) Then
                InitialzeDetailTable()
            End If
            Dim ZoneDataOfByteArr As Byte() = DataGridView1.SelectedRows(0).Cells("ZoneData").Value
            ' Outer index i is the day, where 0 to 7 map to Monday to Holiday, and inner index j
            ' is the slot.
            For i As Integer = 0 To 7
                Dim selectedDayTimeSetID As Integer
                For j As Integer = 0 To &HF
                    ' Days occupy consecutive 16-byte blocks. For Wednesday (i = 2) slot 5 (j = 5)
                    ' this reads byte 5 + 16 × 2 = 37 into row 5, column 3.
                    selectedDayTimeSetID = ZoneDataOfByteArr(j + &H10 * i)
                    If TimeSetList.ContainsKey(selectedDayTimeSetID) Then
                        ' Column i + 1 is used because column 0 holds the TimeSetNo label.
                        TimeZoneDetailTable.Rows(j).Item(i + 1) = TimeSetList(selectedDayTimeSetID)
                    Else
                        ' An ID with no matching time set, such as 0, is shown as the bare number
                        ' in place of a label.
                        TimeZoneDetailTable.Rows(j).Item(i + 1) = selectedDayTimeSetID
                    End If

                Next
            Next
            dgv_Detail.DataSource = TimeZoneDetailTable
        End If

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        LoadTimeZoneDetail()
    End Sub

#End Region

#Region "Btn_More_Function"
    Private Sub btn_DeleteFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteFromTerminal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub

        Dim Choose As New frm_ChooseTerminal
        If Choose.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim NameList As New List(Of String)
            Dim terminalDic As Dictionary(Of Integer, String) = Choose.SelectedTerminalList
            Dim ArgList As New List(Of ExecuteArgz)
            For Each terminal As KeyValuePair(Of Integer, String) In terminalDic
                For Each row As DataGridViewRow In DataGridView1.SelectedRows
                    ' One request per terminal and row pair, and fixed rows are included. Two
                    ' terminals and three rows give six requests.
                    Dim request As New TaldaLia.Request.DeleteOneTimeZoneRequest(terminal.Key, CUShort(row.Cells("TimeZoneID").Value))
                    Dim arg As New ExecuteArgz(terminal.Value, request)
                    ArgList.Add(arg)
                    ' NameList is filled in the same order as ArgList, so each request is shown
                    ' against the zone name it deletes.
                    NameList.Add(row.Cells("NameColumn").Value)
                Next
            Next
            Dim myForm As Form = Executor.CreateForm(ArgList, NameList, "")
            myForm.ShowDialog()
            Try
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                Dim bld As New System.Text.StringBuilder
                ' The log is written after the progress dialog closes, whatever the per-terminal
                ' outcome, and it lists the selected IDs separated by commas.
                bld.Append("Amount:" & DataGridView1.SelectedRows.Count.ToString & ". TimeZoneID list:")
                For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                    Dim selected As DataGridViewRow = DataGridView1.SelectedRows(i)
                    bld.Append(selected.Cells("TimeZoneID").Value)
                    If i <> DataGridView1.SelectedRows.Count - 1 Then bld.Append(",")
                Next
                Dim strLog As String = bld.ToString
                ' Keeps the log text under 500 characters: 495 characters plus "..." gives 498.
                If strLog.Length >= 500 Then
                    strLog = strLog.Substring(0, 495)
                    strLog += "..."
                End If
                MyFunc.WriteLog("Delete TimeZone from terminal", strLog)
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    Private Sub btn_ClearAllFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAllFromTerminal.Click
        Try
            Dim Choose As New frm_ChooseTerminal
            If Choose.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim terminalDic As Dictionary(Of Integer, String) = Choose.SelectedTerminalList
                Dim ArgList As New List(Of ExecuteArgz)
                For Each terminal As KeyValuePair(Of Integer, String) In terminalDic
                    ' One delete-all command is sent per chosen terminal, which removes every time
                    ' zone on it, not just the selected ones.
                    Dim request As New TaldaLia.Request.CommonRequest(terminal.Key, TaldaLia.Define.CommandType.DeleteAllTimeZone)
                    Dim arg As New ExecuteArgz(terminal.Value, request)
                    ArgList.Add(arg)
                Next
                Dim myForm As Form = Executor.CreateForm(ArgList, Nothing, "")
                myForm.ShowDialog()
                Dim log As String = "Success.TerminalID list:"
                For Each terminal As KeyValuePair(Of Integer, String) In terminalDic
                    ' Builds a comma-separated list of terminal IDs, so keys 1 and 4 give
                    ' "Success.TerminalID list:1,4," before the trim below.
                    log = log & terminal.Key & ","
                Next
                ' Removes only a trailing comma. With no terminals chosen the text ends in a colon
                ' and is left unchanged.
                If log.LastIndexOf(",") = log.Length - 1 Then
                    log = log.Substring(0, log.Length - 1)
                End If
                MyFunc.WriteLog("Clear TimeZones From Terminal", log)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "SetLanguage Function"
    ''' <summary>
    ''' Called from the constructor, so labels are localized before the form first shows.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_TimeZone_Title")
        Me.btn_Add.Text = Lang.GetString("Form_Button_Add")
        Me.btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        Me.btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")
        Me.btn_MoreAction.Text = Lang.GetString("Form_Button_MoreAction")
        Me.btn_ShowDetail.Text = Lang.GetString("Form_Button_ShowDetail")
        Me.btn_DeleteFromTerminal.Text = Lang.GetString("Form_TimeZone_DeleteSelectedTimeZonesFromTerminal")
        Me.btn_ClearAllFromTerminal.Text = Lang.GetString("Form_TimeZone_ClearAllTimeZonesFromTerminal")

        Me.TimeZoneID.HeaderText = Lang.GetString("Form_TimeZone_TimeZoneID")
        Me.NameColumn.HeaderText = Lang.GetString("Form_TimeZone_TimeZoneName")
        Me.Note.HeaderText = Lang.GetString("Form_TimeZone_Note")

        Me.lbl_TimeZoneDetail.Text = Lang.GetString("Form_TimeZone_LabelDetail")
        Me.TimeSetNoDetail.HeaderText = Lang.GetString("Form_TimeSet_Name")
        Me.MondayDetail.HeaderText = Lang.GetString("Week_Monday")
        Me.TuesdayDetail.HeaderText = Lang.GetString("Week_Tuesday")
        Me.WednesdayDetail.HeaderText = Lang.GetString("Week_Wednesday")
        Me.ThursdayDetail.HeaderText = Lang.GetString("Week_Thursday")
        Me.FridayDetail.HeaderText = Lang.GetString("Week_Friday")
        Me.SaturdayDetail.HeaderText = Lang.GetString("Week_Saturday")
        Me.SundayDetail.HeaderText = Lang.GetString("Week_Sunday")
        Me.HolidayDetail.HeaderText = Lang.GetString("Form_Holiday_Name")
    End Sub
#End Region

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read permission the whole form is disabled, and the other checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        ' Disabling btn_Modify also blocks double-click editing through the check in
        ' DataGridView1_CellDoubleClick.
        If Not Smc.WriteDatabase Then
            Me.btn_Add.Enabled = False
            Me.btn_Modify.Enabled = False
            Me.btn_Delete.Enabled = False
        End If
        ' btn_MoreAction is disabled along with btn_UpLoad, so that terminal commands require
        ' OperateTerminal permission.
        If Not Smc.OperateTerminal Then
            Me.btn_UpLoad.Enabled = False
            Me.btn_MoreAction.Enabled = False
        End If
    End Sub
End Class
