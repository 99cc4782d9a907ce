<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupLorrilorDatabaseControl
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
        Me.lbl_DBType_Tip = New System.Windows.Forms.Label
        Me.lbl_DB_Des = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbl_DBType_Tip
        '
        Me.lbl_DBType_Tip.AutoSize = True
        Me.lbl_DBType_Tip.Location = New System.Drawing.Point(28, 20)
        Me.lbl_DBType_Tip.Name = "lbl_DBType_Tip"
        Me.lbl_DBType_Tip.Size = New System.Drawing.Size(155, 12)
        Me.lbl_DBType_Tip.TabIndex = 1
        Me.lbl_DBType_Tip.Text = "Type of Database in using"
        '
        'lbl_DB_Des
        '
        Me.lbl_DB_Des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_DB_Des.Location = New System.Drawing.Point(39, 65)
        Me.lbl_DB_Des.Name = "lbl_DB_Des"
        Me.lbl_DB_Des.Size = New System.Drawing.Size(305, 64)
        Me.lbl_DB_Des.TabIndex = 3
        Me.lbl_DB_Des.Text = "DBType"
        '
        'BackupLorrilorDatabaseControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_DB_Des)
        Me.Controls.Add(Me.lbl_DBType_Tip)
        Me.Name = "BackupLorrilorDatabaseControl"
        Me.Size = New System.Drawing.Size(390, 161)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_DBType_Tip As System.Windows.Forms.Label
    Friend WithEvents lbl_DB_Des As System.Windows.Forms.Label

End Class
