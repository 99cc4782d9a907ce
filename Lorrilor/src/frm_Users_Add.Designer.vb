<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Users_Add
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_UserName = New System.Windows.Forms.Label
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.lbl_PasswordConfirm = New System.Windows.Forms.Label
        Me.lbl_Role = New System.Windows.Forms.Label
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_UserName = New System.Windows.Forms.TextBox
        Me.txt_Password = New System.Windows.Forms.TextBox
        Me.txt_PasswordConfirm = New System.Windows.Forms.TextBox
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbo_Roles = New System.Windows.Forms.ComboBox
        Me.lbl_NickName = New System.Windows.Forms.Label
        Me.txt_NickName = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(131, 235)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 6
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(212, 235)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_UserName
        '
        Me.lbl_UserName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UserName.Location = New System.Drawing.Point(-8, 19)
        Me.lbl_UserName.Name = "lbl_UserName"
        Me.lbl_UserName.Size = New System.Drawing.Size(110, 12)
        Me.lbl_UserName.TabIndex = 1
        Me.lbl_UserName.Text = "Username"
        Me.lbl_UserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Password
        '
        Me.lbl_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password.Location = New System.Drawing.Point(-8, 74)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(110, 12)
        Me.lbl_Password.TabIndex = 1
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PasswordConfirm
        '
        Me.lbl_PasswordConfirm.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PasswordConfirm.Location = New System.Drawing.Point(-8, 101)
        Me.lbl_PasswordConfirm.Name = "lbl_PasswordConfirm"
        Me.lbl_PasswordConfirm.Size = New System.Drawing.Size(110, 12)
        Me.lbl_PasswordConfirm.TabIndex = 1
        Me.lbl_PasswordConfirm.Text = "PasswordConfirm"
        Me.lbl_PasswordConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Role
        '
        Me.lbl_Role.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Role.Location = New System.Drawing.Point(-8, 127)
        Me.lbl_Role.Name = "lbl_Role"
        Me.lbl_Role.Size = New System.Drawing.Size(110, 12)
        Me.lbl_Role.TabIndex = 1
        Me.lbl_Role.Text = "Role"
        Me.lbl_Role.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Note
        '
        Me.lbl_Note.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Note.Location = New System.Drawing.Point(-8, 164)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(110, 12)
        Me.lbl_Note.TabIndex = 1
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_UserName
        '
        Me.txt_UserName.Location = New System.Drawing.Point(105, 16)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.Size = New System.Drawing.Size(121, 21)
        Me.txt_UserName.TabIndex = 0
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(105, 70)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(121, 21)
        Me.txt_Password.TabIndex = 2
        '
        'txt_PasswordConfirm
        '
        Me.txt_PasswordConfirm.Location = New System.Drawing.Point(105, 97)
        Me.txt_PasswordConfirm.Name = "txt_PasswordConfirm"
        Me.txt_PasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_PasswordConfirm.Size = New System.Drawing.Size(121, 21)
        Me.txt_PasswordConfirm.TabIndex = 3
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(105, 150)
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(182, 54)
        Me.txt_Note.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(232, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "*"
        '
        'cbo_Roles
        '
        Me.cbo_Roles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Roles.FormattingEnabled = True
        Me.cbo_Roles.Location = New System.Drawing.Point(105, 124)
        Me.cbo_Roles.Name = "cbo_Roles"
        Me.cbo_Roles.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Roles.TabIndex = 4
        '
        'lbl_NickName
        '
        Me.lbl_NickName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NickName.Location = New System.Drawing.Point(-8, 47)
        Me.lbl_NickName.Name = "lbl_NickName"
        Me.lbl_NickName.Size = New System.Drawing.Size(110, 12)
        Me.lbl_NickName.TabIndex = 1
        Me.lbl_NickName.Text = "NickName"
        Me.lbl_NickName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_NickName
        '
        Me.txt_NickName.Location = New System.Drawing.Point(105, 43)
        Me.txt_NickName.Name = "txt_NickName"
        Me.txt_NickName.Size = New System.Drawing.Size(121, 21)
        Me.txt_NickName.TabIndex = 1
        '
        'frm_Users_Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(308, 267)
        Me.Controls.Add(Me.cbo_Roles)
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.txt_PasswordConfirm)
        Me.Controls.Add(Me.txt_Password)
        Me.Controls.Add(Me.txt_NickName)
        Me.Controls.Add(Me.txt_UserName)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_Role)
        Me.Controls.Add(Me.lbl_PasswordConfirm)
        Me.Controls.Add(Me.lbl_NickName)
        Me.Controls.Add(Me.lbl_Password)
        Me.Controls.Add(Me.lbl_UserName)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Users_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "add"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_UserName As System.Windows.Forms.Label
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents lbl_PasswordConfirm As System.Windows.Forms.Label
    Friend WithEvents lbl_Role As System.Windows.Forms.Label
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_UserName As System.Windows.Forms.TextBox
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents txt_PasswordConfirm As System.Windows.Forms.TextBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo_Roles As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NickName As System.Windows.Forms.Label
    Friend WithEvents txt_NickName As System.Windows.Forms.TextBox
End Class
