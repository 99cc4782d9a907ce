' Shows a guard-touring report from the door log, limited to people whose Person.UserType is '3'.
' The constructor creates the paging log control, adds it to the bottom panel and applies language
' text and styling. On Load, ini fills the door list. Find builds a filter string from the date
' and door options and hands it to that control. Print, export and image viewing are passed to the
' same control, and SetRight disables the form or buttons by permission.
Imports Pub
Public Class frm_Report_GuardtouringLog
    Implements IForm
    ''' <summary>
    ''' Filled in ini and read again in btn_Find_Click to turn the DoorID shown in the combo into a
    ''' TerminalID and DoorIndex. It stays Nothing if LoadDoor returned nothing.
    ''' </summary>
    Private DoorTable As DataTable
    Private ImageRootPath As String = String.Empty
    Private MultiPageDatagridviewControl1 As CommonLogReportControl
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MultiPageDatagridviewControl1 = New CommonLogReportControl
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
        Application.DoEvents()
        ' Turning Now into a short-date string and back drops the time of day, so both pickers
        ' start at midnight. From starts ten days before today.
        dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        dtp_DateTo.Value = CDate(Now.ToString("d"))
        DoorTable = DBStore.LoadDoor("")
        If Not IsNothing(DoorTable) Then
            Dim myDoorRow As DataRow
            For Each myDoorRow In DoorTable.Rows
                ' Each item reads "[DoorID]:Name", and btn_Find_Click parses the ID back out of
                ' this text.
                cbo_Door.Items.Add("[" & myDoorRow("DoorID") & "]:" & myDoorRow("Name"))
            Next
            If cbo_Door.Items.Count > 0 Then
                cbo_Door.SelectedIndex = 0
            End If
            ' The key is the pair TerminalID and DoorIndex. Duplicate pairs make this assignment
            ' throw, and the Load handler shows the message.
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
        ' Each clause begins with " AND ", so the finished string is a chain of extra conditions.
        FindStr = " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.UserType='3')"
        'Date
        If chk_Date.Checked Then
            ' The upper bound is the day after To at midnight, so the whole To day is included.
            ' For example, day 1 to day 3 gives day 1 00:00 <= DateTime < day 4 00:00. When From
            ' equals To, both branches give the same bound.
            If dtp_DateFrom.Value = dtp_DateTo.Value Then
                FindStr += " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateTime) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateFrom.Value.AddDays(1), iFormatter.DateTimeFormatType.DateTime) & "'"
            Else
                FindStr += " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.DateTime) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.DateTime) & "'"
            End If
        End If
        'Door
        If chk_Door.Checked Then
            If cbo_Door.SelectedIndex <> -1 Then
                Dim DoorStr As String = cbo_Door.SelectedItem.ToString
                ' The ID is the text between the leading "[" and the first "]". For "[12]:Gate",
                ' IndexOf returns 3 and Substring(1, 2) gives "12".
                Dim DoorID As String = DoorStr.Substring(1, DoorStr.IndexOf("]") - 1)
                Dim terID As Integer = -1
                Dim DoorIndex As Integer = 0
                Dim myDoorRow As DataRow
                For Each myDoorRow In DoorTable.Rows
                    ' The first row whose DoorID matches is used. If no row matches, terID stays
                    ' -1 and no door condition is added.
                    If myDoorRow("DoorID") = DoorID Then
                        terID = CInt(myDoorRow("TerminalID"))
                        DoorIndex = CInt(myDoorRow("DoorIndex"))
                        Exit For
                    End If
                Next
                If terID <> -1 Then
                    FindStr += " AND DoorLog.TerminalID=" & terID & " And DoorLog.DoorNo=" & DoorIndex
                End If
            End If
        End If
        DoFind(FindStr, chk_DisplayImage.Checked)
    End Sub
    Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        ' Find and the image option stay disabled while the query runs. Finally turns them back on
        ' even when DoFind throws.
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
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' This is the handler bound to btn_Export.Click.
    ''' </summary>
    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportGuardtouringLog_Title")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        btn_Export.Text = Lang.GetString("Form_Button_Export")

        chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")

    End Sub
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read permission the whole form is disabled and the later checks are skipped.
        If Smc.Read = False Then
            Me.Enabled = False
            Exit Sub
        End If
        If Smc.WriteDatabase = False Then
        End If
        If Smc.OperateTerminal = False Then
        End If
        ' These lines only disable the buttons. Nothing here turns them back on when permission is
        ' granted.
        If Smc.Print = False Then btn_Print.Enabled = False
        If Smc.Export = False Then btn_Export.Enabled = False
    End Sub
End Class
