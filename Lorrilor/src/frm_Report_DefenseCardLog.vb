' Shows a door-log report limited to people whose UserType is '4', optionally filtered by a date
' range and by one door. On load, ini fills the door combo from DBStore.LoadDoor and keeps the
' door table for later lookups. btn_Find_Click turns the checked filters into a string of SQL AND
' clauses and passes it through DoFind to an embedded CommonLogReportControl. That control also
' carries out the print, export and image-viewing actions. SetLang sets the captions, and SetRight
' disables the form or its buttons according to the permissions it is given.
Imports Pub
Imports System.Data.OleDb
Imports Consume
Public Class frm_Report_DefenseCardLog
    Implements Pub.IForm

    Private DoorTable As DataTable
    Private ImageRootPath As String = String.Empty
    ''' <summary>
    ''' Created in the constructor and placed in pnl_Bottom. Every query, print, export and image
    ''' action is passed on to it.
    ''' </summary>
    Private MultiPageDatagridviewControl1 As CommonLogReportControl

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        MultiPageDatagridviewControl1 = New Lorrilor.CommonLogReportControl
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub frm_EntryLogReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ini()
        Catch ex As Exception
            Lorrilor.MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub ini()
        Windows.Forms.Application.DoEvents()
        ' Formatting with "d" and converting back drops the time of day. The default range
        ' therefore runs from midnight ten days ago to midnight today.
        Me.dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
        Me.dtp_DateTo.Value = CDate(Now.ToString("d"))
        Me.DoorTable = DBStore.LoadDoor("")

        If Not IsNothing(DoorTable) Then

            Dim dr As DataRow
            For Each dr In DoorTable.Rows
                ' Items look like "[12]:Main". btn_Find_Click reads the ID back from between the
                ' brackets, so both places must keep this format.
                Me.cbo_Door.Items.Add("[" & dr("DoorID") & "]:" & dr("Name"))
            Next
            If Me.cbo_Door.Items.Count > 0 Then
                Me.cbo_Door.SelectedIndex = 0
            End If
            ' Setting a composite key on TerminalID and DoorIndex throws if two loaded rows share
            ' the same pair.
            DoorTable.PrimaryKey = {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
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
        Dim sqlStr As String = String.Empty

        ' The UserType restriction is always present. Each clause begins with " AND", so the
        ' optional filters can be joined in any combination.
        sqlStr = " AND DoorLog.EmployeeID IN(SELECT EmployeeID FROM Person WHERE  Person.UserType='4')"

        If Me.chk_Date.Checked Then
            ' The upper bound is exclusive and one day past the end date, so the whole last day is
            ' included. For From = 1st and To = 3rd, the range is >= 1st 00:00 and < 4th 00:00.
            If Me.dtp_DateFrom.Value = Me.dtp_DateTo.Value Then
                sqlStr += " AND DoorLog.[DateTime] >= '" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) + "' AND DoorLog.[DateTime] <'" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) + "'"
            Else
                sqlStr += " AND DoorLog.[DateTime] >= '" + Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.DateTime) + "' AND DoorLog.[DateTime] <'" + Formator.DateTimeToSQLString(Me.dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.DateTime) + "'"
            End If
        End If

        If Me.chk_Door.Checked Then
            If Not Me.cbo_Door.SelectedIndex = -1 Then
                Dim str As String = Me.cbo_Door.SelectedItem.ToString
                ' For "[12]:Main", IndexOf("]") is 3, so Substring(1, 2) gives "12".
                Dim doorID As String = str.Substring(1, str.IndexOf("]") - 1)
                Dim TermID As Integer = -1
                Dim doorNo As Integer = 0
                ' A linear scan takes the terminal and door index from the first row whose DoorID
                ' matches.
                For Each dr As DataRow In Me.DoorTable.Rows
                    If dr("DoorID") = doorID Then
                        TermID = CInt(dr("TerminalID"))
                        doorNo = CInt(dr("DoorIndex"))
                        Exit For
                    End If
                Next

                ' TermID stays -1 when no row matches. In that case no door clause is added and
                ' the query is not filtered by door.
                If Not TermID = -1 Then
                    sqlStr += " AND DoorLog.TerminalID=" + CStr(TermID) + " And DoorLog.DoorNo=" + CStr(doorNo)
                End If
            End If
        End If
        DoFind(sqlStr, Me.chk_DisplayImage.Checked)
    End Sub

    Public Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        ' Disabling the controls stops a second query from starting while one runs. The Finally
        ' block turns them back on even when the query throws.
        Me.btn_Find.Enabled = False
        Me.chk_DisplayImage.Enabled = False
        Try

            MultiPageDatagridviewControl1.DoFind(FindStr, Me.chk_DisplayImage.Checked)

        Catch ex As Exception
            Lorrilor.MyBox.Show(ex.ToString(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.chk_DisplayImage.Enabled = True
            Me.btn_Find.Enabled = True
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
            Lorrilor.MyBox.Show(ex.Message(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' This handler is bound to btn_Export.Click. btn_Export_Click above has no Handles clause.
    ''' </summary>
    Private Sub btn_ToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

    ''' <summary>
    ''' Called from the constructor, so the captions are set before the form is first shown.
    ''' </summary>
    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportDefenseCardLog_Title")
        Me.btn_Print.Text = Lang.GetString("Form_Button_Print")
        Me.btn_Find.Text = Lang.GetString("Form_Button_Query")
        Me.btn_ViewImage.Text = Lang.GetString("Form_ReportEntrylog_Button_ViewImage")
        Me.btn_Export.Text = Lang.GetString("Form_Button_Export")
        Me.chk_DisplayImage.Text = Lang.GetString("Form_ReportEntrylog_Label_AlsoDisplayCapturedImage")
        Me.lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        Me.lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        Me.lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled. Otherwise, only Print and Export are turned off by
    ''' their own permissions.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            If Not Smc.WriteDatabase Then

            End If
            If Not Smc.OperateTerminal Then

            End If
            If Not Smc.Print Then
                Me.btn_Print.Enabled = False
            End If
            If Not Smc.Export Then
                Me.btn_Export.Enabled = False
            End If
        End If

    End Sub
End Class
