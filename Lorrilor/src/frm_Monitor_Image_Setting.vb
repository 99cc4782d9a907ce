' Implements a settings dialog for the image monitor that loads, edits and saves the MonitorImage
' configuration. On Load, ini fills the two display-mode combo boxes, the event colors are read
' from DBStore, and then LoadConfig reads each MonitorImage config value, using a default when a
' value is empty. On OK, the simple values are written as one MonitorImage group, followed by the
' activated and alarm event child lists and the event colors. The dialog returns OK and closes
' only if every write succeeds; otherwise it shows the error and stays open.
Imports Pub

Public Class frm_Monitor_Image_Setting
    ''' <summary>
    ''' Each selector sits on its own tab. Its Value is filled from a config node's children, and
    ''' its ValueCollection is written back to that node on OK.
    ''' </summary>
    Private WithEvents EventSelector_Alarm As New DortavoEventSelectorControl("")
    Private WithEvents EventSelector_Activated As New DortavoEventSelectorControl("")
    ''' <summary>
    ''' EventColor is a dictionary that is read from DBStore on Load and sent back to DBStore on OK.
    ''' </summary>
    Private EventColorCtr As New DortavoEventColorControl()
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' The hosted controls are docked to fill so that each one takes up its whole tab or panel.
        pnl_EventColor.Dock = DockStyle.Fill
        EventSelector_Alarm.Dock = DockStyle.Fill
        EventSelector_Activated.Dock = DockStyle.Fill
        EventColorCtr.Dock = DockStyle.Fill
        Me.Tab_AlarmEvent.Controls.Add(EventSelector_Alarm)
        Me.Tab_ActivatedEvent.Controls.Add(EventSelector_Activated)
        Me.pnl_EventColor.Controls.Add(EventColorCtr)

        Formator.FormatForm(Me)
        For Each item As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(item)
        Next

        Formator.FormatButton(Me.btn_Browse_Pic_Save_Path)

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定
        SetLang()
    End Sub

    Private Sub frm_System_Monitor_Setting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            ' ini has to run before LoadConfig. Setting SelectedIndex on an empty combo throws,
            ' and that would stop the rest of the config from loading. LoadConfig runs even if
            ' this Try fails.
            Me.ini()
            EventColorCtr.EventColor = DBStore.LoadRealtimeImageEventColor
        Catch ex As Exception

            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        LoadConfig()
    End Sub

    Sub ini()

        ' The order of the items sets the index that is stored in config: 0 is automatic, 1 is by
        ' scale and 2 is original size. Clearing first stops duplicate items if ini runs again.
        cbo_Pic_Instance.Items.Clear()
        cbo_Pic_Instance.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_Automatic"))
        cbo_Pic_Instance.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_ByScale"))
        cbo_Pic_Instance.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_OriginalSize"))

        cbo_Pic_FromFile.Items.Clear()
        cbo_Pic_FromFile.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_Automatic"))
        cbo_Pic_FromFile.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_ByScale"))
        cbo_Pic_FromFile.Items.Add(Lang.GetString("Form_MonitorImage_DisplayMode_OriginalSize"))

    End Sub

    Sub LoadConfig()

        ' Pending window messages are processed before the config reads begin.
        Application.DoEvents()

        Dim value As String

        Try

            ' An empty value falls back to 10. A non-numeric value, or a number outside the
            ' control's range, throws. The Catch below then reports it, and every setting after
            ' this one keeps its designer value.
            value = Func.GetNodeValue("MonitorImage/MaxRecord")
            If Not String.IsNullOrEmpty(value) Then
                Me.nup_Max_Record.Value = CType(value, Integer)
            Else
                Me.nup_Max_Record.Value = 10
            End If

            value = Func.GetNodeValue("MonitorImage/FromFileImageDisplayMode")
            If Not String.IsNullOrEmpty(value) Then
                ' A stored index must be 0 to 2. For example, "1" selects by scale, while "5"
                ' throws and stops the remaining loads.
                Me.cbo_Pic_FromFile.SelectedIndex = CInt(value)
            Else
                Me.cbo_Pic_FromFile.SelectedIndex = 0
            End If

            value = Func.GetNodeValue("MonitorImage/CapturedImageDisplayMode")
            If Not String.IsNullOrEmpty(value) Then
                Me.cbo_Pic_Instance.SelectedIndex = CInt(value)
            Else
                Me.cbo_Pic_Instance.SelectedIndex = 0
            End If

            txt_Pic_Root_Path.Text = Func.GetNodeValue("MonitorImage/CapturedImageRootPath")
            ' A path that is empty or only whitespace is replaced by the CapturedImage folder
            ' under the startup path.
            If String.IsNullOrEmpty(txt_Pic_Root_Path.Text.Trim()) Then
                txt_Pic_Root_Path.Text = Application.StartupPath + "\CapturedImage\"
            End If

            value = Func.GetNodeValue("MonitorImage/ImageDisplayWidth")
            ' The IsNumeric check makes a bad width fall back to 320 without throwing, unlike the
            ' max record and mode values above.
            If Not String.IsNullOrEmpty(value) AndAlso IsNumeric(value) Then
                Me.num_ImageWidth.Value = CInt(value)
            Else
                Me.num_ImageWidth.Value = 320
            End If

            value = Func.GetNodeValue("MonitorImage/ImageDisplayHeight")
            If Not String.IsNullOrEmpty(value) AndAlso IsNumeric(value) Then
                Me.num_ImageHeight.Value = CInt(value)
            Else
                Me.num_ImageHeight.Value = 320
            End If

            Me.EventSelector_Activated.Value = Func.GetNodeChildrenValues("MonitorImage/ActivatedEvent")
            Me.EventSelector_Alarm.Value = Func.GetNodeChildrenValues("MonitorImage/AlarmEvent")

            ' Only the Text monitor type selects the realtime radio button; every other type
            ' selects captured image.
            If Para.GetCapturedImageMonitorType() = Para.CapturedImageMonitorType.Text Then
                rad_MonitorRealTime.Checked = True
            Else
                rad_MonitorCapturedImage.Checked = True
            End If
        Catch ex As Exception

            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        Dim root = txt_Pic_Root_Path.Text.Trim()
        Dim items As New Dictionary(Of String, String)
        ' Decimal and integer values go into a string dictionary by implicit conversion; for
        ' example, 10D is stored as "10". If nothing is selected in a combo, SelectedIndex gives
        ' -1.
        items.Add("MaxRecord", Me.nup_Max_Record.Value)
        items.Add("FromFileImageDisplayMode", Me.cbo_Pic_FromFile.SelectedIndex)
        items.Add("CapturedImageDisplayMode", Me.cbo_Pic_Instance.SelectedIndex)

        items.Add("CapturedImageRootPath", root)
        items.Add("ImageDisplayWidth", Me.num_ImageWidth.Value)
        items.Add("ImageDisplayHeight", Me.num_ImageHeight.Value)

        ' The radio choice is stored as "0" for realtime and "1" for captured image.
        items.Add("MonitorType", IIf(Me.rad_MonitorRealTime.Checked, "0", "1"))

        Try

            ' The writes run in sequence, so if a later one fails, the earlier ones stay saved
            ' while the dialog remains open.
            Func.WriteConfig(items, "MonitorImage")

            Dim children As Dictionary(Of String, String) = Me.EventSelector_Activated.ValueCollection
            Func.WriteConfigChildrenValue(children, "MonitorImage/ActivatedEvent")
            children = Nothing

            children = Me.EventSelector_Alarm.ValueCollection
            Func.WriteConfigChildrenValue(children, "MonitorImage/AlarmEvent")

            Dim eventColor As Dictionary(Of Integer, Integer) = EventColorCtr.EventColor
            DBStore.UpdateRealtimeImageEventColor(eventColor)
        Catch ex As Exception

            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' The root path refresh is called only after the new root path has been written.
        DBStore.RefreshCapturedImageRootPath()
        Me.Close()
    End Sub

    Private Sub btn_Browse_Pic_Save_Path_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Browse_Pic_Save_Path.Click
        ' Using disposes the dialog. Cancelling it leaves the current path text unchanged.
        Using ofd As New FolderBrowserDialog
            ofd.Description = Lang.GetString("Form_MonitorImage_Label_CapturedImage_RootPath")

            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt_Pic_Root_Path.Text = ofd.SelectedPath
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Runs from the constructor, so the captions are set before Load. The combo box items are
    ''' localized separately in ini.
    ''' </summary>
    Sub SetLang()

        Me.Text = Lang.GetString("Form_Button_Configure")

        Me.Tab_General.Text = Lang.GetString("Form_Monitor_Item_General")
        Me.Tab_ActivatedEvent.Text = Lang.GetString("Form_Monitor_Item_ActivatedEvent")
        Me.Tab_EventColor.Text = Lang.GetString("Form_Monitor_Item_EventColor")
        Me.Tab_AlarmEvent.Text = Lang.GetString("Form_Monitor_Item_SoundAlarmEvent")

        lbl_DisplayMaxRecord.Text = Lang.GetString("Form_MonitorImage_Label_DisplayMaxRecord")
        lbl_CapturedImageDisplayMode.Text = Lang.GetString("Form_MonitorImage_Label_CapturedImage_DisplayMode")
        lbl_UserPhotoDisplayMode.Text = Lang.GetString("Form_MonitorImage_Label_UserPhoto_DisplayMode")
        lbl_ImageWidth.Text = Lang.GetString("Form_MonitorImage_Label_ImageWidth")
        lbl_ImageHeight.Text = Lang.GetString("Form_MonitorImage_Label_ImageHeight")

        lbl_CapturedImage_RootPath.Text = Lang.GetString("Form_MonitorImage_Label_CapturedImage_RootPath")
        lbl_CapacityTip.Text = Lang.GetString("Form_MonitorImage_Label_CapturedImage_RootPath_CapacityTip")

        grp_MonitorMode.Text = Lang.GetString("Form_MonitorImage_MonitorType")
        rad_MonitorCapturedImage.Text = Lang.GetString("Form_MonitorImage_MonitorType_CapturedImage")
        rad_MonitorRealTime.Text = Lang.GetString("Form_MonitorImage_MonitorType_RealtimeTransaction")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Lang.GetString("Form_Button_OK")

    End Sub

End Class
