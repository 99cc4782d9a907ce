' Edits the settings for automatically syncing the terminals' date and time, kept under the
' AutoSyncTerminalDateTime config node. It follows the same flow as the log-download settings
' form: the constructor localizes the captions, Load builds and fills an AutoRunSettingControl,
' and OK saves the values as strings, raises the shared refresh event and closes.
Option Explicit On
Option Strict On

Imports Pub

Public Class frm_ControlCenter_AutoSyncDateTimeSetting

    Public Shared Event OnRefreshEvent()
    Dim ctr As AutoRunSettingControl = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Formator.FormatForm(Me)
        SetLang()
    End Sub

    Private Sub frm_ControlCenter_AutoSyncDateTimeSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Public Sub LoadData()
        Try
            ' Lets pending window messages, such as painting the newly shown form, run before the
            ' control is built and filled.
            Application.DoEvents()

            ' General life we put all general settingto a tab
            ctr = New AutoRunSettingControl
            ctr.Dock = DockStyle.Fill
            Tab_General.Controls.Add(ctr)

            Dim isenabledValue As String = Func.GetNodeValue("AutoSyncTerminalDateTime/IsEnabled")
            If isenabledValue = "1" Then
                ctr.IsEnabled = True
            Else
                ctr.IsEnabled = False
            End If
            ctr.IsEnabledText = Lang.GetString("Form_AutoSyncTerminalDateTimeSetting_Label_EnableFunction")
            ctr.Interval = Func.GetNodeValue("AutoSyncTerminalDateTime/Interval")
            ' The default interval here is 60, against 30 for log downloads.
            If String.IsNullOrEmpty(ctr.Interval) Then ctr.Interval = "60"
            Dim fromSelectedTerminalValue As String = Func.GetNodeValue("AutoSyncTerminalDateTime/IsFromSelectedTerminal")
            If fromSelectedTerminalValue = "1" Then
                ctr.IsFromSelectedTerminal = True
            Else
                ctr.IsFromSelectedTerminal = False
            End If
            ' The child values of the TerminalList node become the control's terminal IDs; on save
            ' they are written back from ValueCollection rather than from TerminalIDList.
            ctr.TerminalIDList = Func.GetNodeChildrenValues("AutoSyncTerminalDateTime/TerminalList")

        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Func.WriteConfig("AutoSyncTerminalDateTime/IsEnabled", CStr(IIf(ctr.IsEnabled, "1", "0")))
            ' This is written after IsEnabled, so a non-numeric interval makes CInt throw after
            ' the enabled flag is already saved; the message box appears and the form stays open.
            Func.WriteConfig("AutoSyncTerminalDateTime/Interval", CStr(CInt(ctr.Interval)))
            Func.WriteConfig("AutoSyncTerminalDateTime/IsFromSelectedTerminal", CStr(IIf(ctr.IsFromSelectedTerminal, "1", "0")))
            Func.WriteConfigChildrenValue(ctr.ValueCollection, "AutoSyncTerminalDateTime/TerminalList")
            RaiseEvent OnRefreshEvent()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_AutoSyncTerminalDateTimeSetting_Title")
        Tab_General.Text = Lang.GetString("Form_Label_General")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
    End Sub


End Class
