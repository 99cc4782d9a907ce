Imports Pub
Imports Pub.Format

''' <summary>
''' What the zone reports share: the zone to query, the date range (when the report has one), Query,
''' Print and Export over one grid. Each report gives its title key, its module ID (the Tag frmMain
''' checks) and its columns, and answers Query.
''' </summary>
Public MustInherit Class ZoneReportForm
    Inherits Form
    Implements IForm

    Private ReadOnly TitleKey As String
    Private ReadOnly pnl_Top As New FlowLayoutPanel
    Protected ReadOnly ZoneList As New ZoneListControl
    Private ReadOnly lbl_From As New Label
    Private ReadOnly lbl_To As New Label
    Protected ReadOnly dtp_DateFrom As New DateTimePicker
    Protected ReadOnly dtp_DateTo As New DateTimePicker
    Private WithEvents btn_Find As New Button
    Private WithEvents btn_Print As New Button
    Private WithEvents btn_Export As New Button
    Protected ReadOnly DataGridView1 As New DataGridView

    Protected Sub New(ByVal TitleKey As String, ByVal ModuleID As String, ByVal HasDateRange As Boolean)
        Me.TitleKey = TitleKey
        Me.Tag = ModuleID
        Me.Size = New Size(800, 500)

        pnl_Top.Dock = DockStyle.Top
        pnl_Top.AutoSize = True
        lbl_From.AutoSize = True
        lbl_To.AutoSize = True
        lbl_From.Anchor = AnchorStyles.Left
        lbl_To.Anchor = AnchorStyles.Left
        dtp_DateFrom.Format = DateTimePickerFormat.Short
        dtp_DateTo.Format = DateTimePickerFormat.Short
        dtp_DateFrom.Width = 110
        dtp_DateTo.Width = 110
        ' The last ten days, as the other log reports open.
        dtp_DateFrom.Value = Today.AddDays(-10)
        dtp_DateTo.Value = Today
        pnl_Top.Controls.Add(ZoneList)
        If HasDateRange Then pnl_Top.Controls.AddRange(New Control() {lbl_From, dtp_DateFrom, lbl_To, dtp_DateTo})
        pnl_Top.Controls.AddRange(New Control() {btn_Find, btn_Print, btn_Export})

        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.Controls.Add(DataGridView1)
        Me.Controls.Add(pnl_Top)

        LorrilorFormator.Formator.FormatForm(Me)
        LorrilorFormator.Formator.FormatDatagridview(DataGridView1)
        LorrilorFormator.Formator.FormatButton(btn_Find)
        Me.SetLang()
    End Sub

    ''' <summary>The report's rows for the zone; DateTo is the day after the last day chosen.</summary>
    Protected MustOverride Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable

    ''' <summary>A grid column bound to the table's column Name, its header from the string table.</summary>
    Protected Sub AddColumn(ByVal Name As String, ByVal HeaderKey As String)
        Dim col As New DataGridViewTextBoxColumn
        col.Name = Name
        col.DataPropertyName = Name
        col.Tag = HeaderKey
        col.HeaderText = Lang.GetString(HeaderKey)
        DataGridView1.Columns.Add(col)
    End Sub

    Private Sub btn_Find_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Find.Click
        btn_Find.Enabled = False
        Try
            Dim dt As DataTable = Query(ZoneList.SelectedZoneID, dtp_DateFrom.Value.Date, dtp_DateTo.Value.Date.AddDays(1))
            DataGridView1.DataSource = dt
            LorrilorStatusBar.SetStatusBarOfMainForm(dt.Rows.Count, LorrilorStatusBar.StatusItemType.RecordCount)
        Catch ex As Exception
            Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            btn_Find.Enabled = True
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Print.Click
        Print.PrintDGV(DataGridView1, Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Export.Click
        Export.ExportDGV(DataGridView1)
    End Sub

#Region " IForm "
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString(TitleKey)
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.HeaderText = Lang.GetString(CStr(col.Tag))
        Next
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then Me.Enabled = False : Return
        If Not Smc.Print Then btn_Print.Enabled = False
        If Not Smc.Export Then btn_Export.Enabled = False
    End Sub
#End Region

End Class
