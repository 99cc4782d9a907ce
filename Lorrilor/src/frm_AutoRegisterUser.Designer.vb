<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AutoRegisterUser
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmployeeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Action = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Title = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BypassTimeZoneLevel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.CheckExpire = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ExpireFrom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExpireTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PersonalPassword = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Group01 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Group02 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Group03 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Group04 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TargetTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.btn_ExecuteNow = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Setting = New System.Windows.Forms.ToolStripButton
        Me.btnMoreAction = New System.Windows.Forms.ToolStripDropDownButton
        Me.btnDeleteFromTerminal = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.EmployeeID, Me.CardNo, Me.Action, Me.NameColumn, Me.Department, Me.Title, Me.UserType, Me.BypassTimeZoneLevel, Me.UserEnabled, Me.CheckExpire, Me.ExpireFrom, Me.ExpireTo, Me.PersonalPassword, Me.Group01, Me.Group02, Me.Group03, Me.Group04, Me.TargetTerminal, Me.Note})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 11
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(643, 370)
        Me.DataGridView1.TabIndex = 16
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'EmployeeID
        '
        Me.EmployeeID.DataPropertyName = "EmployeeID"
        Me.EmployeeID.HeaderText = "EmployeeID"
        Me.EmployeeID.Name = "EmployeeID"
        Me.EmployeeID.ReadOnly = True
        '
        'CardNo
        '
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "CardNo"
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        '
        'Action
        '
        Me.Action.DataPropertyName = "Action"
        Me.Action.HeaderText = "Action"
        Me.Action.Name = "Action"
        Me.Action.ReadOnly = True
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'Department
        '
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        '
        'Title
        '
        Me.Title.DataPropertyName = "Title"
        Me.Title.HeaderText = "WorkTitle"
        Me.Title.Name = "Title"
        Me.Title.ReadOnly = True
        '
        'UserType
        '
        Me.UserType.DataPropertyName = "UserType"
        Me.UserType.HeaderText = "UserType"
        Me.UserType.Name = "UserType"
        Me.UserType.ReadOnly = True
        '
        'BypassTimeZoneLevel
        '
        Me.BypassTimeZoneLevel.DataPropertyName = "BypassTimeZoneLevel"
        Me.BypassTimeZoneLevel.HeaderText = "BypassTimeZoneLevel"
        Me.BypassTimeZoneLevel.Name = "BypassTimeZoneLevel"
        Me.BypassTimeZoneLevel.ReadOnly = True
        Me.BypassTimeZoneLevel.Width = 120
        '
        'UserEnabled
        '
        Me.UserEnabled.DataPropertyName = "UserEnabled"
        Me.UserEnabled.HeaderText = "IsEnabled"
        Me.UserEnabled.Name = "UserEnabled"
        Me.UserEnabled.ReadOnly = True
        '
        'CheckExpire
        '
        Me.CheckExpire.DataPropertyName = "CheckExpire"
        Me.CheckExpire.HeaderText = "CheckExpire"
        Me.CheckExpire.Name = "CheckExpire"
        Me.CheckExpire.ReadOnly = True
        '
        'ExpireFrom
        '
        Me.ExpireFrom.DataPropertyName = "ExpireFrom"
        DataGridViewCellStyle3.Format = "g"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.ExpireFrom.DefaultCellStyle = DataGridViewCellStyle3
        Me.ExpireFrom.HeaderText = "ExpireFrom"
        Me.ExpireFrom.Name = "ExpireFrom"
        Me.ExpireFrom.ReadOnly = True
        Me.ExpireFrom.Width = 120
        '
        'ExpireTo
        '
        Me.ExpireTo.DataPropertyName = "ExpireTo"
        DataGridViewCellStyle4.Format = "g"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ExpireTo.DefaultCellStyle = DataGridViewCellStyle4
        Me.ExpireTo.HeaderText = "ExpireTo"
        Me.ExpireTo.Name = "ExpireTo"
        Me.ExpireTo.ReadOnly = True
        Me.ExpireTo.Width = 120
        '
        'PersonalPassword
        '
        Me.PersonalPassword.DataPropertyName = "PersonalPassword"
        Me.PersonalPassword.HeaderText = "PersonalPassword"
        Me.PersonalPassword.Name = "PersonalPassword"
        Me.PersonalPassword.ReadOnly = True
        '
        'Group01
        '
        Me.Group01.DataPropertyName = "Group01"
        Me.Group01.HeaderText = "Group01"
        Me.Group01.Name = "Group01"
        Me.Group01.ReadOnly = True
        '
        'Group02
        '
        Me.Group02.DataPropertyName = "Group02"
        Me.Group02.HeaderText = "Group02"
        Me.Group02.Name = "Group02"
        Me.Group02.ReadOnly = True
        '
        'Group03
        '
        Me.Group03.DataPropertyName = "Group03"
        Me.Group03.HeaderText = "Group03"
        Me.Group03.Name = "Group03"
        Me.Group03.ReadOnly = True
        '
        'Group04
        '
        Me.Group04.DataPropertyName = "Group04"
        Me.Group04.HeaderText = "Group04"
        Me.Group04.Name = "Group04"
        Me.Group04.ReadOnly = True
        '
        'TargetTerminal
        '
        Me.TargetTerminal.DataPropertyName = "TargetTerminal"
        Me.TargetTerminal.HeaderText = "TargetTerminal"
        Me.TargetTerminal.Name = "TargetTerminal"
        Me.TargetTerminal.ReadOnly = True
        Me.TargetTerminal.Width = 200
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
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Delete, Me.btn_ExecuteNow, Me.ToolStripSeparator1, Me.btn_Refresh, Me.ToolStripSeparator2, Me.btn_Setting, Me.btnMoreAction})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(643, 40)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'btn_ExecuteNow
        '
        Me.btn_ExecuteNow.Image = My.Resources.Resources.Execute
        Me.btn_ExecuteNow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ExecuteNow.Name = "btn_ExecuteNow"
        Me.btn_ExecuteNow.Size = New System.Drawing.Size(51, 37)
        Me.btn_ExecuteNow.Text = "Run Now"
        Me.btn_ExecuteNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btn_ExecuteNow.Visible = False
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator2.Visible = False
        '
        'btn_Setting
        '
        Me.btn_Setting.Image = My.Resources.Resources.tool
        Me.btn_Setting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Setting.Name = "btn_Setting"
        Me.btn_Setting.Size = New System.Drawing.Size(51, 37)
        Me.btn_Setting.Text = "Setting"
        Me.btn_Setting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btn_Setting.Visible = False
        '
        'btnMoreAction
        '
        Me.btnMoreAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDeleteFromTerminal})
        Me.btnMoreAction.Image = My.Resources.Resources.MoreAction
        Me.btnMoreAction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoreAction.Name = "btnMoreAction"
        Me.btnMoreAction.Size = New System.Drawing.Size(66, 37)
        Me.btnMoreAction.Text = "更多操作"
        Me.btnMoreAction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnMoreAction.Visible = False
        '
        'btnDeleteFromTerminal
        '
        Me.btnDeleteFromTerminal.Name = "btnDeleteFromTerminal"
        Me.btnDeleteFromTerminal.Size = New System.Drawing.Size(202, 22)
        Me.btnDeleteFromTerminal.Text = "从终端机删除选中的人员"
        '
        'frm_AutoRegisterUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 410)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_AutoRegisterUser"
        Me.ShowInTaskbar = False
        Me.Tag = "104"
        Me.Text = "AutoRegUser"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_ExecuteNow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Setting As System.Windows.Forms.ToolStripButton
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Action As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Title As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BypassTimeZoneLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CheckExpire As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ExpireFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExpireTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonalPassword As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Group04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TargetTerminal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnMoreAction As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnDeleteFromTerminal As System.Windows.Forms.ToolStripMenuItem
End Class
