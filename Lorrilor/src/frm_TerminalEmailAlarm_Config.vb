' Lets the user view and write the alarm e-mail settings for one or more terminals. On load it
' drops terminals with no channel ID, asks the first remaining terminal for its current settings,
' and fills the fields once the reply passes through HandleEntity and DisplayData. The write
' button stays disabled until that reply fills the form. Writing then builds one set request per
' connected terminal from the same field values and hands them all to a dialog form to run.
Imports TaldaLia.Service
Imports TaldaLia.Entity
Imports TaldaLia.Request
Imports TaldaLia.Define
Public Class frm_TerminalEmailAlarm_Config
    ''' <summary>
    ''' Reused for the channel ID of whichever terminal is being handled; an empty value means that
    ''' terminal is not connected.
    ''' </summary>
    Private _ChannelID As String = String.Empty
    ''' <summary>
    ''' The load handler removes entries from this same list object, so the caller's list shrinks
    ''' too.
    ''' </summary>
    Private TidList As List(Of Integer) = Nothing
    Public Sub New(ByVal TerminalIDList As List(Of Integer))

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        TidList = TerminalIDList
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.FormatForm(Me) : SetLang()
    End Sub

    Private Sub frm_EmailAlarm_Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frm_EmailAlarm_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()

        ' Walks from the end and drops every unconnected ID from the list.
        For i As Integer = TidList.Count - 1 To 0 Step -1
            _ChannelID = Terminal.GetChannelID(TidList(i))
            If String.IsNullOrEmpty(_ChannelID) Then
                ' Going backwards means RemoveAt only shifts entries already checked, so none are
                ' skipped.
                TidList.RemoveAt(i)
            End If
        Next

        ' With no connected terminal, the button stays disabled and no read request is sent.
        If TidList.Count = 0 Then
            btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Kept disabled until DisplayData fills the fields from a completed reply.
        btn_Write.Enabled = False
        ' Only the first connected terminal is read; its values prefill the form and are later
        ' written to every terminal in the list.
        _ChannelID = Terminal.GetChannelID(TidList(0))

        Dim com As New CommonRequest(TidList(0), CommandType.GetAlarmEmailAddress)
        Dim Exec As New ExecuteArgz(_ChannelID, com)
        Dim op As New ExecuteOneCommand(Exec)
        AddHandler op.OnExecuteArgzArrival, AddressOf Me.HandleEntity
        op.Send()
    End Sub

    ''' <summary>
    ''' 处理返回到电脑上的数据
    ''' </summary>
    ''' <param name="Exec"></param>
    ''' <remarks></remarks>
    Public Sub HandleEntity(ByVal Exec As TaldaLia.Service.ExecuteArgz)
        Try
            If Exec.CommandType <> CommandType.GetAlarmEmailAddress Then Exit Sub
            ' BeginInvoke moves the work to the UI thread and needs a window handle; without one,
            ' the reply is dropped.
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New EventHandler(AddressOf DisplayData), New Object() {Exec, EventArgs.Empty})
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' BeginInvoke passes the ExecuteArgz as sender and EventArgs.Empty as e, so
    ''' sender is the ExecuteArgz.
    ''' </summary>
    Public Sub DisplayData(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim exec As TaldaLia.Service.ExecuteArgz = sender
            Dim et As GetAlarmEmailAddressEntity = exec.CallbackEntity
            ' On a failed command, the error is shown and the fields and write button stay as they
            ' were.
            If Not exec.IsCompleted Then
                MyBox.Show(exec.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            End If
            txt_DortavoLocation.Text = et.DORTAVOLocation
            txt_MailFrom.Text = et.MailFrom
            txt_MailServer.Text = et.MailServer
            ' CBool maps 0 to False and any nonzero value to True; a change here fires the
            ' CheckedChanged handler, which enables or disables the account fields.
            chk_STMPRequired.Checked = CBool(et.SMTPServerRequireAuth)
            txt_SMTPUserName.Text = et.SMTPUserName
            txt_SMTPPassword.Text = et.SMTPPassword
            txt_Receiver01.Text = et.AlarmEmailAddress01
            txt_Receiver02.Text = et.AlarmEmailAddress02
            btn_Write.Enabled = True
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chk_SMTPVerify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_STMPRequired.CheckedChanged
        ' The account and password fields are editable only while authentication is required.
        txt_SMTPUserName.Enabled = chk_STMPRequired.Checked
        txt_SMTPPassword.Enabled = chk_STMPRequired.Checked
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim exec As New List(Of ExecuteArgz)
            For Each tid As Integer In TidList
                _ChannelID = Terminal.GetChannelID(tid)
                ' Connection is checked again at write time; terminals that dropped since load are
                ' skipped without notice.
                If String.IsNullOrEmpty(_ChannelID) Then Continue For
                Dim req As New SetAlarmEmailAddressRequest(tid)
                req.DORTAVOLocation = txt_DortavoLocation.Text.Trim
                req.MailFrom = txt_MailFrom.Text.Trim
                req.MailServer = txt_MailServer.Text.Trim
                ' The reverse of the read side: checked writes 1, unchecked writes 0.
                If chk_STMPRequired.Checked Then
                    req.SMTPServerRequireAuth = 1
                Else
                    req.SMTPServerRequireAuth = 0
                End If
                ' Username and password are sent even when authentication is off.
                req.SMTPUserName = txt_SMTPUserName.Text.Trim
                req.SMTPPassword = txt_SMTPPassword.Text.Trim
                req.AlarmEmailAddress01 = txt_Receiver01.Text.Trim
                req.AlarmEmailAddress02 = txt_Receiver02.Text.Trim
                Dim ex As New ExecuteArgz(_ChannelID, req)
                exec.Add(ex)
            Next

            ' The whole request list goes to one execution dialog; this form closes once that
            ' dialog returns, whatever the outcome.
            Dim main As Form = Executor.CreateForm(exec, Nothing, "")
            main.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Called from the constructor after FormatForm; sets the captions from Pub.Lang.
    ''' </summary>
    Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")
        lbl_DeviceName.Text = Pub.Lang.GetString("Form_EmailAlarm_DeviceName")
        lbl_Sender.Text = Pub.Lang.GetString("Form_EmailAlarm_Sender")
        lbl_SMTPServer.Text = Pub.Lang.GetString("Form_EmailAlarm_SMTPServer")
        chk_STMPRequired.Text = Pub.Lang.GetString("Form_EmailAlarm_SMTPIdentityRequired")
        lbl_Account.Text = Pub.Lang.GetString("Form_EmailAlarm_Account")
        lbl_Password.Text = Pub.Lang.GetString("Form_EmailAlarm_Password")
        lbl_Receiver01.Text = Pub.Lang.GetString("Form_EmailAlarm_Receiver01")
        lbl_Receiver02.Text = Pub.Lang.GetString("Form_EmailAlarm_Receiver02")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub
End Class
