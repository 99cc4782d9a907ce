' Lists persons held in a recycle bin and lets the user restore selected entries, permanently
' delete selected entries, or clear the whole bin. Each change goes through DBStore. LoadData then
' rebinds the grid, updates the total label and sets the action buttons from the row count. Delete
' and clear both build parallel employee-ID and user-ID lists and hand them to DeleteUser.
' IsUpdated is raised only after a successful restore, so code holding the form can check it once
' the form closes.
Imports System.ComponentModel
Imports Pub

Public Class frm_Person_RecycleBin
    ''' <summary>
    ''' Set to True only in btnRestore_Click, after DBStore accepts the restore; nothing here resets
    ''' it.
    ''' </summary>
    Public IsUpdated As Boolean = False
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblInfo.Text = String.Empty
        ' With auto-generation off, the grid shows only its designer columns, whose names
        ' (EmployeeID, UserID, LastUserID) the click handlers use for cell lookups.
        Me.DataGridView1.AutoGenerateColumns = False
        Formator.SetCommonBackColor(Panel1)
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub

    Private Sub frm_Person_RecycleBin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub
    ''' <summary>
    ''' Rebinds the grid and derives the clear, restore and delete states from the new row count;
    ''' zero rows disables all three. If the load throws, the error is shown and the label and
    ''' buttons keep their earlier state.
    ''' </summary>
    Private Sub LoadData()
        Try
            Me.DataGridView1.DataSource = DBStore.LoadPersonFromRecycleBin(String.Empty)
            Me.lblInfo.Text = Lang.GetString("Form_Main_Label_Total") & Me.DataGridView1.RowCount.ToString
            If Me.DataGridView1.RowCount > 0 Then
                Me.btnClear.Enabled = True
                Me.btnRestore.Enabled = True
                Me.btnDelete.Enabled = True
            Else
                Me.btnClear.Enabled = False
                Me.btnRestore.Enabled = False
                Me.btnDelete.Enabled = False
            End If
        Catch ex As Exception
            Message.Show(ex.Message, Me.Text)
        End Try
    End Sub
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click, btnRestoreMenu.Click
        ' Returns without touching the database when Verify finds no selected rows.
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            Dim emList As New List(Of String)
            Dim rw As DataGridViewRow
            For Each rw In DataGridView1.SelectedRows
                emList.Add(CType(rw.Cells("EmployeeID").Value, String))
            Next

            ' DoEvents lets the wait cursor paint before the database call blocks the UI thread.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            DBStore.PickUpPersonFromRecycleBin(emList)
            IsUpdated = True
            ' Reloading drops the restored rows from the grid and resets the buttons.
            LoadData()
        Catch ex As Exception
            Message.Show(ex.Message, Me.Text)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click, btnDeleteMenu.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        ' Only an explicit No cancels. The prompt appends the selected count, so three selected
        ' rows give the message followed by " 3".
        If Not Message.Show(Lang.GetString("Form_Person_Message_DeleteConfirm") & " " & DataGridView1.SelectedRows.Count.ToString, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Try
                Dim emList As New List(Of String)
                Dim userIDList As New List(Of Long)
                Dim rw As DataGridViewRow
                For Each rw In Me.DataGridView1.SelectedRows
                    emList.Add(rw.Cells("EmployeeID").Value)
                    ' A UserID of 0 falls back to LastUserID, so a row with UserID 0 and
                    ' LastUserID 57 contributes 57. Each row adds one entry to each list, keeping
                    ' the two lists aligned by index.
                    Select Case rw.Cells("UserID").Value
                        Case 0
                            userIDList.Add(rw.Cells("LastUserID").Value)
                        Case Else
                            userIDList.Add(rw.Cells("UserID").Value)
                    End Select
                Next
                DeleteUser(emList, userIDList)
            Catch ex As Exception
                Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' An empty bin returns before any confirmation prompt.
        If Me.DataGridView1.RowCount = 0 Then Exit Sub
        If Not Message.Show(Lang.GetString("Form_RecycleBin_Message_ClearConfirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Try
                Dim emList As New List(Of String)
                Dim userIDList As New List(Of Long)

                Dim rw As DataGridViewRow
                ' Walks every grid row, not just the selection, using the same UserID/LastUserID
                ' rule as btnDelete_Click.
                For Each rw In Me.DataGridView1.Rows
                    emList.Add(rw.Cells("EmployeeID").Value)
                    Select Case rw.Cells("UserID").Value
                        Case 0
                            userIDList.Add(rw.Cells("LastUserID").Value)
                        Case Else
                            userIDList.Add(rw.Cells("UserID").Value)
                    End Select
                Next
                DeleteUser(emList, userIDList)
            Catch ex As Exception
                Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Expects both lists to have the same length and row order. Errors from the database calls are
    ''' reported here, so the callers' Catch blocks only see exceptions raised while building the
    ''' lists.
    ''' </summary>
    Private Sub DeleteUser(ByVal EmList As List(Of String), ByVal UserIDList As List(Of Long))
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            DBStore.DeletePerson(EmList, UserIDList)
            ' The grid reloads before UpdateUserTable runs, so if that call fails the grid already
            ' shows the deletions.
            LoadData()
            DBStore.UpdateUserTable()
        Catch ex As Exception
            Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Disabling the whole strip when nothing is selected keeps its restore and delete items from
    ''' acting on an empty selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If DataGridView1.SelectedRows.Count > 0 Then
            ContextMenuStrip1.Enabled = True
        Else
            ContextMenuStrip1.Enabled = False
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Only restore and delete follow the selection; clear stays governed by the row count set in
    ''' LoadData.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If Me.DataGridView1.SelectedRows.Count > 0 Then
            Me.btnRestore.Enabled = True
            Me.btnDelete.Enabled = True
        Else
            Me.btnRestore.Enabled = False
            Me.btnDelete.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the title, column headers and button and menu captions from Lang keys.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_RecycleBin_Title")
        EmployeeID.HeaderText = Lang.GetString("Form_Person_EmployeeID")
        UserID.HeaderText = Lang.GetString("Form_Person_UserID")
        CardNo.HeaderText = Lang.GetString("Form_Person_CardNo")
        UserName.HeaderText = Lang.GetString("Form_Person_Name")
        Department.HeaderText = Lang.GetString("Form_Person_Department")
        ModifyDate.HeaderText = Lang.GetString("Form_RecycleBin_Label_DateDeleted")

        Me.btnRestoreMenu.Text = Lang.GetString("Form_Button_Restore")
        Me.btnRestore.Text = Lang.GetString("Form_Button_Restore")
        Me.btnDeleteMenu.Text = Lang.GetString("Form_Button_Delete")
        Me.btnDelete.Text = Lang.GetString("Form_Button_Delete")
        Me.btnClear.Text = Lang.GetString("Form_Button_Clear")
        Me.btnRefresh.Text = Lang.GetString("Form_Button_Refresh")
        Me.btnClose.Text = Lang.GetString("Form_Button_Close")

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
