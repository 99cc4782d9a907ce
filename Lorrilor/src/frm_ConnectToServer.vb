Public Class frm_ConnectToServer
    ''' <summary>
    ''' Seconds left before an automatic reconnect; Timer1 ticks once every 1000 ms.
    ''' </summary>
    Private Counter As Integer = 30
    ''' <summary>
    ''' The leading space separates the counter number from this text, as in "30 " plus the message.
    ''' </summary>
    Private strAutoConnect As String = " " & Pub.Lang.GetString("Form_Server_ReConnect_Label_AutoReconnecAfterSomeTime")

    Public Sub New()
        InitializeComponent()

        SetLang()
        Globals.Formator.FormatForm(Me)

        ' Remove first so a handler is never attached twice to the shared events.
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleDisConnected
        RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
        RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError

        AddHandler sckClient.Events.OnServerDisconnected, AddressOf HandleDisConnected
        AddHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
        AddHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError
    End Sub

    Private Sub frm_ConnectToServer_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detach from the shared events so a closed form no longer receives them.
        RemoveHandler sckClient.Events.OnServerDisconnected, AddressOf HandleDisConnected
        RemoveHandler sckClient.Events.OnServerConnected, AddressOf HandleConnected
        RemoveHandler sckClient.Events.OnConnectError, AddressOf HandleConnectError
    End Sub

    Private Sub frm_ConnectToServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Delegate Sub ConnectionHandler()
    Public Sub HandleConnected()
        ' Socket events can arrive on another thread, and BeginInvoke moves the work onto the UI
        ' thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New ConnectionHandler(AddressOf HandleConnected))
        Else
            Me.Close()
            OnConnected.ActConnected("")
        End If
    End Sub

    Public Sub HandleConnectError(ByVal Message As String)
        ' A failed connect attempt restarts the countdown just as a disconnect does.
        HandleDisConnected()
    End Sub

    Public Sub HandleDisConnected()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New ConnectionHandler(AddressOf HandleDisConnected))
        Else
            ' Re-enable the manual retry and restart the full 30-second countdown.
            btn_ReConnect.Enabled = True
            Counter = 30
            lbl_Status.Text = Counter.ToString & strAutoConnect
            Timer1.Enabled = True
            btn_ReConnect.Focus()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Counter -= 1
        ' At zero, reconnect as if the button were pressed; that click stops the timer.
        If Counter <= 0 Then
            btn_ReConnect_Click(sender, e)
        Else
            lbl_Status.Text = Counter.ToString & strAutoConnect
        End If
    End Sub

    Private Sub btn_ReConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReConnect.Click
        ' Stop ticking first so no second reconnect fires while this one is pending; a connect or
        ' error event takes over next.
        Timer1.Enabled = False
        sckClient.Current.ReConnect()
        btn_ReConnect.Enabled = False
        lbl_Status.Text = Pub.Lang.GetString("Form_Server_ReConnect_Label_Connecting")
    End Sub

    Private Sub btn_ExitApplication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ExitApplication.Click
        Application.Exit()
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Server_ReConnect_Title")
        btn_ReConnect.Text = Pub.Lang.GetString("Form_Server_ReConnect_Button_ConnectServerAtOnce")
        lbl_Status.Text = Counter.ToString & strAutoConnect
        btn_ExitApplication.Text = Pub.Lang.GetString("Form_Main_Item_Exit")
    End Sub
End Class
