<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FloorListControl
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
        Me.pnl_Floor = New System.Windows.Forms.FlowLayoutPanel
        Me.SuspendLayout()
        '
        'pnl_Floor
        '
        Me.pnl_Floor.AutoScroll = True
        Me.pnl_Floor.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Floor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Floor.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Floor.Name = "pnl_Floor"
        Me.pnl_Floor.Size = New System.Drawing.Size(400, 300)
        Me.pnl_Floor.TabIndex = 0
        '
        'FloorListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnl_Floor)
        Me.Name = "FloorListControl"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Floor As System.Windows.Forms.FlowLayoutPanel

End Class
