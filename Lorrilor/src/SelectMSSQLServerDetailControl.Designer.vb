<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectMSSQLServerDetailControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnl_UsernameAndPassword = New System.Windows.Forms.Panel
        Me.txt_Account = New System.Windows.Forms.TextBox
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.lbl_Account = New System.Windows.Forms.Label
        Me.txt_Password = New System.Windows.Forms.TextBox
        Me.txt_ServerName = New System.Windows.Forms.TextBox
        Me.txt_DatabaseName = New System.Windows.Forms.TextBox
        Me.rad_AccountPassword = New System.Windows.Forms.RadioButton
        Me.rad_NT = New System.Windows.Forms.RadioButton
        Me.lbl_ServerNameOrIP = New System.Windows.Forms.Label
        Me.lbl_DatabaseName = New System.Windows.Forms.Label
        Me.lbl_LogonInfo = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbl_TableName = New System.Windows.Forms.Label
        Me.lbl_3 = New System.Windows.Forms.Label
        Me.txt_TableName = New System.Windows.Forms.TextBox
        Me.btn_TestConnection = New System.Windows.Forms.Button
        Me.pnl_UsernameAndPassword.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_UsernameAndPassword
        '
        Me.pnl_UsernameAndPassword.BackColor = System.Drawing.Color.Transparent
        Me.pnl_UsernameAndPassword.Controls.Add(Me.txt_Account)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.lbl_Password)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.lbl_Account)
        Me.pnl_UsernameAndPassword.Controls.Add(Me.txt_Password)
        Me.pnl_UsernameAndPassword.Enabled = False
        Me.pnl_UsernameAndPassword.Location = New System.Drawing.Point(16, 153)
        Me.pnl_UsernameAndPassword.Name = "pnl_UsernameAndPassword"
        Me.pnl_UsernameAndPassword.Size = New System.Drawing.Size(257, 59)
        Me.pnl_UsernameAndPassword.TabIndex = 5
        '
        'txt_Account
        '
        Me.txt_Account.Location = New System.Drawing.Point(122, 6)
        Me.txt_Account.Name = "txt_Account"
        Me.txt_Account.Size = New System.Drawing.Size(100, 21)
        Me.txt_Account.TabIndex = 0
        '
        'lbl_Password
        '
        Me.lbl_Password.Location = New System.Drawing.Point(40, 36)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(80, 12)
        Me.lbl_Password.TabIndex = 0
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Account
        '
        Me.lbl_Account.Location = New System.Drawing.Point(40, 9)
        Me.lbl_Account.Name = "lbl_Account"
        Me.lbl_Account.Size = New System.Drawing.Size(80, 12)
        Me.lbl_Account.TabIndex = 0
        Me.lbl_Account.Text = "Account"
        Me.lbl_Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(122, 33)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(100, 21)
        Me.txt_Password.TabIndex = 1
        '
        'txt_ServerName
        '
        Me.txt_ServerName.Location = New System.Drawing.Point(167, 10)
        Me.txt_ServerName.Name = "txt_ServerName"
        Me.txt_ServerName.Size = New System.Drawing.Size(100, 21)
        Me.txt_ServerName.TabIndex = 0
        '
        'txt_DatabaseName
        '
        Me.txt_DatabaseName.Location = New System.Drawing.Point(167, 37)
        Me.txt_DatabaseName.Name = "txt_DatabaseName"
        Me.txt_DatabaseName.Size = New System.Drawing.Size(100, 21)
        Me.txt_DatabaseName.TabIndex = 1
        '
        'rad_AccountPassword
        '
        Me.rad_AccountPassword.AutoSize = True
        Me.rad_AccountPassword.Location = New System.Drawing.Point(64, 137)
        Me.rad_AccountPassword.Name = "rad_AccountPassword"
        Me.rad_AccountPassword.Size = New System.Drawing.Size(221, 16)
        Me.rad_AccountPassword.TabIndex = 4
        Me.rad_AccountPassword.TabStop = True
        Me.rad_AccountPassword.Text = "UseTheFollowingAccountAndPassword"
        Me.rad_AccountPassword.UseVisualStyleBackColor = True
        '
        'rad_NT
        '
        Me.rad_NT.AutoSize = True
        Me.rad_NT.Checked = True
        Me.rad_NT.Location = New System.Drawing.Point(64, 115)
        Me.rad_NT.Name = "rad_NT"
        Me.rad_NT.Size = New System.Drawing.Size(209, 16)
        Me.rad_NT.TabIndex = 3
        Me.rad_NT.TabStop = True
        Me.rad_NT.Text = "IntegratedSecurityWithWindowsNT"
        Me.rad_NT.UseVisualStyleBackColor = True
        '
        'lbl_ServerNameOrIP
        '
        Me.lbl_ServerNameOrIP.Location = New System.Drawing.Point(36, 13)
        Me.lbl_ServerNameOrIP.Name = "lbl_ServerNameOrIP"
        Me.lbl_ServerNameOrIP.Size = New System.Drawing.Size(130, 12)
        Me.lbl_ServerNameOrIP.TabIndex = 0
        Me.lbl_ServerNameOrIP.Text = "Server Name or IP Address"
        '
        'lbl_DatabaseName
        '
        Me.lbl_DatabaseName.Location = New System.Drawing.Point(36, 40)
        Me.lbl_DatabaseName.Name = "lbl_DatabaseName"
        Me.lbl_DatabaseName.Size = New System.Drawing.Size(130, 12)
        Me.lbl_DatabaseName.TabIndex = 0
        Me.lbl_DatabaseName.Text = "DatabaseName"
        '
        'lbl_LogonInfo
        '
        Me.lbl_LogonInfo.Location = New System.Drawing.Point(36, 98)
        Me.lbl_LogonInfo.Name = "lbl_LogonInfo"
        Me.lbl_LogonInfo.Size = New System.Drawing.Size(130, 12)
        Me.lbl_LogonInfo.TabIndex = 0
        Me.lbl_LogonInfo.Text = "LogonInfo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "4,"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "2,"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "1,"
        '
        'lbl_TableName
        '
        Me.lbl_TableName.Location = New System.Drawing.Point(36, 67)
        Me.lbl_TableName.Name = "lbl_TableName"
        Me.lbl_TableName.Size = New System.Drawing.Size(130, 12)
        Me.lbl_TableName.TabIndex = 0
        Me.lbl_TableName.Text = "TableName"
        '
        'lbl_3
        '
        Me.lbl_3.AutoSize = True
        Me.lbl_3.Location = New System.Drawing.Point(14, 67)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(17, 12)
        Me.lbl_3.TabIndex = 0
        Me.lbl_3.Text = "3,"
        '
        'txt_TableName
        '
        Me.txt_TableName.Location = New System.Drawing.Point(167, 64)
        Me.txt_TableName.Name = "txt_TableName"
        Me.txt_TableName.Size = New System.Drawing.Size(100, 21)
        Me.txt_TableName.TabIndex = 2
        '
        'btn_TestConnection
        '
        Me.btn_TestConnection.Location = New System.Drawing.Point(167, 209)
        Me.btn_TestConnection.Name = "btn_TestConnection"
        Me.btn_TestConnection.Size = New System.Drawing.Size(118, 23)
        Me.btn_TestConnection.TabIndex = 6
        Me.btn_TestConnection.Text = "Test Connect"
        Me.btn_TestConnection.UseVisualStyleBackColor = True
        '
        'SelectMSSQLServerDetailControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_TestConnection)
        Me.Controls.Add(Me.pnl_UsernameAndPassword)
        Me.Controls.Add(Me.txt_ServerName)
        Me.Controls.Add(Me.lbl_ServerNameOrIP)
        Me.Controls.Add(Me.txt_TableName)
        Me.Controls.Add(Me.txt_DatabaseName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.rad_AccountPassword)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rad_NT)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_TableName)
        Me.Controls.Add(Me.lbl_LogonInfo)
        Me.Controls.Add(Me.lbl_DatabaseName)
        Me.Name = "SelectMSSQLServerDetailControl"
        Me.Padding = New System.Windows.Forms.Padding(5, 10, 10, 0)
        Me.Size = New System.Drawing.Size(297, 243)
        Me.pnl_UsernameAndPassword.ResumeLayout(False)
        Me.pnl_UsernameAndPassword.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_UsernameAndPassword As System.Windows.Forms.Panel
    Friend WithEvents txt_Account As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_Account As System.Windows.Forms.Label
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents txt_ServerName As System.Windows.Forms.TextBox
    Friend WithEvents txt_DatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents rad_AccountPassword As System.Windows.Forms.RadioButton
    Friend WithEvents rad_NT As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_ServerNameOrIP As System.Windows.Forms.Label
    Friend WithEvents lbl_DatabaseName As System.Windows.Forms.Label
    Friend WithEvents lbl_LogonInfo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_TableName As System.Windows.Forms.Label
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents txt_TableName As System.Windows.Forms.TextBox
    Friend WithEvents btn_TestConnection As System.Windows.Forms.Button
End Class
