<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Logon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Logon))
        Me.lbl_Account = New System.Windows.Forms.Label
        Me.lbl_Password = New System.Windows.Forms.Label
        Me.txt_Password = New System.Windows.Forms.TextBox
        Me.cbo_UserName = New System.Windows.Forms.ComboBox
        Me.btnLogon = New System.Windows.Forms.Button
        Me.btn_ClearUserList = New System.Windows.Forms.Button
        Me.lbl_Tip = New System.Windows.Forms.Label
        Me.pic_Image = New System.Windows.Forms.PictureBox
        Me.btn_Setting = New System.Windows.Forms.Button
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Account
        '
        Me.lbl_Account.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Account.Location = New System.Drawing.Point(36, 43)
        Me.lbl_Account.Name = "lbl_Account"
        Me.lbl_Account.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Account.TabIndex = 2
        Me.lbl_Account.Text = "Account"
        Me.lbl_Account.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Password
        '
        Me.lbl_Password.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password.Location = New System.Drawing.Point(36, 69)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Password.TabIndex = 2
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(119, 66)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(121, 21)
        Me.txt_Password.TabIndex = 1
        '
        'cbo_UserName
        '
        Me.cbo_UserName.FormattingEnabled = True
        Me.cbo_UserName.Location = New System.Drawing.Point(119, 40)
        Me.cbo_UserName.Name = "cbo_UserName"
        Me.cbo_UserName.Size = New System.Drawing.Size(121, 20)
        Me.cbo_UserName.TabIndex = 0
        '
        'btnLogon
        '
        Me.btnLogon.Location = New System.Drawing.Point(215, 144)
        Me.btnLogon.Name = "btnLogon"
        Me.btnLogon.Size = New System.Drawing.Size(89, 23)
        Me.btnLogon.TabIndex = 0
        Me.btnLogon.Text = "LogonIn"
        Me.btnLogon.UseVisualStyleBackColor = True
        '
        'btn_ClearUserList
        '
        Me.btn_ClearUserList.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_ClearUserList.BackColor = System.Drawing.SystemColors.Control
        Me.btn_ClearUserList.Location = New System.Drawing.Point(246, 40)
        Me.btn_ClearUserList.Name = "btn_ClearUserList"
        Me.btn_ClearUserList.Size = New System.Drawing.Size(20, 22)
        Me.btn_ClearUserList.TabIndex = 3
        Me.btn_ClearUserList.Text = "C"
        Me.btn_ClearUserList.UseVisualStyleBackColor = False
        '
        'lbl_Tip
        '
        Me.lbl_Tip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Tip.Location = New System.Drawing.Point(35, 126)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(250, 12)
        Me.lbl_Tip.TabIndex = 4
        Me.lbl_Tip.Text = "Tip"
        '
        'pic_Image
        '
        Me.pic_Image.Image = My.Resources.Resources.Downloading
        Me.pic_Image.Location = New System.Drawing.Point(11, 121)
        Me.pic_Image.Name = "pic_Image"
        Me.pic_Image.Size = New System.Drawing.Size(20, 20)
        Me.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Image.TabIndex = 5
        Me.pic_Image.TabStop = False
        '
        'btn_Setting
        '
        Me.btn_Setting.Location = New System.Drawing.Point(12, 144)
        Me.btn_Setting.Name = "btn_Setting"
        Me.btn_Setting.Size = New System.Drawing.Size(89, 23)
        Me.btn_Setting.TabIndex = 6
        Me.btn_Setting.Text = "Setting"
        Me.btn_Setting.UseVisualStyleBackColor = True
        '
        'frm_Logon
        '
        Me.AcceptButton = Me.btnLogon
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 172)
        Me.Controls.Add(Me.btn_Setting)
        Me.Controls.Add(Me.pic_Image)
        Me.Controls.Add(Me.lbl_Tip)
        Me.Controls.Add(Me.btnLogon)
        Me.Controls.Add(Me.btn_ClearUserList)
        Me.Controls.Add(Me.cbo_UserName)
        Me.Controls.Add(Me.txt_Password)
        Me.Controls.Add(Me.lbl_Password)
        Me.Controls.Add(Me.lbl_Account)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frm_Logon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lorrilor"
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Account As System.Windows.Forms.Label
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents cbo_UserName As System.Windows.Forms.ComboBox
    Friend WithEvents btnLogon As System.Windows.Forms.Button
    Friend WithEvents btn_ClearUserList As System.Windows.Forms.Button
    Friend WithEvents lbl_Tip As System.Windows.Forms.Label
    Friend WithEvents pic_Image As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Setting As System.Windows.Forms.Button

End Class
