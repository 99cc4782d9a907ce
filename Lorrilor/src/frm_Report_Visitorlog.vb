' Builds a report form that lists door-log entries for visitors (people whose Person.UserType is
' '2') within an optional date range and for an optional door. The constructor creates a
' CommonLogReportControl, which does the querying, paging, printing, export and image viewing.
' Load fills the door list from DBStore.LoadDoor. The Find button turns the checked filters into a
' SQL condition fragment and hands it to that control. SetLang and SetRight meet the Pub.IForm
' contract for captions and permissions.
Imports Pub

Public Class frm_Report_VisitorLog
    Implements Pub.IForm
    Sub New()
        InitializeComponent()
        ' The report control is created in code and placed in pnl_Bottom, so it exists before Load
        ' and before any toolbar handler uses it.
        MultiPageDatagridviewControl1 = New CommonLogReportControl
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        Me.SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(Me.ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub
    Dim MultiPageDatagridviewControl1 As CommonLogReportControl
    ''' <summary>
    ''' Filled once in ini; btn_Find_Click searches it to map the DoorID shown in the combo to its
    ''' TerminalID and DoorIndex. It stays Nothing if LoadDoor returns Nothing, and then the door
    ''' list stays empty.
    ''' </summary>
    Dim DoorTable As DataTable
    Dim ImageRootPath As String = String.Empty
    Private Sub frm_EntryLogReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ini()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
        Exit Sub
    End Sub
    Sub ini()
        Application.DoEvents()
        ' Formatting to a short date string and parsing it back with CDate drops the time of day,
        ' so both pickers hold midnight. The default range runs from ten days ago to today.
        Me.dtp_DateFrom.Value = CDate(DateAndTime.Now.AddDays(-10).ToString("d"))
        Me.dtp_DateTo.Value = CDate(DateAndTime.Now.ToString("d"))
        DoorTable = DBStore.LoadDoor("")

        If Not IsNothing(DoorTable) Then

            Dim r As DataRow
            For Each r In Me.DoorTable.Rows
                ' The text "[DoorID]:Name" is parsed back in btn_Find_Click, so changing this
                ' format means changing that Substring call too.
                Me.cbo_Door.Items.Add("[" & r("DoorID") & "]:" & r("Name"))
            Next
            If (Me.cbo_Door.Items.Count > 0) Then
                Me.cbo_Door.SelectedIndex = 0
            End If
            ' The key is TerminalID plus DoorIndex, so each such pair must be unique in the table.
            ' If it is not, the assignment throws, and Load shows the message.
            Me.DoorTable.PrimaryKey = New DataColumn() {Me.DoorTable.Columns("TerminalID"), Me.DoorTable.Columns("DoorIndex")}
        End If
    End Sub



    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        Me.dtp_DateTo.Enabled = Me.chk_Date.Checked
        Me.dtp_DateFrom.Enabled = Me.chk_Date.Checked
    End Sub

    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged

        Me.cbo_Door.Enabled = Me.chk_Door.Checked
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim FindStr As String = String.Empty
        Dim doorid As String
        Dim TerminalID As Integer
        Dim DoorIndex As Integer
        ' Every clause starts with " AND", so the fragment only works when it follows an existing
        ' condition.
        FindStr = " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.UserType='2')"
        If Me.chk_Date.Checked Then
            ' Both branches build a half-open range that includes the From day and ends before
            ' midnight after the To day. When both dates are day D, the result is >= D and < D+1,
            ' which is exactly one day.
            If Me.dtp_DateFrom.Value = Me.dtp_DateTo.Value Then
                FindStr += " AND DoorLog.[DateTime] >= '" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.yyyy_MM_dd) + "' AND DoorLog.[DateTime] <'" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.yyyy_MM_dd) + "'"
            Else
                FindStr += " AND DoorLog.[DateTime] >= '" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.yyyy_MM_dd) + "' AND DoorLog.[DateTime] <'" + Formator.DateTimeToSQLString(Me.dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.yyyy_MM_dd) + "'"
            End If
        End If
        If Me.chk_Door.Checked Then
            If (Not Me.cbo_Door.SelectedIndex = -1) Then
                Dim s As String = Me.cbo_Door.SelectedItem.ToString()
                ' This takes the text between the brackets. For "[12]:Main", IndexOf("]") is 3, so
                ' Substring(1, 2) gives "12".
                doorid = s.Substring(1, s.IndexOf("]") - 1)
                ' A TerminalID of -1 means no door row matched, and then no door clause is added.
                TerminalID = -1
                DoorIndex = 0
                Dim r As DataRow
                For Each r In Me.DoorTable.Rows
                    If r("DoorID") = doorid Then
                        TerminalID = CInt(r("TerminalID"))
                        DoorIndex = CInt(r("DoorIndex"))
                        Exit For
                    End If
                Next
                If Not TerminalID = -1 Then
                    FindStr = FindStr & " AND DoorLog.TerminalID=" & CStr(TerminalID) & " And DoorLog.DoorNo=" & CStr(DoorIndex)
                End If
            End If
        End If
        Me.DoFind(FindStr, Me.chk_DisplayImage.Checked)

    End Sub
    Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        ' Disabling these controls blocks a second query while one is running. Finally turns them
        ' back on even if DoFind throws.
        Me.btn_Find.Enabled = False
        Me.chk_DisplayImage.Enabled = False
        Try

            Me.MultiPageDatagridviewControl1.DoFind(FindStr, Me.chk_DisplayImage.Checked)

        Catch ex As Exception
            ' The full exception text, including the stack trace, is shown rather than only the
            ' message.
            MyBox.Show(ex.ToString(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            Me.chk_DisplayImage.Enabled = True
            Me.btn_Find.Enabled = True
        End Try
    End Sub

#Region "Toolbar"
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        Me.MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.MultiPageDatagridviewControl1.Export()
    End Sub

    Private Sub btn_ViewImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ViewImage.Click
        Try
            Me.MultiPageDatagridviewControl1.ViewImage()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' This handler is the one wired to btn_Export.Click.
    ''' </summary>
    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        Me.MultiPageDatagridviewControl1.Export()
    End Sub
#Region "权限和语言"
    Public Sub SetLang() Implements Pub.IForm.SetLang
        ' All captions come from Lang by resource key, so a missing key affects only the text
        ' shown.
        Me.Text = Lang.GetString("Form_ReportVisitorLog_Title")

        Me.btn_Print.Text = Lang.GetString("Form_Button_Print")

        Me.btn_Find.Text = Lang.GetString("Form_Button_Query")
        Me.btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        Me.btn_Export.Text = Lang.GetString("Form_Button_Export")
        Me.chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        Me.lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        Me.lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        Me.lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
        Exit Sub
    End Sub

    Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without Read permission the whole form is disabled. Otherwise only Print and Export are
        ' switched off, each by its own permission.
        If ((Not Smc.Read)) Then
            Me.Enabled = False
        Else
            If (Not Smc.WriteDatabase) Then
            End If
            If (Not Smc.OperateTerminal) Then
            End If
            If (Not Smc.Print) Then
                Me.btn_Print.Enabled = False
            End If

            If (Not Smc.Export) Then
                Me.btn_Export.Enabled = False
            End If
        End If
        Exit Sub
    End Sub
#End Region
End Class
