<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PersonGroup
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Add = New System.Windows.Forms.ToolStripButton()
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton()
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_Find = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_BatchModify = New System.Windows.Forms.ToolStripButton()
        Me.btn_FastReg = New System.Windows.Forms.ToolStripButton()
        Me.btn_Import = New System.Windows.Forms.ToolStripButton()
        Me.btn_UpLoad = New System.Windows.Forms.ToolStripButton()
        Me.btn_DownloadByID = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_RecycleBin = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tv_Group = New System.Windows.Forms.TreeView()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btn_GroupAdd = New System.Windows.Forms.ToolStripButton()
        Me.btn_GroupModify = New System.Windows.Forms.ToolStripButton()
        Me.btn_GroupDelete = New System.Windows.Forms.ToolStripButton()
        Me.lbl_PersonGroup = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh, Me.btn_Find, Me.ToolStripSeparator2, Me.btn_BatchModify, Me.btn_FastReg, Me.btn_Import, Me.btn_UpLoad, Me.btn_DownloadByID, Me.ToolStripSeparator3, Me.btn_RecycleBin})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(849, 40)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Add
        '
        Me.btn_Add.Image = My.Resources.Resources.add
        Me.btn_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(33, 37)
        Me.btn_Add.Text = "Add"
        Me.btn_Add.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'btn_Find
        '
        Me.btn_Find.Image = My.Resources.Resources.find
        Me.btn_Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(33, 37)
        Me.btn_Find.Text = "Find"
        Me.btn_Find.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'btn_BatchModify
        '
        Me.btn_BatchModify.Image = My.Resources.Resources.edit
        Me.btn_BatchModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_BatchModify.Name = "btn_BatchModify"
        Me.btn_BatchModify.Size = New System.Drawing.Size(81, 37)
        Me.btn_BatchModify.Text = "Batch modify"
        Me.btn_BatchModify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_FastReg
        '
        Me.btn_FastReg.Image = My.Resources.Resources.add
        Me.btn_FastReg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_FastReg.Name = "btn_FastReg"
        Me.btn_FastReg.Size = New System.Drawing.Size(57, 37)
        Me.btn_FastReg.Text = "Fast reg"
        Me.btn_FastReg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Import
        '
        Me.btn_Import.Image = My.Resources.Resources.import
        Me.btn_Import.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(45, 37)
        Me.btn_Import.Text = "Import"
        Me.btn_Import.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_UpLoad
        '
        Me.btn_UpLoad.Image = My.Resources.Resources.upload
        Me.btn_UpLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_UpLoad.Name = "btn_UpLoad"
        Me.btn_UpLoad.Size = New System.Drawing.Size(45, 37)
        Me.btn_UpLoad.Text = "Upload"
        Me.btn_UpLoad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_DownloadByID
        '
        Me.btn_DownloadByID.Image = My.Resources.Resources.download
        Me.btn_DownloadByID.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_DownloadByID.Name = "btn_DownloadByID"
        Me.btn_DownloadByID.Size = New System.Drawing.Size(63, 37)
        Me.btn_DownloadByID.Text = "Download"
        Me.btn_DownloadByID.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'btn_RecycleBin
        '
        Me.btn_RecycleBin.Image = My.Resources.Resources.del
        Me.btn_RecycleBin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_RecycleBin.Name = "btn_RecycleBin"
        Me.btn_RecycleBin.Size = New System.Drawing.Size(75, 37)
        Me.btn_RecycleBin.Text = "Recycle bin"
        Me.btn_RecycleBin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 40)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tv_Group)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_PersonGroup)
        Me.SplitContainer1.Size = New System.Drawing.Size(849, 476)
        Me.SplitContainer1.SplitterDistance = 200
        Me.SplitContainer1.TabIndex = 14
        '
        'tv_Group
        '
        Me.tv_Group.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tv_Group.HideSelection = False
        Me.tv_Group.Location = New System.Drawing.Point(0, 63)
        Me.tv_Group.Name = "tv_Group"
        Me.tv_Group.Size = New System.Drawing.Size(200, 413)
        Me.tv_Group.TabIndex = 2
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_GroupAdd, Me.btn_GroupModify, Me.btn_GroupDelete})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 23)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.ShowItemToolTips = False
        Me.ToolStrip2.Size = New System.Drawing.Size(200, 40)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btn_GroupAdd
        '
        Me.btn_GroupAdd.Image = My.Resources.Resources.add
        Me.btn_GroupAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GroupAdd.Name = "btn_GroupAdd"
        Me.btn_GroupAdd.Size = New System.Drawing.Size(33, 37)
        Me.btn_GroupAdd.Text = "Add"
        Me.btn_GroupAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_GroupModify
        '
        Me.btn_GroupModify.Image = My.Resources.Resources.edit
        Me.btn_GroupModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GroupModify.Name = "btn_GroupModify"
        Me.btn_GroupModify.Size = New System.Drawing.Size(45, 37)
        Me.btn_GroupModify.Text = "Modify"
        Me.btn_GroupModify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_GroupDelete
        '
        Me.btn_GroupDelete.Image = My.Resources.Resources.del
        Me.btn_GroupDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GroupDelete.Name = "btn_GroupDelete"
        Me.btn_GroupDelete.Size = New System.Drawing.Size(45, 37)
        Me.btn_GroupDelete.Text = "Delete"
        Me.btn_GroupDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lbl_PersonGroup
        '
        Me.lbl_PersonGroup.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PersonGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_PersonGroup.Location = New System.Drawing.Point(0, 0)
        Me.lbl_PersonGroup.Name = "lbl_PersonGroup"
        Me.lbl_PersonGroup.Size = New System.Drawing.Size(200, 23)
        Me.lbl_PersonGroup.TabIndex = 0
        Me.lbl_PersonGroup.Text = "Person Group"
        Me.lbl_PersonGroup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_PersonGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(849, 516)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_PersonGroup"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "101"
        Me.Text = "Person"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Find As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_BatchModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_FastReg As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Import As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_UpLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_DownloadByID As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_RecycleBin As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tv_Group As System.Windows.Forms.TreeView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_GroupAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_GroupModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_GroupDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_PersonGroup As System.Windows.Forms.Label
End Class
