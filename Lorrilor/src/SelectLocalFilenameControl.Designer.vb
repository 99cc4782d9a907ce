<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectLocalFilenameControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.grp_FilePath = New System.Windows.Forms.GroupBox()
        Me.txt_TableName = New System.Windows.Forms.TextBox()
        Me.lbl_FilePath = New System.Windows.Forms.Label()
        Me.lbl_TableName = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txt_FilePath = New System.Windows.Forms.TextBox()
        Me.btn_ConnectTest = New System.Windows.Forms.Button()
        Me.grp_LogonInfo = New System.Windows.Forms.GroupBox()
        Me.txt_Password = New System.Windows.Forms.TextBox()
        Me.lbl_Password = New System.Windows.Forms.Label()
        Me.grp_FilePath.SuspendLayout()
        Me.grp_LogonInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_FilePath
        '
        Me.grp_FilePath.Controls.Add(Me.txt_TableName)
        Me.grp_FilePath.Controls.Add(Me.lbl_FilePath)
        Me.grp_FilePath.Controls.Add(Me.lbl_TableName)
        Me.grp_FilePath.Controls.Add(Me.btnBrowse)
        Me.grp_FilePath.Controls.Add(Me.txt_FilePath)
        Me.grp_FilePath.Location = New System.Drawing.Point(3, 10)
        Me.grp_FilePath.Name = "grp_FilePath"
        Me.grp_FilePath.Size = New System.Drawing.Size(313, 78)
        Me.grp_FilePath.TabIndex = 0
        Me.grp_FilePath.TabStop = False
        Me.grp_FilePath.Text = "GroupBox1"
        '
        'txt_TableName
        '
        Me.txt_TableName.Location = New System.Drawing.Point(59, 47)
        Me.txt_TableName.Name = "txt_TableName"
        Me.txt_TableName.Size = New System.Drawing.Size(121, 21)
        Me.txt_TableName.TabIndex = 1
        '
        'lbl_FilePath
        '
        Me.lbl_FilePath.Location = New System.Drawing.Point(-41, 24)
        Me.lbl_FilePath.Name = "lbl_FilePath"
        Me.lbl_FilePath.Size = New System.Drawing.Size(100, 12)
        Me.lbl_FilePath.TabIndex = 0
        Me.lbl_FilePath.Text = "FilePath"
        Me.lbl_FilePath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TableName
        '
        Me.lbl_TableName.Location = New System.Drawing.Point(-41, 53)
        Me.lbl_TableName.Name = "lbl_TableName"
        Me.lbl_TableName.Size = New System.Drawing.Size(100, 12)
        Me.lbl_TableName.TabIndex = 0
        Me.lbl_TableName.Text = "TableName"
        Me.lbl_TableName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(266, 18)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(42, 23)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txt_FilePath
        '
        Me.txt_FilePath.Location = New System.Drawing.Point(59, 20)
        Me.txt_FilePath.Name = "txt_FilePath"
        Me.txt_FilePath.Size = New System.Drawing.Size(201, 21)
        Me.txt_FilePath.TabIndex = 0
        '
        'btn_ConnectTest
        '
        Me.btn_ConnectTest.Location = New System.Drawing.Point(190, 158)
        Me.btn_ConnectTest.Name = "btn_ConnectTest"
        Me.btn_ConnectTest.Size = New System.Drawing.Size(121, 23)
        Me.btn_ConnectTest.TabIndex = 1
        Me.btn_ConnectTest.Text = "Test Connect"
        Me.btn_ConnectTest.UseVisualStyleBackColor = True
        '
        'grp_LogonInfo
        '
        Me.grp_LogonInfo.Controls.Add(Me.txt_Password)
        Me.grp_LogonInfo.Controls.Add(Me.lbl_Password)
        Me.grp_LogonInfo.Location = New System.Drawing.Point(3, 94)
        Me.grp_LogonInfo.Name = "grp_LogonInfo"
        Me.grp_LogonInfo.Size = New System.Drawing.Size(313, 58)
        Me.grp_LogonInfo.TabIndex = 1
        Me.grp_LogonInfo.TabStop = False
        Me.grp_LogonInfo.Text = "LogonInfo"
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(61, 22)
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Password.Size = New System.Drawing.Size(121, 21)
        Me.txt_Password.TabIndex = 1
        '
        'lbl_Password
        '
        Me.lbl_Password.Location = New System.Drawing.Point(-41, 28)
        Me.lbl_Password.Name = "lbl_Password"
        Me.lbl_Password.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Password.TabIndex = 0
        Me.lbl_Password.Text = "Password"
        Me.lbl_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SelectLocalFilenameControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grp_LogonInfo)
        Me.Controls.Add(Me.btn_ConnectTest)
        Me.Controls.Add(Me.grp_FilePath)
        Me.Name = "SelectLocalFilenameControl"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.Size = New System.Drawing.Size(330, 196)
        Me.grp_FilePath.ResumeLayout(False)
        Me.grp_FilePath.PerformLayout()
        Me.grp_LogonInfo.ResumeLayout(False)
        Me.grp_LogonInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_FilePath As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txt_FilePath As System.Windows.Forms.TextBox
    Friend WithEvents btn_ConnectTest As System.Windows.Forms.Button
    Friend WithEvents grp_LogonInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Password As System.Windows.Forms.Label
    Friend WithEvents txt_Password As System.Windows.Forms.TextBox
    Friend WithEvents txt_TableName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TableName As System.Windows.Forms.Label
    Friend WithEvents lbl_FilePath As System.Windows.Forms.Label

End Class
