''' <summary>
''' Lists user accounts in a grid and lets the operator add, edit, delete and refresh them, with the
''' buttons gated by access rights. Every change path ends in LoadData, which reloads the whole
''' table from DBStore and reports the row count to the main form's status bar. Editing copies the
''' selected row's cells into an frm_Users_Add dialog, and the account named "system" (in any letter
''' case) is shielded from deletion and from role changes.
''' </summary>
Public Class frm_Users
    Implements Pub.IForm

    Public Shared ReadOnly ModuleID As Integer = 504


    ''' <summary>
    ''' Localized text, grid formatting and toolbar formatting are applied once here, before Load
    ''' fires and the grid is bound.
    ''' </summary>
    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
        Formator.SetToolbar(ToolStrip1)
    End Sub

    Private Sub frm_Users_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the designer-defined columns are shown; the edit handler still reads cells named
        ' UserName, Note, Password, NickName and RoleID, so columns with those names must exist in
        ' the grid.
        DataGridView1.AutoGenerateColumns = False
        LoadData()
    End Sub

    Public Overloads Sub LoadData()
        Try
            Me.Cursor = Cursors.WaitCursor
            SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfLoading)
            ' Lets the "loading" status and the wait cursor repaint before the blocking load runs
            ' on the UI thread.
            Application.DoEvents()
            Dim List As DataTable = DBStore.LoadUsers
            DataGridView1.DataSource = List
            SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
            SetStatusBarOfMainForm(DataGridView1.RowCount, frmMain.StatusItemType.ItemCount)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether or not the load failed, so the cursor and the "ready" status are always
            ' restored.
            Me.Cursor = Cursors.Default
            SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Dim frm As New frm_Users_Add
        frm.IsAdd = True
        ' The add dialog asks for a reload through its refresh event, whereas the edit path below
        ' reloads only when the dialog returns OK.
        AddHandler frm.OnRefreshEvent, AddressOf LoadData
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If

        Try
            Dim objRow As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim frm As New frm_Users_Add
            frm.IsAdd = False
            frm.txt_UserName.Text = objRow.Cells("UserName").Value
            frm.txt_Note.Text = Convert.ToString(objRow.Cells("Note").Value)
            ' The stored value is decrypted for display and copied into the confirm box, so the
            ' two boxes match unless the user edits one of them.
            frm.txt_Password.Text = Pub.Encrypt.DeEncryptString(objRow.Cells("Password").Value)
            frm.txt_PasswordConfirm.Text = frm.txt_Password.Text
            frm.txt_NickName.Text = objRow.Cells("NickName").Value

            ' A RoleID of 0 means no role, so the combo is cleared instead of being matched
            ' against a role with value 0.
            If objRow.Cells("RoleID").Value = 0 Then
                frm.cbo_Roles.SelectedIndex = -1
            Else
                frm.cbo_Roles.SelectedValue = objRow.Cells("RoleID").Value
            End If
            ' The comparison ignores case, so "System" or "SYSTEM" also has its role locked.
            If objRow.Cells("UserName").Value.ToString.ToLower = "system" Then
                frm.cbo_Roles.Enabled = False
            End If
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
            frm.Dispose()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then
            Exit Sub
        End If

        If MyBox.Show(Pub.Lang.GetString("Form_User_Message_DeleteUserConfirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            Dim lst As New List(Of String)
            Dim objRow As DataGridViewRow
            ' The "system" account is skipped here; if "system" and "alice" are both selected,
            ' only "alice" is deleted and no message is shown.
            For Each objRow In DataGridView1.SelectedRows
                If objRow.Cells("UserName").Value.ToString.ToLower = "system" Then
                    Continue For
                Else
                    lst.Add(objRow.Cells("UserName").Value)
                End If
            Next

            ' The notice appears only when "system" is the sole selected row; in that case the
            ' list is empty and nothing is deleted.
            If DataGridView1.SelectedRows.Count = 1 _
            AndAlso DataGridView1.SelectedRows(0).Cells("UserName").Value.ToString.ToLower = "system" Then
                MyBox.Show(Pub.Lang.GetString("Form_User_Message_SystemUser_NotDeleted"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            DBStore.DeleteUser(lst)
            LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Double-click follows the edit button's state, so a lack of write rights from SetRight
        ' also blocks editing this way.
        If btn_edit.Enabled = False Then
            Exit Sub
        End If
        Call btn_edit_Click(sender, e)
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_User_Users_Title")
        Me.btn_add.Text = Pub.Lang.GetString("Form_Button_Add")
        Me.btn_edit.Text = Pub.Lang.GetString("Form_Button_Modify")
        Me.btn_delete.Text = Pub.Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Pub.Lang.GetString("Form_Button_Refresh")

        Me.UserName.HeaderText = Pub.Lang.GetString("Form_User_Users_Label_Account")
        Me.NickName.HeaderText = Pub.Lang.GetString("Form_User_Users_Label_NickName")
        Me.RoleName.HeaderText = Pub.Lang.GetString("Form_User_Role_Label_RoleName")
        Me.Note.HeaderText = Pub.Lang.GetString("Form_User_Users_Label_Note")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled, and the later checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_add.Enabled = False
            btn_delete.Enabled = False
            btn_edit.Enabled = False
        End If
        ' The terminal, print and export rights have no effect on this form.
        If Not Smc.OperateTerminal Then
        End If
        If Not Smc.Print Then
        End If
        If Not Smc.Export Then
        End If
    End Sub


End Class
