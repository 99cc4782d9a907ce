<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Map_Setting
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_General = New System.Windows.Forms.TabPage()
        Me.grp_SpecialEvent = New System.Windows.Forms.GroupBox()
        Me.lbl_SpecialEvent_Des = New System.Windows.Forms.Label()
        Me.btn_SelectEvent_InOutInfo = New System.Windows.Forms.Button()
        Me.txt_AnimationTime = New System.Windows.Forms.TextBox()
        Me.lbl_AnimationTime = New System.Windows.Forms.Label()
        Me.chk_ShowInOutDetail = New System.Windows.Forms.CheckBox()
        Me.cbo_AnimationType = New System.Windows.Forms.ComboBox()
        Me.lbl_AnimationOfDoorIcon = New System.Windows.Forms.Label()
        Me.cbo_DoorIconSizeMode = New System.Windows.Forms.ComboBox()
        Me.lbl_SizeOfDoorIcon = New System.Windows.Forms.Label()
        Me.Tab_ActivatedEvent = New System.Windows.Forms.TabPage()
        Me.Tab_CapturedImage = New System.Windows.Forms.TabPage()
        Me.grp_Size_CapturedImage = New System.Windows.Forms.GroupBox()
        Me.nup_MaxAmount_CapturedImage = New System.Windows.Forms.NumericUpDown()
        Me.lbl_MaxAmount = New System.Windows.Forms.Label()
        Me.cbo_Size_CapturedImage = New System.Windows.Forms.ComboBox()
        Me.lbl_ImageSize = New System.Windows.Forms.Label()
        Me.grp_ShowImage = New System.Windows.Forms.GroupBox()
        Me.btn_SelectEvent_Image = New System.Windows.Forms.Button()
        Me.rad_ShowImageAll = New System.Windows.Forms.RadioButton()
        Me.rad_ShowImageSpecified = New System.Windows.Forms.RadioButton()
        Me.rad_ShowImageNone = New System.Windows.Forms.RadioButton()
        Me.Tab_AlarmEvent = New System.Windows.Forms.TabPage()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.grp_SpecialEvent.SuspendLayout()
        Me.Tab_CapturedImage.SuspendLayout()
        Me.grp_Size_CapturedImage.SuspendLayout()
        CType(Me.nup_MaxAmount_CapturedImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_ShowImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_ActivatedEvent)
        Me.TabControl1.Controls.Add(Me.Tab_CapturedImage)
        Me.TabControl1.Controls.Add(Me.Tab_AlarmEvent)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(465, 296)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.grp_SpecialEvent)
        Me.Tab_General.Controls.Add(Me.txt_AnimationTime)
        Me.Tab_General.Controls.Add(Me.lbl_AnimationTime)
        Me.Tab_General.Controls.Add(Me.chk_ShowInOutDetail)
        Me.Tab_General.Controls.Add(Me.cbo_AnimationType)
        Me.Tab_General.Controls.Add(Me.lbl_AnimationOfDoorIcon)
        Me.Tab_General.Controls.Add(Me.cbo_DoorIconSizeMode)
        Me.Tab_General.Controls.Add(Me.lbl_SizeOfDoorIcon)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(457, 271)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'grp_SpecialEvent
        '
        Me.grp_SpecialEvent.Controls.Add(Me.lbl_SpecialEvent_Des)
        Me.grp_SpecialEvent.Controls.Add(Me.btn_SelectEvent_InOutInfo)
        Me.grp_SpecialEvent.Location = New System.Drawing.Point(20, 169)
        Me.grp_SpecialEvent.Name = "grp_SpecialEvent"
        Me.grp_SpecialEvent.Size = New System.Drawing.Size(416, 87)
        Me.grp_SpecialEvent.TabIndex = 11
        Me.grp_SpecialEvent.TabStop = False
        Me.grp_SpecialEvent.Text = "特别事件"
        '
        'lbl_SpecialEvent_Des
        '
        Me.lbl_SpecialEvent_Des.AutoSize = True
        Me.lbl_SpecialEvent_Des.Location = New System.Drawing.Point(28, 27)
        Me.lbl_SpecialEvent_Des.Name = "lbl_SpecialEvent_Des"
        Me.lbl_SpecialEvent_Des.Size = New System.Drawing.Size(257, 12)
        Me.lbl_SpecialEvent_Des.TabIndex = 6
        Me.lbl_SpecialEvent_Des.Text = "以下事件发生时信息窗口需手动关闭(双击关闭)"
        '
        'btn_SelectEvent_InOutInfo
        '
        Me.btn_SelectEvent_InOutInfo.Location = New System.Drawing.Point(30, 47)
        Me.btn_SelectEvent_InOutInfo.Name = "btn_SelectEvent_InOutInfo"
        Me.btn_SelectEvent_InOutInfo.Size = New System.Drawing.Size(98, 23)
        Me.btn_SelectEvent_InOutInfo.TabIndex = 0
        Me.btn_SelectEvent_InOutInfo.Text = "选择事件"
        Me.btn_SelectEvent_InOutInfo.UseVisualStyleBackColor = True
        '
        'txt_AnimationTime
        '
        Me.txt_AnimationTime.Location = New System.Drawing.Point(153, 85)
        Me.txt_AnimationTime.Name = "txt_AnimationTime"
        Me.txt_AnimationTime.Size = New System.Drawing.Size(121, 21)
        Me.txt_AnimationTime.TabIndex = 2
        '
        'lbl_AnimationTime
        '
        Me.lbl_AnimationTime.Location = New System.Drawing.Point(6, 89)
        Me.lbl_AnimationTime.Name = "lbl_AnimationTime"
        Me.lbl_AnimationTime.Size = New System.Drawing.Size(140, 12)
        Me.lbl_AnimationTime.TabIndex = 4
        Me.lbl_AnimationTime.Text = "Animation Time(/s)"
        Me.lbl_AnimationTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_ShowInOutDetail
        '
        Me.chk_ShowInOutDetail.AutoSize = True
        Me.chk_ShowInOutDetail.Location = New System.Drawing.Point(20, 143)
        Me.chk_ShowInOutDetail.Name = "chk_ShowInOutDetail"
        Me.chk_ShowInOutDetail.Size = New System.Drawing.Size(216, 16)
        Me.chk_ShowInOutDetail.TabIndex = 3
        Me.chk_ShowInOutDetail.Text = "Pop Detail When Door OpenOrClose"
        Me.chk_ShowInOutDetail.UseVisualStyleBackColor = True
        '
        'cbo_AnimationType
        '
        Me.cbo_AnimationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AnimationType.FormattingEnabled = True
        Me.cbo_AnimationType.Items.AddRange(New Object() {"闪烁", "变大变小", "颜色变亮"})
        Me.cbo_AnimationType.Location = New System.Drawing.Point(153, 54)
        Me.cbo_AnimationType.Name = "cbo_AnimationType"
        Me.cbo_AnimationType.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AnimationType.TabIndex = 1
        '
        'lbl_AnimationOfDoorIcon
        '
        Me.lbl_AnimationOfDoorIcon.Location = New System.Drawing.Point(8, 57)
        Me.lbl_AnimationOfDoorIcon.Name = "lbl_AnimationOfDoorIcon"
        Me.lbl_AnimationOfDoorIcon.Size = New System.Drawing.Size(140, 12)
        Me.lbl_AnimationOfDoorIcon.TabIndex = 0
        Me.lbl_AnimationOfDoorIcon.Text = "Animation"
        Me.lbl_AnimationOfDoorIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_DoorIconSizeMode
        '
        Me.cbo_DoorIconSizeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorIconSizeMode.FormattingEnabled = True
        Me.cbo_DoorIconSizeMode.Items.AddRange(New Object() {"16 x 16", "24 x 24", "36 x 36", "48 x 48"})
        Me.cbo_DoorIconSizeMode.Location = New System.Drawing.Point(153, 24)
        Me.cbo_DoorIconSizeMode.Name = "cbo_DoorIconSizeMode"
        Me.cbo_DoorIconSizeMode.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DoorIconSizeMode.TabIndex = 0
        '
        'lbl_SizeOfDoorIcon
        '
        Me.lbl_SizeOfDoorIcon.Location = New System.Drawing.Point(8, 27)
        Me.lbl_SizeOfDoorIcon.Name = "lbl_SizeOfDoorIcon"
        Me.lbl_SizeOfDoorIcon.Size = New System.Drawing.Size(140, 12)
        Me.lbl_SizeOfDoorIcon.TabIndex = 0
        Me.lbl_SizeOfDoorIcon.Text = "SizeOfDoorIcon"
        Me.lbl_SizeOfDoorIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_ActivatedEvent
        '
        Me.Tab_ActivatedEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_ActivatedEvent.Name = "Tab_ActivatedEvent"
        Me.Tab_ActivatedEvent.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_ActivatedEvent.Size = New System.Drawing.Size(457, 271)
        Me.Tab_ActivatedEvent.TabIndex = 1
        Me.Tab_ActivatedEvent.Text = "ActivatedEvent"
        Me.Tab_ActivatedEvent.UseVisualStyleBackColor = True
        '
        'Tab_CapturedImage
        '
        Me.Tab_CapturedImage.Controls.Add(Me.grp_Size_CapturedImage)
        Me.Tab_CapturedImage.Controls.Add(Me.grp_ShowImage)
        Me.Tab_CapturedImage.Location = New System.Drawing.Point(4, 21)
        Me.Tab_CapturedImage.Name = "Tab_CapturedImage"
        Me.Tab_CapturedImage.Size = New System.Drawing.Size(457, 271)
        Me.Tab_CapturedImage.TabIndex = 2
        Me.Tab_CapturedImage.Text = "CapturedImage"
        Me.Tab_CapturedImage.UseVisualStyleBackColor = True
        '
        'grp_Size_CapturedImage
        '
        Me.grp_Size_CapturedImage.Controls.Add(Me.nup_MaxAmount_CapturedImage)
        Me.grp_Size_CapturedImage.Controls.Add(Me.lbl_MaxAmount)
        Me.grp_Size_CapturedImage.Controls.Add(Me.cbo_Size_CapturedImage)
        Me.grp_Size_CapturedImage.Controls.Add(Me.lbl_ImageSize)
        Me.grp_Size_CapturedImage.Location = New System.Drawing.Point(23, 109)
        Me.grp_Size_CapturedImage.Name = "grp_Size_CapturedImage"
        Me.grp_Size_CapturedImage.Size = New System.Drawing.Size(408, 81)
        Me.grp_Size_CapturedImage.TabIndex = 6
        Me.grp_Size_CapturedImage.TabStop = False
        Me.grp_Size_CapturedImage.Text = "Size and Number"
        '
        'nup_MaxAmount_CapturedImage
        '
        Me.nup_MaxAmount_CapturedImage.Location = New System.Drawing.Point(108, 47)
        Me.nup_MaxAmount_CapturedImage.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nup_MaxAmount_CapturedImage.Name = "nup_MaxAmount_CapturedImage"
        Me.nup_MaxAmount_CapturedImage.Size = New System.Drawing.Size(104, 21)
        Me.nup_MaxAmount_CapturedImage.TabIndex = 3
        Me.nup_MaxAmount_CapturedImage.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lbl_MaxAmount
        '
        Me.lbl_MaxAmount.Location = New System.Drawing.Point(4, 51)
        Me.lbl_MaxAmount.Name = "lbl_MaxAmount"
        Me.lbl_MaxAmount.Size = New System.Drawing.Size(100, 12)
        Me.lbl_MaxAmount.TabIndex = 2
        Me.lbl_MaxAmount.Text = "MaxNumber"
        Me.lbl_MaxAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Size_CapturedImage
        '
        Me.cbo_Size_CapturedImage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Size_CapturedImage.FormattingEnabled = True
        Me.cbo_Size_CapturedImage.Items.AddRange(New Object() {"240 x 240", "320 x 320", "480 x 480", "640 x 640"})
        Me.cbo_Size_CapturedImage.Location = New System.Drawing.Point(108, 21)
        Me.cbo_Size_CapturedImage.Name = "cbo_Size_CapturedImage"
        Me.cbo_Size_CapturedImage.Size = New System.Drawing.Size(105, 20)
        Me.cbo_Size_CapturedImage.TabIndex = 1
        '
        'lbl_ImageSize
        '
        Me.lbl_ImageSize.Location = New System.Drawing.Point(4, 25)
        Me.lbl_ImageSize.Name = "lbl_ImageSize"
        Me.lbl_ImageSize.Size = New System.Drawing.Size(100, 12)
        Me.lbl_ImageSize.TabIndex = 0
        Me.lbl_ImageSize.Text = "SizeOfImage"
        Me.lbl_ImageSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_ShowImage
        '
        Me.grp_ShowImage.Controls.Add(Me.btn_SelectEvent_Image)
        Me.grp_ShowImage.Controls.Add(Me.rad_ShowImageAll)
        Me.grp_ShowImage.Controls.Add(Me.rad_ShowImageSpecified)
        Me.grp_ShowImage.Controls.Add(Me.rad_ShowImageNone)
        Me.grp_ShowImage.Location = New System.Drawing.Point(23, 13)
        Me.grp_ShowImage.Name = "grp_ShowImage"
        Me.grp_ShowImage.Size = New System.Drawing.Size(408, 90)
        Me.grp_ShowImage.TabIndex = 4
        Me.grp_ShowImage.TabStop = False
        Me.grp_ShowImage.Text = "Display or Not"
        '
        'btn_SelectEvent_Image
        '
        Me.btn_SelectEvent_Image.Location = New System.Drawing.Point(293, 38)
        Me.btn_SelectEvent_Image.Name = "btn_SelectEvent_Image"
        Me.btn_SelectEvent_Image.Size = New System.Drawing.Size(98, 23)
        Me.btn_SelectEvent_Image.TabIndex = 7
        Me.btn_SelectEvent_Image.Text = "Select Event"
        Me.btn_SelectEvent_Image.UseVisualStyleBackColor = True
        '
        'rad_ShowImageAll
        '
        Me.rad_ShowImageAll.AutoSize = True
        Me.rad_ShowImageAll.Location = New System.Drawing.Point(17, 64)
        Me.rad_ShowImageAll.Name = "rad_ShowImageAll"
        Me.rad_ShowImageAll.Size = New System.Drawing.Size(83, 16)
        Me.rad_ShowImageAll.TabIndex = 2
        Me.rad_ShowImageAll.TabStop = True
        Me.rad_ShowImageAll.Text = "DisplayAll"
        Me.rad_ShowImageAll.UseVisualStyleBackColor = True
        '
        'rad_ShowImageSpecified
        '
        Me.rad_ShowImageSpecified.AutoSize = True
        Me.rad_ShowImageSpecified.Location = New System.Drawing.Point(17, 41)
        Me.rad_ShowImageSpecified.Name = "rad_ShowImageSpecified"
        Me.rad_ShowImageSpecified.Size = New System.Drawing.Size(137, 16)
        Me.rad_ShowImageSpecified.TabIndex = 1
        Me.rad_ShowImageSpecified.TabStop = True
        Me.rad_ShowImageSpecified.Text = "DisplayCertainEvent"
        Me.rad_ShowImageSpecified.UseVisualStyleBackColor = True
        '
        'rad_ShowImageNone
        '
        Me.rad_ShowImageNone.AutoSize = True
        Me.rad_ShowImageNone.Location = New System.Drawing.Point(16, 19)
        Me.rad_ShowImageNone.Name = "rad_ShowImageNone"
        Me.rad_ShowImageNone.Size = New System.Drawing.Size(53, 16)
        Me.rad_ShowImageNone.TabIndex = 0
        Me.rad_ShowImageNone.TabStop = True
        Me.rad_ShowImageNone.Text = "Don't"
        Me.rad_ShowImageNone.UseVisualStyleBackColor = True
        '
        'Tab_AlarmEvent
        '
        Me.Tab_AlarmEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_AlarmEvent.Name = "Tab_AlarmEvent"
        Me.Tab_AlarmEvent.Size = New System.Drawing.Size(457, 271)
        Me.Tab_AlarmEvent.TabIndex = 3
        Me.Tab_AlarmEvent.Text = "SoundAlarmEvent"
        Me.Tab_AlarmEvent.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(321, 314)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(402, 314)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Map_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 344)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Map_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.grp_SpecialEvent.ResumeLayout(False)
        Me.grp_SpecialEvent.PerformLayout()
        Me.Tab_CapturedImage.ResumeLayout(False)
        Me.grp_Size_CapturedImage.ResumeLayout(False)
        CType(Me.nup_MaxAmount_CapturedImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_ShowImage.ResumeLayout(False)
        Me.grp_ShowImage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_ActivatedEvent As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_SizeOfDoorIcon As System.Windows.Forms.Label
    Friend WithEvents cbo_DoorIconSizeMode As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ShowInOutDetail As System.Windows.Forms.CheckBox
    Friend WithEvents grp_ShowImage As System.Windows.Forms.GroupBox
    Friend WithEvents rad_ShowImageAll As System.Windows.Forms.RadioButton
    Friend WithEvents rad_ShowImageSpecified As System.Windows.Forms.RadioButton
    Friend WithEvents rad_ShowImageNone As System.Windows.Forms.RadioButton
    Friend WithEvents Tab_CapturedImage As System.Windows.Forms.TabPage
    Friend WithEvents grp_Size_CapturedImage As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_Size_CapturedImage As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ImageSize As System.Windows.Forms.Label
    Friend WithEvents nup_MaxAmount_CapturedImage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_MaxAmount As System.Windows.Forms.Label
    Friend WithEvents Tab_AlarmEvent As System.Windows.Forms.TabPage
    Friend WithEvents btn_SelectEvent_Image As System.Windows.Forms.Button
    Friend WithEvents cbo_AnimationType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_AnimationOfDoorIcon As System.Windows.Forms.Label
    Friend WithEvents txt_AnimationTime As System.Windows.Forms.TextBox
    Friend WithEvents lbl_AnimationTime As System.Windows.Forms.Label
    Friend WithEvents lbl_SpecialEvent_Des As System.Windows.Forms.Label
    Friend WithEvents btn_SelectEvent_InOutInfo As System.Windows.Forms.Button
    Friend WithEvents grp_SpecialEvent As System.Windows.Forms.GroupBox
    Private WithEvents EventSelector_Alarm As DortavoEventSelectorControl = New DortavoEventSelectorControl("")
    Private WithEvents EventSelector_Activated As DortavoEventSelectorControl = New DortavoEventSelectorControl("")
End Class
