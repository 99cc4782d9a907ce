' Reads the web logon accounts and access passwords from the first connected terminal, shows them
' for editing, and writes the edited values back to every connected terminal. Load drops
' unconnected terminals, queues the read requests in ReadCMDList and starts DoRead, which sends
' one request at a time. Each reply comes through HandleEntity on the service event and is
' marshalled to the UI thread into InvokeDisplay. InvokeDisplay fills the textbox chosen by
' myStep, advances myStep and calls DoRead again. The OK buttons stay disabled until myStep
' reaches Finished. Each OK handler builds one batch of set requests and runs it through
' Executor.CreateForm.
Imports TaldaLia
Imports TaldaLia.Entity
Imports TaldaLia.Service
Imports TaldaLia.Request
Imports TaldaLia.Define
Imports Pub
Public Class frm_PasswordConfig
#Region "Locals"

    ''' <summary>
    ''' Reused scratch value: Load overwrites it per terminal while filtering, then leaves it
    ''' holding the first remaining terminal's channel for the read requests.
    ''' </summary>
    Private _ChannelID As String = String.Empty
    ''' <summary>
    ''' Holds the caller's list object itself, so the removals done in Load are also visible to
    ''' whoever passed the list in.
    ''' </summary>
    Private TidList As List(Of Integer)
    ''' <summary>
    ''' Read requests in send order; DoRead picks an entry by myStep, so the order built in Load
    ''' must match ReadStep.
    ''' </summary>
    Private ReadCMDList As New List(Of ExecuteArgz)
    Private myStep As ReadStep
    ''' <summary>
    ''' Values double as positions in ReadCMDList and as the selector InvokeDisplay uses to decide
    ''' which textbox a reply belongs to.
    ''' </summary>
    Public Enum ReadStep As Integer
        CommonOperator = 0
        Administrator = 1
        LimitedOperator = 2
        AdminPassword = 3
        CommonPassword = 4
        Finished = 5
    End Enum
#End Region

    ''' <summary>
    ''' 构造函数, 初始化
    ''' </summary>
    ''' <param name="TerminalIDList"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TerminalIDList As List(Of Integer))

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        TidList = TerminalIDList
        ' Styling and captions are applied here, before Load runs, so the form is formatted even
        ' when Load exits early with no connected terminals.
        Formator.FormatForm(Me)
        For Each tb As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(tb)
        Next
        Formator.SetCommonBackColor(TabControl1)


        Formator.FormatButton(btn_Cancel_Access)
        Formator.FormatButton(btn_OK_Access)
        Formator.FormatButton(btn_Cancel_Logon)
        Formator.FormatButton(btn_OK_Logon)

        SetLang()
    End Sub

    Private Sub frm_PasswordConfig_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
 Handles Me.FormClosing
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity
    End Sub

    Private Sub frm_PasswordConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 显示窗体
        Me.Show()

        ' 移除没有连接的Terminal 
        Dim flag As Boolean
        ' Walks from the end and removes every unconnected ID. The OK handlers check the channel
        ' again for each terminal and skip those without one.
        For i As Integer = TidList.Count - 1 To 0 Step -1
            ' An empty or missing channel ID marks a terminal with no open connection.
            _ChannelID = Terminal.GetChannelID(TidList(i))
            flag = String.IsNullOrEmpty(_ChannelID)
            If flag = True Then
                TidList.RemoveAt(i)
            End If
        Next

        ' Disabled until every queued read has been answered, so the user cannot write back values
        ' that are still blank or only partly loaded.
        Me.btn_OK_Logon.Enabled = False
        Me.btn_OK_Access.Enabled = False
        flag = TidList.Count <= 0
        If flag = True Then
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Only the first terminal's model is checked, and the result also decides, in
        ' btn_OK_Access_Click, whether an admin password change goes to every terminal.
        Select Case Terminal.GetModelType(TidList(0))
            Case LorrilorDefine.ModelType.C3_Integrated, LorrilorDefine.ModelType.C3_Standard
                Me.pnl_AdminAccess.Enabled = True
            Case Else
                Me.pnl_AdminAccess.Enabled = False
        End Select

        ' Removing before adding keeps HandleEntity subscribed once, so a reply is not handled
        ' twice and myStep does not advance twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntity


        ' Start Sending
        ' 发送命令
        '1.获取Web Logon 密码
        _ChannelID = Terminal.GetChannelID(TidList(0))
        Dim arg As ExecuteArgz
        Dim cmd As TaldaLia.IRequest

        ' Builds one request per user level from the first one through LimitedOperator, in enum
        ' order, so they take the list positions matching ReadStep.CommonOperator through
        ' ReadStep.LimitedOperator.
        For i As Integer = 0 To GetWebLogonPasswordRequest.UserLevel.LimitedOperator Step 1
            cmd = New GetWebLogonPasswordRequest(TidList(0), CType(i, GetWebLogonPasswordRequest.UserLevel))
            arg = New ExecuteArgz(_ChannelID, cmd)
            ReadCMDList.Add(arg)
        Next


        '2.获取Access密码
        Dim iStart As Integer = 0
        ' With the admin panel disabled the first password type is skipped, so the common password
        ' request takes the list position that AdminPassword would otherwise use.
        flag = Not Me.pnl_AdminAccess.Enabled
        If flag = True Then
            iStart = 1
        End If

        For i As Integer = iStart To PasswordType.Common Step 1
            cmd = New GetAdminCommonPasswordRequest(TidList(0), CType(i, PasswordType))
            arg = New ExecuteArgz(_ChannelID, cmd)
            ReadCMDList.Add(arg)
        Next


        ' Only the first request is sent here; each later one is sent by InvokeDisplay after the
        ' previous reply has been shown.
        myStep = ReadStep.CommonOperator
        DoRead()
    End Sub

    ''' <summary>
    ''' 读取
    ''' </summary>
    ''' <remarks></remarks>
    Sub DoRead()

        ' Sends the request for the current step. Only one read is ever outstanding, which is what
        ' lets InvokeDisplay rely on myStep to identify the reply.
        Select Case myStep
            ' All reads are done: the only place the OK buttons are enabled.
            Case Is >= ReadStep.Finished
                Me.btn_OK_Logon.Enabled = True
                Me.btn_OK_Access.Enabled = True
            Case ReadStep.AdminPassword
                If Not Me.pnl_AdminAccess.Enabled Then
                    ' The admin password was not queued, so the step jumps to CommonPassword while
                    ' the request sent is the one at index myStep - 1. For example, myStep 3
                    ' becomes 4 and entry 3, the common password request, is sent; its reply then
                    ' lands in txt_AccessPassword_Common.
                    myStep += 1
                    Dim x1 As ExecuteOneCommand = New ExecuteOneCommand(ReadCMDList(myStep - 1))
                    x1.Send()
                    Exit Sub
                End If
                Dim x As ExecuteOneCommand = New ExecuteOneCommand(ReadCMDList(myStep))
                x.Send()
            Case Else
                Dim x As ExecuteOneCommand = New ExecuteOneCommand(ReadCMDList(myStep))
                x.Send()
        End Select


    End Sub

    ''' <summary>
    ''' 处理Entity
    ''' </summary>
    ''' <param name="Ea"></param>
    ''' <remarks></remarks>
    Sub HandleEntity(ByVal Ea As ExecuteArgz)
        ' Runs on the service's event thread, so no control may be touched directly; work is
        ' handed to the UI thread through BeginInvoke.
        Try
            ' 验证窗体是否已创建
            If Not Me.IsHandleCreated Then
                ' BeginInvoke requires a window handle, so replies arriving before the handle
                ' exists or after it is destroyed are ignored.
                Exit Sub
            End If

            ' 判断是否有数据接收到
            If Not IsNothing(Ea.CallbackEntity) Then
                Select Case Ea.CommandType
                    ' Other command types may reach this handler through the shared event and are
                    ' ignored.
                    Case CommandType.GetAdminCommonPassword, CommandType.GetWebLogonPassword
                        ' 显示
                        Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplay), Ea, EventArgs.Empty)
                    Case Else
                        ' 不是当前窗体处理的命令, 则返回即可, 不做任何操作
                End Select
            End If
        Catch ex As Exception
            ' Errors are swallowed so that a failure here never escapes into the event source.
            Exit Sub
        End Try
    End Sub


    Sub InvokeDisplay(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' BeginInvoke passes the ExecuteArgz to the EventHandler as sender, so this is the
            ' ExecuteArgz from HandleEntity.
            Dim Ea As ExecuteArgz = CType(sender, ExecuteArgz)
            ' The reply is matched to a textbox by myStep, not by the request it answers, so
            ' replies must arrive in the order DoRead sent them.
            Dim ent As IEntity = Ea.CallbackEntity
            If Not Ea.IsCompleted Then
                ' A failed read stops the chain: myStep is not advanced and DoRead is not called,
                ' so the OK buttons stay disabled.
                MyBox.Show(Ea.ErrorMessage)
                Exit Sub
            End If

            Select Case Ea.CommandType
                Case CommandType.GetWebLogonPassword
                    Dim Web As GetWebLogonPasswordEntity = CType(ent, GetWebLogonPasswordEntity)
                    ' Steps outside the three web logon levels fill nothing, but still advance
                    ' below.
                    Select Case myStep
                        Case ReadStep.CommonOperator
                            Me.txt_UserNameLogon_Operator.Text = Web.Account
                            Me.txt_PasswordLogon_Operator.Text = Web.Password
                        Case ReadStep.Administrator
                            Me.txt_UserNameLogon_Admin.Text = Web.Account
                            Me.txt_PasswordLogon_Admin.Text = Web.Password
                        Case ReadStep.LimitedOperator
                            Me.txt_UserNameLogon_User.Text = Web.Account
                            Me.txt_PasswordLogon_User.Text = Web.Password
                    End Select
                Case CommandType.GetAdminCommonPassword
                    Dim Access As GetAdminCommonPasswordEntity = CType(ent, GetAdminCommonPasswordEntity)
                    Select Case myStep
                        Case ReadStep.AdminPassword
                            Me.txt_AccessPassword_Admin.Text = Access.Password
                        Case ReadStep.CommonPassword
                            Me.txt_AccessPassword_Common.Text = Access.Password
                    End Select

                Case Else
                    ' Unexpected command types leave myStep unchanged, so the read chain is not
                    ' advanced.
                    Exit Sub
            End Select


            ' Advancing and then calling DoRead sends the next queued request; after the last
            ' reply this reaches Finished and enables the OK buttons.
            myStep += 1

            DoRead()

        Catch ex As Exception
            ' An exception here also ends the read chain without advancing myStep.
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btn_OK_Logon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK_Logon.Click
        Try
            '1. 一些局部变量申明
            Dim EaList As New List(Of ExecuteArgz)
            Dim frm_xOut As Form
            Dim ChannelID As String

            '2. 设置指令
            For Each Terminal_ID As Integer In TidList
                ' Connections are checked again at click time, since a terminal can drop after
                ' Load; terminals without a channel are silently left out of the batch.
                ChannelID = Terminal.GetChannelID(Terminal_ID)
                ' 命令发送方式
                If String.IsNullOrEmpty(ChannelID) Then
                    ' 没有建立起来Channel Connection
                Else
                    '1 Set Web Operator
                    Dim cmd As SetWebLogonPasswordRequest = New SetWebLogonPasswordRequest(Terminal_ID, GetWebLogonPasswordRequest.UserLevel.CommonOperator)
                    ' Account names are trimmed; passwords are sent exactly as typed.
                    cmd.Account = txt_UserNameLogon_Operator.Text.Trim
                    cmd.Password = txt_PasswordLogon_Operator.Text
                    Dim Ea As ExecuteArgz = New ExecuteArgz(ChannelID, cmd)
                    EaList.Add(Ea)

                    '2 Set Web Admin
                    Dim cmd2 As SetWebLogonPasswordRequest = New SetWebLogonPasswordRequest(Terminal_ID, GetWebLogonPasswordRequest.UserLevel.Administrator)
                    cmd2.Account = txt_UserNameLogon_Admin.Text.Trim
                    cmd2.Password = txt_PasswordLogon_Admin.Text
                    Dim Ea2 As ExecuteArgz = New ExecuteArgz(ChannelID, cmd2)
                    EaList.Add(Ea2)

                    '3 Set Web User
                    Dim cmd3 As SetWebLogonPasswordRequest = New SetWebLogonPasswordRequest(Terminal_ID, GetWebLogonPasswordRequest.UserLevel.LimitedOperator)
                    cmd3.Account = txt_UserNameLogon_User.Text.Trim
                    cmd3.Password = txt_PasswordLogon_User.Text
                    Dim Ea3 As ExecuteArgz = New ExecuteArgz(ChannelID, cmd3)
                    EaList.Add(Ea3)
                End If
            Next

            '3. 显示窗体
            frm_xOut = Executor.CreateForm(EaList, Nothing, "")
            frm_xOut.ShowDialog()

            '4. 关闭本窗体
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Validates both fields before building any request, so nothing is sent when either check
    ''' fails.
    ''' </summary>
    Private Sub btn_OK_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK_Access.Click
        '1. 验证
        If Not Verify.IsPureNumberOrEmptyInTextBox(Me.txt_AccessPassword_Admin) Then
            Exit Sub
        End If

        If Not Verify.IsPureNumberOrEmptyInTextBox(Me.txt_AccessPassword_Common) Then
            Exit Sub
        End If

        ' 不能相同
        If Me.txt_AccessPassword_Admin.Text.Trim = Me.txt_AccessPassword_Common.Text.Trim Then
            ' The comparison is made after trimming, so two empty fields also count as duplicates
            ' and are rejected.
            MyBox.Show(Lang.GetString("Form_PasswordSetting_Message_AccessionPassword_Duplicated"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txt_AccessPassword_Common.Focus()
            Me.txt_AccessPassword_Common.SelectAll()
            Exit Sub
        End If

        Try

            '1. 一些局部变量申明
            Dim EaList As New List(Of ExecuteArgz)
            Dim frm_xOut As Form
            Dim ChannelID As String

            '2. 设置指令
            For Each Terminal_ID As Integer In TidList
                ChannelID = Terminal.GetChannelID(Terminal_ID)
                ' 命令发送方式
                If String.IsNullOrEmpty(ChannelID) Then
                    ' 没有建立起来Channel Connection
                Else

                    '1.Change Admin Password
                    If Me.pnl_AdminAccess.Enabled Then
                        ' Sent only when the first terminal's model enabled the admin panel; that
                        ' choice is applied to every terminal in the list.
                        Dim cmd As ChangeAdminCommonPasswordRequest = New ChangeAdminCommonPasswordRequest(Terminal_ID, Me.txt_AccessPassword_Admin.Text.Trim, PasswordType.Administrator)
                        Dim Ea As ExecuteArgz = New ExecuteArgz(ChannelID, cmd)
                        EaList.Add(Ea)
                    End If

                    '2.Change Common Password
                    Dim cmd2 As ChangeAdminCommonPasswordRequest = New ChangeAdminCommonPasswordRequest(Terminal_ID, Me.txt_AccessPassword_Common.Text.Trim, PasswordType.Common)
                    Dim Ea2 As ExecuteArgz = New ExecuteArgz(ChannelID, cmd2)
                    EaList.Add(Ea2)

                End If
            Next

            '3. 显示窗体
            frm_xOut = Executor.CreateForm(EaList, Nothing, "")
            ' The form is closed only after the batch dialog returns; an exception before that
            ' keeps this form open and shows the error.
            frm_xOut.ShowDialog()

            '4. 关闭本窗体
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btn_Cancel_Access_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel_Access.Click
        Me.Close()
    End Sub


    ' 设置语言
    Sub SetLang()
        ' Every caption comes from the language resources, so adding a control that shows text
        ' also needs a key here.
        Me.Text = Lang.GetString("Form_PasswordSetting_Title")
        Me.Tab_WebLogon.Text = Lang.GetString("Form_PasswordSetting_Item_WebLogon")
        Me.Tab_AccessPassword.Text = Lang.GetString("Form_PasswordSetting_Item_Accession")

        Me.lbl_UserNameLogon_Admin.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_UserName_Administrator")
        Me.lbl_UserNameLogon_Operator.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_UserName_Operator")
        Me.lbl_UserNameLogon_User.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_UserName_LimitedOperator")

        Me.lbl_PasswordLogon_Admin.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_Password_Administrator")
        Me.lbl_PasswordLogon_Operator.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_Password_Operator")
        Me.lbl_PasswordLogon_User.Text = Lang.GetString("Form_PasswordSetting_Label_WebLogon_Password_LimitedOperator")

        Me.lbl_AccessPassword_Admin.Text = Lang.GetString("Form_PasswordSetting_Label_AccessPassword_Admin")
        Me.lbl_AccessPassword_Common.Text = Lang.GetString("Form_PasswordSetting_Label_AccessPassword_Common")

        Me.lbl_Tip_AccessPassword.Text = Lang.GetString("Form_PasswordSetting_Tip_AccessPassword")
        Me.lbl_Tip_WebLogon.Text = Lang.GetString("Form_PasswordSetting_Tip_UserNameAndPassword")

        Me.btn_OK_Access.Text = Lang.GetString("Form_Button_OK")
        Me.btn_OK_Logon.Text = Lang.GetString("Form_Button_OK")
        Me.btn_Cancel_Access.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_Cancel_Logon.Text = Lang.GetString("Form_Button_Cancel")
    End Sub


End Class
