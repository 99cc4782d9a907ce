' Edits the settings for automatically downloading the oldest not-yet-retrieved logs, kept under
' the AutoDownloadOldestNonRetrievedLogs config node. The constructor sets the localized captions,
' Load builds an AutoRunSettingControl and fills it from the config, and OK writes the control's
' values back, raises the shared refresh event and closes. Flags are stored as the strings "1" and
' "0".
Option Explicit On
Option Strict On

Imports Pub

Public Class frm_ControlCenter_AutoDownloadLogSetting

    Public Shared Event OnRefreshEvent()
    ''' <summary>
    ''' Created in LoadData and read by btn_OK_Click, so OK relies on LoadData having run first.
    ''' </summary>
    Dim ctr As AutoRunSettingControl = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Formator.FormatForm(Me)
        SetLang()
    End Sub

    Private Sub frm_ControlCenter_DownloadSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            Application.DoEvents()

            ' General life we put all general settingto a tab
            ctr = New AutoRunSettingControl
            ctr.Dock = DockStyle.Fill
            Tab_General.Controls.Add(ctr)

            Dim isenabledValue As String = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsEnabled")
            ' Only the exact string "1" enables the feature; an empty, missing or other value such
            ' as "true" leaves it disabled.
            If isenabledValue = "1" Then
                ctr.IsEnabled = True
            Else
                ctr.IsEnabled = False
            End If
            ctr.IsEnabledText = Lang.GetString("Form_DownloadLogConfigure_EnableAutoDownload")
            ctr.Interval = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/Interval")
            ' A blank stored interval falls back to 30.
            If String.IsNullOrEmpty(ctr.Interval) Then ctr.Interval = "30"
            ctr.IntervalText = Lang.GetString("Form_DownloadLogConfigure_AutoDownloadInterval")
            Dim fromSelectedTerminalValue As String = Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal")
            If fromSelectedTerminalValue = "1" Then
                ctr.IsFromSelectedTerminal = True
            Else
                ctr.IsFromSelectedTerminal = False
            End If
            ctr.TerminalIDList = Func.GetNodeChildrenValues("AutoDownloadOldestNonRetrievedLogs/TerminalList")

        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsEnabled", CStr(IIf(ctr.IsEnabled, "1", "0")))
            ' CInt accepts numeric text and rounds it, so "45.6" is saved as "46"; non-numeric
            ' text throws, the catch shows the message and the form stays open with IsEnabled
            ' already written.
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/Interval", CStr(CInt(ctr.Interval)))
            Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal", CStr(IIf(ctr.IsFromSelectedTerminal, "1", "0")))
            Func.WriteConfigChildrenValue(ctr.ValueCollection, "AutoDownloadOldestNonRetrievedLogs/TerminalList")
            ' The event is Shared, so every handler attached at class level is notified, not only
            ' those tied to this form instance.
            RaiseEvent OnRefreshEvent()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_DownloadLogConfigure_Title")
        Tab_General.Text = Lang.GetString("Form_DownloadLogConfigure_Item_General")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
    End Sub


End Class
