''' <summary>
''' Deletes door-log and captured-door records older than a user-chosen cutoff, after a confirmation
''' prompt. The constructor styles the form and sets localized captions, and on load the cutoff
''' defaults to six months ago. On OK the cutoff becomes an SQL date-time string, two delete
''' statements run in turn, the action is logged and the dialog returns OK. Any exception re-enables
''' the button and shows its message.
''' </summary>
Public Class frm_Report_DeleteEntrylog

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Formator.FormatForm(Me)
        SetLang()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frm_Report_DeleteEntrylog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The time of day is kept, so only records earlier than this exact moment six months back
        ' are removed.
        Me.DateTimePicker1.Value = Date.Now.AddMonths(-6)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If MyBox.Show(Pub.Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        Try
            btnOK.Enabled = False
            ' Lets the disabled button repaint before the deletes run on the UI thread, so it
            ' cannot be clicked again meanwhile.
            System.Windows.Forms.Application.DoEvents()
            Dim sdate As String = Formator.DateTimeToSQLString(Me.DateTimePicker1.Value, Pub.iFormatter.DateTimeFormatType.DateTime)
            Dim strSql As String = "delete from DoorLog where DateTime<'" & sdate & "'"
            Pub.DBCommon.ExecuteNonQuery(strSql)
            strSql = "delete from DoorCaptured where DateTime<'" & sdate & "'"
            Pub.DBCommon.ExecuteNonQuery(strSql)
            Pub.Func.WriteLog("Delete EntryLog", "Logs before " & sdate & " deleted")
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            btnOK.Enabled = True
            Pub.Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_DeleteAdvance")
        Me.btnOK.Text = Pub.Lang.GetString("Form_Button_Delete")
        Me.btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.lblDes.Text = Pub.Lang.GetString("Form_Msg_DeleteRecordBeforeThisDate")
    End Sub
End Class
