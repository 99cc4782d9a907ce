<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Department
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
        Me.btn_Add = New System.Windows.Forms.ToolStripButton
        Me.btn_AddChild = New System.Windows.Forms.ToolStripButton
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_AddChild, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(513, 40)
        Me.ToolStrip1.TabIndex = 11
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Add
        '
        Me.btn_Add.Image = My.Resources.Resources.add
        Me.btn_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(27, 37)
        Me.btn_Add.Text = "Add"
        Me.btn_Add.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_AddChild
        '
        Me.btn_AddChild.Image = My.Resources.Resources.AddChild
        Me.btn_AddChild.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_AddChild.Name = "btn_AddChild"
        Me.btn_AddChild.Size = New System.Drawing.Size(63, 37)
        Me.btn_AddChild.Text = "Add child"
        Me.btn_AddChild.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Modify
        '
        Me.btn_Modify.Image = My.Resources.Resources.edit
        Me.btn_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Modify.Name = "btn_Modify"
        Me.btn_Modify.Size = New System.Drawing.Size(45, 37)
        Me.btn_Modify.Text = "Modify"
        Me.btn_Modify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Delete
        '
        Me.btn_Delete.Image = My.Resources.Resources.del
        Me.btn_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(45, 37)
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Image = My.Resources.Resources.refresh
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(51, 37)
        Me.btn_Refresh.Text = "Refresh"
        Me.btn_Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(43, 99)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowLines = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(456, 208)
        Me.TreeView1.TabIndex = 12
        '
        'frm_Department
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 421)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Department"
        Me.Tag = "102"
        Me.Text = "department"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_AddChild As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
End Class
