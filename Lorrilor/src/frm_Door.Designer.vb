<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Door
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorSensorStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorManagementStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BF50Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsTA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TerminalID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DoorSensorID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Add = New System.Windows.Forms.ToolStripButton()
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton()
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_DoorEntrySetting = New System.Windows.Forms.ToolStripButton()
        Me.btn_RemoteControl = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_OpenDoor_Normal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_OpenDoor_Force = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_CloseDoor_Force = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Door_BackToNormalStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_OpenDoor_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_CloseDoor_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Door_BackNormalStatus_All = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Status, Me.DoorID, Me.NameColumn, Me.DoorSensorStatus, Me.DoorManagementStatus, Me.BF50Status, Me.IsTA, Me.TerminalID, Me.DoorIndex, Me.Note, Me.DoorSensorID})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 11
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(605, 355)
        Me.DataGridView1.TabIndex = 10
        '
        'Status
        '
        Me.Status.DataPropertyName = "Status"
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 80
        '
        'DoorID
        '
        Me.DoorID.DataPropertyName = "DoorID"
        Me.DoorID.HeaderText = "DoorID"
        Me.DoorID.Name = "DoorID"
        Me.DoorID.ReadOnly = True
        Me.DoorID.Width = 80
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "DoorName"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'DoorSensorStatus
        '
        Me.DoorSensorStatus.DataPropertyName = "DoorSensorStatus"
        Me.DoorSensorStatus.HeaderText = "DoorSensorStatus"
        Me.DoorSensorStatus.Name = "DoorSensorStatus"
        Me.DoorSensorStatus.ReadOnly = True
        Me.DoorSensorStatus.Width = 130
        '
        'DoorManagementStatus
        '
        Me.DoorManagementStatus.DataPropertyName = "SecurityStatus"
        Me.DoorManagementStatus.HeaderText = "DoorManagementStatus"
        Me.DoorManagementStatus.Name = "DoorManagementStatus"
        Me.DoorManagementStatus.ReadOnly = True
        Me.DoorManagementStatus.Width = 150
        '
        'BF50Status
        '
        Me.BF50Status.DataPropertyName = "BF50AliveStatus"
        Me.BF50Status.HeaderText = "BF50Status"
        Me.BF50Status.Name = "BF50Status"
        Me.BF50Status.ReadOnly = True
        Me.BF50Status.Width = 150
        '
        'IsTA
        '
        Me.IsTA.DataPropertyName = "IsTA"
        Me.IsTA.HeaderText = "IsTA"
        Me.IsTA.Name = "IsTA"
        Me.IsTA.ReadOnly = True
        Me.IsTA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsTA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'TerminalID
        '
        Me.TerminalID.DataPropertyName = "TerminalID"
        Me.TerminalID.HeaderText = "WithTerminal"
        Me.TerminalID.Name = "TerminalID"
        Me.TerminalID.ReadOnly = True
        '
        'DoorIndex
        '
        Me.DoorIndex.DataPropertyName = "DoorIndex"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DoorIndex.DefaultCellStyle = DataGridViewCellStyle4
        Me.DoorIndex.HeaderText = "DoorIndex"
        Me.DoorIndex.Name = "DoorIndex"
        Me.DoorIndex.ReadOnly = True
        Me.DoorIndex.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DoorIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DoorIndex.Width = 80
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.MinimumWidth = 200
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        Me.Note.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Note.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DoorSensorID
        '
        Me.DoorSensorID.DataPropertyName = "DoorSensorID"
        Me.DoorSensorID.HeaderText = "DoorSensorID"
        Me.DoorSensorID.Name = "DoorSensorID"
        Me.DoorSensorID.ReadOnly = True
        Me.DoorSensorID.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh, Me.btn_DoorEntrySetting, Me.btn_RemoteControl})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(605, 40)
        Me.ToolStrip1.TabIndex = 9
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
        Me.btn_Add.Visible = False
        '
        'btn_Modify
        '
        Me.btn_Modify.Image = My.Resources.Resources.edit
        Me.btn_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Modify.Name = "btn_Modify"
        Me.btn_Modify.Size = New System.Drawing.Size(45, 37)
        Me.btn_Modify.Text = "Modify"
        Me.btn_Modify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btn_Modify.Visible = False
        '
        'btn_Delete
        '
        Me.btn_Delete.Image = My.Resources.Resources.del
        Me.btn_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(45, 37)
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btn_Delete.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator1.Visible = False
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
        'btn_DoorEntrySetting
        '
        Me.btn_DoorEntrySetting.Image = My.Resources.Resources.EntryPoint
        Me.btn_DoorEntrySetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_DoorEntrySetting.Name = "btn_DoorEntrySetting"
        Me.btn_DoorEntrySetting.Size = New System.Drawing.Size(63, 37)
        Me.btn_DoorEntrySetting.Text = "Configure"
        Me.btn_DoorEntrySetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_RemoteControl
        '
        Me.btn_RemoteControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_OpenDoor_Normal, Me.ToolStripSeparator5, Me.btn_OpenDoor_Force, Me.btn_CloseDoor_Force, Me.btn_Door_BackToNormalStatus, Me.ToolStripSeparator4, Me.btn_OpenDoor_All, Me.btn_CloseDoor_All, Me.btn_Door_BackNormalStatus_All})
        Me.btn_RemoteControl.Image = My.Resources.Resources.RemoteControl
        Me.btn_RemoteControl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_RemoteControl.Name = "btn_RemoteControl"
        Me.btn_RemoteControl.Size = New System.Drawing.Size(96, 37)
        Me.btn_RemoteControl.Text = "RemoteControl"
        Me.btn_RemoteControl.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_OpenDoor_Normal
        '
        Me.btn_OpenDoor_Normal.Name = "btn_OpenDoor_Normal"
        Me.btn_OpenDoor_Normal.Size = New System.Drawing.Size(214, 22)
        Me.btn_OpenDoor_Normal.Text = "Open Door"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(211, 6)
        '
        'btn_OpenDoor_Force
        '
        Me.btn_OpenDoor_Force.Name = "btn_OpenDoor_Force"
        Me.btn_OpenDoor_Force.Size = New System.Drawing.Size(214, 22)
        Me.btn_OpenDoor_Force.Text = "Force Open Door"
        '
        'btn_CloseDoor_Force
        '
        Me.btn_CloseDoor_Force.Name = "btn_CloseDoor_Force"
        Me.btn_CloseDoor_Force.Size = New System.Drawing.Size(214, 22)
        Me.btn_CloseDoor_Force.Text = "Force Close Door"
        '
        'btn_Door_BackToNormalStatus
        '
        Me.btn_Door_BackToNormalStatus.Name = "btn_Door_BackToNormalStatus"
        Me.btn_Door_BackToNormalStatus.Size = New System.Drawing.Size(214, 22)
        Me.btn_Door_BackToNormalStatus.Text = "To Normal State"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(211, 6)
        '
        'btn_OpenDoor_All
        '
        Me.btn_OpenDoor_All.Name = "btn_OpenDoor_All"
        Me.btn_OpenDoor_All.Size = New System.Drawing.Size(214, 22)
        Me.btn_OpenDoor_All.Text = "Force Open All Door"
        '
        'btn_CloseDoor_All
        '
        Me.btn_CloseDoor_All.Name = "btn_CloseDoor_All"
        Me.btn_CloseDoor_All.Size = New System.Drawing.Size(214, 22)
        Me.btn_CloseDoor_All.Text = "Force Close All Door"
        '
        'btn_Door_BackNormalStatus_All
        '
        Me.btn_Door_BackNormalStatus_All.Name = "btn_Door_BackNormalStatus_All"
        Me.btn_Door_BackNormalStatus_All.Size = New System.Drawing.Size(214, 22)
        Me.btn_Door_BackNormalStatus_All.Text = "All Door To Normal State"
        '
        'frm_Door
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 395)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Door"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "204"
        Me.Text = "Door"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_DoorEntrySetting As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_RemoteControl As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_OpenDoor_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_CloseDoor_Force As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Door_BackToNormalStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_OpenDoor_Force As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_OpenDoor_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_CloseDoor_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Door_BackNormalStatus_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorSensorStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorManagementStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BF50Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsTA As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TerminalID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorSensorID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
