''' <summary>
''' The second page of frm_Report_AddTemplate: the query filter of the report, a date range and a
''' door, each used when its box is ticked.
''' </summary>
Public Class SetReportTemplateQueryFilterControl

    Public Sub New()
        InitializeComponent()
        lbl_From.Text = Pub.Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Pub.Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Pub.Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
        Dim DoorTable As DataTable = DBStore.LoadDoor("")
        If Not IsNothing(DoorTable) Then
            For Each dr As DataRow In DoorTable.Rows
                cbo_Door.Items.Add("[" & dr("DoorID") & "]:" & dr("Name"))
            Next
            If cbo_Door.Items.Count > 0 Then cbo_Door.SelectedIndex = 0
        End If
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateFrom.Enabled = chk_Date.Checked
        dtp_DateTo.Enabled = chk_Date.Checked
    End Sub

    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged
        cbo_Door.Enabled = chk_Door.Checked
    End Sub

End Class
