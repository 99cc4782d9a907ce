Imports Pub

Public Class frm_ReportCardHistory
    Implements IForm
    Private MultiPageDatagridviewControl1 As MultiPageDatagridviewControl
    Private _FindStr As String = String.Empty

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Dim d As New MultiPageDatagridviewControl.DoPagingHandler(AddressOf DBStore.LoadCardHistoryPage)
        MultiPageDatagridviewControl1 = New MultiPageDatagridviewControl(d)
        MultiPageDatagridviewControl1.Dock = DockStyle.Fill
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)

        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Query)
    End Sub

    Private Sub frm_ReportCardHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()
    End Sub

    Public Sub ini()
        dtp_DateFrom.Value = CDate(Now.AddMonths(-1).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))

        MultiPageDatagridviewControl1.AutoGenerateColumns = False
        Dim dgvc As DataGridViewColumn
        For Each strC As String In New String() {"ID", "CardNo", "Note", "EventDate", "UserID", "EmployeeID", "Name", "Department", "Position", "Title"}
            dgvc = New DataGridViewColumn(New DataGridViewTextBoxCell)
            dgvc.Name = strC
            dgvc.DataPropertyName = strC
            dgvc.SortMode = DataGridViewColumnSortMode.Automatic
            MultiPageDatagridviewControl1.Columns.Add(dgvc)
        Next
        MultiPageDatagridviewControl1.Columns("Note").HeaderText = Lang.GetString("Form_ReportCardHistory_CardStatus")
        MultiPageDatagridviewControl1.Columns("EventDate").HeaderText = Lang.GetString("DateTime_Date")
        MultiPageDatagridviewControl1.Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
        MultiPageDatagridviewControl1.Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
        MultiPageDatagridviewControl1.Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
        MultiPageDatagridviewControl1.Columns("Name").HeaderText = Lang.GetString("Form_Person_Name")
        MultiPageDatagridviewControl1.Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
        MultiPageDatagridviewControl1.Columns("Position").HeaderText = Lang.GetString("Form_Person_Position")
        MultiPageDatagridviewControl1.Columns("Title").HeaderText = Lang.GetString("Form_Person_WorkTitle")
        MultiPageDatagridviewControl1.Columns("Title").MinimumWidth = 120
        MultiPageDatagridviewControl1.Columns("Title").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        MultiPageDatagridviewControl1.Columns("ID").Visible = False
        MultiPageDatagridviewControl1.Columns("EventDate").DefaultCellStyle.Format = "yyyy-MM-dd HH:mm:ss"
        MultiPageDatagridviewControl1.Columns("EventDate").Width = 125
        MultiPageDatagridviewControl1.Columns("Note").Width = 120
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub

    Private Sub btn_Query_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Query.Click
        Dim _FindStr As String = String.Empty
        Me._FindStr = String.Empty
        If chk_Date.Checked Then
            Select Case DBGenerator.DBType
                Case DBFactory.DatabaseType.MSAccess
                    _FindStr = " AND EventDate >=#" + Formator.DateTimeToString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateTime) + "# AND EventDate<#" + Formator.DateTimeToString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.DateTime) + "#"
                Case Else           'B\S和C\S的数据库
                    _FindStr = " AND EventDate >='" + Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateTime) + "' AND EventDate<'" + Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.DateTime) + "'"
            End Select
        End If
        LoadData(_FindStr)
    End Sub

    Public Sub LoadData(ByVal FindStr As String)
        Try
            MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()
            MultiPageDatagridviewControl1.LoadFirstPage(FindStr & Me._FindStr, "")
        Catch ex As Exception
            MyBox.Show(ex.Message)
        Finally
            MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim df As New frm_Find.DoFindHandler(AddressOf LoadData)
        Dim frm As New frm_Find(df, "")
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Value")
        For Each clmn As DataGridViewColumn In MultiPageDatagridviewControl1.Columns
            Dim dr As DataRow
            Select Case clmn.DataPropertyName
                Case "Name", "UserID", "EmployeeID", "Department", "Position", "Title", "Note", "CardNo"
                    dr = dt.NewRow
                    dr("Name") = clmn.HeaderText
                    dr("Value") = clmn.DataPropertyName
                    dt.Rows.Add(dr)
            End Select
        Next
        frm.DataSource = dt
        If chk_Date.Checked Then
            Me._FindStr = " AND EventDate >='" + Formator.DateTimeToString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateTime) + "' AND EventDate<'" + Formator.DateTimeToString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.DateTime) + "'"
        Else
            Me._FindStr = String.Empty
        End If
        frm.Show()
    End Sub

#Region "实现IForm"
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportCardHistory_Title")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Find.Text = Lang.GetString("Form_Button_Find")
        btn_Query.Text = Lang.GetString("Form_Button_Query")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
            End If
            If Not Smc.Print Then
                btn_Print.Enabled = False
            End If
            If Not Smc.Export Then
                btn_Export.Enabled = False
            End If
        End If
    End Sub
#End Region
End Class
