<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LorrilorEmailAlarm_Advanced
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lbl_SmtpServerPort = New System.Windows.Forms.Label()
        Me.txt_SmtpPort = New System.Windows.Forms.TextBox()
        Me.chk_EnableSsl = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(124, 134)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(205, 134)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbl_SmtpServerPort
        '
        Me.lbl_SmtpServerPort.AutoSize = True
        Me.lbl_SmtpServerPort.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SmtpServerPort.Location = New System.Drawing.Point(35, 21)
        Me.lbl_SmtpServerPort.Name = "lbl_SmtpServerPort"
        Me.lbl_SmtpServerPort.Size = New System.Drawing.Size(59, 12)
        Me.lbl_SmtpServerPort.TabIndex = 1
        Me.lbl_SmtpServerPort.Text = "SMTP Port"
        '
        'txt_SmtpPort
        '
        Me.txt_SmtpPort.Location = New System.Drawing.Point(37, 36)
        Me.txt_SmtpPort.Name = "txt_SmtpPort"
        Me.txt_SmtpPort.Size = New System.Drawing.Size(78, 21)
        Me.txt_SmtpPort.TabIndex = 2
        '
        'chk_EnableSsl
        '
        Me.chk_EnableSsl.BackColor = System.Drawing.Color.Transparent
        Me.chk_EnableSsl.Location = New System.Drawing.Point(37, 72)
        Me.chk_EnableSsl.Name = "chk_EnableSsl"
        Me.chk_EnableSsl.Size = New System.Drawing.Size(243, 40)
        Me.chk_EnableSsl.TabIndex = 3
        Me.chk_EnableSsl.Text = "EnableSsl"
        Me.chk_EnableSsl.UseVisualStyleBackColor = False
        '
        'frm_LorrilorEmailAlarm_Advanced
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 165)
        Me.Controls.Add(Me.chk_EnableSsl)
        Me.Controls.Add(Me.txt_SmtpPort)
        Me.Controls.Add(Me.lbl_SmtpServerPort)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LorrilorEmailAlarm_Advanced"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advance Setting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbl_SmtpServerPort As System.Windows.Forms.Label
    Friend WithEvents txt_SmtpPort As System.Windows.Forms.TextBox
    Friend WithEvents chk_EnableSsl As System.Windows.Forms.CheckBox
End Class
