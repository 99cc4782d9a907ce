' Manages a grid of time sets held in the local database and pushes them to terminals chosen by
' the user. LoadData is the single reload path, driven by Load, the Refresh button, a successful
' local delete, and the shared OnRefresh event of the add/edit dialog. Upload,
' delete-from-terminal and clear-all each build one Service.ExecuteArgz per chosen terminal and
' hand the list to Executor.CreateForm, which shows progress modally. Rows flagged IsFixed are
' skipped by edit, local delete and upload, but not by delete-from-terminal. SetRight gates the
' buttons by permission.
Imports Pub
Imports TaldaLia
Public Class frm_TimeSet
    Implements IForm

    Public Sub New()
        '此调用是设计器所必需的。
        InitializeComponent()
        ' Formatting and SetLang run after InitializeComponent because they touch toolbar, grid
        ' and column objects that only exist once the designer code has built them.
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub

    Private Sub frm_TimeSet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OnRefresh is referenced through the dialog type, so it is a shared event. Without this
        ' removal, the closed form would stay subscribed and its LoadData would still run on later
        ' refreshes.
        RemoveHandler frm_TimeSet_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub frm_TimeSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler frm_TimeSet_Add.OnRefresh, AddressOf LoadData
        ' Columns are defined at design time and matched by name, such as "IsFixed" and
        ' "TimeSetID", which the button handlers read directly.
        DataGridView1.AutoGenerateColumns = False
        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            ' Lets the status bar repaint the loading text before the blocking database call runs
            ' on the UI thread.
            Application.DoEvents()
            DataGridView1.DataSource = DBStore.LoadTimeSet("")
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally restores the ready status whether or not the load throws.
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
        ' This runs after the Try as well. If the load failed, the grid keeps its previous data
        ' source, and this count reflects those old rows.
        MyFunc.SetStatusBarOfMainForm(DataGridView1.RowCount, frmMain.StatusItemType.ItemCount)
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New frm_TimeSet_Add
        frm.IsAdd = True
        ' No reload follows the dialog. New rows appear only through the OnRefresh handler
        ' attached in Load or through Refresh.
        frm.ShowDialog()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return

        ' Only the first entry of SelectedRows is edited, even when several rows are selected.
        Dim rowSelected As DataGridViewRow = DataGridView1.SelectedRows(0)
        If CBool(rowSelected.Cells("IsFixed").Value) Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotEditable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim frm As New frm_TimeSet_Add
        frm.IsAdd = False
        frm.txt_TimeSetID.Text = rowSelected.Cells("TimeSetID").Value
        frm.txt_Name.Text = rowSelected.Cells("NameColumn").Value
        ' Only Note goes through Convert.ToString, so a DBNull value becomes an empty string
        ' instead of failing the assignment. The other cells are assigned as is.
        frm.txt_Note.Text = Convert.ToString(rowSelected.Cells("Note").Value)
        frm.dtp_StartTime.Value = rowSelected.Cells("StartTime").Value
        frm.dtp_EndTime.Value = rowSelected.Cells("EndTime").Value
        frm.ShowDialog()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Checking Enabled makes double-click obey the same write permission that SetRight applies
        ' to the Modify button.
        If btn_Modify.Enabled Then btn_Modify_Click(sender, e)
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return

        Dim lstSelectedItem As New List(Of Integer)
        ' Fixed rows are skipped silently. For example, selecting two fixed rows and one other row
        ' deletes only the third.
        For Each rowSelected As DataGridViewRow In DataGridView1.SelectedRows
            If CBool(rowSelected.Cells("IsFixed").Value) Then
            Else
                lstSelectedItem.Add(rowSelected.Cells("TimeSetID").Value)
            End If
        Next

        ' Reached only when every selected row is fixed, so the not-editable message is shown and
        ' nothing is deleted.
        If lstSelectedItem.Count <= 0 Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotEditable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            DBStore.DeleteTimeSet(lstSelectedItem)
            LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return

        Dim lstTimeSetEntity As New List(Of Entity.TimeSetEntity)
        For Each rowSelected As DataGridViewRow In DataGridView1.SelectedRows
            If CBool(rowSelected.Cells("IsFixed").Value) Then
            Else
                ' Only the time of day is kept. A StartTime of 08:30 becomes StartHour 8 and
                ' StartMinute 30, and its date part is dropped.
                Dim dtStart As Date = rowSelected.Cells("StartTime").Value
                Dim dtEnd As Date = rowSelected.Cells("EndTime").Value
                Dim obj As New Entity.TimeSetEntity
                obj.Index = rowSelected.Cells("TimeSetID").Value
                obj.StartHour = dtStart.Hour
                obj.StartMinute = dtStart.Minute
                obj.EndHour = dtEnd.Hour
                obj.EndMinute = dtEnd.Minute

                lstTimeSetEntity.Add(obj)
            End If
        Next

        If lstTimeSetEntity.Count = 0 Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotUploadable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            lstTimeSetEntity = Nothing
            Return
        End If

        Dim frm As New frm_ChooseTerminal()
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The keys are terminal IDs passed into each request, and the values are the strings
            ' handed to ExecuteArgz with that request.
            Dim dicTerminal As Dictionary(Of Integer, String) = frm.SelectedTerminalList

            Dim lstEA As New List(Of Service.ExecuteArgz)
            For Each kvp As KeyValuePair(Of Integer, String) In dicTerminal
                ' The same entity list is passed to the request for every terminal, so each
                ' terminal receives the identical set of time sets.
                Dim request As New Request.AddTimeSetRequest(kvp.Key, lstTimeSetEntity)
                Dim ea As New Service.ExecuteArgz(kvp.Value, request)

                lstEA.Add(ea)
            Next

            Dim frm2 As Form = Executor.CreateForm(lstEA, Nothing, "")
            frm2.ShowDialog()
            frm2.Dispose()
        End If
        frm.Dispose()
    End Sub

    Private Sub btn_DeleteFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteFromTerminal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return

        Dim frm As New frm_ChooseTerminal
        ' Exits only when the dialog is not OK. The one-line form disposes the chooser before
        ' returning, so no path leaves it undisposed.
        If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then frm.Dispose() : Return

        Dim lstStr As New List(Of String)
        Dim dic As Dictionary(Of Integer, String) = frm.SelectedTerminalList
        frm.Dispose()
        Dim lstEA As New List(Of Service.ExecuteArgz)

        ' Builds one request per terminal and selected row pair. For example, 2 terminals and 3
        ' rows give 6 requests. lstStr gains the row name in the same order, so its entries stay
        ' aligned with lstEA, with names repeated for each terminal.
        For Each kvp As KeyValuePair(Of Integer, String) In dic
            For Each rowSelected As DataGridViewRow In DataGridView1.SelectedRows
                Dim req As New Request.DeleteOneTimeSetRequest(kvp.Key, rowSelected.Cells("TimeSetID").Value)
                Dim ea As New Service.ExecuteArgz(kvp.Value, req)
                lstEA.Add(ea)
                lstStr.Add(rowSelected.Cells("NameColumn").Value)
            Next

        Next

        ' lstStr is the only list passed as the second argument here. Upload and clear-all pass
        ' Nothing.
        Dim frm2 As Form = Executor.CreateForm(lstEA, lstStr, "")
        frm2.ShowDialog()
        frm2.Dispose()

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            Dim sb As New Text.StringBuilder()
            ' With rows 4, 5 and 9 selected, the log text is "Amount:3. TimeSetID list:4,5,9". The
            ' comma is appended after every ID except the last.
            sb.Append("Amount:" & DataGridView1.SelectedRows.Count & ". TimeSetID list:")
            For intIndex As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                Dim rowSelected As DataGridViewRow = DataGridView1.SelectedRows(intIndex)
                sb.Append(rowSelected.Cells("TimeSetID").Value)
                If intIndex <> DataGridView1.SelectedRows.Count - 1 Then sb.Append(",")
            Next

            Dim strLog As String = sb.ToString()

            MyFunc.WriteLog("Delete TimeSet from terminal", strLog)
        Catch ex As Exception

        Finally
            ' Finally resets the cursor even if building or writing the log throws.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub btn_ClearAllFromTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAllFromTerminal.Click
        Try
            Dim frm As New frm_ChooseTerminal
            If frm.ShowDialog <> Windows.Forms.DialogResult.OK Then frm.Dispose() : Return
            Dim dic As Dictionary(Of Integer, String) = frm.SelectedTerminalList
            frm.Dispose()
            Dim lstEA As New List(Of Service.ExecuteArgz)
            For Each kvp As KeyValuePair(Of Integer, String) In dic
                ' A single command per terminal clears all of that terminal's time sets. No grid
                ' selection is needed.
                Dim req As New Request.CommonRequest(kvp.Key, Define.CommandType.DeleteAllTimeSet)
                Dim ea As New Service.ExecuteArgz(kvp.Value, req)
                lstEA.Add(ea)
            Next
            Dim frm2 As Form = Executor.CreateForm(lstEA, Nothing, "")
            frm2.ShowDialog()
            frm2.Dispose()

            ' The text is written after the progress dialog closes and lists every chosen
            ' terminal, whatever each result was.
            Dim strDeletedTerminalList As String = "Success.TerminalID list:"
            For Each kvp As KeyValuePair(Of Integer, String) In dic
                strDeletedTerminalList = strDeletedTerminalList & kvp.Key & ","
            Next

            ' Trims the trailing comma. For example, terminals 3 and 7 give "Success.TerminalID
            ' list:3,7," and then "…:3,7". With no terminals, LastIndexOf returns -1, which never
            ' equals Length - 1, so the text is left unchanged.
            If strDeletedTerminalList.LastIndexOf(",") = strDeletedTerminalList.Length - 1 Then
                strDeletedTerminalList = strDeletedTerminalList.Substring(0, strDeletedTerminalList.Length - 1)
            End If

            MyFunc.WriteLog("Clear Timesets From Terminal", strDeletedTerminalList)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        ' Column headers are set through the column fields, whose names match the cell names read
        ' elsewhere.
        Me.Text = Lang.GetString("Form_TimeSet_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")
        btn_MoreAction.Text = Lang.GetString("Form_Button_MoreAction")

        btn_DeleteFromTerminal.Text = Lang.GetString("Form_TimeSet_DeleteSelectedTimeSetsFromTerminal")
        btn_ClearAllFromTerminal.Text = Lang.GetString("Form_TimeSet_ClearAllTimeSetsFromTerminal")
        TimeSetID.HeaderText = Lang.GetString("Form_TimeSet_TimeSetID")
        NameColumn.HeaderText = Lang.GetString("Form_TimeSet_TimeSetName")
        StartTime.HeaderText = Lang.GetString("Form_TimeSet_TimeStart")
        EndTime.HeaderText = Lang.GetString("Form_TimeSet_TimeEnd")
        Note.HeaderText = Lang.GetString("Form_TimeSet_Note")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read permission, the whole form is disabled and no further checks run.
        If Not Smc.Read Then Me.Enabled = False : Return
        ' Turning off these buttons also blocks editing by double-click, because the double-click
        ' handler checks btn_Modify.Enabled.
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
        End If
        ' Only Upload and MoreAction are disabled here. The delete-from-terminal and clear-all
        ' handlers are not checked against this permission directly.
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
