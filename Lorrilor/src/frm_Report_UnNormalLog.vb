' Lets the user query door log records limited to a fixed set of event IDs, optionally narrowed by
' a date range and a single door, and shows them in an embedded report control. On load, ini fills
' the door combo box from DBStore and keeps the door table for later lookups. btn_Find_Click turns
' the filter controls into SQL condition text and passes it through DoFind to the report control.
' That control also handles paging, printing, export and image viewing. SetLang sets the captions,
' and SetRight switches controls on or off by permission.
Imports Pub

Partial Public Class frm_Report_UnNormalLog
    Implements IForm

    ''' <summary>
    ''' Loaded by ini and read by btn_Find_Click to map a chosen DoorID back to its TerminalID and
    ''' DoorIndex.
    ''' </summary>
    Private DoorTable As DataTable
    Private ImageRootPath As String = String.Empty
    Dim MultiPageDatagridviewControl1 As CommonLogReportControl

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' Created after InitializeComponent because pnl_Bottom must already exist before the
        ' control can be added to it.
        MultiPageDatagridviewControl1 = New CommonLogReportControl
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.SetLang()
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
        Application.DoEvents()

        ' Formatting as a short date and parsing it back drops the time part, so the default range
        ' starts at midnight ten days ago.
        Me.dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        Me.dtp_DateTo.Value = CDate(Now.ToString("d"))

        DoorTable = DBStore.LoadDoor(String.Empty)
        If Not IsNothing(DoorTable) Then
            For Each item As DataRow In DoorTable.Rows
                ' btn_Find_Click reads the DoorID back out of this "[DoorID]:Name" text, so
                ' changing the format breaks the door filter.
                Me.cbo_Door.Items.Add("[" & item("DoorID") & "]:" & item("Name"))
            Next
            If Me.cbo_Door.Items.Count > 0 Then
                Me.cbo_Door.SelectedIndex = 0
            End If
        End If
        ' Setting the key throws if two rows share a TerminalID and DoorIndex pair; the Load
        ' handler then shows the message.
        If Not IsNothing(DoorTable) Then DoorTable.PrimaryKey = New DataColumn() {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        Me.dtp_DateTo.Enabled = Me.chk_Date.Checked
        Me.dtp_DateFrom.Enabled = Me.chk_Date.Checked
    End Sub

    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged
        Me.cbo_Door.Enabled = Me.chk_Door.Checked
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim strFind As String = String.Empty
        ' Each fragment starts with " AND", so fragments can be joined in any order.
        strFind = " AND DoorLog.EventID IN(6,7,8,9,10,11,12,13,14,22,33,34)"
        If chk_Date.Checked Then
            ' Both branches build a half-open range up to the day after the end date. For example,
            ' From = To = the 5th gives >= 5th and < 6th, which takes in the whole of that day.
            If dtp_DateFrom.Value = dtp_DateTo.Value Then
                strFind &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateOnly) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateFrom.Value.AddDays(1), iFormatter.DateTimeFormatType.DateOnly) & "'"
            Else
                strFind &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateOnly) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.DateOnly) & "'"
            End If
        End If
        If chk_Door.Checked Then
            If cbo_Door.SelectedIndex <> -1 Then
                Dim str As String = cbo_Door.SelectedItem.ToString
                ' For "[12]:Gate", IndexOf("]") is 3, so Substring(1, 2) gives "12". This assumes
                ' DoorID contains no "]".
                Dim DoorID As String = str.Substring(1, str.IndexOf("]") - 1)
                Dim TerminalId As Integer = -1
                Dim DoorIndex As Integer = 0
                Dim row As DataRow
                ' Linear scan in which the first row whose DoorID matches wins.
                For Each row In Me.DoorTable.Rows
                    If row("DoorID") = DoorID Then
                        TerminalId = CInt(row("TerminalID"))
                        DoorIndex = CInt(row("DoorIndex"))
                        Exit For
                    End If
                Next
                ' If no row matched, the door condition is left out and the query covers every
                ' door.
                If TerminalId <> -1 Then
                    strFind &= " AND DoorLog.TerminalID=" & TerminalId & " And DoorLog.DoorNo=" & DoorIndex
                End If
            End If
        End If
        DoFind(strFind, chk_DisplayImage.Checked)
    End Sub
    ''' <summary>
    ''' Find and the image checkbox are disabled while the query runs, and Finally re-enables them
    ''' even when it throws.
    ''' </summary>
    Public Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        btn_Find.Enabled = False
        chk_DisplayImage.Enabled = False
        Try
            MultiPageDatagridviewControl1.DoFind(FindStr, chk_DisplayImage.Checked)
        Catch ex As Exception
            MyBox.Show(ex.ToString, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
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
    ''' This handler, not btn_Export_Click, is the one wired to btn_Export.Click.
    ''' </summary>
    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub
#Region " IForm "
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportUnNormalEntryLog_Title")
        Me.btn_Print.Text = Lang.GetString("Form_Button_Print")
        Me.btn_Find.Text = Lang.GetString("Form_Button_Query")
        Me.btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        Me.btn_Export.Text = Lang.GetString("Form_Button_Export")
        Me.chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        Me.lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        Me.lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        Me.lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")

    End Sub
    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without Read permission the whole form is disabled and the remaining checks are skipped.
        If Not Smc.Read Then Me.Enabled = False : Return
        If Not Smc.WriteDatabase Then
        End If
        If Not Smc.OperateTerminal Then
        End If
        If Not Smc.Print Then
            ' SetRight only ever disables buttons; nothing here enables them again.
            Me.btn_Print.Enabled = False
        End If
        If Not Smc.Export Then
            Me.btn_Export.Enabled = False
        End If
    End Sub

#End Region

End Class
