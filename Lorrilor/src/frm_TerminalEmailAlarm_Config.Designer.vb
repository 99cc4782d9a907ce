<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TerminalEmailAlarm_Config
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
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_Sender = New System.Windows.Forms.Label
        Me.lbl_Receiver01 = New System.Windows.Forms.Label
        Me.lbl_Receiver02 = New System.Windows.Forms.Label
        Me.lbl_SMTPServer = New System.Windows.Forms.Label
        Me.lbl_Account = New System.Windows.Forms.Label
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.lbl_DeviceName = New System.Windows.Forms.Label
        Me.txt_MailFrom = New System.Windows.Forms.TextBox
        Me.txt_Receiver01 = New System.Windows.Forms.TextBox
        Me.txt_Receiver02 = New System.Windows.Forms.TextBox
        Me.txt_MailServer = New System.Windows.Forms.TextBox
        Me.txt_SMTPUserName = New System.Windows.Forms.TextBox
        Me.txt_SMTPPassword = New System.Windows.Forms.TextBox
        Me.chk_STMPRequired = New System.Windows.Forms.CheckBox
        Me.txt_DortavoLocation = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(129, 281)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(75, 23)
        Me.btn_Write.TabIndex = 0
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(213, 281)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Sender
        '
        Me.lbl_Sender.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Sender.Location = New System.Drawing.Point(1, 63)
        Me.lbl_Sender.Name = "lbl_Sender"
        Me.lbl_Sender.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Sender.TabIndex = 2
        Me.lbl_Sender.Text = "Sender"
        Me.lbl_Sender.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Receiver01
        '
        Me.lbl_Receiver01.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Receiver01.Location = New System.Drawing.Point(1, 193)
        Me.lbl_Receiver01.Name = "lbl_Receiver01"
        Me.lbl_Receiver01.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Receiver01.TabIndex = 2
        Me.lbl_Receiver01.Text = "Receiver01"
        Me.lbl_Receiver01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Receiver02
        '
        Me.lbl_Receiver02.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Receiver02.Location = New System.Drawing.Point(1, 220)
        Me.lbl_Receiver02.Name = "lbl_Receiver02"
        Me.lbl_Receiver02.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Receiver02.TabIndex = 2
        Me.lbl_Receiver02.Text = "Receiver02"
        Me.lbl_Receiver02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SMTPServer
        '
        Me.lbl_SMTPServer.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SMTPServer.Location = New System.Drawing.Point(1, 90)
        Me.lbl_SMTPServer.Name = "lbl_SMTPServer"
        Me.lbl_SMTPServer.Size = New System.Drawing.Size(180, 13)
        Me.lbl_SMTPServer.TabIndex = 2
        Me.lbl_SMTPServer.Text = "SMTP Server"
        Me.lbl_SMTPServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Account
        '
        Me.lbl_Account.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Account.Location = New System.Drawing.Point(1, 139)
        Me.lbl_Account.Name = "lbl_Account"
        Me.lbl_Account.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Account.TabIndex = 2
        Me.lbl_Account.Text = "Account"
        Me.lbl_Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Password
        '
        Me.lbl_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password.Location = New System.Drawing.Point(1, 165)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Password.TabIndex = 2
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DeviceName
        '
        Me.lbl_DeviceName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DeviceName.Location = New System.Drawing.Point(1, 34)
        Me.lbl_DeviceName.Name = "lbl_DeviceName"
        Me.lbl_DeviceName.Size = New System.Drawing.Size(180, 13)
        Me.lbl_DeviceName.TabIndex = 2
        Me.lbl_DeviceName.Text = "DeviceName"
        Me.lbl_DeviceName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_MailFrom
        '
        Me.txt_MailFrom.Location = New System.Drawing.Point(194, 59)
        Me.txt_MailFrom.MaxLength = 23
        Me.txt_MailFrom.Name = "txt_MailFrom"
        Me.txt_MailFrom.Size = New System.Drawing.Size(143, 21)
        Me.txt_MailFrom.TabIndex = 3
        '
        'txt_Receiver01
        '
        Me.txt_Receiver01.Location = New System.Drawing.Point(194, 189)
        Me.txt_Receiver01.MaxLength = 23
        Me.txt_Receiver01.Name = "txt_Receiver01"
        Me.txt_Receiver01.Size = New System.Drawing.Size(143, 21)
        Me.txt_Receiver01.TabIndex = 8
        '
        'txt_Receiver02
        '
        Me.txt_Receiver02.Location = New System.Drawing.Point(194, 216)
        Me.txt_Receiver02.MaxLength = 23
        Me.txt_Receiver02.Name = "txt_Receiver02"
        Me.txt_Receiver02.Size = New System.Drawing.Size(143, 21)
        Me.txt_Receiver02.TabIndex = 9
        '
        'txt_MailServer
        '
        Me.txt_MailServer.Location = New System.Drawing.Point(194, 86)
        Me.txt_MailServer.MaxLength = 23
        Me.txt_MailServer.Name = "txt_MailServer"
        Me.txt_MailServer.Size = New System.Drawing.Size(143, 21)
        Me.txt_MailServer.TabIndex = 4
        '
        'txt_SMTPUserName
        '
        Me.txt_SMTPUserName.Enabled = False
        Me.txt_SMTPUserName.Location = New System.Drawing.Point(194, 135)
        Me.txt_SMTPUserName.MaxLength = 22
        Me.txt_SMTPUserName.Name = "txt_SMTPUserName"
        Me.txt_SMTPUserName.Size = New System.Drawing.Size(143, 21)
        Me.txt_SMTPUserName.TabIndex = 6
        '
        'txt_SMTPPassword
        '
        Me.txt_SMTPPassword.Enabled = False
        Me.txt_SMTPPassword.Location = New System.Drawing.Point(194, 162)
        Me.txt_SMTPPassword.MaxLength = 14
        Me.txt_SMTPPassword.Name = "txt_SMTPPassword"
        Me.txt_SMTPPassword.Size = New System.Drawing.Size(143, 21)
        Me.txt_SMTPPassword.TabIndex = 7
        '
        'chk_STMPRequired
        '
        Me.chk_STMPRequired.AutoSize = True
        Me.chk_STMPRequired.BackColor = System.Drawing.Color.Transparent
        Me.chk_STMPRequired.Location = New System.Drawing.Point(194, 113)
        Me.chk_STMPRequired.Name = "chk_STMPRequired"
        Me.chk_STMPRequired.Size = New System.Drawing.Size(156, 16)
        Me.chk_STMPRequired.TabIndex = 5
        Me.chk_STMPRequired.Text = "SMTP Identity Required"
        Me.chk_STMPRequired.UseVisualStyleBackColor = False
        '
        'txt_DortavoLocation
        '
        Me.txt_DortavoLocation.Location = New System.Drawing.Point(194, 30)
        Me.txt_DortavoLocation.MaxLength = 29
        Me.txt_DortavoLocation.Name = "txt_DortavoLocation"
        Me.txt_DortavoLocation.Size = New System.Drawing.Size(143, 21)
        Me.txt_DortavoLocation.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label5.Location = New System.Drawing.Point(5, 263)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(400, 1)
        Me.Label5.TabIndex = 2
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_EmailAlarm_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(408, 317)
        Me.Controls.Add(Me.chk_STMPRequired)
        Me.Controls.Add(Me.txt_SMTPPassword)
        Me.Controls.Add(Me.txt_SMTPUserName)
        Me.Controls.Add(Me.txt_Receiver02)
        Me.Controls.Add(Me.txt_MailServer)
        Me.Controls.Add(Me.txt_Receiver01)
        Me.Controls.Add(Me.txt_DortavoLocation)
        Me.Controls.Add(Me.txt_MailFrom)
        Me.Controls.Add(Me.lbl_DeviceName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl_Password)
        Me.Controls.Add(Me.lbl_SMTPServer)
        Me.Controls.Add(Me.lbl_Account)
        Me.Controls.Add(Me.lbl_Receiver02)
        Me.Controls.Add(Me.lbl_Receiver01)
        Me.Controls.Add(Me.lbl_Sender)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Write)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_EmailAlarm_Config"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Sender As System.Windows.Forms.Label
    Friend WithEvents lbl_Receiver01 As System.Windows.Forms.Label
    Friend WithEvents lbl_Receiver02 As System.Windows.Forms.Label
    Friend WithEvents lbl_SMTPServer As System.Windows.Forms.Label
    Friend WithEvents lbl_Account As System.Windows.Forms.Label
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_DeviceName As System.Windows.Forms.Label
    Friend WithEvents txt_MailFrom As System.Windows.Forms.TextBox
    Friend WithEvents txt_Receiver01 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Receiver02 As System.Windows.Forms.TextBox
    Friend WithEvents txt_MailServer As System.Windows.Forms.TextBox
    Friend WithEvents txt_SMTPUserName As System.Windows.Forms.TextBox
    Friend WithEvents txt_SMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents chk_STMPRequired As System.Windows.Forms.CheckBox
    Friend WithEvents txt_DortavoLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
