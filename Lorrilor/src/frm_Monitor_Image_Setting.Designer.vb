<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Image_Setting
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_DisplayMaxRecord = New System.Windows.Forms.Label
        Me.lbl_CapturedImageDisplayMode = New System.Windows.Forms.Label
        Me.lbl_UserPhotoDisplayMode = New System.Windows.Forms.Label
        Me.nup_Max_Record = New System.Windows.Forms.NumericUpDown
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_General = New System.Windows.Forms.TabPage
        Me.grp_MonitorMode = New System.Windows.Forms.GroupBox
        Me.rad_MonitorRealTime = New System.Windows.Forms.RadioButton
        Me.rad_MonitorCapturedImage = New System.Windows.Forms.RadioButton
        Me.num_ImageHeight = New System.Windows.Forms.NumericUpDown
        Me.num_ImageWidth = New System.Windows.Forms.NumericUpDown
        Me.lbl_ImageHeight = New System.Windows.Forms.Label
        Me.lbl_ImageWidth = New System.Windows.Forms.Label
        Me.btn_Browse_Pic_Save_Path = New System.Windows.Forms.Button
        Me.txt_Pic_Root_Path = New System.Windows.Forms.TextBox
        Me.cbo_Pic_FromFile = New System.Windows.Forms.ComboBox
        Me.cbo_Pic_Instance = New System.Windows.Forms.ComboBox
        Me.lbl_CapacityTip = New System.Windows.Forms.Label
        Me.lbl_CapturedImage_RootPath = New System.Windows.Forms.Label
        Me.Tab_ActivatedEvent = New System.Windows.Forms.TabPage
        Me.Tab_EventColor = New System.Windows.Forms.TabPage
        Me.pnl_EventColor = New System.Windows.Forms.Panel
        Me.Tab_AlarmEvent = New System.Windows.Forms.TabPage
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        CType(Me.nup_Max_Record, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.grp_MonitorMode.SuspendLayout()
        CType(Me.num_ImageHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_ImageWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_EventColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_DisplayMaxRecord
        '
        Me.lbl_DisplayMaxRecord.Location = New System.Drawing.Point(-5, 24)
        Me.lbl_DisplayMaxRecord.Name = "lbl_DisplayMaxRecord"
        Me.lbl_DisplayMaxRecord.Size = New System.Drawing.Size(150, 12)
        Me.lbl_DisplayMaxRecord.TabIndex = 0
        Me.lbl_DisplayMaxRecord.Text = "Display Max Record"
        Me.lbl_DisplayMaxRecord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CapturedImageDisplayMode
        '
        Me.lbl_CapturedImageDisplayMode.Location = New System.Drawing.Point(-5, 74)
        Me.lbl_CapturedImageDisplayMode.Name = "lbl_CapturedImageDisplayMode"
        Me.lbl_CapturedImageDisplayMode.Size = New System.Drawing.Size(150, 12)
        Me.lbl_CapturedImageDisplayMode.TabIndex = 0
        Me.lbl_CapturedImageDisplayMode.Text = "Captured Image Display Mode"
        Me.lbl_CapturedImageDisplayMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_UserPhotoDisplayMode
        '
        Me.lbl_UserPhotoDisplayMode.Location = New System.Drawing.Point(-5, 101)
        Me.lbl_UserPhotoDisplayMode.Name = "lbl_UserPhotoDisplayMode"
        Me.lbl_UserPhotoDisplayMode.Size = New System.Drawing.Size(150, 12)
        Me.lbl_UserPhotoDisplayMode.TabIndex = 0
        Me.lbl_UserPhotoDisplayMode.Text = "UserPhoto DisplayMode"
        Me.lbl_UserPhotoDisplayMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nup_Max_Record
        '
        Me.nup_Max_Record.Location = New System.Drawing.Point(148, 20)
        Me.nup_Max_Record.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_Max_Record.Name = "nup_Max_Record"
        Me.nup_Max_Record.Size = New System.Drawing.Size(121, 21)
        Me.nup_Max_Record.TabIndex = 1
        Me.nup_Max_Record.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_ActivatedEvent)
        Me.TabControl1.Controls.Add(Me.Tab_EventColor)
        Me.TabControl1.Controls.Add(Me.Tab_AlarmEvent)
        Me.TabControl1.Location = New System.Drawing.Point(13, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(489, 302)
        Me.TabControl1.TabIndex = 2
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.grp_MonitorMode)
        Me.Tab_General.Controls.Add(Me.num_ImageHeight)
        Me.Tab_General.Controls.Add(Me.num_ImageWidth)
        Me.Tab_General.Controls.Add(Me.lbl_ImageHeight)
        Me.Tab_General.Controls.Add(Me.lbl_ImageWidth)
        Me.Tab_General.Controls.Add(Me.btn_Browse_Pic_Save_Path)
        Me.Tab_General.Controls.Add(Me.txt_Pic_Root_Path)
        Me.Tab_General.Controls.Add(Me.cbo_Pic_FromFile)
        Me.Tab_General.Controls.Add(Me.cbo_Pic_Instance)
        Me.Tab_General.Controls.Add(Me.nup_Max_Record)
        Me.Tab_General.Controls.Add(Me.lbl_CapacityTip)
        Me.Tab_General.Controls.Add(Me.lbl_CapturedImage_RootPath)
        Me.Tab_General.Controls.Add(Me.lbl_UserPhotoDisplayMode)
        Me.Tab_General.Controls.Add(Me.lbl_DisplayMaxRecord)
        Me.Tab_General.Controls.Add(Me.lbl_CapturedImageDisplayMode)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(481, 277)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'grp_MonitorMode
        '
        Me.grp_MonitorMode.Controls.Add(Me.rad_MonitorRealTime)
        Me.grp_MonitorMode.Controls.Add(Me.rad_MonitorCapturedImage)
        Me.grp_MonitorMode.Location = New System.Drawing.Point(294, 20)
        Me.grp_MonitorMode.Name = "grp_MonitorMode"
        Me.grp_MonitorMode.Size = New System.Drawing.Size(177, 151)
        Me.grp_MonitorMode.TabIndex = 9
        Me.grp_MonitorMode.TabStop = False
        Me.grp_MonitorMode.Text = "Monitor Mode"
        '
        'rad_MonitorRealTime
        '
        Me.rad_MonitorRealTime.Location = New System.Drawing.Point(22, 82)
        Me.rad_MonitorRealTime.Name = "rad_MonitorRealTime"
        Me.rad_MonitorRealTime.Size = New System.Drawing.Size(141, 64)
        Me.rad_MonitorRealTime.TabIndex = 0
        Me.rad_MonitorRealTime.TabStop = True
        Me.rad_MonitorRealTime.Text = "Monitor Realtime Text"
        Me.rad_MonitorRealTime.UseVisualStyleBackColor = True
        '
        'rad_MonitorCapturedImage
        '
        Me.rad_MonitorCapturedImage.Location = New System.Drawing.Point(22, 12)
        Me.rad_MonitorCapturedImage.Name = "rad_MonitorCapturedImage"
        Me.rad_MonitorCapturedImage.Size = New System.Drawing.Size(141, 72)
        Me.rad_MonitorCapturedImage.TabIndex = 0
        Me.rad_MonitorCapturedImage.TabStop = True
        Me.rad_MonitorCapturedImage.Text = "Monitor Captured Image"
        Me.rad_MonitorCapturedImage.UseVisualStyleBackColor = True
        '
        'num_ImageHeight
        '
        Me.num_ImageHeight.Location = New System.Drawing.Point(148, 150)
        Me.num_ImageHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_ImageHeight.Minimum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.num_ImageHeight.Name = "num_ImageHeight"
        Me.num_ImageHeight.Size = New System.Drawing.Size(120, 21)
        Me.num_ImageHeight.TabIndex = 7
        Me.num_ImageHeight.Value = New Decimal(New Integer() {240, 0, 0, 0})
        '
        'num_ImageWidth
        '
        Me.num_ImageWidth.Location = New System.Drawing.Point(148, 123)
        Me.num_ImageWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_ImageWidth.Minimum = New Decimal(New Integer() {160, 0, 0, 0})
        Me.num_ImageWidth.Name = "num_ImageWidth"
        Me.num_ImageWidth.Size = New System.Drawing.Size(120, 21)
        Me.num_ImageWidth.TabIndex = 7
        Me.num_ImageWidth.Value = New Decimal(New Integer() {160, 0, 0, 0})
        '
        'lbl_ImageHeight
        '
        Me.lbl_ImageHeight.Location = New System.Drawing.Point(-5, 155)
        Me.lbl_ImageHeight.Name = "lbl_ImageHeight"
        Me.lbl_ImageHeight.Size = New System.Drawing.Size(150, 12)
        Me.lbl_ImageHeight.TabIndex = 6
        Me.lbl_ImageHeight.Text = "Image Height"
        Me.lbl_ImageHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ImageWidth
        '
        Me.lbl_ImageWidth.Location = New System.Drawing.Point(-5, 128)
        Me.lbl_ImageWidth.Name = "lbl_ImageWidth"
        Me.lbl_ImageWidth.Size = New System.Drawing.Size(150, 12)
        Me.lbl_ImageWidth.TabIndex = 5
        Me.lbl_ImageWidth.Text = "Image Width"
        Me.lbl_ImageWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Browse_Pic_Save_Path
        '
        Me.btn_Browse_Pic_Save_Path.Location = New System.Drawing.Point(426, 223)
        Me.btn_Browse_Pic_Save_Path.Name = "btn_Browse_Pic_Save_Path"
        Me.btn_Browse_Pic_Save_Path.Size = New System.Drawing.Size(45, 23)
        Me.btn_Browse_Pic_Save_Path.TabIndex = 4
        Me.btn_Browse_Pic_Save_Path.Text = "..."
        Me.btn_Browse_Pic_Save_Path.UseVisualStyleBackColor = True
        Me.btn_Browse_Pic_Save_Path.Visible = False
        '
        'txt_Pic_Root_Path
        '
        Me.txt_Pic_Root_Path.Location = New System.Drawing.Point(62, 224)
        Me.txt_Pic_Root_Path.Name = "txt_Pic_Root_Path"
        Me.txt_Pic_Root_Path.Size = New System.Drawing.Size(359, 21)
        Me.txt_Pic_Root_Path.TabIndex = 3
        Me.txt_Pic_Root_Path.Visible = False
        '
        'cbo_Pic_FromFile
        '
        Me.cbo_Pic_FromFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Pic_FromFile.FormattingEnabled = True
        Me.cbo_Pic_FromFile.Items.AddRange(New Object() {"自動縮放", "按比例縮放", "保持原來大小"})
        Me.cbo_Pic_FromFile.Location = New System.Drawing.Point(148, 97)
        Me.cbo_Pic_FromFile.Name = "cbo_Pic_FromFile"
        Me.cbo_Pic_FromFile.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Pic_FromFile.TabIndex = 2
        '
        'cbo_Pic_Instance
        '
        Me.cbo_Pic_Instance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Pic_Instance.FormattingEnabled = True
        Me.cbo_Pic_Instance.Items.AddRange(New Object() {"自動縮放", "按比例縮放", "保持原來大小"})
        Me.cbo_Pic_Instance.Location = New System.Drawing.Point(148, 71)
        Me.cbo_Pic_Instance.Name = "cbo_Pic_Instance"
        Me.cbo_Pic_Instance.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Pic_Instance.TabIndex = 2
        '
        'lbl_CapacityTip
        '
        Me.lbl_CapacityTip.Location = New System.Drawing.Point(60, 246)
        Me.lbl_CapacityTip.Name = "lbl_CapacityTip"
        Me.lbl_CapacityTip.Size = New System.Drawing.Size(411, 31)
        Me.lbl_CapacityTip.TabIndex = 0
        Me.lbl_CapacityTip.Text = "Description"
        Me.lbl_CapacityTip.Visible = False
        '
        'lbl_CapturedImage_RootPath
        '
        Me.lbl_CapturedImage_RootPath.AutoSize = True
        Me.lbl_CapturedImage_RootPath.Location = New System.Drawing.Point(25, 207)
        Me.lbl_CapturedImage_RootPath.Name = "lbl_CapturedImage_RootPath"
        Me.lbl_CapturedImage_RootPath.Size = New System.Drawing.Size(149, 12)
        Me.lbl_CapturedImage_RootPath.TabIndex = 0
        Me.lbl_CapturedImage_RootPath.Text = "Captured Image Root Path"
        Me.lbl_CapturedImage_RootPath.Visible = False
        '
        'Tab_ActivatedEvent
        '
        Me.Tab_ActivatedEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_ActivatedEvent.Name = "Tab_ActivatedEvent"
        Me.Tab_ActivatedEvent.Size = New System.Drawing.Size(481, 277)
        Me.Tab_ActivatedEvent.TabIndex = 1
        Me.Tab_ActivatedEvent.Text = "ActivatedEvent"
        Me.Tab_ActivatedEvent.UseVisualStyleBackColor = True
        '
        'Tab_EventColor
        '
        Me.Tab_EventColor.Controls.Add(Me.pnl_EventColor)
        Me.Tab_EventColor.Location = New System.Drawing.Point(4, 21)
        Me.Tab_EventColor.Name = "Tab_EventColor"
        Me.Tab_EventColor.Size = New System.Drawing.Size(481, 277)
        Me.Tab_EventColor.TabIndex = 2
        Me.Tab_EventColor.Text = "EventColor"
        Me.Tab_EventColor.UseVisualStyleBackColor = True
        '
        'pnl_EventColor
        '
        Me.pnl_EventColor.AutoScroll = True
        Me.pnl_EventColor.Location = New System.Drawing.Point(127, 70)
        Me.pnl_EventColor.Name = "pnl_EventColor"
        Me.pnl_EventColor.Size = New System.Drawing.Size(200, 100)
        Me.pnl_EventColor.TabIndex = 0
        '
        'Tab_AlarmEvent
        '
        Me.Tab_AlarmEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_AlarmEvent.Name = "Tab_AlarmEvent"
        Me.Tab_AlarmEvent.Size = New System.Drawing.Size(481, 277)
        Me.Tab_AlarmEvent.TabIndex = 3
        Me.Tab_AlarmEvent.Text = "SoundAlarmEvent"
        Me.Tab_AlarmEvent.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(341, 320)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(422, 320)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Image_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 348)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Image_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setting"
        Me.TopMost = True
        CType(Me.nup_Max_Record, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.grp_MonitorMode.ResumeLayout(False)
        CType(Me.num_ImageHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_ImageWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_EventColor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_DisplayMaxRecord As System.Windows.Forms.Label
    Friend WithEvents lbl_CapturedImageDisplayMode As System.Windows.Forms.Label
    Friend WithEvents lbl_UserPhotoDisplayMode As System.Windows.Forms.Label
    Friend WithEvents nup_Max_Record As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents cbo_Pic_FromFile As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Pic_Instance As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Browse_Pic_Save_Path As System.Windows.Forms.Button
    Friend WithEvents txt_Pic_Root_Path As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CapturedImage_RootPath As System.Windows.Forms.Label
    Friend WithEvents lbl_CapacityTip As System.Windows.Forms.Label
    Friend WithEvents lbl_ImageHeight As System.Windows.Forms.Label
    Friend WithEvents lbl_ImageWidth As System.Windows.Forms.Label
    Friend WithEvents num_ImageHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_ImageWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Tab_ActivatedEvent As System.Windows.Forms.TabPage
    Friend WithEvents Tab_EventColor As System.Windows.Forms.TabPage
    Friend WithEvents pnl_EventColor As System.Windows.Forms.Panel
    Friend WithEvents Tab_AlarmEvent As System.Windows.Forms.TabPage
    Friend WithEvents grp_MonitorMode As System.Windows.Forms.GroupBox
    Friend WithEvents rad_MonitorRealTime As System.Windows.Forms.RadioButton
    Friend WithEvents rad_MonitorCapturedImage As System.Windows.Forms.RadioButton
End Class
