Imports Pub
Imports Pub.Format
Imports ZoneApp.DBEntity

''' <summary>
''' The zones and the doors that lead in and out of each: add, modify, delete. Reloads whenever
''' frm_ZoneDefine_Add saves a zone.
''' </summary>
Public Class frm_ZoneDefine
    Inherits Form
    Implements IForm

    Private ReadOnly pnl_Top As New FlowLayoutPanel
    Private WithEvents btn_Add As New Button
    Private WithEvents btn_Modify As New Button
    Private WithEvents btn_Delete As New Button
    Private WithEvents btn_Refresh As New Button
    Private WithEvents DataGridView1 As New DataGridView
    Private ReadOnly dgv_Door As New DataGridView

    Public Sub New()
        Me.Tag = "601"
        Me.Size = New Size(800, 500)
        pnl_Top.Dock = DockStyle.Top
        pnl_Top.AutoSize = True
        pnl_Top.Controls.AddRange(New Control() {btn_Add, btn_Modify, btn_Delete, btn_Refresh})
        For Each dgv As DataGridView In New DataGridView() {DataGridView1, dgv_Door}
            dgv.AutoGenerateColumns = False
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            LorrilorFormator.Formator.FormatDatagridview(dgv)
        Next
        AddColumn(DataGridView1, "ZoneID")
        AddColumn(DataGridView1, "ZoneName")
        AddColumn(DataGridView1, "Note")
        AddColumn(dgv_Door, "DoorID")
        AddColumn(dgv_Door, "Name")
        DataGridView1.Dock = DockStyle.Fill
        dgv_Door.Dock = DockStyle.Bottom
        dgv_Door.Height = 160
        Me.Controls.Add(DataGridView1)
        Me.Controls.Add(dgv_Door)
        Me.Controls.Add(pnl_Top)
        LorrilorFormator.Formator.FormatForm(Me)
        Me.SetLang()
    End Sub

    Private Shared Sub AddColumn(ByVal dgv As DataGridView, ByVal Name As String)
        Dim col As New DataGridViewTextBoxColumn
        col.Name = Name
        col.DataPropertyName = Name
        dgv.Columns.Add(col)
    End Sub

    Private Sub frm_ZoneDefine_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadData()
        RemoveHandler frm_ZoneDefine_Add.OnRefresh, AddressOf LoadData
        AddHandler frm_ZoneDefine_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub frm_ZoneDefine_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler frm_ZoneDefine_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub LoadData()
        Try
            Dim dt As DataTable = DBStore.LoadZone()
            DataGridView1.DataSource = dt
            LoadDoorOfSelectedZone()
            LorrilorStatusBar.SetStatusBarOfMainForm(dt.Rows.Count, LorrilorStatusBar.StatusItemType.RecordCount)
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadDoorOfSelectedZone()
        If DataGridView1.SelectedRows.Count = 0 Then
            dgv_Door.DataSource = Nothing
        Else
            dgv_Door.DataSource = DBStore.LoadZoneDoor(CInt(DataGridView1.SelectedRows(0).Cells("ZoneID").Value))
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.SelectionChanged
        Try
            LoadDoorOfSelectedZone()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Add_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Add.Click
        Dim frm As New frm_ZoneDefine_Add
        frm.ShowDialog()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Modify.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            Dim dgrv As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim En As New ZoneEntity
            En.ZoneID = CInt(dgrv.Cells("ZoneID").Value)
            En.ZoneName = dgrv.Cells("ZoneName").Value.ToString
            En.Note = dgrv.Cells("Note").Value.ToString
            For Each row As DataRow In DBStore.LoadZoneDoor(En.ZoneID).Rows
                En.DoorIDList.Add(CInt(row("DoorID")))
            Next
            Dim frm As New frm_ZoneDefine_Add
            frm.Zone = En
            frm.ShowDialog()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Delete.Click
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If Message.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            For Each dgrv As DataGridViewRow In DataGridView1.SelectedRows
                DBStore.DeleteZone(CInt(dgrv.Cells("ZoneID").Value))
            Next
            LoadData()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If btn_Modify.Enabled Then btn_Modify_Click(sender, e)
    End Sub

#Region " IForm "
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_Zone_ZoneDefine_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        DataGridView1.Columns("ZoneID").HeaderText = "ID"
        DataGridView1.Columns("ZoneName").HeaderText = Lang.GetString("Form_Zone_ZoneName")
        DataGridView1.Columns("Note").HeaderText = Lang.GetString("Form_Label_Note")
        dgv_Door.Columns("DoorID").HeaderText = Lang.GetString("Form_Door_DoorID")
        dgv_Door.Columns("Name").HeaderText = Lang.GetString("Form_Door_DoorName")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then Me.Enabled = False : Exit Sub
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
        End If
    End Sub
#End Region

End Class
