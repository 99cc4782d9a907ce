Imports Pub

''' <summary>
''' A settings form for e-mail alarms. On load, LoadData copies each value under the
''' "LorrilorEmailAlarm" config node into the controls and the event selector. The user edits them,
''' with port and SSL changed through a modal advanced dialog. On OK, btn_OK_Click validates the
''' input, writes everything back, calls MailCenter.ini and closes. Port and SSL have no controls on
''' this form, so they live in two fields that LoadData fills, the advanced dialog changes and
''' btn_OK_Click saves.
''' </summary>
Public Class frm_LorrilorEmailAlarm
    Implements IForm

    '定义SemacEventSelectorControl，用于选择触发事件
    Private DortavoCtr As DortavoEventSelectorControl
    ''' <summary>
    ''' Defaults hold until LoadData reads the config; a cancelled advanced dialog leaves the
    ''' current value untouched.
    ''' </summary>
    Private EnableSsl As Boolean = False
    ''' <summary>
    ''' Port 25 is used whenever the stored port is missing or not numeric.
    ''' </summary>
    Private SmtpPort As Integer = 25
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DortavoCtr = New DortavoEventSelectorControl("")
        DortavoCtr.Dock = DockStyle.Fill
        ' The selector fills the condition tab and is the only source for the TerminalEvent
        ' children on load and save.
        Tab_Condition1.Controls.Add(DortavoCtr)
        Formator.SetCommonBackColor(Me)
        ' Texts are localised in the constructor, so they are already set before Load fires.
        setlang()
    End Sub

    Private Sub frm_LorrilorEmailAlarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Private Sub LoadData()
        Try
            Dim Port As String = String.Empty
            Dim IsEmailEnabled As String = Func.GetNodeValue("LorrilorEmailAlarm/IsEmailAlarmEnabled")
            ' Flags are stored as "1"/"0"; any value other than "1" leaves the box unchecked.
            If IsEmailEnabled = "1" Then
                ' A change to Checked raises CheckedChanged, which also enables the mail panel and
                ' moves focus.
                chk_IsEnabled.Checked = True
            Else
                chk_IsEnabled.Checked = False
            End If
            txt_SmtpServer.Text = Func.GetNodeValue("LorrilorEmailAlarm/SMTPServer")
            txt_MailFrom.Text = Func.GetNodeValue("LorrilorEmailAlarm/MailFrom")
            Dim Ath As String = Func.GetNodeValue("LorrilorEmailAlarm/IsAuthorizationNeeded")
            If Ath = "1" Then
                chk_IsAuthorizationNeeded.Checked = True
            Else
                chk_IsAuthorizationNeeded.Checked = False
            End If
            txt_Account.Text = Func.GetNodeValue("LorrilorEmailAlarm/SMTPAccount")
            txt_Password.Text = Func.GetNodeValue("LorrilorEmailAlarm/SMTPPassword")
            txt_MailTo.Text = Func.GetNodeValue("LorrilorEmailAlarm/MailTo")
            txt_MailCC.Text = Func.GetNodeValue("LorrilorEmailAlarm/MailCC")
            Dim ssl As String = Func.GetNodeValue("LorrilorEmailAlarm/EnableSsl")
            If ssl = "1" Then
                EnableSsl = True
            Else
                EnableSsl = False
            End If
            ' This resets to the default before parsing: "587" gives 587, while "abc" or an empty
            ' value keeps 25. A numeric value too large for Integer throws, and the catch then
            ' skips loading the event list.
            SmtpPort = 25
            Port = Func.GetNodeValue("LorrilorEmailAlarm/SMTPPort")
            If Not String.IsNullOrEmpty(Port) Then
                If IsNumeric(Port) Then
                    SmtpPort = CInt(Port)
                End If
            End If

            Dim Values As List(Of String) = Func.GetNodeChildrenValues("LorrilorEmailAlarm/TerminalEvent")
            ' The selector receives the stored child values of the TerminalEvent node.
            DortavoCtr.Value = Values
        Catch ex As Exception
            ' A failure shows its message and leaves any later fields unloaded.
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chk_IsEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_IsEnabled.CheckedChanged
        ' The mail settings can only be edited while the alarm is enabled.
        pnl_MailSetting.Enabled = chk_IsEnabled.Checked
        If chk_IsEnabled.Checked Then
            txt_SmtpServer.Focus()
            txt_SmtpServer.SelectAll()
        End If
    End Sub

    Private Sub chk_IsAuthorizationNeeded_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_IsAuthorizationNeeded.CheckedChanged
        pnl_IsAuthorize.Enabled = chk_IsAuthorizationNeeded.Checked
        If chk_IsAuthorizationNeeded.Checked Then
            txt_Account.Focus()
            txt_Account.SelectAll()
        End If
    End Sub

    Private Sub btn_AdvanceSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AdvanceSetting.Click
        ' Using disposes the dialog after it closes, whatever the result.
        Using Dlg1 As New frm_LorrilorEmailAlarm_Advanced
            Dlg1.SMTPPort = SmtpPort
            Dlg1.EnableSsl = EnableSsl
            ' Only OK copies the values back; any other result keeps the previous port and SSL.
            If Dlg1.ShowDialog = Windows.Forms.DialogResult.OK Then
                SmtpPort = Dlg1.SMTPPort
                EnableSsl = Dlg1.EnableSsl
            End If
        End Using
    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' Validation runs only when alarms are enabled. Any failed check exits without saving
            ' and leaves the form open.
            If chk_IsEnabled.Checked Then
                If Not Verify.IsNotEmptyInTextBox(txt_SmtpServer) Then Exit Sub
                If Not Verify.IsEmailAddress(txt_MailFrom) Then Exit Sub
                If chk_IsAuthorizationNeeded.Checked Then
                    If Not Verify.IsNotEmptyInTextBox(txt_Account) Then Exit Sub
                End If
                If Not Verify.IsNotEmptyInTextBox(txt_MailTo) Then Exit Sub
            End If
            ' The keys match the child names LoadData reads, so a saved value reloads into the
            ' same control.
            Dim ItemCollection As New Dictionary(Of String, String)
            ' IIf returns Object, which is converted to the "1"/"0" string stored in the
            ' dictionary.
            ItemCollection.Add("IsEmailAlarmEnabled", IIf(chk_IsEnabled.Checked, "1", "0"))
            ItemCollection.Add("SMTPServer", txt_SmtpServer.Text.Trim)
            ItemCollection.Add("MailFrom", txt_MailFrom.Text.Trim)
            ItemCollection.Add("MailTo", txt_MailTo.Text.Trim)
            ItemCollection.Add("MailCC", txt_MailCC.Text.Trim)
            ItemCollection.Add("IsAuthorizationNeeded", IIf(chk_IsAuthorizationNeeded.Checked, "1", "0"))
            ' Account and password are saved untrimmed, even when authorisation is off.
            ItemCollection.Add("SMTPAccount", txt_Account.Text)
            ItemCollection.Add("SMTPPassword", txt_Password.Text)
            ItemCollection.Add("SMTPPort", SmtpPort.ToString)
            ItemCollection.Add("EnableSsl", IIf(EnableSsl, "1", "0"))
            Func.WriteConfig(ItemCollection, "LorrilorEmailAlarm")
            Dim Values As Dictionary(Of String, String) = DortavoCtr.ValueCollection
            Func.WriteConfigChildrenValue(Values, "LorrilorEmailAlarm/TerminalEvent")
            ' This call runs only after both writes succeed; an exception in either skips it and
            ' keeps the form open.
            MailCenter.ini()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub setlang() Implements Pub.IForm.setlang
        Me.Text = Lang.GetString("Form_EmailAlarmSetting_Title")
        Me.Tab_General.Text = Lang.GetString("Form_Label_General")
        Me.Tab_Condition1.Text = Lang.GetString("Form_EmailAlarmSetting_Item_Condition")
        Me.chk_IsEnabled.Text = Lang.GetString("Form_EmailAlarmSetting_Label_EnableEmailAlarmFunction")
        Me.lbl_SmtpServer.Text = Lang.GetString("Form_EmailAlarmSetting_Label_SMTPServer")
        Me.lbl_MailFrom.Text = Lang.GetString("Form_EmailAlarmSetting_Label_MailFrom")
        Me.lbl_MailTo.Text = Lang.GetString("Form_EmailAlarmSetting_Label_MailTo")
        Me.lbl_MailCC.Text = Lang.GetString("Form_EmailAlarmSetting_Label_MailCC")
        Me.lbl_Account.Text = Lang.GetString("Form_EmailAlarmSetting_Label_SMTPAccount")
        Me.lbl_Password.Text = Lang.GetString("Form_EmailAlarmSetting_Label_SMTPPassword")
        Me.chk_IsAuthorizationNeeded.Text = Lang.GetString("Form_EmailAlarmSetting_Label_IsSMTPAuthorizationNeeded")
        Me.btn_AdvanceSetting.Text = Lang.GetString("Form_EmailAlarmSetting_Button_MoreSetting")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
    End Sub

    Public Sub SetRight(ByVal Accession As LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights, the tabs and OK are disabled, but Cancel stays enabled so the form
        ' can still be closed.
        If Not Accession.Read Then
            Me.TabControl1.Enabled = False
            Me.btn_OK.Enabled = False
            Me.btn_Cancel.Enabled = True
        End If
        ' Without write rights, the user can view the settings but cannot save them.
        If Not Accession.WriteDatabase Then
            Me.btn_OK.Enabled = False
        End If
        If Not Accession.OperateTerminal Then
        End If
        If Not Accession.Print Then
        End If
        If Not Accession.Export Then
        End If
    End Sub
End Class
