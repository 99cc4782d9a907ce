''' <summary>
''' A settings dialog that loads the monitor map's display options from configuration nodes under
''' "MonitorMap/", shows them across several tabs, and writes them back when OK is clicked. The
''' constructor docks the two event selector controls into their tabs and applies formatting and
''' language text. The Load event then calls LoadData, which fills the animation combo through ini
''' before it selects any indexes. The captured-image events and the important in/out events are
''' edited in separate selector dialogs. Those dialogs write to configuration as soon as they return
''' OK, without waiting for this form's OK button.
''' </summary>
Public Class frm_Monitor_Map_Setting
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EventSelector_Activated.Dock = DockStyle.Fill
        ' The activated-event and alarm-event selectors are added to their tab pages at runtime.
        ' Fill docking makes each one resize with its tab.
        Tab_ActivatedEvent.Controls.Add(EventSelector_Activated)
        EventSelector_Alarm.Dock = DockStyle.Fill
        Tab_AlarmEvent.Controls.Add(EventSelector_Alarm)
        Formator.FormatForm(Me)
        ' Each tab page gets the common back color individually, after the form-wide formatting
        ' call.
        For Each page As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(page)
        Next
        ' Captions are set after InitializeComponent so that every control referenced in SetLang
        ' already exists.
        SetLang()
    End Sub

    Private Sub frm_Monitor_Map_Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadData()
    End Sub

    ''' <summary>
    ''' Items are cleared first so that a repeated load does not duplicate them. The order matters
    ''' because the selected index is what gets stored as DoorIconAnimationType: 0 is blink, 1 is
    ''' big-and-small and 2 is change-color.
    ''' </summary>
    Sub ini()
        cbo_AnimationType.Items.Clear()
        cbo_AnimationType.Items.Add(Pub.Lang.GetString("Form_MonitorMap_Animation_Blink"))
        cbo_AnimationType.Items.Add(Pub.Lang.GetString("Form_MonitorMap_Animation_BigAndSmall"))
        cbo_AnimationType.Items.Add(Pub.Lang.GetString("Form_MonitorMap_Animation_ChangeColor"))
    End Sub

    Sub LoadData()
        ' Lets pending window messages be processed before the configuration reads begin.
        Application.DoEvents()
        Try
            ' ini must run before cbo_AnimationType.SelectedIndex is set below. On an empty combo,
            ' setting index 1 or 2 would throw.
            ini()
            txt_AnimationTime.Text = Pub.Func.GetNodeValue("MonitorMap/DoorIconAnimationTime")
            Dim strTemp As String
            strTemp = Pub.Func.GetNodeValue("MonitorMap/DoorIconSizeMode")
            ' A missing size mode defaults to index 1. A non-numeric stored value makes CInt
            ' throw, which jumps to the Catch and leaves the remaining fields unloaded.
            If Not String.IsNullOrEmpty(strTemp) Then
                cbo_DoorIconSizeMode.SelectedIndex = CInt(strTemp)
            Else
                cbo_DoorIconSizeMode.SelectedIndex = 1
            End If
            Dim AnimationType As String = Pub.Func.GetNodeValue("MonitorMap/DoorIconAnimationType")
            ' Only "1" and "2" are recognised. Any other value, including an empty one, falls back
            ' to index 0, the blink animation.
            If AnimationType = "2" Then
                cbo_AnimationType.SelectedIndex = 2
            ElseIf AnimationType = "1" Then
                cbo_AnimationType.SelectedIndex = 1
            Else
                cbo_AnimationType.SelectedIndex = 0
            End If

            Dim ShowCapturedImageMode As String
            ShowCapturedImageMode = Pub.Func.GetNodeValue("MonitorMap/ShowCapturedImageMode")
            ' Uses the same mapping that btn_OK_Click writes: "2" means show all, "1" means
            ' specified events only, anything else means none.
            If ShowCapturedImageMode = "2" Then
                rad_ShowImageAll.Checked = True
            ElseIf ShowCapturedImageMode = "1" Then
                rad_ShowImageSpecified.Checked = True
            Else
                rad_ShowImageNone.Checked = True
            End If

            strTemp = Pub.Func.GetNodeValue("MonitorMap/CapturedImageSize")
            ' Both cases match an empty string, so an unset size selects index 1. Any other value
            ' is converted with CInt and used as the index directly.
            Select Case strTemp
                Case "", String.Empty
                    cbo_Size_CapturedImage.SelectedIndex = 1
                Case Else
                    cbo_Size_CapturedImage.SelectedIndex = CInt(strTemp)
            End Select

            strTemp = Pub.Func.GetNodeValue("MonitorMap/CapturedImageAmount")
            Select Case strTemp
                Case "", String.Empty
                    ' An unset amount defaults to 30. A stored number outside the NumericUpDown's
                    ' Minimum/Maximum raises ArgumentOutOfRangeException, which is handled by the
                    ' Catch below.
                    nup_MaxAmount_CapturedImage.Value = 30
                Case Else
                    nup_MaxAmount_CapturedImage.Value = CInt(strTemp)
            End Select

            ' Only the exact value "1" checks the box; an empty or any other value leaves it
            ' unchecked.
            chk_ShowInOutDetail.Checked = IIf(Pub.Func.GetNodeValue("MonitorMap/ShowInOutDetail") = "1", True, False)
            EventSelector_Activated.Value = Pub.Func.GetNodeChildrenValues("MonitorMap/ActivatedEvent")
            EventSelector_Alarm.Value = Pub.Func.GetNodeChildrenValues("MonitorMap/AlarmEvent")
        Catch ex As Exception
            ' A failure at any step stops the load there. Fields loaded before it keep their
            ' values, and later fields keep their designer defaults.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            ' The animation time must be a number from 1 to 20000 before anything is written. If
            ' validation fails, the method returns without saving any setting.
            If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_AnimationTime, 1, 20000) Then Return
            ' Combo selections are stored as their indexes, which LoadData feeds back into
            ' SelectedIndex.
            Pub.Func.WriteConfig("MonitorMap/DoorIconSizeMode", cbo_DoorIconSizeMode.SelectedIndex)
            Pub.Func.WriteConfig("MonitorMap/ShowInOutDetail", IIf(chk_ShowInOutDetail.Checked, "1", "0"))
            Pub.Func.WriteConfig("MonitorMap/DoorIconAnimationType", cbo_AnimationType.SelectedIndex)
            Pub.Func.WriteConfig("MonitorMap/DoorIconAnimationTime", txt_AnimationTime.Text.Trim)
            ' The radio buttons are written as "2", "1" or "0", matching the mapping that LoadData
            ' reads.
            If rad_ShowImageAll.Checked Then
                Pub.Func.WriteConfig("MonitorMap/ShowCapturedImageMode", "2")
            ElseIf rad_ShowImageSpecified.Checked Then
                Pub.Func.WriteConfig("MonitorMap/ShowCapturedImageMode", "1")
            Else
                Pub.Func.WriteConfig("MonitorMap/ShowCapturedImageMode", "0")
            End If
            Pub.Func.WriteConfig("MonitorMap/CapturedImageSize", CStr(cbo_Size_CapturedImage.SelectedIndex))
            Pub.Func.WriteConfig("MonitorMap/CapturedImageAmount", CStr(nup_MaxAmount_CapturedImage.Value))
            ' Each selector's dictionary is written as child values under its own node.
            ' GetNodeChildrenValues reads these back on the next load.
            Dim ValueCollection As Generic.Dictionary(Of String, String) = EventSelector_Activated.ValueCollection
            Pub.Func.WriteConfigChildrenValue(ValueCollection, "MonitorMap/ActivatedEvent")
            ValueCollection = Nothing
            ValueCollection = EventSelector_Alarm.ValueCollection
            Pub.Func.WriteConfigChildrenValue(ValueCollection, "MonitorMap/AlarmEvent")
            ' DialogResult is set to OK before Close, so the code that opened this form can tell
            ' the settings were saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons. The size-and-amount group is disabled only when
    ''' "none" is chosen, and the event button is enabled only for "specified events".
    ''' </summary>
    Private Sub rad_ShowImageNone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_ShowImageAll.CheckedChanged, rad_ShowImageSpecified.CheckedChanged, rad_ShowImageNone.CheckedChanged
        grp_Size_CapturedImage.Enabled = Not rad_ShowImageNone.Checked
        btn_SelectEvent_Image.Enabled = rad_ShowImageSpecified.Checked
    End Sub

    Private Sub btn_SelectEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectEvent_Image.Click
        Try
            ' The Using block disposes the selector dialog. It starts from the events currently
            ' saved in configuration and writes the new choice immediately when OK is clicked
            ' there.
            Using f As New frm_DortavoEventSelector
                f.Size = Me.Size
                f.Text = btn_SelectEvent_Image.Text
                f.Value = Pub.Func.GetNodeChildrenValues("MonitorMap/CapturedImageEvent")
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Pub.Func.WriteConfigChildrenValue(f.ValueCollection, "MonitorMap/CapturedImageEvent")
                End If
            End Using
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chk_ShowInOutDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ShowInOutDetail.CheckedChanged
        ' The special-event group, with its button for choosing important in/out events, is usable
        ' only while the entry-detail popup is turned on.
        grp_SpecialEvent.Enabled = chk_ShowInOutDetail.Checked
    End Sub

    Private Sub btn_SelectEvent_InOutInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectEvent_InOutInfo.Click
        Try
            Using f As New frm_DortavoEventSelector
                f.Size = Me.Size
                ' The title comes from btn_SelectEvent_Image. SetLang gives both select buttons
                ' the same language string, so the caption matches this button.
                f.Text = btn_SelectEvent_Image.Text
                f.Value = Pub.Func.GetNodeChildrenValues("MonitorMap/ImportantInOutEvent")
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Pub.Func.WriteConfigChildrenValue(f.ValueCollection, "MonitorMap/ImportantInOutEvent")
                End If
            End Using
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor. Every caption is looked up by key in Pub.Lang, so changing the
    ''' language strings needs no code change here.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")

        Me.Tab_General.Text = Pub.Lang.GetString("Form_Monitor_Item_General")
        Me.Tab_ActivatedEvent.Text = Pub.Lang.GetString("Form_Monitor_Item_ActivatedEvent")
        Me.Tab_CapturedImage.Text = Pub.Lang.GetString("Form_MonitorImage_CapturedImage")
        Me.Tab_AlarmEvent.Text = Pub.Lang.GetString("Form_Monitor_Item_SoundAlarmEvent")
        Me.lbl_SizeOfDoorIcon.Text = Pub.Lang.GetString("Form_MonitorMap_Label_SizeOfDoorIcon")
        Me.lbl_AnimationOfDoorIcon.Text = Pub.Lang.GetString("Form_MonitorMap_Label_AnimationOfDoorIcon")
        Me.lbl_AnimationTime.Text = Pub.Lang.GetString("Form_MonitorMap_Label_AnimationTime")
        Me.chk_ShowInOutDetail.Text = Pub.Lang.GetString("Form_MonitorMap_Label_PopEntryDetail")
        Me.grp_SpecialEvent.Text = Pub.Lang.GetString("Form_MonitorMap_SpecialEvent")
        Me.lbl_SpecialEvent_Des.Text = Pub.Lang.GetString("Form_MonitorMap_SpecialEvent_Label_ManualClose")
        Me.btn_SelectEvent_InOutInfo.Text = Pub.Lang.GetString("Form_MonitorMap_Button_SelectEvent")
        Me.grp_ShowImage.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_Item_DisplayOrNot")
        Me.rad_ShowImageNone.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_DisplayNone")
        Me.rad_ShowImageAll.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_DisplayAll")
        Me.rad_ShowImageSpecified.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_DisplaySpecifiedEvent")
        Me.btn_SelectEvent_Image.Text = Pub.Lang.GetString("Form_MonitorMap_Button_SelectEvent")
        Me.grp_Size_CapturedImage.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_Item_SizeAndAmount")
        Me.lbl_ImageSize.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_ImageSize")
        Me.lbl_MaxAmount.Text = Pub.Lang.GetString("Form_MonitorMap_CapturedImage_MaxAmount")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub
End Class
