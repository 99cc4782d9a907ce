Imports Pub

''' <summary>
''' The system log (Tool -> SystemLog): the SystemLog lines that Pub.Func.WriteLog writes (time,
''' account, action, detail), paged, by date; print, export, delete the selected lines.
''' </summary>
Public Class frm_SystemLog
    Implements Pub.IForm
    Private MultiPageDatagridviewControl1 As Pub.MultiPageDatagridviewControl

    Public Sub New()
        InitializeComponent()
        MultiPageDatagridviewControl1 = New Pub.MultiPageDatagridviewControl(New Pub.MultiPageDatagridviewControl.DoPagingHandler(AddressOf DBStore.LoadSystemLogPage))
        MultiPageDatagridviewControl1.Dock = DockStyle.Fill
        MultiPageDatagridviewControl1.AutoGenerateColumns = False
        AddSystemLogColumns(MultiPageDatagridviewControl1)
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub

    ''' <summary>
    ''' The columns of a SystemLog table: ID (hidden), DateTime, UserName, Action, Detail.
    ''' </summary>
    Friend Shared Sub AddSystemLogColumns(ByVal ctr As Pub.MultiPageDatagridviewControl)
        Dim Items(,) As String = New String(,) { _
            {"ID", ""}, _
            {"DateTime", "DateTime_DateTime"}, _
            {"UserName", "Form_SystemLog_Column_UserName"}, _
            {"Action", "Form_SystemLog_Column_Action"}, _
            {"Detail", "Form_SystemLog_Column_Detail"}}
        For i As Integer = 0 To Items.GetLength(0) - 1
            Dim col As New DataGridViewTextBoxColumn
            col.Name = Items(i, 0)
            col.DataPropertyName = Items(i, 0)
            If Items(i, 1) <> "" Then col.HeaderText = Lang.GetString(Items(i, 1))
            col.SortMode = DataGridViewColumnSortMode.Automatic
            ctr.Columns.Add(col)
        Next
        ctr.Columns("ID").Visible = False
        ctr.Columns("DateTime").DefaultCellStyle.Format = "yyyy-MM-dd HH:mm:ss"
        ctr.Columns("DateTime").Width = 130
        ctr.Columns("Action").Width = 160
        ctr.Columns("Detail").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub frm_SystemLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim FindStr As String = String.Empty
        If chk_Date.Checked Then
            FindStr = " AND [DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) & "' AND [DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) & "'"
        End If
        btn_Find.Enabled = False
        Try
            MultiPageDatagridviewControl1.LoadFirstPage(FindStr, "")
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            btn_Find.Enabled = True
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Pub.Verify.IsRowsSelected(MultiPageDatagridviewControl1.DataGridView1) Then Exit Sub
        Try
            If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Dim IDList As New List(Of Integer)
            For Each row As DataGridViewRow In MultiPageDatagridviewControl1.SelectedRows
                IDList.Add(CInt(row.Cells("ID").Value))
            Next
            DBStore.DeleteSystemLog(IDList)
            MultiPageDatagridviewControl1.ReloadCurrentPage()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "IForm"
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_SystemLog_Title")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
                btn_Delete.Enabled = False
            End If
            If Not Smc.Print Then
                btn_Print.Enabled = False
            End If
            If Not Smc.Export Then
                btn_Export.Enabled = False
            End If
        End If
    End Sub
#End Region 'IForm
End Class
