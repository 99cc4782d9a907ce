<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Lift_SetUserlistType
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
        Me.radBlacklist = New System.Windows.Forms.RadioButton()
        Me.radWhitelist = New System.Windows.Forms.RadioButton()
        Me.lblSetUserlistType = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(115, 141)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(196, 141)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'radBlacklist
        '
        Me.radBlacklist.AutoSize = True
        Me.radBlacklist.BackColor = System.Drawing.Color.Transparent
        Me.radBlacklist.Location = New System.Drawing.Point(42, 64)
        Me.radBlacklist.Name = "radBlacklist"
        Me.radBlacklist.Size = New System.Drawing.Size(83, 16)
        Me.radBlacklist.TabIndex = 2
        Me.radBlacklist.TabStop = True
        Me.radBlacklist.Text = "Black list"
        Me.radBlacklist.UseVisualStyleBackColor = False
        '
        'radWhitelist
        '
        Me.radWhitelist.AutoSize = True
        Me.radWhitelist.BackColor = System.Drawing.Color.Transparent
        Me.radWhitelist.Location = New System.Drawing.Point(42, 97)
        Me.radWhitelist.Name = "radWhitelist"
        Me.radWhitelist.Size = New System.Drawing.Size(83, 16)
        Me.radWhitelist.TabIndex = 3
        Me.radWhitelist.TabStop = True
        Me.radWhitelist.Text = "White list"
        Me.radWhitelist.UseVisualStyleBackColor = False
        '
        'lblSetUserlistType
        '
        Me.lblSetUserlistType.AutoSize = True
        Me.lblSetUserlistType.BackColor = System.Drawing.Color.Transparent
        Me.lblSetUserlistType.Location = New System.Drawing.Point(21, 30)
        Me.lblSetUserlistType.Name = "lblSetUserlistType"
        Me.lblSetUserlistType.Size = New System.Drawing.Size(107, 12)
        Me.lblSetUserlistType.TabIndex = 4
        Me.lblSetUserlistType.Text = "Set Userlist Type"
        '
        'frm_Lift_SetUserlistType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 177)
        Me.Controls.Add(Me.lblSetUserlistType)
        Me.Controls.Add(Me.radWhitelist)
        Me.Controls.Add(Me.radBlacklist)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Lift_SetUserlistType"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Userlist Type"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radBlacklist As System.Windows.Forms.RadioButton
    Friend WithEvents radWhitelist As System.Windows.Forms.RadioButton
    Friend WithEvents lblSetUserlistType As System.Windows.Forms.Label
End Class
