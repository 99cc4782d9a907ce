' Lists pending automatic user-registration records, lets the operator delete them, open settings,
' start an immediate run, or send user-deletion requests to chosen terminals. An immediate run is
' queued on a thread-pool thread that raises the shared OnExecuteAtOnce event. Just before that,
' the form subscribes AnswerSync to AutoRegisterUserControl.OnExecuteFinished. AnswerSync
' unsubscribes itself and uses BeginInvoke so that pop runs on the UI thread, where it resets the
' cursor, reports completion and reloads the grid. SetRight disables the whole form or individual
' buttons according to the caller's rights.
Imports TaldaLia
Imports Pub

Public Class frm_AutoRegisterUser
    Implements IForm

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DataGridView1.AutoGenerateColumns = False
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub

    Private Sub frm_AutoRegisterUser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OnExecuteFinished is shared, so a closed form left subscribed would stay referenced and
        ' still be called back.
        RemoveHandler AutoRegisterUserControl.OnExecuteFinished, AddressOf AnswerSync
    End Sub

    Private Sub frm_AutoRegisterUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetStatusBarOfMainForm(True, frmMain.StatusItemType.ItemCountVisible)
        LoadData()
        ' Drops any subscription left over before the user has started a run on this form.
        RemoveHandler AutoRegisterUserControl.OnExecuteFinished, AddressOf AnswerSync
    End Sub

    'in sub thread
    Public Sub AnswerSync()
        ' Unsubscribing first makes each button click produce at most one completion callback.
        RemoveHandler AutoRegisterUserControl.OnExecuteFinished, AddressOf AnswerSync
        ' BeginInvoke needs a window handle, so a callback arriving after the form is gone is
        ' dropped instead of throwing.
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New System.EventHandler(AddressOf pop))
        End If

    End Sub

    'in ui thread
    Public Sub pop(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default

        Try
            SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
            MyBox.Show(Lang.GetString("Message_AutoRegUser_Finished"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub LoadData()
        Try
            SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            ' Lets the status bar repaint before the database call blocks the UI thread.
            Application.DoEvents()
            Dim dt As DataTable = DBStore.LoadAutoRegisterUserAll()
            For Each row As DataRow In dt.Rows
                ' Card numbers are rewritten in the DataTable itself before binding, so the grid
                ' shows the formatted value.
                row("CardNo") = Format.CardNo.FormatCardNo(row("CardNo"))
            Next
            DataGridView1.DataSource = dt
            ' The count is taken after binding, so it reflects the rows actually shown.
            SetStatusBarOfMainForm(DataGridView1.RowCount, frmMain.StatusItemType.ItemCount)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    Private Sub btn_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click
        Dim f As New frm_AutoRegisterUser_Setting
        f.ShowDialog()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        Me.LoadData()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Return
        End If
        ' Only an explicit No cancels, and the deletion then runs on every selected row.
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Return
        End If

        Try
            Dim ids As New List(Of Long)
            ' Collects the ID column of each selected row; a non-numeric or empty ID throws here
            ' and is reported by the Catch below, with nothing deleted.
            For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                ids.Add(CLng(DataGridView1.SelectedRows(i).Cells("ID").Value))
            Next
            Dim amount2del As Integer = DBStore.DeleteAutoRegisterUser(ids)
            WriteLog("Delete From AutoRegUser", "Success.Amount:" & amount2del)
            Me.LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_ExecuteNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExecuteNow.Click
        ' Prevents a second run from starting while one is still in progress.
        If AutoRegisterUserControl.IsRunning Then
            MyBox.Show(Lang.GetString("Message_AutoRegUser_IsRunning_Tip"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Remove-then-add keeps exactly one subscription even if the button is clicked repeatedly
        ' across runs.
        RemoveHandler AutoRegisterUserControl.OnExecuteFinished, AddressOf AnswerSync
        AddHandler AutoRegisterUserControl.OnExecuteFinished, AddressOf AnswerSync

        Me.Cursor = Cursors.WaitCursor
        SetStatusBarOfMainForm(Lang.GetString("Message_AutoRegUser_Label_Executing"), frmMain.StatusItemType.MainInfo)
        Threading.ThreadPool.QueueUserWorkItem(AddressOf DoNowAsync)
    End Sub

    ''' <summary>
    ''' Runs on a pool thread, so handlers of OnExecuteAtOnce do their work off the UI thread.
    ''' Completion returns through OnExecuteFinished, not through this method.
    ''' </summary>
    Private Sub DoNowAsync(ByVal obj As Object)
        RaiseEvent OnExecuteAtOnce(AutoRegisterUserControl.DoWorkType.UserDeletion)
    End Sub

    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_AutoRegUser_Title")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        btn_Setting.Text = Lang.GetString("Form_Button_Configure")
        btn_ExecuteNow.Text = Lang.GetString("Form_AutoRegUser_Button_ExecuteAtOnce")
        EmployeeID.HeaderText = Lang.GetString("Form_Person_EmployeeID")
        NameColumn.HeaderText = Lang.GetString("Form_Person_Name")
        CardNo.HeaderText = Lang.GetString("Form_Person_CardNo")
        Department.HeaderText = Lang.GetString("Form_Person_Department")
        Title.HeaderText = Lang.GetString("Form_Person_WorkTitle")
        UserType.HeaderText = Lang.GetString("Form_Person_UserType")
        BypassTimeZoneLevel.HeaderText = Lang.GetString("Form_Person_BypassTimeZoneLevel")
        UserEnabled.HeaderText = Lang.GetString("Form_Person_IsEnabled")
        CheckExpire.HeaderText = Lang.GetString("Form_Person_CheckExpire")
        ExpireFrom.HeaderText = Lang.GetString("Form_Person_CheckExpire_From")
        ExpireTo.HeaderText = Lang.GetString("Form_Person_CheckExpire_To")
        PersonalPassword.HeaderText = Lang.GetString("Form_Person_PersonalPassword")
        Group01.HeaderText = Lang.GetString("Form_Person_Group01")
        Group02.HeaderText = Lang.GetString("Form_Person_Group02")
        Group03.HeaderText = Lang.GetString("Form_Person_Group03")
        Group04.HeaderText = Lang.GetString("Form_Person_Group04")
        TargetTerminal.HeaderText = Lang.GetString("Console_AutoRunSetting_Label_Terminal")
        Note.HeaderText = Lang.GetString("Form_Person_Note")
        Action.HeaderText = Lang.GetString("Message_AutoRegUser_RegAction")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled and no other right is checked.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Return
        End If

        If Not Smc.WriteDatabase Then
            btn_Delete.Enabled = False
        End If
        ' Lacking terminal rights disables the buttons that trigger runs or change run settings.
        If Not Smc.OperateTerminal Then
            '下载到终端机
            btnMoreAction.Enabled = False
            btn_ExecuteNow.Enabled = False
            btn_Setting.Enabled = False
        End If

        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub

    ''' <summary>
    ''' Declared Shared, so a handler attached once receives the event raised from any instance of
    ''' this form.
    ''' </summary>
    Public Shared Event OnExecuteAtOnce(ByVal obj As Object)


    Private Sub btnDeleteFromTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteFromTerminal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then
            Return
        End If
        Try
            Dim f As New Lorrilor.frm_ChooseTerminal
            If f.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Return
            End If
            '读取EmployeeID与UserID的对应关系
            Dim empIDAndUserIDMap As New Dictionary(Of String, UInteger)
            ' Dictionary.Add throws on a duplicate EmployeeID, and CStr/CUInt throw on null or
            ' invalid values. Either way the outer Catch shows the error and no request is built.
            Using dt As DataTable = DBCommon.GetDatatable("select EmployeeID,UserID from Person")
                For Each row As DataRow In dt.Rows
                    Dim empid As String = CStr(row("EmployeeID"))
                    empIDAndUserIDMap.Add(empid, CUInt(row("UserID")))
                Next
            End Using
            Dim name_list_add As New List(Of String)
            Dim propertyList As Dictionary(Of Integer, String) = f.SelectedTerminalList
            Dim list_argz As New List(Of Service.ExecuteArgz)
            ' One request is made per terminal and selected row. For example, 2 terminals and 3
            ' rows give 6 requests. The name list is filled in the same order, so index i names
            ' the user of request i.
            For Each kp As KeyValuePair(Of Integer, String) In propertyList
                For Each row As DataGridViewRow In DataGridView1.SelectedRows
                    Dim EmployeeID As String = CStr(row.Cells("EmployeeID").Value)
                    ' Selected rows with no matching Person record are skipped silently.
                    If Not empIDAndUserIDMap.ContainsKey(EmployeeID) Then
                        Continue For
                    End If
                    Dim userid As UInteger = empIDAndUserIDMap(EmployeeID)
                    Dim req As New Request.UserDeletionRequest(kp.Key, userid)
                    Dim argz As New Service.ExecuteArgz(kp.Value, req)
                    list_argz.Add(argz)
                    name_list_add.Add(CStr(row.Cells("NameColumn").Value))
                Next
            Next
            ' The executor dialog is shown modally, so logging happens only after it closes.
            Dim x As Form = Executor.CreateForm(list_argz, name_list_add, "")
            x.ShowDialog()
            '记录Log
            Try
                ' Logging failures are swallowed by the empty Catch so they do not reach the outer
                ' error message; the cursor is still reset in Finally.
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                Dim sb As New System.Text.StringBuilder
                ' The count and ID list cover every selected row, including rows skipped above for
                ' lacking a Person record.
                sb.Append("Amount:" & DataGridView1.SelectedRows.Count & ". EmployeeID list:")
                For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                    Dim row As DataGridViewRow = DataGridView1.SelectedRows(i)
                    sb.Append(row.Cells("EmployeeID").Value)
                    If i <> DataGridView1.SelectedRows.Count - 1 Then
                        sb.Append(",")
                    End If
                Next
                Dim s As String = sb.ToString
                ' Caps the log text below 500 characters. A 600-character string becomes its first
                ' 495 characters plus "...", which is 498 characters.
                If s.Length >= 500 Then
                    s = s.Substring(0, 495)
                    s = s & "..."
                End If
                WriteLog("Delete person from terminal", s)
            Catch ex As Exception
            Finally
                Me.Cursor = Cursors.Default
            End Try
            empIDAndUserIDMap = Nothing
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
        End Try
    End Sub

End Class
