<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Group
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.GroupID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Add = New System.Windows.Forms.ToolStripButton
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_ShowDetail = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Floor = New System.Windows.Forms.ToolStripButton
        Me.btn_UpLoad = New System.Windows.Forms.ToolStripButton
        Me.spl_main = New System.Windows.Forms.SplitContainer
        Me.dgv_Detail = New System.Windows.Forms.DataGridView
        Me.DoorIDDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AccessibleDetail = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.TimeZoneIDDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lbl_GroupDetail = New System.Windows.Forms.Label
        Me.pnl_Edit = New System.Windows.Forms.Panel
        Me.pnl_EditTop = New System.Windows.Forms.Panel
        Me.lbl_Edit = New System.Windows.Forms.Label
        Me.lbl_GroupID = New System.Windows.Forms.Label
        Me.txt_GroupID = New System.Windows.Forms.TextBox
        Me.lbl_GroupName = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.dgv_Accession = New System.Windows.Forms.DataGridView
        Me.DoorIDAccession = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameAccession = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AccessibleAccession = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.TimeZoneIDAccession = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.pnl_EditBottom = New System.Windows.Forms.Panel
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.spl_main.Panel1.SuspendLayout()
        Me.spl_main.Panel2.SuspendLayout()
        Me.spl_main.SuspendLayout()
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Edit.SuspendLayout()
        Me.pnl_EditTop.SuspendLayout()
        CType(Me.dgv_Accession, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_EditBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GroupID, Me.NameColumn, Me.Note})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 11
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(250, 335)
        Me.DataGridView1.TabIndex = 7
        '
        'GroupID
        '
        Me.GroupID.DataPropertyName = "GroupID"
        Me.GroupID.HeaderText = "GroupID"
        Me.GroupID.Name = "GroupID"
        Me.GroupID.ReadOnly = True
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "GroupName"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh, Me.ToolStripSeparator2, Me.btn_ShowDetail, Me.ToolStripSeparator3, Me.btn_Floor, Me.btn_UpLoad})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(900, 40)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Add
        '
        Me.btn_Add.Image = Global.Lorrilor.My.Resources.Resources.add
        Me.btn_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(27, 37)
        Me.btn_Add.Text = "Add"
        Me.btn_Add.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Modify
        '
        Me.btn_Modify.Image = Global.Lorrilor.My.Resources.Resources.edit
        Me.btn_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Modify.Name = "btn_Modify"
        Me.btn_Modify.Size = New System.Drawing.Size(45, 37)
        Me.btn_Modify.Text = "Modify"
        Me.btn_Modify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Delete
        '
        Me.btn_Delete.Image = Global.Lorrilor.My.Resources.Resources.del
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
        Me.btn_Refresh.Image = Global.Lorrilor.My.Resources.Resources.refresh
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(51, 37)
        Me.btn_Refresh.Text = "Refresh"
        Me.btn_Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'btn_ShowDetail
        '
        Me.btn_ShowDetail.Image = Global.Lorrilor.My.Resources.Resources.ShowDetail
        Me.btn_ShowDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ShowDetail.Name = "btn_ShowDetail"
        Me.btn_ShowDetail.Size = New System.Drawing.Size(45, 37)
        Me.btn_ShowDetail.Text = "Detail"
        Me.btn_ShowDetail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'btn_Floor
        '
        Me.btn_Floor.Image = Global.Lorrilor.My.Resources.Resources.edit
        Me.btn_Floor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Floor.Name = "btn_Floor"
        Me.btn_Floor.Size = New System.Drawing.Size(45, 37)
        Me.btn_Floor.Text = "Floor"
        Me.btn_Floor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_UpLoad
        '
        Me.btn_UpLoad.Image = Global.Lorrilor.My.Resources.Resources.upload
        Me.btn_UpLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_UpLoad.Name = "btn_UpLoad"
        Me.btn_UpLoad.Size = New System.Drawing.Size(45, 37)
        Me.btn_UpLoad.Text = "Upload"
        Me.btn_UpLoad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'spl_main
        '
        Me.spl_main.Location = New System.Drawing.Point(0, 40)
        Me.spl_main.Name = "spl_main"
        '
        'spl_main.Panel1
        '
        Me.spl_main.Panel1.Controls.Add(Me.DataGridView1)
        '
        'spl_main.Panel2
        '
        Me.spl_main.Panel2.Controls.Add(Me.dgv_Detail)
        Me.spl_main.Panel2.Controls.Add(Me.lbl_GroupDetail)
        Me.spl_main.Size = New System.Drawing.Size(540, 335)
        Me.spl_main.SplitterDistance = 250
        Me.spl_main.TabIndex = 9
        '
        'dgv_Detail
        '
        Me.dgv_Detail.AllowUserToAddRows = False
        Me.dgv_Detail.AllowUserToDeleteRows = False
        Me.dgv_Detail.AllowUserToResizeRows = False
        Me.dgv_Detail.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Detail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DoorIDDetail, Me.NameDetail, Me.AccessibleDetail, Me.TimeZoneIDDetail})
        Me.dgv_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detail.Location = New System.Drawing.Point(0, 30)
        Me.dgv_Detail.Name = "dgv_Detail"
        Me.dgv_Detail.ReadOnly = True
        Me.dgv_Detail.RowHeadersVisible = False
        Me.dgv_Detail.RowHeadersWidth = 11
        Me.dgv_Detail.RowTemplate.Height = 20
        Me.dgv_Detail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detail.Size = New System.Drawing.Size(286, 305)
        Me.dgv_Detail.TabIndex = 8
        '
        'DoorIDDetail
        '
        Me.DoorIDDetail.DataPropertyName = "DoorID"
        Me.DoorIDDetail.HeaderText = "DoorID"
        Me.DoorIDDetail.Name = "DoorIDDetail"
        Me.DoorIDDetail.ReadOnly = True
        Me.DoorIDDetail.Width = 60
        '
        'NameDetail
        '
        Me.NameDetail.DataPropertyName = "Name"
        Me.NameDetail.HeaderText = "DoorName"
        Me.NameDetail.Name = "NameDetail"
        Me.NameDetail.ReadOnly = True
        '
        'AccessibleDetail
        '
        Me.AccessibleDetail.DataPropertyName = "Accessible"
        Me.AccessibleDetail.HeaderText = "Accessible"
        Me.AccessibleDetail.Name = "AccessibleDetail"
        Me.AccessibleDetail.ReadOnly = True
        Me.AccessibleDetail.Width = 70
        '
        'TimeZoneIDDetail
        '
        Me.TimeZoneIDDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TimeZoneIDDetail.DataPropertyName = "TimeZoneIDName"
        Me.TimeZoneIDDetail.HeaderText = "TimeZone"
        Me.TimeZoneIDDetail.Name = "TimeZoneIDDetail"
        Me.TimeZoneIDDetail.ReadOnly = True
        '
        'lbl_GroupDetail
        '
        Me.lbl_GroupDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_GroupDetail.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_GroupDetail.Location = New System.Drawing.Point(0, 0)
        Me.lbl_GroupDetail.Name = "lbl_GroupDetail"
        Me.lbl_GroupDetail.Size = New System.Drawing.Size(286, 30)
        Me.lbl_GroupDetail.TabIndex = 9
        Me.lbl_GroupDetail.Text = "Group Detail"
        Me.lbl_GroupDetail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Edit
        '
        Me.pnl_Edit.Controls.Add(Me.dgv_Accession)
        Me.pnl_Edit.Controls.Add(Me.pnl_EditTop)
        Me.pnl_Edit.Controls.Add(Me.pnl_EditBottom)
        Me.pnl_Edit.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Edit.Location = New System.Drawing.Point(540, 40)
        Me.pnl_Edit.Name = "pnl_Edit"
        Me.pnl_Edit.Padding = New System.Windows.Forms.Padding(5)
        Me.pnl_Edit.Size = New System.Drawing.Size(360, 378)
        Me.pnl_Edit.TabIndex = 10
        Me.pnl_Edit.Visible = False
        '
        'pnl_EditTop
        '
        Me.pnl_EditTop.Controls.Add(Me.lbl_Edit)
        Me.pnl_EditTop.Controls.Add(Me.lbl_GroupID)
        Me.pnl_EditTop.Controls.Add(Me.txt_GroupID)
        Me.pnl_EditTop.Controls.Add(Me.lbl_GroupName)
        Me.pnl_EditTop.Controls.Add(Me.txt_Name)
        Me.pnl_EditTop.Controls.Add(Me.lbl_Note)
        Me.pnl_EditTop.Controls.Add(Me.txt_Note)
        Me.pnl_EditTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_EditTop.Location = New System.Drawing.Point(5, 5)
        Me.pnl_EditTop.Name = "pnl_EditTop"
        Me.pnl_EditTop.Size = New System.Drawing.Size(350, 150)
        Me.pnl_EditTop.TabIndex = 0
        '
        'lbl_Edit
        '
        Me.lbl_Edit.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Edit.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Edit.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Edit.Name = "lbl_Edit"
        Me.lbl_Edit.Size = New System.Drawing.Size(350, 30)
        Me.lbl_Edit.TabIndex = 9
        Me.lbl_Edit.Text = "Group"
        Me.lbl_Edit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_GroupID
        '
        Me.lbl_GroupID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_GroupID.Location = New System.Drawing.Point(5, 40)
        Me.lbl_GroupID.Name = "lbl_GroupID"
        Me.lbl_GroupID.Size = New System.Drawing.Size(90, 13)
        Me.lbl_GroupID.TabIndex = 1
        Me.lbl_GroupID.Text = "GroupID"
        Me.lbl_GroupID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_GroupID
        '
        Me.txt_GroupID.Location = New System.Drawing.Point(100, 37)
        Me.txt_GroupID.MaxLength = 3
        Me.txt_GroupID.Name = "txt_GroupID"
        Me.txt_GroupID.Size = New System.Drawing.Size(123, 21)
        Me.txt_GroupID.TabIndex = 0
        '
        'lbl_GroupName
        '
        Me.lbl_GroupName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_GroupName.Location = New System.Drawing.Point(5, 70)
        Me.lbl_GroupName.Name = "lbl_GroupName"
        Me.lbl_GroupName.Size = New System.Drawing.Size(90, 13)
        Me.lbl_GroupName.TabIndex = 1
        Me.lbl_GroupName.Text = "Group Name"
        Me.lbl_GroupName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(100, 67)
        Me.txt_Name.MaxLength = 200
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(240, 21)
        Me.txt_Name.TabIndex = 1
        '
        'lbl_Note
        '
        Me.lbl_Note.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Note.Location = New System.Drawing.Point(5, 100)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Note.TabIndex = 1
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(100, 97)
        Me.txt_Note.MaxLength = 500
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(240, 45)
        Me.txt_Note.TabIndex = 2
        '
        'dgv_Accession
        '
        Me.dgv_Accession.AllowUserToAddRows = False
        Me.dgv_Accession.AllowUserToDeleteRows = False
        Me.dgv_Accession.AllowUserToResizeRows = False
        Me.dgv_Accession.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Accession.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Accession.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Accession.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DoorIDAccession, Me.NameAccession, Me.AccessibleAccession, Me.TimeZoneIDAccession})
        Me.dgv_Accession.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Accession.Location = New System.Drawing.Point(5, 155)
        Me.dgv_Accession.Name = "dgv_Accession"
        Me.dgv_Accession.RowHeadersVisible = False
        Me.dgv_Accession.RowHeadersWidth = 11
        Me.dgv_Accession.RowTemplate.Height = 20
        Me.dgv_Accession.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Accession.Size = New System.Drawing.Size(350, 178)
        Me.dgv_Accession.TabIndex = 3
        '
        'DoorIDAccession
        '
        Me.DoorIDAccession.DataPropertyName = "DoorID"
        Me.DoorIDAccession.HeaderText = "DoorID"
        Me.DoorIDAccession.Name = "DoorIDAccession"
        Me.DoorIDAccession.ReadOnly = True
        Me.DoorIDAccession.Width = 60
        '
        'NameAccession
        '
        Me.NameAccession.DataPropertyName = "Name"
        Me.NameAccession.HeaderText = "DoorName"
        Me.NameAccession.Name = "NameAccession"
        Me.NameAccession.ReadOnly = True
        '
        'AccessibleAccession
        '
        Me.AccessibleAccession.DataPropertyName = "Accessible"
        Me.AccessibleAccession.HeaderText = "Accessible"
        Me.AccessibleAccession.Name = "AccessibleAccession"
        Me.AccessibleAccession.Width = 70
        '
        'TimeZoneIDAccession
        '
        Me.TimeZoneIDAccession.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TimeZoneIDAccession.DataPropertyName = "TimeZone"
        Me.TimeZoneIDAccession.HeaderText = "TimeZone"
        Me.TimeZoneIDAccession.Name = "TimeZoneIDAccession"
        '
        'pnl_EditBottom
        '
        Me.pnl_EditBottom.Controls.Add(Me.btn_OK)
        Me.pnl_EditBottom.Controls.Add(Me.btn_Cancel)
        Me.pnl_EditBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_EditBottom.Location = New System.Drawing.Point(5, 333)
        Me.pnl_EditBottom.Name = "pnl_EditBottom"
        Me.pnl_EditBottom.Size = New System.Drawing.Size(350, 40)
        Me.pnl_EditBottom.TabIndex = 4
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(184, 9)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(265, 9)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Group
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 418)
        Me.Controls.Add(Me.spl_main)
        Me.Controls.Add(Me.pnl_Edit)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Group"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "205"
        Me.Text = "Group"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.spl_main.Panel1.ResumeLayout(False)
        Me.spl_main.Panel2.ResumeLayout(False)
        Me.spl_main.ResumeLayout(False)
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_EditTop.ResumeLayout(False)
        Me.pnl_EditTop.PerformLayout()
        CType(Me.dgv_Accession, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_EditBottom.ResumeLayout(False)
        Me.pnl_Edit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_ShowDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Floor As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_UpLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents spl_main As System.Windows.Forms.SplitContainer
    Friend WithEvents dgv_Detail As System.Windows.Forms.DataGridView
    Friend WithEvents DoorIDDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccessibleDetail As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TimeZoneIDDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_GroupDetail As System.Windows.Forms.Label
    Friend WithEvents pnl_Edit As System.Windows.Forms.Panel
    Friend WithEvents pnl_EditTop As System.Windows.Forms.Panel
    Friend WithEvents lbl_Edit As System.Windows.Forms.Label
    Friend WithEvents lbl_GroupID As System.Windows.Forms.Label
    Friend WithEvents txt_GroupID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_GroupName As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents dgv_Accession As System.Windows.Forms.DataGridView
    Friend WithEvents DoorIDAccession As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameAccession As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccessibleAccession As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TimeZoneIDAccession As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents pnl_EditBottom As System.Windows.Forms.Panel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
