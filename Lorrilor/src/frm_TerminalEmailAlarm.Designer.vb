<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TerminalEmailAlarm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TerminalListControl1 = New Lorrilor.TerminalListControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Config = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TerminalListControl1
        '
        Me.TerminalListControl1.Location = New System.Drawing.Point(46, 132)
        Me.TerminalListControl1.Name = "TerminalListControl1"
        Me.TerminalListControl1.Size = New System.Drawing.Size(482, 263)
        Me.TerminalListControl1.TabIndex = 4
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Config})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(630, 35)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Config
        '
        Me.btn_Config.Image = Global.Lorrilor.My.Resources.Resources.tool
        Me.btn_Config.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Config.Name = "btn_Config"
        Me.btn_Config.Size = New System.Drawing.Size(63, 32)
        Me.btn_Config.Text = "Configure"
        Me.btn_Config.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'frm_EmailAlarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 439)
        Me.Controls.Add(Me.TerminalListControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_EmailAlarm"
        Me.Tag = "209"
        Me.Text = "Email Alarm"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TerminalListControl1 As Lorrilor.TerminalListControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Config As System.Windows.Forms.ToolStripButton
End Class
