' Lists the stored function-key time triggers in a grid and lets the user edit them or push them
' to terminals. LoadData fills the grid from DBStore and replaces each row's FKeyName with a
' display string. Add and Modify open frm_FunctionKeyTrigger_Add, which refreshes this grid
' through its OnRefresh event; Load subscribes LoadData to that event and FormClosing unsubscribes
' it. Upload and delete-from-terminal build one request per chosen terminal and selected row, then
' run the batch through Executor. SetRight turns the controls on or off from the caller's rights
' after construction.
Imports TaldaLia
Imports Pub
Public Class frm_FunctionKeyTrigger
    Implements IForm

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' The grid shows only columns defined in the designer, and the cell lookups by name below
        ' (FKeyID, FKeyName, StartTime, EndTime, Note) depend on those column names.
        Me.DataGridView1.AutoGenerateColumns = False
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(Me.DataGridView1)
        Me.SetLang()
    End Sub
    Private Sub frm_FunctionKey_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Dropping the subscription here stops a later OnRefresh from calling LoadData on this
        ' closed form.
        RemoveHandler frm_FunctionKeyTrigger_Add.OnRefresh, AddressOf LoadData
    End Sub
    Private Sub frm_FunctionKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
        ' Removing the handler before adding it means a repeated Load still leaves only one
        ' subscription, so each OnRefresh reloads the grid once.
        RemoveHandler frm_FunctionKeyTrigger_Add.OnRefresh, AddressOf LoadData
        AddHandler frm_FunctionKeyTrigger_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub LoadData()
        Try
            Dim dt As DataTable = DBStore.LoadFunctionKeyTrigger(String.Empty)
            For Each dr As DataRow In dt.Rows
                ' FKeyName is overwritten with text derived from FKeyID. Modify and Delete later
                ' read this derived text back from the grid.
                dr("FKeyName") = Define.GetFunctionKeyString(dr("FKeyID"))
            Next
            Me.DataGridView1.DataSource = dt
            ' Reports the loaded row count in the main form's status bar.
            LorrilorStatusBar.SetStatusBarOfMainForm(dt.Rows.Count, LorrilorStatusBar.StatusItemType.RecordCount)
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        ' No reload follows the dialog here, because the grid is refreshed through the OnRefresh
        ' subscription.
        Dim frm As New frm_FunctionKeyTrigger_Add
        frm.ShowDialog()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            ' Only the first selected row is edited, even when several rows are selected.
            Dim dgrv As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim frm As New frm_FunctionKeyTrigger_Add
            With frm
                ' IsAdd False puts the dialog in edit mode, prefilled from the row.
                ' Convert.ToString turns a DBNull note into an empty string, but the time cells
                ' are assigned directly, so a null time throws and is caught below.
                .IsAdd = False
                .txtDefine.Text = Convert.ToString(dgrv.Cells("Note").Value)
                .SetFKey(dgrv.Cells("FKeyName").Value)
                .dtpStartTime.Value = dgrv.Cells("StartTime").Value
                .dtpEndTime.Value = dgrv.Cells("EndTime").Value
            End With
            frm.ShowDialog()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If Message.Show(Pub.Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Try
            ' Each selected row is deleted by ID and display name, and the grid is reloaded once
            ' at the end. If a delete throws, the loop stops, earlier deletions remain and no
            ' reload happens.
            For Each dgrv As DataGridViewRow In DataGridView1.SelectedRows
                Dim FKeyID As Integer = dgrv.Cells("FKeyID").Value
                Dim FKeyName As String = dgrv.Cells("FKeyName").Value
                DBStore.DeleteFunctionKeyTrigger(FKeyID, FKeyName)
            Next
            LoadData()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub

        Try
            Dim frm_T As New frm_ChooseTerminal
            If frm_T.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim dic As Dictionary(Of Integer, String) = frm_T.SelectedTerminalList
                Dim list As New List(Of Service.ExecuteArgz)
                ' Terminals form the outer loop. With 2 terminals and 3 selected rows, the list
                ' holds 6 entries, grouped by terminal.
                For Each de As KeyValuePair(Of Integer, String) In dic
                    For Each dgrv As DataGridViewRow In DataGridView1.SelectedRows
                        Dim st As Date = dgrv.Cells("StartTime").Value
                        Dim et As Date = dgrv.Cells("EndTime").Value
                        ' Only the hour and minute of each time are sent, so a start of 08:30
                        ' becomes 8 and 30 and the date part is dropped.
                        Dim request As New Request.SetFunctionKeyTriggerRequest(de.Key, dgrv.Cells("FKeyID").Value, st.Hour, st.Minute, et.Hour, et.Minute)
                        Dim ez As New Service.ExecuteArgz(de.Value, request)
                        list.Add(ez)
                    Next
                Next
                ' The whole batch runs in one modal form.
                Dim frm As Form = Executor.CreateForm(list, Nothing, "")
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_DeleteFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteFromTerminal.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub

        Try
            Dim frm_T As New frm_ChooseTerminal
            If frm_T.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim dic As Dictionary(Of Integer, String) = frm_T.SelectedTerminalList
                Dim list As New List(Of Service.ExecuteArgz)
                For Each de As KeyValuePair(Of Integer, String) In dic
                    For Each dgrv As DataGridViewRow In DataGridView1.SelectedRows
                        ' Uses the same terminal-by-row batching as upload, but each request
                        ' carries only the key ID.
                        Dim request As New Request.DeleteFunctionKeyTriggerRequest(de.Key, dgrv.Cells("FKeyID").Value)
                        Dim ez As New Service.ExecuteArgz(de.Value, request)
                        list.Add(ez)
                    Next
                Next
                Dim frm As Form = Executor.CreateForm(list, Nothing, "")
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-click editing follows the Modify button's state, so a write restriction from
        ' SetRight also blocks it.
        If Me.btn_Modify.Enabled Then
            Me.btn_Modify_Click(sender, e)
        End If
    End Sub


#Region "Lang"
    Private Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_FunctionKeyTrigger_Title")

        Me.btn_Add.Text = Pub.Lang.GetString("Form_Button_Add")
        Me.btn_Modify.Text = Pub.Lang.GetString("Form_Button_Modify")
        Me.btn_Delete.Text = Pub.Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Pub.Lang.GetString("Form_Button_Refresh")
        Me.btn_UpLoad.Text = Pub.Lang.GetString("Form_Button_Upload")
        Me.btn_MoreAction.Text = Pub.Lang.GetString("Form_Button_MoreAction")
        Me.btn_DeleteFromTerminal.Text = Pub.Lang.GetString("Form_Button_DeleteSelectedItemsFromTerminal")

        ' The ID header stays a fixed literal and is not localized.
        Me.FKeyID.HeaderText = "ID"
        Me.FKeyName.HeaderText = Pub.Lang.GetString("Form_FunctionKey_FKey")
        Me.StartTime.HeaderText = Pub.Lang.GetString("DateTime_StartTime")
        Me.EndTime.HeaderText = Pub.Lang.GetString("DateTime_EndTime")
        Me.Note.HeaderText = Pub.Lang.GetString("Form_Label_Note")
    End Sub
#End Region

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled and the remaining checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False : Exit Sub
        End If
        ' Refresh stays usable without write rights; only the database-changing buttons are
        ' disabled.
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
            btn_UpLoad.Enabled = False
            btn_MoreAction.Enabled = False
        End If
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub
End Class
