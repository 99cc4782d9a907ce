<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Roles_Add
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_OK = New System.Windows.Forms.Button
        Me.lbl_RoleID = New System.Windows.Forms.Label
        Me.lbl_RoleName = New System.Windows.Forms.Label
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_RoleID = New System.Windows.Forms.TextBox
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.Tree_Role = New System.Windows.Forms.TreeView
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.chk_Export = New System.Windows.Forms.CheckBox
        Me.chk_Print = New System.Windows.Forms.CheckBox
        Me.pnl_Top.SuspendLayout()
        Me.pnl_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(136, 28)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'lbl_RoleID
        '
        Me.lbl_RoleID.Location = New System.Drawing.Point(-22, 13)
        Me.lbl_RoleID.Name = "lbl_RoleID"
        Me.lbl_RoleID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_RoleID.TabIndex = 1
        Me.lbl_RoleID.Text = "RoleID"
        Me.lbl_RoleID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_RoleName
        '
        Me.lbl_RoleName.Location = New System.Drawing.Point(-22, 41)
        Me.lbl_RoleName.Name = "lbl_RoleName"
        Me.lbl_RoleName.Size = New System.Drawing.Size(100, 12)
        Me.lbl_RoleName.TabIndex = 1
        Me.lbl_RoleName.Text = "RoleName"
        Me.lbl_RoleName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Note
        '
        Me.lbl_Note.Location = New System.Drawing.Point(-22, 67)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Note.TabIndex = 1
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_RoleID
        '
        Me.txt_RoleID.Location = New System.Drawing.Point(80, 7)
        Me.txt_RoleID.Name = "txt_RoleID"
        Me.txt_RoleID.Size = New System.Drawing.Size(100, 21)
        Me.txt_RoleID.TabIndex = 0
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(80, 34)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(100, 21)
        Me.txt_Name.TabIndex = 1
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(80, 61)
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(219, 21)
        Me.txt_Note.TabIndex = 2
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(217, 28)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'Tree_Role
        '
        Me.Tree_Role.CheckBoxes = True
        Me.Tree_Role.Location = New System.Drawing.Point(80, 106)
        Me.Tree_Role.Name = "Tree_Role"
        Me.Tree_Role.Size = New System.Drawing.Size(100, 217)
        Me.Tree_Role.TabIndex = 1
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.Label5)
        Me.pnl_Top.Controls.Add(Me.Label4)
        Me.pnl_Top.Controls.Add(Me.txt_RoleID)
        Me.pnl_Top.Controls.Add(Me.lbl_RoleID)
        Me.pnl_Top.Controls.Add(Me.lbl_RoleName)
        Me.pnl_Top.Controls.Add(Me.txt_Note)
        Me.pnl_Top.Controls.Add(Me.lbl_Note)
        Me.pnl_Top.Controls.Add(Me.txt_Name)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(398, 90)
        Me.pnl_Top.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(186, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "*"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(186, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "(1 - 65535)"
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Controls.Add(Me.chk_Export)
        Me.pnl_Bottom.Controls.Add(Me.chk_Print)
        Me.pnl_Bottom.Controls.Add(Me.btn_Cancel)
        Me.pnl_Bottom.Controls.Add(Me.btn_OK)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 375)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(398, 61)
        Me.pnl_Bottom.TabIndex = 2
        '
        'chk_Export
        '
        Me.chk_Export.AutoSize = True
        Me.chk_Export.Location = New System.Drawing.Point(88, 3)
        Me.chk_Export.Name = "chk_Export"
        Me.chk_Export.Size = New System.Drawing.Size(60, 16)
        Me.chk_Export.TabIndex = 2
        Me.chk_Export.Text = "Export"
        Me.chk_Export.UseVisualStyleBackColor = True
        '
        'chk_Print
        '
        Me.chk_Print.AutoSize = True
        Me.chk_Print.Location = New System.Drawing.Point(12, 3)
        Me.chk_Print.Name = "chk_Print"
        Me.chk_Print.Size = New System.Drawing.Size(54, 16)
        Me.chk_Print.TabIndex = 2
        Me.chk_Print.Text = "Print"
        Me.chk_Print.UseVisualStyleBackColor = True
        '
        'frm_Roles_Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(398, 436)
        Me.Controls.Add(Me.Tree_Role)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Roles_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "add"
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.pnl_Bottom.ResumeLayout(False)
        Me.pnl_Bottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents lbl_RoleID As System.Windows.Forms.Label
    Friend WithEvents lbl_RoleName As System.Windows.Forms.Label
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_RoleID As System.Windows.Forms.TextBox
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents Tree_Role As System.Windows.Forms.TreeView
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chk_Export As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Print As System.Windows.Forms.CheckBox
End Class
