Imports Pub

''' <summary>
''' The door-log report (Report -> EntryLog): every entry log by date and door, paged, with the
''' captured images on request; print, export as text, Excel or Access in the layouts of
''' frm_ReportEntryLog_ExportFormat, and delete the selected logs or all logs before a date.
''' </summary>
Public Class frm_ReportEntryLog
    Implements Pub.IForm
    Private DoorTable As DataTable
    Private MultiPageDatagridviewControl1 As CommonLogReportControl

    Public Sub New()
        InitializeComponent()
        MultiPageDatagridviewControl1 = New CommonLogReportControl
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub

    Private Sub frm_ReportEntryLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ini()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub ini()
        Application.DoEvents()
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
        DoorTable = DBStore.LoadDoor("")
        If Not IsNothing(DoorTable) Then
            For Each dr As DataRow In DoorTable.Rows
                ' btn_Find_Click reads the door ID back from this "[DoorID]:Name" text.
                cbo_Door.Items.Add("[" & dr("DoorID") & "]:" & dr("Name"))
            Next
            If cbo_Door.Items.Count > 0 Then cbo_Door.SelectedIndex = 0
        End If
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub

    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged
        cbo_Door.Enabled = chk_Door.Checked
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim FindStr As String = String.Empty
        If chk_Date.Checked Then
            ' From midnight of the From day up to, not including, midnight after the To day.
            FindStr &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) & "'"
        End If
        If chk_Door.Checked AndAlso cbo_Door.SelectedIndex <> -1 Then
            Dim tempDoorString As String = cbo_Door.SelectedItem.ToString
            Dim DoorID As String = tempDoorString.Substring(1, tempDoorString.IndexOf("]") - 1)
            For Each dr As DataRow In DoorTable.Rows
                If dr("DoorID").ToString = DoorID Then
                    FindStr &= " AND DoorLog.TerminalID=" & CInt(dr("TerminalID")) & " AND DoorLog.DoorNo=" & CInt(dr("DoorIndex"))
                    Exit For
                End If
            Next
        End If
        DoFind(FindStr, chk_DisplayImage.Checked)
    End Sub

    Public Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        btn_Find.Enabled = False
        chk_DisplayImage.Enabled = False
        Try
            MultiPageDatagridviewControl1.DoFind(FindStr, IncludeImage)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            chk_DisplayImage.Enabled = True
            btn_Find.Enabled = True
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub mnu_Export_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Export_Text.Click
        DoExport(frm_LogExport.ExportType.Text)
    End Sub

    Private Sub mnu_Export_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Export_Excel.Click
        DoExport(frm_LogExport.ExportType.Excel)
    End Sub

    Private Sub mnu_Export_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Export_Access.Click
        DoExport(frm_LogExport.ExportType.Access)
    End Sub

    ''' <summary>
    ''' Exports the rows shown, in the layout stored for T.
    ''' </summary>
    Private Sub DoExport(ByVal T As frm_LogExport.ExportType)
        Try
            Dim frm As New frm_LogExport(T)
            frm.Export(MultiPageDatagridviewControl1.DataGridView1, Me.Text)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnu_ExportFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_ExportFormat.Click
        ' The layout form offers the grid's columns (name -> header text).
        Dim ColumnDictionary As New Dictionary(Of String, String)
        For Each col As DataGridViewColumn In MultiPageDatagridviewControl1.Columns
            If Not col.Visible OrElse TypeOf col Is DataGridViewImageColumn Then Continue For
            ColumnDictionary.Add(col.Name, col.HeaderText)
        Next
        Dim frm As New frm_ReportEntryLog_ExportFormat(ColumnDictionary)
        frm.ShowDialog()
    End Sub

    Private Sub mnu_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Delete.Click
        If Not Pub.Verify.IsRowsSelected(MultiPageDatagridviewControl1.DataGridView1) Then Exit Sub
        Try
            If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Dim IDList As New List(Of ULong)
            For Each row As DataGridViewRow In MultiPageDatagridviewControl1.DataGridView1.SelectedRows
                IDList.Add(CULng(row.Cells("ID").Value))
            Next
            DBStore.DeleteDoorLog(IDList)
            Pub.Func.WriteLog("Delete EntryLog", IDList.Count & " logs deleted")
            MultiPageDatagridviewControl1.ReloadCurrentPage()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnu_DeleteAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_DeleteAdvance.Click
        Dim frm As New frm_Report_DeleteEntrylog
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                MultiPageDatagridviewControl1.ReloadCurrentPage()
            Catch ex As Exception
                MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub btn_ViewImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ViewImage.Click
        Try
            MultiPageDatagridviewControl1.ViewImage()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "IForm"
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportEntrylog_Title")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        mnu_ExportFormat.Text = Lang.GetString("Form_LogExportFormat_Title")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        mnu_Delete.Text = Lang.GetString("Form_Button_Delete")
        mnu_DeleteAdvance.Text = Lang.GetString("Form_Button_DeleteAdvance")
        btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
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
