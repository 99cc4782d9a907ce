' Shows the list of user roles in a grid and lets the user add, edit, delete and reload them.
' LoadData is the one path that fills the grid from DBStore and updates the main form's status
' bar. Each change ends by calling LoadData again: add through the dialog's refresh event, edit
' when the dialog returns OK, and delete directly. SetRight disables the form or its editing
' buttons according to the user's rights. SetLang sets the captions.
Imports System.Collections.Generic
Imports System.Text
Imports System.Windows.Forms
Imports System.Data
Imports Pub

Public Class frm_Roles
    Implements IForm
    Public Shared ReadOnly ModuleID As Integer = 504
    Public Sub New()
        InitializeComponent()
        ' Captions are set before the grid and toolbar are formatted.
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
        Formator.SetToolbar(ToolStrip1)
    End Sub

    Private Sub frm_Roles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With auto-generation off, only the grid's designed RoleID, RoleName and Note columns
        ' appear, and the click handlers read cells by these names.
        DataGridView1.AutoGenerateColumns = False
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            Me.Cursor = Cursors.WaitCursor
            SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfLoading)
            ' Lets the wait cursor and loading status repaint before the load call holds the UI
            ' thread.
            Application.DoEvents()
            Dim dt As DataTable = DBStore.LoadRoles("")
            DataGridView1.DataSource = dt
            SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
            ' RowCount is read after binding, so the count is the number of rows the grid shows.
            SetStatusBarOfMainForm(CStr(DataGridView1.RowCount), frmMain.StatusItemType.ItemCount)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on failure, so the cursor and Ready status are always restored.
            Me.Cursor = Cursors.Default
            SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
        End Try

    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim fra As New frm_Roles_Add
        fra.IsAdd = True
        ' A new role reaches the grid only through this event, because the dialog's result is
        ' ignored here.
        AddHandler fra.OnRefreshEvent, AddressOf LoadData
        fra.ShowDialog()
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If MyBox.Show(Lang.GetString("Form_User_Message_DeleteRoleConfirm"), Me.Text, _
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Try

            Dim als As New List(Of Integer)
            ' Every selected row is included, so several roles are deleted in one call.
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                als.Add(CInt(row.Cells.Item("RoleID").Value))
            Next
            DBStore.DeleteRole(als)
            LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            ' Only the first selected row is edited, even if more are selected.
            Dim present As DataGridViewRow = DataGridView1.SelectedRows.Item(0)
            Dim fra As New frm_Roles_Add
            fra.IsAdd = False
            fra.txt_RoleID.Text = CStr(present.Cells.Item("RoleID").Value)
            ' Convert.ToString is used because it does not throw on a database null, where CStr
            ' would.
            fra.txt_Note.Text = Convert.ToString(present.Cells.Item("Note").Value)
            fra.txt_Name.Text = CStr(present.Cells.Item("RoleName").Value)
            If fra.ShowDialog() = Windows.Forms.DialogResult.OK Then LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Keeps double-click from bypassing the edit right that SetRight removes.
        If Not btn_edit.Enabled Then Exit Sub
        btn_edit_Click(sender, e)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_User_Role_Title")
        btn_add.Text = Lang.GetString("Form_Button_Add")
        btn_edit.Text = Lang.GetString("Form_Button_Modify")
        btn_delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        RoleID.HeaderText = Lang.GetString("Form_User_Role_Label_RoleID")
        RoleName.HeaderText = Lang.GetString("Form_User_Role_Label_RoleName")
        Note.HeaderText = Lang.GetString("Form_User_Role_Label_Note")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights, the whole form is disabled and no other right is checked.
        If Not Smc.Read Then Me.Enabled = False : Exit Sub

        If Not Smc.WriteDatabase Then
            btn_add.Enabled = False
            btn_delete.Enabled = False
            btn_edit.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
        End If

        If Not Smc.Print Then
        End If

        If Not Smc.Export Then
        End If
    End Sub

End Class
