' Logon form that opens a socket connection to the server named in config and then checks the
' user's password through DBStore. btnLogon_Click subscribes HandleConnected and
' HandleConnectError to the shared sckClient events and calls Current.Open. The handlers use
' BeginInvoke so the follow-up work runs on the form's thread. On success LogonDB verifies the
' password, saves the user list, applies the thread-pool limit and closes the form with OK. The
' handlers are detached before each new subscription, after a connect error, in LogonDB and on
' close, so the form never holds duplicate subscriptions.
Imports Pub
Imports Pub.Func
Imports sckClient
Imports System.Threading
Public Class frm_Logon

#Region "Property"

    Private IsTestConnection As Boolean = False

#End Region

#Region " Constractor "

    Public Sub New()

        Me.InitializeComponent()

        Pub.Lang.SetCurrentCulture()
        Me.Icon = PubDefine.ApplicationIcon

        Me.SetLang()
        Formator.FormatForm(Me)

        ' The tip text and busy image stay hidden until a logon attempt starts.
        Me.lbl_Tip.Text = String.Empty
        Me.pic_Image.Visible = False

    End Sub

#End Region

#Region " Events "

    Private Sub frm_Logon_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The events are shared, so unsubscribing stops a late connection callback from reaching a
        ' closed form.
        RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
        RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError

    End Sub

    Private Sub frm_Logon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.LoadData()

    End Sub

    Private Sub btnLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogon.Click

        ' A blank or whitespace-only name cancels the attempt before anything is connected. The
        ' password is not checked here.
        If String.IsNullOrEmpty(Me.cbo_UserName.Text.Trim) Then
            Me.cbo_UserName.Focus()
            Exit Sub
        End If

        ' The shared UserName is what LogonDB later passes to the credential check.
        UserName = Me.cbo_UserName.Text.Trim()

        Me.Cursor = Cursors.WaitCursor
        Me.pic_Image.Visible = True
        Me.btnLogon.Enabled = False
        ' DoEvents lets the wait cursor and busy image paint before the connection work begins.
        Application.DoEvents()

        Try

            ' Detaching before the AddHandler calls below keeps repeated clicks from stacking
            ' handlers. Close drops any earlier connection.
            RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
            RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError
            Current.Close()

            Dim ServerIP As String = Pub.Func.GetNodeValue("Option/ServerIP")
            Dim ServerPort As String = Pub.Func.GetNodeValue("Option/ServerPort")

            ' If either setting is missing, the settings dialog is shown. Cancel restores the
            ' form, and OK re-reads both values from config.
            If String.IsNullOrEmpty(ServerIP) OrElse String.IsNullOrEmpty(ServerPort) Then

                Dim objfrm As New frm_LogonSetting

                If objfrm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Me.ToNormal()
                    Exit Sub
                Else
                    ServerIP = Pub.Func.GetNodeValue("Option/ServerIP")
                    ServerPort = Pub.Func.GetNodeValue("Option/ServerPort")
                End If

            End If

            AddHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
            AddHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError
            Me.pic_Image.Visible = True
            Me.lbl_Tip.Text = Lang.GetString("Form_Logon_Label_InitializeConnection")
            Application.DoEvents()
            Current.Account = Me.cbo_UserName.Text.Trim()
            ' CUShort throws for a port that is not numeric or falls outside 0 to 65535; for
            ' example, "70000" gives an overflow that the Catch below reports. The outcome of the
            ' connection arrives through the two subscribed events.
            Current.Open(ServerIP, CUShort(ServerPort))

        Catch ex As Exception
            ' Restores the idle state and closes any partly opened connection before showing the
            ' error.
            Me.ToNormal()
            Current.Close()
            MyBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btn_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click

        Dim objfrm As New frm_LogonSetting

        objfrm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Writes an empty child set under Logon/UserList. Logon/LastLogonUser is left unchanged.
    ''' </summary>
    Private Sub btn_ClearUserList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearUserList.Click
        Try
            Me.cbo_UserName.Text = String.Empty
            Me.cbo_UserName.Items.Clear()
            Dim newProperty As New Dictionary(Of String, String)
            Pub.Func.WriteConfigChildrenValue(newProperty, "Logon/UserList")
            Me.cbo_UserName.Focus()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub cbo_UserName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_UserName.SelectedIndexChanged

        ' Picking a saved user moves straight to the password box.
        Me.txt_Password.Focus()
        Me.txt_Password.SelectAll()

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Undoes the busy state that btnLogon_Click and LogonDB set.
    ''' </summary>
    Private Sub ToNormal()
        Me.Cursor = Cursors.Default
        Me.lbl_Tip.Text = String.Empty
        Me.pic_Image.Visible = False
        Me.btnLogon.Enabled = True
    End Sub

    Private Sub HandleConnected()

        ' ActConnected receives the form title. When it returns False, the connection is closed at
        ' once on the calling thread, while ToNormal is queued to the form.
        If OnConnected.ActConnected(Me.Text) Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeConnected))
        Else
            Me.BeginInvoke(New EventHandler(AddressOf InvokeDBError))
            Current.Close()
        End If

    End Sub

    Private Sub HandleConnectError(ByVal Message As String)

        RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
        RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError

        ' The message travels as the EventHandler's sender argument, and InvokeConnectError reads
        ' it back with ToString.
        Me.BeginInvoke(New EventHandler(AddressOf InvokeConnectError), Message, EventArgs.Empty)

    End Sub

    Private Sub InvokeDBError(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ToNormal()
    End Sub

    Private Sub InvokeConnected(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.LogonDB()
    End Sub

    Private Sub InvokeConnectError(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.ToNormal()
        ' Only this exact server text gets the localized information message. Any other text is
        ' shown as an error, as it arrived.
        If sender.ToString() = "Account is in using" Then
            MyBox.Show(Lang.GetString("Form_Logon_Message_AccountIsInUsing"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MyBox.Show(sender.ToString(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub LogonDB()

        Try

            RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
            RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError
            Me.Cursor = Cursors.WaitCursor
            Me.pic_Image.Visible = True
            Me.btnLogon.Enabled = False
            Application.DoEvents()

            Me.lbl_Tip.Text = Lang.GetString("Form_Logon_Label_Logoning")
            Application.DoEvents()
            ' The password is encrypted with Pub.Encrypt.EncryptString before it is compared, so
            ' DBStore receives the encrypted form. On a mismatch the connection is closed and the
            ' password is selected for another try.
            If DBStore.IsUserNamePasswordMatch(UserName, Pub.Encrypt.EncryptString(Me.txt_Password.Text)) = False Then

                Current.Close()
                MyBox.Show(Lang.GetString("Form_Logon_Message_AccountOrPassword_NotMatch"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ToNormal()
                Me.txt_Password.Focus()
                Me.txt_Password.SelectAll()
            Else
                Me.lbl_Tip.Text = Lang.GetString("Form_Logon_Label_InitializeEnvironment")
                Application.DoEvents()

                ' Saves the user list and last user only after a successful match.
                Me.WriteConfig()
                MyFunc.WriteLog("Logon", "Success")

                Dim ThreadAmount As String = GetNodeValue("Option/ThreadAmount")
                ' The limit is applied only when the setting is present and numeric. For example,
                ' "10" sets 10 worker threads and 200 completion-port threads.
                If String.IsNullOrEmpty(ThreadAmount) = False Then
                    If IsNumeric(ThreadAmount) Then
                        ThreadPool.SetMaxThreads(CInt(ThreadAmount), CInt(ThreadAmount) * 20)
                    End If
                End If

                ' The OK result tells the caller that logon succeeded.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            Current.Close()
            Me.ToNormal()
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the user combo from config and preselects the last user. Any exception is swallowed,
    ''' so the form still opens when config cannot be read.
    ''' </summary>
    Public Sub LoadData()

        Try

            Dim UserList As List(Of String) = GetNodeChildrenValues("Logon/UserList")

            For i As Integer = 0 To UserList.Count - 1

                Me.cbo_UserName.Items.Add(UserList(i))

            Next

            Me.cbo_UserName.Text = GetNodeValue("Logon/LastLogonUser")

            ' If there is no value of cbo_UserName and there is no value of last logon user, then setting it to system .
            If Me.cbo_UserName.Items.Count = 0 AndAlso String.IsNullOrEmpty(Me.cbo_UserName.Text) Then Me.cbo_UserName.Text = "system"

            ' When a name is already filled in, focus starts in the password box.
            If String.IsNullOrEmpty(Me.cbo_UserName.Text) = False Then Me.ActiveControl = Me.txt_Password

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the saved user list without duplicates. A new name goes first: items [a, b] with
    ''' text "c" are saved as User0=c, User1=a, User2=b. A name already in the list keeps its place.
    ''' Errors are ignored.
    ''' </summary>
    Public Sub WriteConfig()

        Try

            Dim UserList As New List(Of String)
            For Each User As String In Me.cbo_UserName.Items
                If UserList.Contains(User) = False Then
                    UserList.Add(User)
                End If
            Next

            If UserList.Contains(Me.cbo_UserName.Text.Trim) = False Then
                UserList.Insert(0, Me.cbo_UserName.Text.Trim)
            End If

            Dim newProperty As New Dictionary(Of String, String)
            For i As Integer = 0 To UserList.Count - 1
                newProperty.Add("User" & i, UserList(i))
            Next
            Pub.Func.WriteConfigChildrenValue(newProperty, "Logon/UserList")
            Pub.Func.WriteConfig("Logon/LastLogonUser", Me.cbo_UserName.Text.Trim)

        Catch ex As Exception
        End Try

    End Sub

    Public Sub SetLang()

        ' The title comes from ApplicationTitle rather than the language strings.
        Me.Text = ApplicationTitle

        Me.lbl_Account.Text = Pub.Lang.GetString("Form_User_Users_Label_Account")
        Me.lbl_Password.Text = Pub.Lang.GetString("Form_User_Users_Label_Password")
        Me.btnLogon.Text = Pub.Lang.GetString("Form_Logon_LogonIn")
        Me.btn_Setting.Text = Pub.Lang.GetString("Form_Option_Label_ServerConnectionSetting")

    End Sub

#End Region

End Class
