<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Text_Setting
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_General = New System.Windows.Forms.TabPage
        Me.lbl_DisplayMaxRecord = New System.Windows.Forms.Label
        Me.txt_MaxRecordAmount = New System.Windows.Forms.TextBox
        Me.Tab_ActivatedEvent = New System.Windows.Forms.TabPage
        Me.Tab_EventColor = New System.Windows.Forms.TabPage
        Me.Tab_AlarmEvent = New System.Windows.Forms.TabPage
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.chk_ShowAtTop = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_ActivatedEvent)
        Me.TabControl1.Controls.Add(Me.Tab_EventColor)
        Me.TabControl1.Controls.Add(Me.Tab_AlarmEvent)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 327)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.chk_ShowAtTop)
        Me.Tab_General.Controls.Add(Me.lbl_DisplayMaxRecord)
        Me.Tab_General.Controls.Add(Me.txt_MaxRecordAmount)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(515, 302)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'lbl_DisplayMaxRecord
        '
        Me.lbl_DisplayMaxRecord.AutoSize = True
        Me.lbl_DisplayMaxRecord.Location = New System.Drawing.Point(48, 38)
        Me.lbl_DisplayMaxRecord.Name = "lbl_DisplayMaxRecord"
        Me.lbl_DisplayMaxRecord.Size = New System.Drawing.Size(113, 12)
        Me.lbl_DisplayMaxRecord.TabIndex = 2
        Me.lbl_DisplayMaxRecord.Text = "Display Max Record"
        '
        'txt_MaxRecordAmount
        '
        Me.txt_MaxRecordAmount.Location = New System.Drawing.Point(50, 54)
        Me.txt_MaxRecordAmount.Name = "txt_MaxRecordAmount"
        Me.txt_MaxRecordAmount.Size = New System.Drawing.Size(111, 21)
        Me.txt_MaxRecordAmount.TabIndex = 1
        '
        'Tab_ActivatedEvent
        '
        Me.Tab_ActivatedEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_ActivatedEvent.Name = "Tab_ActivatedEvent"
        Me.Tab_ActivatedEvent.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_ActivatedEvent.Size = New System.Drawing.Size(515, 302)
        Me.Tab_ActivatedEvent.TabIndex = 1
        Me.Tab_ActivatedEvent.Text = "ActivatedEvent"
        Me.Tab_ActivatedEvent.UseVisualStyleBackColor = True
        '
        'Tab_EventColor
        '
        Me.Tab_EventColor.Location = New System.Drawing.Point(4, 21)
        Me.Tab_EventColor.Name = "Tab_EventColor"
        Me.Tab_EventColor.Size = New System.Drawing.Size(515, 302)
        Me.Tab_EventColor.TabIndex = 3
        Me.Tab_EventColor.Text = "EventColor"
        Me.Tab_EventColor.UseVisualStyleBackColor = True
        '
        'Tab_AlarmEvent
        '
        Me.Tab_AlarmEvent.Location = New System.Drawing.Point(4, 21)
        Me.Tab_AlarmEvent.Name = "Tab_AlarmEvent"
        Me.Tab_AlarmEvent.Size = New System.Drawing.Size(515, 302)
        Me.Tab_AlarmEvent.TabIndex = 2
        Me.Tab_AlarmEvent.Text = "SoundAlarmEvent"
        Me.Tab_AlarmEvent.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(375, 345)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(456, 345)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'chk_ShowAtTop
        '
        Me.chk_ShowAtTop.AutoSize = True
        Me.chk_ShowAtTop.Location = New System.Drawing.Point(50, 104)
        Me.chk_ShowAtTop.Name = "chk_ShowAtTop"
        Me.chk_ShowAtTop.Size = New System.Drawing.Size(90, 16)
        Me.chk_ShowAtTop.TabIndex = 3
        Me.chk_ShowAtTop.Text = "Show at top"
        Me.chk_ShowAtTop.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Text_Setting
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(559, 379)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Monitor_Text_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_ActivatedEvent As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_DisplayMaxRecord As System.Windows.Forms.Label
    Friend WithEvents txt_MaxRecordAmount As System.Windows.Forms.TextBox
    Friend WithEvents Tab_AlarmEvent As System.Windows.Forms.TabPage
    Friend WithEvents Tab_EventColor As System.Windows.Forms.TabPage
    Friend WithEvents chk_ShowAtTop As System.Windows.Forms.CheckBox
End Class
