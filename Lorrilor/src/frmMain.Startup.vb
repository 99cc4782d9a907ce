' Builds and runs the main window. The constructor loads settings and binds shared services, then
' requires a successful logon before any layout is done. The Load handler then initializes the
' modules, subscribes to shared status and connection events, starts a one-minute timer and
' attaches the terminal view. Connection events are marshalled to the UI thread with BeginInvoke.
' On a disconnect, a modal reconnect dialog is also shown. The date label is only reposted when
' the day of month changes, tracked in intShownDay.
Imports System.Windows.Forms
Imports System.IO
Imports System.Threading
Imports ZoneApp
Imports sckClient
Imports Lorrilor.ToolStripButton
Imports Lorrilor.Permission
Imports Lorrilor.Func
Imports Lorrilor.Pub
Imports Lorrilor.Para
Imports Lorrilor.Door

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of month last posted to the date label. -1 means nothing has been shown yet, so the
    ''' first timer tick always posts an update.
    ''' </summary>
    Dim intShownDay As Integer = -1

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        '此呼叫是 Windows Form 設計工具所需要的。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定
        Me.Icon = Pub.PubDefine.ApplicationIcon
        Pub.ini.DoIni()
        Terminal.BindEvent()
        Host.Current.ini()
        Doors.ini()
        TaldaLia.Tools.DBFunc = New TaldaLiaHelper

        ' If the logon dialog returns anything other than OK, End stops the whole process at once,
        ' so neither the layout below nor frmMain_Load runs.
        Dim aFrmLogon As New frm_Logon
        If aFrmLogon.ShowDialog <> DialogResult.OK Then End
        SplitContainer1.Dock = DockStyle.Fill
        pnl_Control.Dock = DockStyle.Fill
        SetLang()

        Globals.Formator.SetCommonBackColor(Me)
        Globals.Formator.SetMenu(MenuStrip1)
        Globals.Formator.SetCommonBackColor(StatusStrip1)
        ' The logo picture is sized to the left panel's width before iniLogoMenu loads an image
        ' into it.
        pic_LogoMenu.Width = SplitContainer1.Panel1.Width

        iniLogoMenu()

        mnu_Monitor.Visible = False
        mnu_Zone.Visible = False
        mnu_KQ.Visible = False
        mnu_Lift.Visible = False

    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Pub.LorrilorStatusBar's event is shared, so the handler is removed here to stop calls into
        ' a closed form.
        RemoveHandler Pub.LorrilorStatusBar.OnRefreshStatusBarEvent, AddressOf Me.SetStatusbarInfo

        ThirdCenter.Dispose()
        MyFunc.WriteLog("Exit", "Success")
    End Sub
#End Region

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ini runs before the connection handlers are added, so the server status label starts
        ' from the current connection state and later events update it.
        ini()

        AddHandler Pub.LorrilorStatusBar.OnRefreshStatusBarEvent, AddressOf Me.SetStatusbarInfo

        AddHandler sckClient.Events.OnServerConnected, AddressOf Me.OnServerConnected
        AddHandler sckClient.Events.OnServerDisconnected, AddressOf Me.OnServerDisconnected

        AddHandler frm_Option.OnSettingChanged, AddressOf iniLogoMenu

        LorrilorEventCenter.ini()

        lbl_LogonInfo.Text = Para.LogonUser.NickName & "[" & Para.LogonUser.Note & "]"
        lbl_DatetimeInfo.Text = String.Empty

        ' A due time of 0 fires the first callback at once on a thread-pool thread, then every
        ' 60000 ms. A day change therefore reaches the label within about a minute.
        StatusTimer = New System.Threading.Timer(AddressOf GetDatetimeInfo, Nothing, 0, 60000)
        AddBackgroundControl()
        AttachControl(New frm_terminal)
        iniEzClock()
    End Sub
    ''' <summary>
    ''' The event can be raised off the UI thread. BeginInvoke throws when the form has no window
    ''' handle, so the post is skipped before the handle exists or after it is gone.
    ''' </summary>
    Private Sub OnServerConnected()
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New MessageHandler(AddressOf DoInvokeServerStatus), New Object() {Pub.Lang.GetString("Form_Main_Label_ServerStatus_Connected")})
        End If
    End Sub

    Private Sub OnServerDisconnected()
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New MessageHandler(AddressOf DoInvokeServerStatus), New Object() {Pub.Lang.GetString("Form_Main_Label_ServerStatus_Disconnected")})

            ' This post is queued after the status text, so the label reads Disconnected before
            ' the modal reconnect dialog opens.
            Me.BeginInvoke(New MessageHandler(AddressOf DoInvokeDisconnected), New Object() {String.Empty})
        End If
    End Sub


    Private Sub DoInvokeServerStatus(ByVal Message As String)
        lbl_ServerStatus.Text = Message
    End Sub
    ''' <summary>
    ''' A form shown with ShowDialog is not disposed when it closes, so it is disposed explicitly.
    ''' TopMost keeps the dialog above other windows.
    ''' </summary>
    Private Sub DoInvokeDisconnected(ByVal M As String)
        Dim frm As New frm_ConnectToServer
        frm.TopMost = True
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Any exception is shown in a message box and the remaining steps are skipped. For example, a
    ''' failure in MailCenter.ini leaves ThirdCenter uninitialized and the status label unset.
    ''' </summary>
    Public Sub ini()
        Try
            Dim M As New MainInitialize

            M.iniLeftBar(Me)

            AddHandler ZoneApp.Tools.OnZoneStatusChanged, AddressOf Lorrilor.AppLink.ZoneLogManager.HandleZoneStatusChanged

            Pub.Format.CardNo.Update_CardNoFormat()

            pnl_Menu.BackgroundImage = MenuStrip1.BackgroundImage
            MenuStrip1.BackgroundImage = Nothing

            MailCenter.ini()
            ' IPAddress.Any is passed as its string form. ThirdCenter is disposed again in
            ' frmMain_FormClosing.
            ThirdCenter.ini(Net.IPAddress.Any.ToString)
            If sckClient.Current.IsServerConnected() Then
                lbl_ServerStatus.Text = Pub.Lang.GetString("Form_Main_Label_ServerStatus_Connected")
            Else
                lbl_ServerStatus.Text = Pub.Lang.GetString("Form_Main_Label_ServerStatus_Disconnected")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub iniEzClock()
        Try
            ' ezClock uses the same connection string as sckClient.DataHolder. The department
            ' limit is only applied when the logged-on user has departments enabled.
            ezClock.Helper.ini(sckClient.DataHolder.DBConnectionString, ezClock.Helper.DatabaseType.SqlServer2005)
            ezClock.Helper.SetWriteLog(AddressOf MyFunc.WriteLog)
            If Para.LogonUser.IsDepartmentEnabled Then ezClock.Helper.SetLimitedDepartment(Para.LogonUser.DepartmentName)
            ezClock.Helper.SetAccountName(Para.LogonUser.UserName)

        Catch ex As Exception
            Pub.Message.Show(ex.Message, "ezClock")
        End Try
    End Sub

    ''' <summary>
    ''' Also runs whenever frm_Option raises OnSettingChanged. If StartupPath\resourcefile\logo.png
    ''' exists it is shown. Otherwise the picture is hidden and the menu panel sizes itself to its
    ''' content.
    ''' </summary>
    Private Sub iniLogoMenu()
        Try
            Dim flag As Boolean = True
            If flag Then
                pnl_Menu.AutoSize = False
                Me.pic_LogoMenu.Visible = True
                Try
                    Dim logo As String = System.Windows.Forms.Application.StartupPath & "\resourcefile\logo.png"
                    If System.IO.File.Exists(logo) Then
                        ' A copy of the file's image is shown, so the file is not kept locked.
                        Dim oldImage As System.Drawing.Image = Me.pic_LogoMenu.Image
                        Using img As System.Drawing.Image = System.Drawing.Image.FromFile(logo)
                            Me.pic_LogoMenu.Image = New System.Drawing.Bitmap(img)
                        End Using
                        ' The previous image is disposed only after the new one is set, so
                        ' repeated calls from the settings event do not keep old bitmaps alive.
                        If oldImage IsNot Nothing Then oldImage.Dispose()
                    Else
                        Me.pic_LogoMenu.Visible = False
                        pnl_Menu.AutoSize = True
                    End If
                Catch ex As Exception
                    Pub.Message.Show(ex.Message)
                End Try

                Exit Sub
            End If
            Select Case Para.LogoDisplayType
                Case Para.LogoDisplay.None
                    Me.pic_LogoMenu.Visible = False
                    pnl_Menu.AutoSize = True
                Case Para.LogoDisplay.Customized
                    pnl_Menu.AutoSize = False
                    Me.pic_LogoMenu.Visible = True
                    Me.pic_LogoMenu.Image = System.Drawing.Image.FromFile(Para.LogoDisplay_ImagePath)
                Case Para.LogoDisplay.UnDefined
                    pnl_Menu.AutoSize = False
                    Me.pic_LogoMenu.Visible = True
                    Try
                        Dim logo As String = System.Windows.Forms.Application.StartupPath & "\resourcefile\logo.png"
                        If System.IO.File.Exists(logo) Then
                            Me.pic_LogoMenu.Image = System.Drawing.Image.FromFile(logo)
                        Else
                            Me.pic_LogoMenu.Image = My.Resources.zalvilin
                        End If
                    Catch ex As Exception
                        Pub.Func.WriteLog("ini Logo", ex.Message)
                        Me.pic_LogoMenu.Image = My.Resources.zalvilin
                    End Try
            End Select
        Catch ex As Exception
            ' On any unexpected failure the logo is hidden and the panel falls back to auto-size,
            ' the same layout as when no logo file exists.
            Globals.MyBox.Show(ex.Message)
            Me.pic_LogoMenu.Visible = False
            pnl_Menu.AutoSize = True
        End Try

    End Sub

    ''' <summary>
    ''' Each control is created once at load and parented to the left panel, so it lives and is
    ''' disposed with the form.
    ''' </summary>
    Sub AddBackgroundControl()
        SplitContainer1.Panel1.Controls.Add(New RetrievingtheOldestNonRetrievedLogsonTheDortavoControl)
        SplitContainer1.Panel1.Controls.Add(New FireAlarmDetectionControl)
        SplitContainer1.Panel1.Controls.Add(New AutoSyncTerminalDateTimeControl)
        SplitContainer1.Panel1.Controls.Add(New AutoExportEntryLogControl)
        SplitContainer1.Panel1.Controls.Add(New DatabaseSizeCheckControl(True))
        SplitContainer1.Panel1.Controls.Add(New AutoRegisterUserControl)
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. For example, the first tick finds -1, stores today's day (say
    ''' 14) and posts. Later ticks on the 14th return at once, and the first tick on the 15th posts
    ''' again.
    ''' </summary>
    Sub GetDatetimeInfo(ByVal obj As Object)
        If intShownDay <> -1 AndAlso Now.Day = intShownDay Then Return
        intShownDay = Now.Day
        ' BeginInvoke moves the label update onto the UI thread without blocking the timer thread.
        Me.BeginInvoke(New EventHandler(AddressOf DisplayDatetimeInfo))
    End Sub

    Sub DisplayDatetimeInfo(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strDayOfWeek As String = ""
        ' Maps the weekday to its localized name through Pub.Lang, so the text follows the
        ' selected language rather than the system culture.
        Select Case Now.DayOfWeek
            Case DayOfWeek.Monday
                strDayOfWeek = Pub.Lang.GetString("Week_Monday")
            Case DayOfWeek.Tuesday
                strDayOfWeek = Pub.Lang.GetString("Week_Tuesday")
            Case DayOfWeek.Wednesday
                strDayOfWeek = Pub.Lang.GetString("Week_Wednesday")
            Case DayOfWeek.Thursday
                strDayOfWeek = Pub.Lang.GetString("Week_Thursday")
            Case DayOfWeek.Friday
                strDayOfWeek = Pub.Lang.GetString("Week_Friday")
            Case DayOfWeek.Saturday
                strDayOfWeek = Pub.Lang.GetString("Week_Saturday")
            Case DayOfWeek.Sunday
                strDayOfWeek = Pub.Lang.GetString("Week_Sunday")
        End Select
        ' The "d" format gives the short date of the current culture, followed by four spaces and
        ' the localized weekday.
        lbl_DatetimeInfo.Text = Now().ToString("d") & "    " & strDayOfWeek
    End Sub

End Class
