' Keeps a grid of holiday records from the local database and sends holidays to, fetches them
' from, or removes them from terminals picked in frm_ChooseTerminal. LoadData is the one refresh
' path. It fills the grid from DBStore.LoadHoliday, builds a display value for each row and
' updates the main form's status bar. It is also attached to frm_Holiday_Add.OnRefresh, an event
' reached through the type rather than an instance, from Load until FormClosing. Each terminal
' action follows one pattern: choose terminals, build ExecuteArgz items that pair a terminal's
' string value with a request carrying its integer key, then show a modal form that runs them.
' SetRight turns controls off according to the permission object it receives.
Imports System.Text
Imports Pub
Imports TaldaLia.Service
Imports TaldaLia.Entity
Imports TaldaLia
Imports TaldaLia.Request

Public Class frm_Holiday
    Implements Pub.IForm

#Region "新建"

    ''' <summary>
    ''' Toolbar and grid formatting and the language text are applied once, at construction and
    ''' before Load; SetLang sets the grid's column headers, so it has to follow
    ''' InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub

#End Region

#Region "事件"

    Private Sub frm_Holiday_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OnRefresh is accessed through the type, so a subscription outlives this form instance;
        ' removing it here stops a closed form from being reloaded when that event is raised
        ' later.
        RemoveHandler frm_Holiday_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub frm_Holiday_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid's designer columns are read by name (HolidayID, NameColumn, Note, Month, Day,
        ' Holiday) throughout, so automatic generation is turned off to keep the DataTable from
        ' adding its own columns.
        DataGridView1.AutoGenerateColumns = False
        SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)

        LoadData()
        AddHandler frm_Holiday_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New frm_Holiday_Add
        ' Nothing is reloaded after the dialog closes; new rows appear only through the OnRefresh
        ' handler attached in Load.
        frm.IsAdd = True
        frm.ShowDialog()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If
        ' Only the first selected row is edited, even when several are selected. Note goes through
        ' Convert.ToString so a DBNull note becomes an empty string, and a Month or Day outside
        ' the up-down control's Minimum..Maximum throws on assignment.
        Dim r As DataGridViewRow = DataGridView1.SelectedRows(0)
        '打开修改窗口 Name Day Holiday
        Dim frm As New frm_Holiday_Add
        frm.IsAdd = False
        frm.txt_HolidayID.Text = r.Cells("HolidayID").Value
        frm.txt_Name.Text = r.Cells("NameColumn").Value
        frm.txt_Note.Text = Convert.ToString(r.Cells("Note").Value)
        frm.nup_Month.Value = r.Cells("Month").Value
        frm.nup_Day.Value = r.Cells("Day").Value
        frm.ShowDialog()
    End Sub

    Public Sub LoadData()
        ' Clearing the source first means the grid shows no stale rows while loading or after a
        ' failed load.
        DataGridView1.DataSource = Nothing

        Try
            SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            ' DoEvents lets the loading status repaint before the blocking database call.
            Application.DoEvents()
            Dim dt As DataTable = DBStore.LoadHoliday("")
            If Not IsNothing(dt) Then
                For Each drw As DataRow In dt.Rows
                    ' Builds the Holiday display column from zero-padded month and day joined by a
                    ' backslash, so Month 3 and Day 7 give "03\07". The table must already have a
                    ' Holiday column; otherwise the assignment throws and the catch shows the
                    ' message.
                    drw("Holiday") = drw("Month").ToString.PadLeft(2, "0"c) & "\" & drw("Day").ToString.PadLeft(2, "0"c)

                Next
            End If

            DataGridView1.DataSource = dt
        Catch ex As System.Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The status returns to ready whether or not loading failed, and the count that
            ' follows is taken from whatever rows the grid now holds.
            SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
        SetStatusBarOfMainForm(CStr(DataGridView1.RowCount), frmMain.StatusItemType.ItemCount)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-click obeys the same permission as the Modify button, so once SetRight has
        ' disabled that button a double-click does nothing.
        If btn_Modify.Enabled Then
            btn_Modify_Click(sender, e)
        End If
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        ' Every selected HolidayID goes to a single DeleteHoliday call. If that call throws, the
        ' message is shown and the grid is not reloaded.
        Dim idx As New List(Of Integer)()
        For Each r As DataGridViewRow In DataGridView1.SelectedRows
            idx.Add(r.Cells("HolidayID").Value)
        Next
        Try
            DBStore.DeleteHoliday(idx)
            LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If
        Dim frm_Choose As New frm_ChooseTerminal
        If frm_Choose.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Keys are the terminal IDs placed in each request; values are the first argument of each
        ' ExecuteArgz.
        Dim m_List As Dictionary(Of Integer, String) = frm_Choose.SelectedTerminalList

        Dim entitie As HolidayEntity
        Dim m_HolidayList As New List(Of HolidayEntity)
        ' One holiday list is built and shared by every terminal's request. CShort narrows
        ' HolidayID, so an ID above 32767 throws OverflowException here, before any request is
        ' built.
        For Each r As DataGridViewRow In DataGridView1.SelectedRows
            entitie = New HolidayEntity()
            entitie.Index = CShort(r.Cells("HolidayID").Value)
            entitie.Month = r.Cells("Month").Value
            entitie.Day = r.Cells("Day").Value
            m_HolidayList.Add(entitie)
        Next


        Dim args As New List(Of TaldaLia.Service.ExecuteArgz)
        For Each pair As KeyValuePair(Of Integer, String) In m_List
            Dim r As New TaldaLia.Request.AddHolidayRequest(pair.Key, m_HolidayList)
            Dim ar As New TaldaLia.Service.ExecuteArgz(pair.Value, r)
            args.Add(ar)
        Next

        ' Unlike download, upload is not followed by a reload.
        Dim frm As System.Windows.Forms.Form = Executor.CreateForm(args, Nothing, "")
        frm.ShowDialog()

    End Sub

    Private Sub btn_DownLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DownLoad.Click
        Dim frm_Choose As New frm_ChooseTerminal
        If frm_Choose.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        Dim m_List As Dictionary(Of Integer, String) = frm_Choose.SelectedTerminalList
        Dim args As New List(Of TaldaLia.Service.ExecuteArgz)
        For Each pair As KeyValuePair(Of Integer, String) In m_List
            Dim r As New TaldaLia.Request.GetAllHolidayRequest(pair.Key)
            Dim ar As New TaldaLia.Service.ExecuteArgz(pair.Value, r)
            args.Add(ar)
        Next
        ' Download runs through frm_AsyncExecuteCommand with a 120000 ms (two-minute) time-out,
        ' and the grid is reloaded after the dialog closes, whatever the outcome.
        Dim frm As New frm_AsyncExecuteCommand(args)
        frm.TimeOutMiniSecond = 120000
        frm.ShowDialog()
        LoadData()

    End Sub

    Private Sub btn_ViewFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ViewFromTerminal.Click
        Dim frm_Choose As New frm_ChooseTerminal
        If frm_Choose.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim m_List As Dictionary(Of Integer, String) = frm_Choose.SelectedTerminalList
        Dim args As New List(Of TaldaLia.Service.ExecuteArgz)
        Dim frm As New frm_ViewTerminal(m_List, frm_ViewTerminal.ViewType.Holiday, Lang.GetString("Form_Holiday_Name"))
        frm.ShowDialog()
    End Sub

    Private Sub btn_DeleteFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteFromTerminal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If
        Dim frm_Choose As New frm_ChooseTerminal
        If frm_Choose.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        Dim names As New List(Of String)
        Dim m_List As Dictionary(Of Integer, String) = frm_Choose.SelectedTerminalList
        Dim args As New List(Of TaldaLia.Service.ExecuteArgz)
        ' One DeleteOneHolidayRequest is built for each terminal and each selected row, so 2
        ' terminals and 3 rows give 6 requests. names grows in step, so names(i) labels args(i).
        For Each pair As KeyValuePair(Of Integer, String) In m_List
            For Each r As DataGridViewRow In DataGridView1.SelectedRows
                Dim req As New TaldaLia.Request.DeleteOneHolidayRequest(pair.Key, r.Cells("HolidayID").Value)
                Dim ar As New TaldaLia.Service.ExecuteArgz(pair.Value, req)
                args.Add(ar)
                names.Add(r.Cells("NameColumn").Value)
            Next
        Next
        Dim frm As System.Windows.Forms.Form = Executor.CreateForm(args, names, "")
        frm.ShowDialog()
        'write log
        Try
            ' The log is written after the execution dialog closes, whatever its outcome, and
            ' lists the selected IDs separated by commas, e.g. "Amount:2. HolidayID list:4,9".
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Dim sb As New StringBuilder()
            sb.Append("Amount:" & DataGridView1.SelectedRows.Count & ". HolidayID list:")
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                Dim r As DataGridViewRow = DataGridView1.SelectedRows(i)
                sb.Append(r.Cells("HolidayID").Value)
                If i <> DataGridView1.SelectedRows.Count - 1 Then
                    sb.Append(",")
                End If
            Next
            Dim log As String = sb.ToString
            ' A log of 500 characters or more is cut to 495 characters plus "...", 498 in all.
            If log.Length >= 500 Then
                log = log.Substring(0, 495)
                log &= "..."
            End If
            WriteLog("Delete holiday from terminal", log)
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btn_ClearAllFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAllFromTerminal.Click
        Try
            Dim frm_Choose As New frm_ChooseTerminal
            If frm_Choose.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim m_List As Dictionary(Of Integer, String) = frm_Choose.SelectedTerminalList
                Dim args As New List(Of TaldaLia.Service.ExecuteArgz)
                For Each pair As KeyValuePair(Of Integer, String) In m_List
                    Dim r As New TaldaLia.Request.CommonRequest(pair.Key, Define.CommandType.DeleteAllHoliday)
                    Dim ar As New TaldaLia.Service.ExecuteArgz(pair.Value, r)
                    args.Add(ar)
                Next
                Dim frm As System.Windows.Forms.Form = Executor.CreateForm(args, Nothing, "")
                frm.ShowDialog()
                ' Lists every chosen terminal key and drops the trailing comma, so keys 1 and 5
                ' give "Success.TerminalID list:1,5". With no terminals the text ends in the colon
                ' and is left as it is.
                Dim log As String = "Success.TerminalID list:"
                For Each pair As KeyValuePair(Of Integer, String) In m_List
                    log &= pair.Key & ","
                Next
                If log.LastIndexOf(",") = log.Length - 1 Then
                    log = log.Substring(0, log.Length - 1)
                End If
                WriteLog("Clear Holidays From Terminal", log)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Text = Lang.GetString("Form_Holiday_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")
        btn_DownLoad.Text = Lang.GetString("Form_Button_Download")
        btn_MoreAction.Text = Lang.GetString("Form_Button_MoreAction")
        btn_ViewFromTerminal.Text = Lang.GetString("Form_Holiday_ViewFromTerminal")
        btn_DeleteFromTerminal.Text = Lang.GetString("Form_Holiday_DeleteSelectedHolidayFromTerminal")
        btn_ClearAllFromTerminal.Text = Lang.GetString("Form_Holiday_ClearAllHolidayFromTerminal")
        HolidayID.HeaderText = Lang.GetString("Form_Holiday_HolidayID")
        NameColumn.HeaderText = Lang.GetString("Form_Holiday_HolidayName")
        ' The Holiday column header uses the same key as the title passed to frm_ViewTerminal.
        Holiday.HeaderText = Lang.GetString("Form_Holiday_Name")
        Note.HeaderText = Lang.GetString("Form_Holiday_Note")


    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        '检查读的权限，没有必要让用户还看到界面
        If Not (Smc.Read) Then
            Enabled = False
            Exit Sub
        End If
        '检查数据库的写权限
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
        End If
        '检查操作终端的权限
        If Not Smc.OperateTerminal Then
            btn_UpLoad.Enabled = False
            btn_DownLoad.Enabled = False
            btn_MoreAction.Enabled = False
        End If

        '检查打印的权限
        If Not Smc.Print Then

        End If
        '检查导出的权限
        If Not Smc.Export Then

        End If
    End Sub
End Class
