<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogExport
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
        Me.pro_myPro = New System.Windows.Forms.ProgressBar
        Me.lbl_status = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'pro_myPro
        '
        Me.pro_myPro.Location = New System.Drawing.Point(23, 46)
        Me.pro_myPro.Name = "pro_myPro"
        Me.pro_myPro.Size = New System.Drawing.Size(506, 23)
        Me.pro_myPro.TabIndex = 0
        '
        'lbl_status
        '
        Me.lbl_status.AutoSize = True
        Me.lbl_status.Location = New System.Drawing.Point(261, 22)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(17, 12)
        Me.lbl_status.TabIndex = 1
        Me.lbl_status.Text = "0%"
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(553, 103)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.pro_myPro)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exporting..."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pro_myPro As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_status As System.Windows.Forms.Label
End Class
