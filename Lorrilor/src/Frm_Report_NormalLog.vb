' Door-log report form: loading sets a ten-day date range and fills a door list from
' DBStore.LoadDoor, and the Find button turns the checked date and door criteria into a SQL filter
' fragment handed to an embedded CommonLogReportControl. DoorTable is filled in ini and read again
' in btn_Find_Click to map the selected list text back to a terminal and door index. Print, export
' and image viewing are passed straight to the same control. SetLang runs from the constructor,
' and SetRight disables the whole form or single buttons by permission.
Imports System.Runtime.InteropServices
Imports Pub
Public Class frm_Report_NormalLog
    Implements Pub.IForm
    Private DoorTable As DataTable
    Private ImageRootPath As String = String.Empty
    ''' <summary>
    ''' Created in the constructor and docked into pnl_Bottom; every query, print, export and image
    ''' action goes through it.
    ''' </summary>
    Private MultiPageDatagridviewControl1 As CommonLogReportControl

    Sub New()

        ' 此调用是“Windows 窗体设计器”所必需的。
        InitializeComponent()
        ' Built after InitializeComponent so that pnl_Bottom already exists when the control is
        ' added to it.
        MultiPageDatagridviewControl1 = New CommonLogReportControl
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub

    Private Sub frm_EntryLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call ini()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub

    Public Sub ini()
        Application.DoEvents()
        ' Formatting with "d" and converting back drops the time of day, so at 15:30 on the 20th
        ' the range starts at midnight on the 10th.
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
        DoorTable = DBStore.LoadDoor("")
        If Not IsNothing(DoorTable) Then
            Dim dr As DataRow
            For Each dr In DoorTable.Rows
                ' btn_Find_Click reads DoorID back from between the brackets, so this
                ' "[DoorID]:Name" format must stay in step with that parsing.
                cbo_Door.Items.Add("[" & dr("DoorID") & "]:" & dr("Name"))
            Next dr
            If cbo_Door.Items.Count > 0 Then cbo_Door.SelectedIndex = 0
            ' Setting this key throws if two rows share a TerminalID and DoorIndex pair; the
            ' exception reaches the Load handler and is shown in a message box.
            DoorTable.PrimaryKey = New DataColumn() {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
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
        ' Every clause starts with " AND", so the fragment is appended to an existing condition,
        ' and EventID=0 is always part of it.
        FindStr = " AND DoorLog.EventID=0"
        If chk_Date.Checked Then
            If dtp_DateFrom.Value = dtp_DateTo.Value Then
                ' Same start and end date: the window is that whole day, e.g. the 5th gives from
                ' 5th 00:00 up to, but not including, 6th 00:00.
                FindStr &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateFrom.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) & "'"
            Else
                ' The upper bound is exclusive at midnight after the To date, so the 1st to the
                ' 3rd covers up to, but not including, 4th 00:00.
                FindStr &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) & "'"
            End If
        End If
        If chk_Door.Checked Then
            If cbo_Door.SelectedIndex <> -1 Then
                Dim tempDoorString As String = cbo_Door.SelectedItem.ToString
                ' Takes the text between "[" and the first "]", so "[12]:Front" yields "12".
                Dim DoorID As String = tempDoorString.Substring(1, tempDoorString.IndexOf("]") - 1)
                Dim TerminalID As Integer = -1
                Dim DoorNom As Integer = 0
                Dim DoorRow As DataRow
                For Each DoorRow In DoorTable.Rows
                    ' The first row whose DoorID matches wins, and its TerminalID and DoorIndex
                    ' become the filter values.
                    If DoorRow("DoorID") = DoorID Then
                        TerminalID = CInt(DoorRow("TerminalID"))
                        DoorNom = CInt(DoorRow("DoorIndex"))
                        Exit For
                    End If
                Next
                ' If no row matches, the door criterion is left out and the search runs without
                ' it.
                If TerminalID <> -1 Then
                    FindStr &= " AND DoorLog.TerminalID=" & TerminalID & " And DoorLog.DoorNo=" & DoorNom
                End If
            End If
        End If
        Call DoFind(FindStr, chk_DisplayImage.Checked)
    End Sub

    Public Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        ' Both controls stay disabled while the search runs, and the Finally block enables them
        ' again even when it throws.
        btn_Find.Enabled = False
        chk_DisplayImage.Enabled = False
        Try
            MultiPageDatagridviewControl1.DoFind(FindStr, chk_DisplayImage.Checked)
        Catch ex As Exception
            MyBox.Show(ex.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            chk_DisplayImage.Enabled = True
            btn_Find.Enabled = True

        End Try

    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_ViewImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ViewImage.Click
        Try
            MultiPageDatagridviewControl1.ViewImage()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' This handler is the one bound to btn_Export.Click.
    ''' </summary>
    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub
#Region "IForm"
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportNormalEntryLog_Title")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
        mnu_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
    End Sub
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements IForm.SetRight
        ' Without read permission the whole form is disabled; otherwise only Print and Export are
        ' switched off one by one.
        If Not Smc.Read Then
            Me.Enabled = False

        Else
            If Not Smc.WriteDatabase Then
            End If

            If Not Smc.OperateTerminal Then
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
