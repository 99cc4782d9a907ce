<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MultiBagdeID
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Config = New System.Windows.Forms.ToolStripButton
        Me.TerminalListControl1 = New Lorrilor.TerminalListControl
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Config})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(646, 35)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Config
        '
        Me.btn_Config.Image = My.Resources.Resources.tool
        Me.btn_Config.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Config.Name = "btn_Config"
        Me.btn_Config.Size = New System.Drawing.Size(63, 32)
        Me.btn_Config.Text = "Configure"
        Me.btn_Config.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TerminalListControl1
        '
        Me.TerminalListControl1.Location = New System.Drawing.Point(63, 101)
        Me.TerminalListControl1.Name = "TerminalListControl1"
        Me.TerminalListControl1.Size = New System.Drawing.Size(482, 263)
        Me.TerminalListControl1.TabIndex = 0
        '
        'frm_MultiBagdeID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 437)
        Me.Controls.Add(Me.TerminalListControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_MultiBagdeID"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "207"
        Me.Text = "MultiBadgeID"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TerminalListControl1 As Lorrilor.TerminalListControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Config As System.Windows.Forms.ToolStripButton
End Class
