' Windows Forms report that shows error door log records in a paging grid, filters them by date
' range and by door, and lets the user correct the date of one record or delete selected records.
' The constructor builds the grid around DBStore.LoadErrorlogPage as its page loader, and the Load
' handler fills the date pickers and the door list. A search turns the checked filters into a
' string of " AND ..." conditions and passes it to the grid. Revise and delete both run the search
' again afterwards to refresh the grid, and SetRight disables controls according to the rights
' object it receives.
Imports System.ComponentModel

Public Class frm_Report_ErrorLog
    Implements Pub.IForm
    ''' <summary>
    ''' Doors loaded in ini. The find handler scans this table to turn the DoorID shown in the combo
    ''' box back into a TerminalID and DoorIndex.
    ''' </summary>
    Dim DoorTable As DataTable
    Dim ImageRootPath As String = String.Empty
    Dim MultiPageDatagridviewControl1 As CommonLogReportControl

    Sub New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim Paging As New Pub.MultiPageDatagridviewControl.DoPagingHandler(AddressOf DBStore.LoadErrorlogPage)
        MultiPageDatagridviewControl1 = New CommonLogReportControl(Paging)
        With MultiPageDatagridviewControl1
            .IsViewImageEnabled = False

            .Columns("Time").Visible = False

            .Columns("Date").Width = 120
        End With
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub
    Private Sub frm_EntryLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ini()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub ini()
        ' Lets pending window messages be processed before the database loads start.
        Application.DoEvents()

        ' The default range runs from ten days ago to today. ToString("d") drops the time of day,
        ' so both pickers start at midnight.
        dtp_DateFrom.Value = Now.AddDays(-10).ToString("d")
        dtp_DateTo.Value = Now.ToString("d")
        DoorTable = DBStore.LoadDoor("")
        If Not IsNothing(DoorTable) Then
            Dim row As DataRow
            For Each row In DoorTable.Rows
                ' Item text has the form "[DoorID]:Name", and btn_Find_Click reads the DoorID back
                ' out from between the brackets.
                cbo_Door.Items.Add("[" & row("DoorID") & "]:" & row("Name"))
            Next
            If cbo_Door.Items.Count > 0 Then cbo_Door.SelectedIndex = 0
        End If
        ' Setting this key throws if two rows share a TerminalID and DoorIndex pair. The Load
        ' handler catches that and shows the message.
        If Not IsNothing(DoorTable) Then DoorTable.PrimaryKey = New DataColumn() {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
    End Sub
    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub
    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged
        cbo_Door.Enabled = chk_Door.Checked
    End Sub


    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim sql As String = String.Empty
        If chk_Date.Checked Then
            ' Equal dates give a one-day window. Otherwise the upper bound is the day after
            ' DateTo, so the last day counts in full: From 3 Mar and To 5 Mar select times from 3
            ' Mar 00:00 up to, but not including, 6 Mar 00:00.
            If dtp_DateFrom.Value = dtp_DateTo.Value Then
                sql = sql & " AND ErrorDoorLog.[LogArrivalDateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value) & "' AND ErrorDoorLog.[LogArrivalDateTime] <'" & Formator.DateTimeToSQLString(dtp_DateFrom.Value.AddDays(1)) & "'"
            Else
                sql = sql & " AND ErrorDoorLog.[LogArrivalDateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value) & "' AND ErrorDoorLog.[LogArrivalDateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1)) & "'"
            End If
        End If
        If chk_Door.Checked Then
            If cbo_Door.SelectedIndex <> -1 Then
                Dim temp As String = cbo_Door.SelectedItem.ToString
                ' Takes the text between "[" and "]". For "[12]:Front", IndexOf("]") is 3, so
                ' Substring(1, 2) gives "12".
                Dim DoorID As String = temp.Substring(1, temp.IndexOf("]") - 1)
                ' TerminalID -1 means no row matched. In that case no door condition is added, and
                ' the search runs without a door filter.
                Dim TerminalID As Integer = -1, DoorIndex As Integer = 0
                Dim row As DataRow
                For Each row In DoorTable.Rows
                    If row("DoorID") = DoorID Then
                        TerminalID = CType(row("TerminalID"), Integer)
                        DoorIndex = CType(row("DoorIndex"), Integer)
                        Exit For
                    End If
                Next
                If TerminalID <> -1 Then
                    sql = sql & " AND ErrorDoorLog.TerminalID=" & TerminalID & " And ErrorDoorLog.DoorNo=" & DoorIndex
                End If
            End If
        End If
        DoFind(sql)
    End Sub

    Sub DoFind(ByVal FindStr As String)
        ' The button stays disabled while the grid searches, and Finally enables it again even
        ' when the search throws.
        btn_Find.Enabled = False
        Try
            MultiPageDatagridviewControl1.DoFind(FindStr, False)
        Catch ex As Exception
            MyBox.Show(ex.ToString, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            btn_Find.Enabled = True
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_Revise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Revise.Click, btn_ReviseMenu.Click
        ' Does nothing when no row is selected, and only the first selected row is revised.
        If Not Pub.Verify.IsRowsSelected(MultiPageDatagridviewControl1.DataGridView1) Then Exit Sub
        Try
            With MultiPageDatagridviewControl1.DataGridView1.SelectedRows(0)
                ' The input box is prefilled with the record's current Date cell.
                Dim frm As New Pub.InputBox(.Cells("Date").Value, btn_Revise.Text, Pub.Lang.GetString("Form_ReportErrorLog_Label_InputCorrectDatetime"))
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim NewValue As String = frm.Value
                    ' Text that is not a valid date and time is dropped without a message.
                    If Not Pub.Verify.IsDatetime(NewValue) Then Exit Sub
                    DBStore.ReviseErrorlog(.Cells("ID").Value, CType(NewValue, DateTime))
                    ' Runs the search again with the current filter settings so the grid shows the
                    ' revised value.
                    btn_Find_Click(sender, e)
                End If
            End With
        Catch ex As Exception
            Pub.Message.Show(ex.Message, btn_Revise.Text)
        End Try
    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Keeps the context menu closed while revising is disabled, for example after SetRight
        ' removed write rights.
        If Not btn_Revise.Enabled Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Pub.Verify.IsRowsSelected(MultiPageDatagridviewControl1.DataGridView1) Then Exit Sub
        Try
            ' Any answer other than Yes cancels the delete.
            If Pub.Message.Show(Pub.Lang.GetString("Message_DeleteSelectedItem_Confirm"), btn_Delete.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
            Dim IDList As New List(Of Long)
            Dim i As Integer
            ' Collects the ID of every selected row so that all of them are deleted in one DBStore
            ' call.
            For i = 0 To MultiPageDatagridviewControl1.DataGridView1.SelectedRows.Count - 1
                IDList.Add(MultiPageDatagridviewControl1.DataGridView1.SelectedRows(i).Cells("ID").Value)
            Next
            DBStore.DeleteErrorLog(IDList)
            btn_Find_Click(sender, e)
        Catch ex As Exception
            Pub.Message.Show(ex.Message, btn_Revise.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor, and also reachable through Pub.IForm, to apply the current
    ''' language's captions.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Text = Pub.Lang.GetString("Form_ReportErrorLog_Title")
        btn_Revise.Text = Pub.Lang.GetString("Form_Button_Revise")
        btn_ReviseMenu.Text = btn_Revise.Text
        btn_Print.Text = Pub.Lang.GetString("Form_Button_Print")
        btn_Find.Text = Pub.Lang.GetString("Form_Button_Query")
        btn_Delete.Text = Pub.Lang.GetString("Form_Button_Delete")
        btn_Export.Text = Pub.Lang.GetString("Form_Button_Export")

        lbl_From.Text = Pub.Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Pub.Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Pub.Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled. Otherwise write rights control Delete
        ' and both Revise entries, and the print and export rights control their own buttons.
        If Not Smc.Read Then
            Enabled = False
        Else
            If Not Smc.WriteDatabase Then
                btn_Delete.Enabled = False
                btn_Revise.Enabled = False
                btn_ReviseMenu.Enabled = False
            End If
            If Not Smc.OperateTerminal Then
            End If
            If Not Smc.Print Then btn_Print.Enabled = False

            If Not Smc.Export Then btn_Export.Enabled = False
        End If
    End Sub

End Class
