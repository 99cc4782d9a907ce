<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScanFingerprintFromTerminalControl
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
        Me.cmb_Terminal = New System.Windows.Forms.ComboBox
        Me.lbl_Terminal = New System.Windows.Forms.Label
        Me.btn_GetAllFinger = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmb_Terminal
        '
        Me.cmb_Terminal.DropDownHeight = 300
        Me.cmb_Terminal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Terminal.FormattingEnabled = True
        Me.cmb_Terminal.IntegralHeight = False
        Me.cmb_Terminal.Location = New System.Drawing.Point(38, 26)
        Me.cmb_Terminal.Name = "cmb_Terminal"
        Me.cmb_Terminal.Size = New System.Drawing.Size(145, 20)
        Me.cmb_Terminal.TabIndex = 1
        '
        'lbl_Terminal
        '
        Me.lbl_Terminal.AutoSize = True
        Me.lbl_Terminal.Location = New System.Drawing.Point(36, 11)
        Me.lbl_Terminal.Name = "lbl_Terminal"
        Me.lbl_Terminal.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Terminal.TabIndex = 2
        Me.lbl_Terminal.Text = "Terminal"
        '
        'btn_GetAllFinger
        '
        Me.btn_GetAllFinger.Location = New System.Drawing.Point(210, 23)
        Me.btn_GetAllFinger.Name = "btn_GetAllFinger"
        Me.btn_GetAllFinger.Size = New System.Drawing.Size(145, 23)
        Me.btn_GetAllFinger.TabIndex = 4
        Me.btn_GetAllFinger.Text = "Get All Fingerprint"
        Me.btn_GetAllFinger.UseVisualStyleBackColor = True
        '
        'ScanFingerprintFromTerminalControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btn_GetAllFinger)
        Me.Controls.Add(Me.lbl_Terminal)
        Me.Controls.Add(Me.cmb_Terminal)
        Me.Name = "ScanFingerprintFromTerminalControl"
        Me.Size = New System.Drawing.Size(515, 348)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmb_Terminal As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Terminal As System.Windows.Forms.Label
    Friend WithEvents btn_GetAllFinger As System.Windows.Forms.Button

End Class
