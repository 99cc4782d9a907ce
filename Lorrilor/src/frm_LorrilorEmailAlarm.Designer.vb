<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LorrilorEmailAlarm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_General = New System.Windows.Forms.TabPage
        Me.pnl_MailSetting = New System.Windows.Forms.Panel
        Me.btn_AdvanceSetting = New System.Windows.Forms.Button
        Me.pnl_IsAuthorize = New System.Windows.Forms.Panel
        Me.txt_Account = New System.Windows.Forms.TextBox
        Me.txt_Password = New System.Windows.Forms.TextBox
        Me.lbl_Account = New System.Windows.Forms.Label
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.chk_IsAuthorizationNeeded = New System.Windows.Forms.CheckBox
        Me.txt_MailFrom = New System.Windows.Forms.TextBox
        Me.lbl_MailFrom = New System.Windows.Forms.Label
        Me.txt_MailTo = New System.Windows.Forms.TextBox
        Me.lbl_MailTo = New System.Windows.Forms.Label
        Me.txt_MailCC = New System.Windows.Forms.TextBox
        Me.lbl_MailCC = New System.Windows.Forms.Label
        Me.txt_SmtpServer = New System.Windows.Forms.TextBox
        Me.lbl_SmtpServer = New System.Windows.Forms.Label
        Me.chk_IsEnabled = New System.Windows.Forms.CheckBox
        Me.Tab_Condition1 = New System.Windows.Forms.TabPage
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.pnl_MailSetting.SuspendLayout()
        Me.pnl_IsAuthorize.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_Condition1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(428, 336)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.pnl_MailSetting)
        Me.Tab_General.Controls.Add(Me.chk_IsEnabled)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(420, 311)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'pnl_MailSetting
        '
        Me.pnl_MailSetting.Controls.Add(Me.btn_AdvanceSetting)
        Me.pnl_MailSetting.Controls.Add(Me.pnl_IsAuthorize)
        Me.pnl_MailSetting.Controls.Add(Me.chk_IsAuthorizationNeeded)
        Me.pnl_MailSetting.Controls.Add(Me.txt_MailFrom)
        Me.pnl_MailSetting.Controls.Add(Me.lbl_MailFrom)
        Me.pnl_MailSetting.Controls.Add(Me.txt_MailTo)
        Me.pnl_MailSetting.Controls.Add(Me.lbl_MailTo)
        Me.pnl_MailSetting.Controls.Add(Me.txt_MailCC)
        Me.pnl_MailSetting.Controls.Add(Me.lbl_MailCC)
        Me.pnl_MailSetting.Controls.Add(Me.txt_SmtpServer)
        Me.pnl_MailSetting.Controls.Add(Me.lbl_SmtpServer)
        Me.pnl_MailSetting.Enabled = False
        Me.pnl_MailSetting.Location = New System.Drawing.Point(15, 51)
        Me.pnl_MailSetting.Name = "pnl_MailSetting"
        Me.pnl_MailSetting.Size = New System.Drawing.Size(399, 254)
        Me.pnl_MailSetting.TabIndex = 1
        '
        'btn_AdvanceSetting
        '
        Me.btn_AdvanceSetting.Location = New System.Drawing.Point(23, 226)
        Me.btn_AdvanceSetting.Name = "btn_AdvanceSetting"
        Me.btn_AdvanceSetting.Size = New System.Drawing.Size(118, 23)
        Me.btn_AdvanceSetting.TabIndex = 6
        Me.btn_AdvanceSetting.Text = "Advance Setting"
        Me.btn_AdvanceSetting.UseVisualStyleBackColor = True
        '
        'pnl_IsAuthorize
        '
        Me.pnl_IsAuthorize.Controls.Add(Me.txt_Account)
        Me.pnl_IsAuthorize.Controls.Add(Me.txt_Password)
        Me.pnl_IsAuthorize.Controls.Add(Me.lbl_Account)
        Me.pnl_IsAuthorize.Controls.Add(Me.lbl_Password)
        Me.pnl_IsAuthorize.Enabled = False
        Me.pnl_IsAuthorize.Location = New System.Drawing.Point(0, 102)
        Me.pnl_IsAuthorize.Name = "pnl_IsAuthorize"
        Me.pnl_IsAuthorize.Size = New System.Drawing.Size(399, 54)
        Me.pnl_IsAuthorize.TabIndex = 3
        '
        'txt_Account
        '
        Me.txt_Account.Location = New System.Drawing.Point(130, 3)
        Me.txt_Account.Name = "txt_Account"
        Me.txt_Account.Size = New System.Drawing.Size(251, 21)
        Me.txt_Account.TabIndex = 0
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(130, 31)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(251, 21)
        Me.txt_Password.TabIndex = 1
        '
        'lbl_Account
        '
        Me.lbl_Account.Location = New System.Drawing.Point(4, 6)
        Me.lbl_Account.Name = "lbl_Account"
        Me.lbl_Account.Size = New System.Drawing.Size(122, 15)
        Me.lbl_Account.TabIndex = 0
        Me.lbl_Account.Text = "Account"
        Me.lbl_Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Password
        '
        Me.lbl_Password.Location = New System.Drawing.Point(4, 33)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(122, 15)
        Me.lbl_Password.TabIndex = 0
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_IsAuthorizationNeeded
        '
        Me.chk_IsAuthorizationNeeded.AutoSize = True
        Me.chk_IsAuthorizationNeeded.Location = New System.Drawing.Point(130, 80)
        Me.chk_IsAuthorizationNeeded.Name = "chk_IsAuthorizationNeeded"
        Me.chk_IsAuthorizationNeeded.Size = New System.Drawing.Size(162, 16)
        Me.chk_IsAuthorizationNeeded.TabIndex = 2
        Me.chk_IsAuthorizationNeeded.Text = "Is authorization needed"
        Me.chk_IsAuthorizationNeeded.UseVisualStyleBackColor = True
        '
        'txt_MailFrom
        '
        Me.txt_MailFrom.Location = New System.Drawing.Point(130, 44)
        Me.txt_MailFrom.Name = "txt_MailFrom"
        Me.txt_MailFrom.Size = New System.Drawing.Size(251, 21)
        Me.txt_MailFrom.TabIndex = 1
        '
        'lbl_MailFrom
        '
        Me.lbl_MailFrom.Location = New System.Drawing.Point(4, 47)
        Me.lbl_MailFrom.Name = "lbl_MailFrom"
        Me.lbl_MailFrom.Size = New System.Drawing.Size(122, 15)
        Me.lbl_MailFrom.TabIndex = 0
        Me.lbl_MailFrom.Text = "Mail From"
        Me.lbl_MailFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_MailTo
        '
        Me.txt_MailTo.Location = New System.Drawing.Point(130, 170)
        Me.txt_MailTo.Name = "txt_MailTo"
        Me.txt_MailTo.Size = New System.Drawing.Size(251, 21)
        Me.txt_MailTo.TabIndex = 4
        '
        'lbl_MailTo
        '
        Me.lbl_MailTo.Location = New System.Drawing.Point(4, 173)
        Me.lbl_MailTo.Name = "lbl_MailTo"
        Me.lbl_MailTo.Size = New System.Drawing.Size(122, 15)
        Me.lbl_MailTo.TabIndex = 0
        Me.lbl_MailTo.Text = "Mail To"
        Me.lbl_MailTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_MailCC
        '
        Me.txt_MailCC.Location = New System.Drawing.Point(130, 197)
        Me.txt_MailCC.Name = "txt_MailCC"
        Me.txt_MailCC.Size = New System.Drawing.Size(251, 21)
        Me.txt_MailCC.TabIndex = 5
        '
        'lbl_MailCC
        '
        Me.lbl_MailCC.Location = New System.Drawing.Point(4, 200)
        Me.lbl_MailCC.Name = "lbl_MailCC"
        Me.lbl_MailCC.Size = New System.Drawing.Size(122, 15)
        Me.lbl_MailCC.TabIndex = 0
        Me.lbl_MailCC.Text = "Mail CC."
        Me.lbl_MailCC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SmtpServer
        '
        Me.txt_SmtpServer.Location = New System.Drawing.Point(130, 17)
        Me.txt_SmtpServer.Name = "txt_SmtpServer"
        Me.txt_SmtpServer.Size = New System.Drawing.Size(251, 21)
        Me.txt_SmtpServer.TabIndex = 0
        '
        'lbl_SmtpServer
        '
        Me.lbl_SmtpServer.Location = New System.Drawing.Point(4, 21)
        Me.lbl_SmtpServer.Name = "lbl_SmtpServer"
        Me.lbl_SmtpServer.Size = New System.Drawing.Size(122, 15)
        Me.lbl_SmtpServer.TabIndex = 0
        Me.lbl_SmtpServer.Text = "SMTP Server"
        Me.lbl_SmtpServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_IsEnabled
        '
        Me.chk_IsEnabled.AutoSize = True
        Me.chk_IsEnabled.Location = New System.Drawing.Point(38, 29)
        Me.chk_IsEnabled.Name = "chk_IsEnabled"
        Me.chk_IsEnabled.Size = New System.Drawing.Size(186, 16)
        Me.chk_IsEnabled.TabIndex = 0
        Me.chk_IsEnabled.Text = "Enable email alarm function"
        Me.chk_IsEnabled.UseVisualStyleBackColor = True
        '
        'Tab_Condition1
        '
        Me.Tab_Condition1.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Condition1.Name = "Tab_Condition1"
        Me.Tab_Condition1.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Condition1.Size = New System.Drawing.Size(420, 311)
        Me.Tab_Condition1.TabIndex = 1
        Me.Tab_Condition1.Text = "Condition1"
        Me.Tab_Condition1.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(280, 354)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(361, 354)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_LorrilorEmailAlarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(452, 382)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LorrilorEmailAlarm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "511"
        Me.Text = "frm_LorrilorEmailAlarm"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.pnl_MailSetting.ResumeLayout(False)
        Me.pnl_MailSetting.PerformLayout()
        Me.pnl_IsAuthorize.ResumeLayout(False)
        Me.pnl_IsAuthorize.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Condition1 As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents chk_IsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_MailSetting As System.Windows.Forms.Panel
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents txt_MailFrom As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_MailFrom As System.Windows.Forms.Label
    Friend WithEvents txt_MailTo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_MailTo As System.Windows.Forms.Label
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Account As System.Windows.Forms.Label
    Friend WithEvents txt_SmtpServer As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SmtpServer As System.Windows.Forms.Label
    Friend WithEvents txt_MailCC As System.Windows.Forms.TextBox
    Friend WithEvents lbl_MailCC As System.Windows.Forms.Label
    Friend WithEvents chk_IsAuthorizationNeeded As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_IsAuthorize As System.Windows.Forms.Panel
    Friend WithEvents btn_AdvanceSetting As System.Windows.Forms.Button
End Class
