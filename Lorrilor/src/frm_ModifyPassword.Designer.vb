<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ModifyPassword
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_CurrentUser As System.Windows.Forms.Label
    Friend WithEvents lbl_OldPassword As System.Windows.Forms.Label
    Friend WithEvents lbl_NewPassword As System.Windows.Forms.Label
    Friend WithEvents lbl_UserName As System.Windows.Forms.Label
    Friend WithEvents lbl_NewPasswordConfirm As System.Windows.Forms.Label
    Friend WithEvents txt_OldPassword As System.Windows.Forms.TextBox
    Friend WithEvents txt_NewPassword As System.Windows.Forms.TextBox
    Friend WithEvents txt_NewPasswordConfirm As System.Windows.Forms.TextBox

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_CurrentUser = New System.Windows.Forms.Label
        Me.lbl_OldPassword = New System.Windows.Forms.Label
        Me.lbl_NewPassword = New System.Windows.Forms.Label
        Me.lbl_UserName = New System.Windows.Forms.Label
        Me.lbl_NewPasswordConfirm = New System.Windows.Forms.Label
        Me.txt_OldPassword = New System.Windows.Forms.TextBox
        Me.txt_NewPassword = New System.Windows.Forms.TextBox
        Me.txt_NewPasswordConfirm = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(69, 188)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(150, 188)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_CurrentUser
        '
        Me.lbl_CurrentUser.AutoSize = True
        Me.lbl_CurrentUser.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CurrentUser.Location = New System.Drawing.Point(28, 22)
        Me.lbl_CurrentUser.Name = "lbl_CurrentUser"
        Me.lbl_CurrentUser.Size = New System.Drawing.Size(77, 12)
        Me.lbl_CurrentUser.TabIndex = 1
        Me.lbl_CurrentUser.Text = "Current User"
        '
        'lbl_OldPassword
        '
        Me.lbl_OldPassword.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OldPassword.Location = New System.Drawing.Point(3, 82)
        Me.lbl_OldPassword.Name = "lbl_OldPassword"
        Me.lbl_OldPassword.Size = New System.Drawing.Size(120, 12)
        Me.lbl_OldPassword.TabIndex = 1
        Me.lbl_OldPassword.Text = "OldPassword"
        Me.lbl_OldPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_NewPassword
        '
        Me.lbl_NewPassword.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NewPassword.Location = New System.Drawing.Point(3, 110)
        Me.lbl_NewPassword.Name = "lbl_NewPassword"
        Me.lbl_NewPassword.Size = New System.Drawing.Size(120, 12)
        Me.lbl_NewPassword.TabIndex = 1
        Me.lbl_NewPassword.Text = "NewPassword"
        Me.lbl_NewPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_UserName
        '
        Me.lbl_UserName.AutoSize = True
        Me.lbl_UserName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UserName.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_UserName.Location = New System.Drawing.Point(44, 44)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(61, 12)
        Me.lbl_UserName.TabIndex = 1
        Me.lbl_UserName.Text = "UserName"
        '
        'lbl_NewPasswordConfirm
        '
        Me.lbl_NewPasswordConfirm.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NewPasswordConfirm.Location = New System.Drawing.Point(3, 138)
        Me.lbl_NewPasswordConfirm.Name = "lbl_NewPasswordConfirm"
        Me.lbl_NewPasswordConfirm.Size = New System.Drawing.Size(120, 12)
        Me.lbl_NewPasswordConfirm.TabIndex = 1
        Me.lbl_NewPasswordConfirm.Text = "NewpasswordConfirm"
        Me.lbl_NewPasswordConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_OldPassword
        '
        Me.txt_OldPassword.Location = New System.Drawing.Point(125, 79)
        Me.txt_OldPassword.Name = "txt_OldPassword"
        Me.txt_OldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_OldPassword.Size = New System.Drawing.Size(100, 21)
        Me.txt_OldPassword.TabIndex = 0
        '
        'txt_NewPassword
        '
        Me.txt_NewPassword.Location = New System.Drawing.Point(125, 106)
        Me.txt_NewPassword.Name = "txt_NewPassword"
        Me.txt_NewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_NewPassword.Size = New System.Drawing.Size(100, 21)
        Me.txt_NewPassword.TabIndex = 1
        '
        'txt_NewPasswordConfirm
        '
        Me.txt_NewPasswordConfirm.Location = New System.Drawing.Point(125, 133)
        Me.txt_NewPasswordConfirm.Name = "txt_NewPasswordConfirm"
        Me.txt_NewPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_NewPasswordConfirm.Size = New System.Drawing.Size(100, 21)
        Me.txt_NewPasswordConfirm.TabIndex = 2
        '
        'frm_ModifyPassword
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(244, 220)
        Me.Controls.Add(Me.txt_NewPasswordConfirm)
        Me.Controls.Add(Me.txt_NewPassword)
        Me.Controls.Add(Me.txt_OldPassword)
        Me.Controls.Add(Me.lbl_NewPasswordConfirm)
        Me.Controls.Add(Me.lbl_NewPassword)
        Me.Controls.Add(Me.lbl_UserName)
        Me.Controls.Add(Me.lbl_OldPassword)
        Me.Controls.Add(Me.lbl_CurrentUser)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ModifyPassword"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "503"
        Me.Text = "ModifyPassword"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
