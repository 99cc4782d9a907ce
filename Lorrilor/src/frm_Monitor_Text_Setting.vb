''' <summary>
''' Lets the user edit the monitor text settings in a tabbed dialog: a maximum record count, a
''' show-at-top flag, two event selections and per-event colors. The constructor creates the two
''' selectors and the color control in code, docks each into its tab, then applies formatting and
''' localized captions. On Load, LoadData fills the controls from the MonitorText config nodes and
''' from DBStore. OK validates, writes the same keys back, saves the colors and closes; both paths
''' show exceptions in a message box.
''' </summary>
Public Class frm_Monitor_Text_Setting

    Private WithEvents EventSelector_Activated As New DortavoEventSelectorControl("")
    Private WithEvents EventSelector_Alarm As New DortavoEventSelectorControl("")
    Private WithEvents EventColorCtr As New DortavoEventColorControl

    Sub New()
        MyBase.New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        EventSelector_Activated.Dock = DockStyle.Fill
        Tab_ActivatedEvent.Controls.Add(EventSelector_Activated)

        EventSelector_Alarm.Dock = DockStyle.Fill
        Tab_AlarmEvent.Controls.Add(EventSelector_Alarm)

        EventColorCtr.Dock = DockStyle.Fill
        Tab_EventColor.Controls.Add(EventColorCtr)

        ' Formatting runs after the three controls are docked, so they are already on the form
        ' when FormatForm(Me) is called.
        Formator.FormatForm(Me)
        For Each tp As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(tp)
        Next
        SetLang()
    End Sub

    Private Sub frm_Monitor_Text_Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadData()
    End Sub
    Public Sub LoadData()
        Application.DoEvents()
        Try
            EventColorCtr.EventColor = DBStore.LoadRealtimeImageEventColor()
            txt_MaxRecordAmount.Text = Pub.Func.GetNodeValue("MonitorText/MaxRecordAmount")
            Dim logShownAtTop As String = Pub.Func.GetNodeValue("MonitorText/LogShownAtTop")
            ' Only the exact string "1" checks the box, matching the "1"/"0" that btn_OK_Click
            ' writes; an empty or other value leaves it unchecked.
            If logShownAtTop = "1" Then
                chk_ShowAtTop.Checked = True
            Else
                chk_ShowAtTop.Checked = False
            End If
            EventSelector_Activated.Value = Pub.Func.GetNodeChildrenValues("MonitorText/ActivatedEvent")
            EventSelector_Alarm.Value = Pub.Func.GetNodeChildrenValues("MonitorText/AlarmEvent")
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' A value outside 1 to 2000, such as 2500, returns before any write, leaving the
            ' dialog open and the settings unchanged.
            If Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_MaxRecordAmount, 1, 2000) = False Then
                Return
            End If
            ' Writes run in order, so if a later one throws, the earlier keys stay saved while the
            ' dialog remains open.
            Pub.Func.WriteConfig("MonitorText/MaxRecordAmount", txt_MaxRecordAmount.Text.Trim())
            Dim logShownAtTop As String = CType(IIf(chk_ShowAtTop.Checked = True, "1", "0"), String)
            Pub.Func.WriteConfig("MonitorText/LogShownAtTop", logShownAtTop)
            Pub.Func.WriteConfigChildrenValue(EventSelector_Activated.ValueCollection, "MonitorText/ActivatedEvent")
            Pub.Func.WriteConfigChildrenValue(EventSelector_Alarm.ValueCollection, "MonitorText/AlarmEvent")

            Dim eventcolor As Dictionary(Of Integer, Integer) = EventColorCtr.EventColor
            DBStore.UpdateRealtimeImageEventColor(eventcolor)

            ' Setting DialogResult tells a ShowDialog caller that the settings were saved.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")
        Tab_General.Text = Pub.Lang.GetString("Form_Monitor_Item_General")
        Tab_ActivatedEvent.Text = Pub.Lang.GetString("Form_Monitor_Item_ActivatedEvent")
        Tab_EventColor.Text = Pub.Lang.GetString("Form_Monitor_Item_EventColor")
        Tab_AlarmEvent.Text = Pub.Lang.GetString("Form_Monitor_Item_SoundAlarmEvent")

        lbl_DisplayMaxRecord.Text = Pub.Lang.GetString("Form_MonitorText_Label_DisplayMaxRecord")

        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        chk_ShowAtTop.Text = Pub.Lang.GetString("Form_MonitorImage_Label_AlwaysShowAtTop")
    End Sub
End Class
