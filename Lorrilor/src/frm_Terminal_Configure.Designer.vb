<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Terminal_Configure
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
        Me.lbl_TerminalID = New System.Windows.Forms.Label
        Me.lbl_IPAddress = New System.Windows.Forms.Label
        Me.lbl_SubnetMask = New System.Windows.Forms.Label
        Me.lbl_Gateway = New System.Windows.Forms.Label
        Me.lbl_SoftPort = New System.Windows.Forms.Label
        Me.lbl_DNS = New System.Windows.Forms.Label
        Me.lbl_SoftIP = New System.Windows.Forms.Label
        Me.lbl_ControlMode = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack = New System.Windows.Forms.Label
        Me.lbl_AntiDuress = New System.Windows.Forms.Label
        Me.lbl_NextDortavoIP = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Time = New System.Windows.Forms.Label
        Me.lbl_AntiDuress_Password = New System.Windows.Forms.Label
        Me.cbo_ControlMode = New System.Windows.Forms.ComboBox
        Me.cbo_AntiPassBack = New System.Windows.Forms.ComboBox
        Me.cbo_AntiDuress = New System.Windows.Forms.ComboBox
        Me.txt_TerminalID = New System.Windows.Forms.TextBox
        Me.txt_DortavoIPAddress = New System.Windows.Forms.TextBox
        Me.txt_DortavoSubnetMask = New System.Windows.Forms.TextBox
        Me.txt_DortavoGateway = New System.Windows.Forms.TextBox
        Me.txt_DortavoDNS = New System.Windows.Forms.TextBox
        Me.txt_SoftIPAddress = New System.Windows.Forms.TextBox
        Me.txt_ListenPort = New System.Windows.Forms.TextBox
        Me.txt_AntiPassBack_Time = New System.Windows.Forms.TextBox
        Me.txt_AntiDuress_Password = New System.Windows.Forms.TextBox
        Me.txt_NextDortavoIP = New System.Windows.Forms.TextBox
        Me.btn_WriterToTerminal = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lbl_WebManagementPort = New System.Windows.Forms.Label
        Me.txt_WebManagementPort = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_TerminalID
        '
        Me.lbl_TerminalID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TerminalID.Location = New System.Drawing.Point(56, 28)
        Me.lbl_TerminalID.Name = "lbl_TerminalID"
        Me.lbl_TerminalID.Size = New System.Drawing.Size(120, 13)
        Me.lbl_TerminalID.TabIndex = 0
        Me.lbl_TerminalID.Text = "TerminalID"
        Me.lbl_TerminalID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_IPAddress.Location = New System.Drawing.Point(56, 55)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.Size = New System.Drawing.Size(120, 13)
        Me.lbl_IPAddress.TabIndex = 0
        Me.lbl_IPAddress.Text = "IP Address"
        Me.lbl_IPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SubnetMask
        '
        Me.lbl_SubnetMask.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SubnetMask.Location = New System.Drawing.Point(56, 82)
        Me.lbl_SubnetMask.Name = "lbl_SubnetMask"
        Me.lbl_SubnetMask.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SubnetMask.TabIndex = 0
        Me.lbl_SubnetMask.Text = "Subnet Mask"
        Me.lbl_SubnetMask.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Gateway
        '
        Me.lbl_Gateway.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Gateway.Location = New System.Drawing.Point(56, 109)
        Me.lbl_Gateway.Name = "lbl_Gateway"
        Me.lbl_Gateway.Size = New System.Drawing.Size(120, 13)
        Me.lbl_Gateway.TabIndex = 0
        Me.lbl_Gateway.Text = "Default Gateway"
        Me.lbl_Gateway.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SoftPort
        '
        Me.lbl_SoftPort.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SoftPort.Location = New System.Drawing.Point(56, 218)
        Me.lbl_SoftPort.Name = "lbl_SoftPort"
        Me.lbl_SoftPort.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SoftPort.TabIndex = 0
        Me.lbl_SoftPort.Text = "Software Port"
        Me.lbl_SoftPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DNS
        '
        Me.lbl_DNS.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DNS.Location = New System.Drawing.Point(56, 135)
        Me.lbl_DNS.Name = "lbl_DNS"
        Me.lbl_DNS.Size = New System.Drawing.Size(120, 13)
        Me.lbl_DNS.TabIndex = 0
        Me.lbl_DNS.Text = "DNS Server"
        Me.lbl_DNS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SoftIP
        '
        Me.lbl_SoftIP.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SoftIP.Location = New System.Drawing.Point(56, 191)
        Me.lbl_SoftIP.Name = "lbl_SoftIP"
        Me.lbl_SoftIP.Size = New System.Drawing.Size(120, 13)
        Me.lbl_SoftIP.TabIndex = 0
        Me.lbl_SoftIP.Text = "Software IP"
        Me.lbl_SoftIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ControlMode
        '
        Me.lbl_ControlMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ControlMode.Location = New System.Drawing.Point(56, 243)
        Me.lbl_ControlMode.Name = "lbl_ControlMode"
        Me.lbl_ControlMode.Size = New System.Drawing.Size(120, 13)
        Me.lbl_ControlMode.TabIndex = 0
        Me.lbl_ControlMode.Text = "Control Mode"
        Me.lbl_ControlMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiPassBack
        '
        Me.lbl_AntiPassBack.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack.Location = New System.Drawing.Point(56, 269)
        Me.lbl_AntiPassBack.Name = "lbl_AntiPassBack"
        Me.lbl_AntiPassBack.Size = New System.Drawing.Size(120, 13)
        Me.lbl_AntiPassBack.TabIndex = 0
        Me.lbl_AntiPassBack.Text = "Anti PassBack"
        Me.lbl_AntiPassBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiDuress
        '
        Me.lbl_AntiDuress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiDuress.Location = New System.Drawing.Point(56, 295)
        Me.lbl_AntiDuress.Name = "lbl_AntiDuress"
        Me.lbl_AntiDuress.Size = New System.Drawing.Size(120, 13)
        Me.lbl_AntiDuress.TabIndex = 0
        Me.lbl_AntiDuress.Text = "Anti Duress"
        Me.lbl_AntiDuress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_NextDortavoIP
        '
        Me.lbl_NextDortavoIP.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NextDortavoIP.Location = New System.Drawing.Point(56, 320)
        Me.lbl_NextDortavoIP.Name = "lbl_NextDortavoIP"
        Me.lbl_NextDortavoIP.Size = New System.Drawing.Size(120, 13)
        Me.lbl_NextDortavoIP.TabIndex = 0
        Me.lbl_NextDortavoIP.Text = "Nest DORTAVO IP"
        Me.lbl_NextDortavoIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AntiPassBack_Time
        '
        Me.lbl_AntiPassBack_Time.AutoSize = True
        Me.lbl_AntiPassBack_Time.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Time.Location = New System.Drawing.Point(383, 270)
        Me.lbl_AntiPassBack_Time.Name = "lbl_AntiPassBack_Time"
        Me.lbl_AntiPassBack_Time.Size = New System.Drawing.Size(29, 12)
        Me.lbl_AntiPassBack_Time.TabIndex = 0
        Me.lbl_AntiPassBack_Time.Text = "Time"
        '
        'lbl_AntiDuress_Password
        '
        Me.lbl_AntiDuress_Password.AutoSize = True
        Me.lbl_AntiDuress_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiDuress_Password.Location = New System.Drawing.Point(383, 296)
        Me.lbl_AntiDuress_Password.Name = "lbl_AntiDuress_Password"
        Me.lbl_AntiDuress_Password.Size = New System.Drawing.Size(53, 12)
        Me.lbl_AntiDuress_Password.TabIndex = 0
        Me.lbl_AntiDuress_Password.Text = "Password"
        '
        'cbo_ControlMode
        '
        Me.cbo_ControlMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ControlMode.FormattingEnabled = True
        Me.cbo_ControlMode.Items.AddRange(New Object() {"2 doors(1 way)", "1 door(2 way)"})
        Me.cbo_ControlMode.Location = New System.Drawing.Point(182, 240)
        Me.cbo_ControlMode.Name = "cbo_ControlMode"
        Me.cbo_ControlMode.Size = New System.Drawing.Size(121, 20)
        Me.cbo_ControlMode.TabIndex = 7
        '
        'cbo_AntiPassBack
        '
        Me.cbo_AntiPassBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AntiPassBack.FormattingEnabled = True
        Me.cbo_AntiPassBack.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cbo_AntiPassBack.Location = New System.Drawing.Point(182, 266)
        Me.cbo_AntiPassBack.Name = "cbo_AntiPassBack"
        Me.cbo_AntiPassBack.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AntiPassBack.TabIndex = 8
        '
        'cbo_AntiDuress
        '
        Me.cbo_AntiDuress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AntiDuress.FormattingEnabled = True
        Me.cbo_AntiDuress.Items.AddRange(New Object() {"Disabled", "Enabled"})
        Me.cbo_AntiDuress.Location = New System.Drawing.Point(182, 292)
        Me.cbo_AntiDuress.Name = "cbo_AntiDuress"
        Me.cbo_AntiDuress.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AntiDuress.TabIndex = 10
        '
        'txt_TerminalID
        '
        Me.txt_TerminalID.Location = New System.Drawing.Point(182, 25)
        Me.txt_TerminalID.Name = "txt_TerminalID"
        Me.txt_TerminalID.Size = New System.Drawing.Size(121, 21)
        Me.txt_TerminalID.TabIndex = 0
        '
        'txt_DortavoIPAddress
        '
        Me.txt_DortavoIPAddress.Location = New System.Drawing.Point(182, 52)
        Me.txt_DortavoIPAddress.Name = "txt_DortavoIPAddress"
        Me.txt_DortavoIPAddress.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoIPAddress.TabIndex = 1
        '
        'txt_DortavoSubnetMask
        '
        Me.txt_DortavoSubnetMask.Location = New System.Drawing.Point(182, 79)
        Me.txt_DortavoSubnetMask.Name = "txt_DortavoSubnetMask"
        Me.txt_DortavoSubnetMask.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoSubnetMask.TabIndex = 2
        '
        'txt_DortavoGateway
        '
        Me.txt_DortavoGateway.Location = New System.Drawing.Point(182, 106)
        Me.txt_DortavoGateway.Name = "txt_DortavoGateway"
        Me.txt_DortavoGateway.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoGateway.TabIndex = 3
        '
        'txt_DortavoDNS
        '
        Me.txt_DortavoDNS.Location = New System.Drawing.Point(182, 132)
        Me.txt_DortavoDNS.Name = "txt_DortavoDNS"
        Me.txt_DortavoDNS.Size = New System.Drawing.Size(121, 21)
        Me.txt_DortavoDNS.TabIndex = 4
        '
        'txt_SoftIPAddress
        '
        Me.txt_SoftIPAddress.Location = New System.Drawing.Point(182, 186)
        Me.txt_SoftIPAddress.Name = "txt_SoftIPAddress"
        Me.txt_SoftIPAddress.Size = New System.Drawing.Size(121, 21)
        Me.txt_SoftIPAddress.TabIndex = 5
        '
        'txt_ListenPort
        '
        Me.txt_ListenPort.Location = New System.Drawing.Point(182, 213)
        Me.txt_ListenPort.Name = "txt_ListenPort"
        Me.txt_ListenPort.Size = New System.Drawing.Size(121, 21)
        Me.txt_ListenPort.TabIndex = 6
        '
        'txt_AntiPassBack_Time
        '
        Me.txt_AntiPassBack_Time.Location = New System.Drawing.Point(318, 265)
        Me.txt_AntiPassBack_Time.Name = "txt_AntiPassBack_Time"
        Me.txt_AntiPassBack_Time.Size = New System.Drawing.Size(59, 21)
        Me.txt_AntiPassBack_Time.TabIndex = 9
        '
        'txt_AntiDuress_Password
        '
        Me.txt_AntiDuress_Password.Location = New System.Drawing.Point(318, 292)
        Me.txt_AntiDuress_Password.Name = "txt_AntiDuress_Password"
        Me.txt_AntiDuress_Password.Size = New System.Drawing.Size(59, 21)
        Me.txt_AntiDuress_Password.TabIndex = 11
        '
        'txt_NextDortavoIP
        '
        Me.txt_NextDortavoIP.Location = New System.Drawing.Point(182, 318)
        Me.txt_NextDortavoIP.Name = "txt_NextDortavoIP"
        Me.txt_NextDortavoIP.Size = New System.Drawing.Size(121, 21)
        Me.txt_NextDortavoIP.TabIndex = 12
        '
        'btn_WriterToTerminal
        '
        Me.btn_WriterToTerminal.Location = New System.Drawing.Point(257, 372)
        Me.btn_WriterToTerminal.Name = "btn_WriterToTerminal"
        Me.btn_WriterToTerminal.Size = New System.Drawing.Size(100, 23)
        Me.btn_WriterToTerminal.TabIndex = 2
        Me.btn_WriterToTerminal.Text = "OK"
        Me.btn_WriterToTerminal.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(363, 372)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbl_WebManagementPort
        '
        Me.lbl_WebManagementPort.BackColor = System.Drawing.Color.Transparent
        Me.lbl_WebManagementPort.Location = New System.Drawing.Point(56, 163)
        Me.lbl_WebManagementPort.Name = "lbl_WebManagementPort"
        Me.lbl_WebManagementPort.Size = New System.Drawing.Size(120, 13)
        Me.lbl_WebManagementPort.TabIndex = 0
        Me.lbl_WebManagementPort.Text = "Web Management Port"
        Me.lbl_WebManagementPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebManagementPort
        '
        Me.txt_WebManagementPort.Location = New System.Drawing.Point(182, 159)
        Me.txt_WebManagementPort.Name = "txt_WebManagementPort"
        Me.txt_WebManagementPort.Size = New System.Drawing.Size(121, 21)
        Me.txt_WebManagementPort.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label6.Location = New System.Drawing.Point(9, 359)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(460, 1)
        Me.Label6.TabIndex = 13
        '
        'frm_Terminal_Configure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(479, 399)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_TerminalID)
        Me.Controls.Add(Me.lbl_TerminalID)
        Me.Controls.Add(Me.lbl_IPAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txt_NextDortavoIP)
        Me.Controls.Add(Me.btn_WriterToTerminal)
        Me.Controls.Add(Me.lbl_SubnetMask)
        Me.Controls.Add(Me.cbo_ControlMode)
        Me.Controls.Add(Me.txt_AntiDuress_Password)
        Me.Controls.Add(Me.cbo_AntiPassBack)
        Me.Controls.Add(Me.lbl_Gateway)
        Me.Controls.Add(Me.lbl_AntiDuress_Password)
        Me.Controls.Add(Me.txt_ListenPort)
        Me.Controls.Add(Me.cbo_AntiDuress)
        Me.Controls.Add(Me.lbl_SoftPort)
        Me.Controls.Add(Me.lbl_AntiPassBack_Time)
        Me.Controls.Add(Me.txt_AntiPassBack_Time)
        Me.Controls.Add(Me.lbl_NextDortavoIP)
        Me.Controls.Add(Me.lbl_WebManagementPort)
        Me.Controls.Add(Me.txt_DortavoIPAddress)
        Me.Controls.Add(Me.lbl_DNS)
        Me.Controls.Add(Me.lbl_AntiDuress)
        Me.Controls.Add(Me.txt_SoftIPAddress)
        Me.Controls.Add(Me.txt_DortavoSubnetMask)
        Me.Controls.Add(Me.lbl_SoftIP)
        Me.Controls.Add(Me.lbl_AntiPassBack)
        Me.Controls.Add(Me.txt_WebManagementPort)
        Me.Controls.Add(Me.txt_DortavoGateway)
        Me.Controls.Add(Me.txt_DortavoDNS)
        Me.Controls.Add(Me.lbl_ControlMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Terminal_Configure"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configure"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_TerminalID As System.Windows.Forms.Label
    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents lbl_SubnetMask As System.Windows.Forms.Label
    Friend WithEvents lbl_Gateway As System.Windows.Forms.Label
    Friend WithEvents lbl_SoftPort As System.Windows.Forms.Label
    Friend WithEvents lbl_DNS As System.Windows.Forms.Label
    Friend WithEvents lbl_SoftIP As System.Windows.Forms.Label
    Friend WithEvents lbl_ControlMode As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiDuress As System.Windows.Forms.Label
    Friend WithEvents lbl_NextDortavoIP As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Time As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiDuress_Password As System.Windows.Forms.Label
    Friend WithEvents cbo_ControlMode As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_AntiPassBack As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_AntiDuress As System.Windows.Forms.ComboBox
    Friend WithEvents txt_TerminalID As System.Windows.Forms.TextBox
    Friend WithEvents txt_DortavoIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txt_DortavoSubnetMask As System.Windows.Forms.TextBox
    Friend WithEvents txt_DortavoGateway As System.Windows.Forms.TextBox
    Friend WithEvents txt_DortavoDNS As System.Windows.Forms.TextBox
    Friend WithEvents txt_SoftIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents txt_ListenPort As System.Windows.Forms.TextBox
    Friend WithEvents txt_AntiPassBack_Time As System.Windows.Forms.TextBox
    Friend WithEvents txt_AntiDuress_Password As System.Windows.Forms.TextBox
    Friend WithEvents txt_NextDortavoIP As System.Windows.Forms.TextBox
    Friend WithEvents btn_WriterToTerminal As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbl_WebManagementPort As System.Windows.Forms.Label
    Friend WithEvents txt_WebManagementPort As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
