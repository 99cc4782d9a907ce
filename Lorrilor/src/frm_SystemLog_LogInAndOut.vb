Imports Pub

''' <summary>
''' The account log-in/log-out report (Report -> AccountLogInOut): the SystemLog lines that the
''' logon ("Logon") and the exit of the program ("Exit") write, by date; print, export.
''' </summary>
Public Class frm_SystemLog_LogInAndOut
    Implements Pub.IForm
    Private MultiPageDatagridviewControl1 As Pub.MultiPageDatagridviewControl

    Public Sub New()
        InitializeComponent()
        MultiPageDatagridviewControl1 = New Pub.MultiPageDatagridviewControl
        MultiPageDatagridviewControl1.Dock = DockStyle.Fill
        MultiPageDatagridviewControl1.AutoGenerateColumns = False
        frm_SystemLog.AddSystemLogColumns(MultiPageDatagridviewControl1)
        AddHandler MultiPageDatagridviewControl1.DataGridView1.CellFormatting, AddressOf DataGridView1_CellFormatting
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub

    Private Sub frm_SystemLog_LogInAndOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' frm_Logon writes "Logon" and frmMain's exit writes "Exit".
        Dim FindStr As String = " AND (Action='Logon' OR Action='Exit')"
        If chk_Date.Checked Then
            FindStr &= " AND [DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) & "' AND [DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) & "'"
        End If
        btn_Find.Enabled = False
        Try
            MultiPageDatagridviewControl1.LoadFirstPage(DBStore.LoadSystemLog(FindStr))
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            btn_Find.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Shows the two actions as log in and log out.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        If MultiPageDatagridviewControl1.Columns(e.ColumnIndex).Name <> "Action" Then Exit Sub
        Select Case Convert.ToString(e.Value)
            Case "Logon"
                e.Value = Lang.GetString("Form_ReportAccountLogInAndOut_LogIn")
                e.FormattingApplied = True
            Case "Exit"
                e.Value = Lang.GetString("Form_ReportAccountLogInAndOut_LogOut")
                e.FormattingApplied = True
        End Select
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

#Region "IForm"
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportAccountLogInAndOut_Title")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
        Else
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
