' A modal dialog that edits an SMTP port and an SSL flag. The caller sets the public fields before
' showing it, and Load copies them into the controls. OK validates the port and writes both values
' back to the fields, then closes with DialogResult.OK. An invalid port leaves the dialog open and
' the fields unchanged.
Option Strict On
Public Class frm_LorrilorEmailAlarm_Advanced

    Public SMTPPort As Integer = 25
    Public EnableSsl As Boolean = False

    Public Sub New()

        InitializeComponent()
        Formator.FormatForm(Me)

        SetLang()

    End Sub

    Private Sub frm_LorrilorEmailAlarm_Advanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load runs on the first Show, so values the caller assigns afterwards never reach the
        ' controls.
        txt_SmtpPort.Text = SMTPPort.ToString()
        chk_EnableSsl.Checked = EnableSsl

    End Sub

    Public Sub SetLang()

        Me.Text = Pub.Lang.GetString("Form_EmailAlarmSetting_Button_MoreSetting")
        lbl_SmtpServerPort.Text = Pub.Lang.GetString("Form_EmailAlarmSetting_Label_SmtpPort")
        chk_EnableSsl.Text = Pub.Lang.GetString("Form_EmailAlarmSetting_Label_SmtpEnableSSL")
        btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btnOK.Text = Pub.Lang.GetString("Form_Button_OK")

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_SmtpPort, 1, 65535) Then
            Exit Sub
        End If

        Try

            ' The range check above ensures CInt receives digits within 1–65535.
            SMTPPort = CInt(txt_SmtpPort.Text)
            EnableSsl = chk_EnableSsl.Checked

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub

End Class
