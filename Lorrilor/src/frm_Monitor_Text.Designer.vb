<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Text
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Monitor_Text))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.LogIndex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EntryDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EntryTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DoorName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmployeeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InOutIndication = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VerificationSource = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Setting_Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Print_Tool = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_Export_Tool = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_NewWindow_Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Export = New System.Windows.Forms.ToolStripButton
        Me.btn_Print = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Setting = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_NewWindow = New System.Windows.Forms.ToolStripButton
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LogIndex, Me.EntryDate, Me.EntryTime, Me.DoorName, Me.EventDescription, Me.UserID, Me.UserName, Me.EmployeeID, Me.Department, Me.CardNo, Me.InOutIndication, Me.VerificationSource, Me.EventID})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 35)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 11
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(711, 391)
        Me.DataGridView1.TabIndex = 3
        '
        'LogIndex
        '
        Me.LogIndex.DataPropertyName = "LogIndex"
        Me.LogIndex.HeaderText = "LogIndex"
        Me.LogIndex.Name = "LogIndex"
        Me.LogIndex.ReadOnly = True
        Me.LogIndex.Visible = False
        '
        'EntryDate
        '
        Me.EntryDate.DataPropertyName = "EntryDate"
        Me.EntryDate.HeaderText = "Date"
        Me.EntryDate.Name = "EntryDate"
        Me.EntryDate.ReadOnly = True
        '
        'EntryTime
        '
        Me.EntryTime.DataPropertyName = "EntryTime"
        Me.EntryTime.HeaderText = "Time"
        Me.EntryTime.Name = "EntryTime"
        Me.EntryTime.ReadOnly = True
        Me.EntryTime.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DoorName
        '
        Me.DoorName.DataPropertyName = "DoorName"
        Me.DoorName.HeaderText = "EntryDoor"
        Me.DoorName.Name = "DoorName"
        Me.DoorName.ReadOnly = True
        Me.DoorName.Width = 120
        '
        'EventDescription
        '
        Me.EventDescription.DataPropertyName = "EventDescription"
        Me.EventDescription.HeaderText = "EventDes"
        Me.EventDescription.Name = "EventDescription"
        Me.EventDescription.ReadOnly = True
        Me.EventDescription.Width = 200
        '
        'UserID
        '
        Me.UserID.DataPropertyName = "UserID"
        Me.UserID.HeaderText = "UserID"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "UserName"
        Me.UserName.HeaderText = "UserName"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        '
        'EmployeeID
        '
        Me.EmployeeID.DataPropertyName = "EmployeeID"
        Me.EmployeeID.HeaderText = "EmployeeID"
        Me.EmployeeID.Name = "EmployeeID"
        Me.EmployeeID.ReadOnly = True
        '
        'Department
        '
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        '
        'CardNo
        '
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "CardNo"
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        '
        'InOutIndication
        '
        Me.InOutIndication.DataPropertyName = "InOutIndication"
        Me.InOutIndication.HeaderText = "InOutIndication"
        Me.InOutIndication.Name = "InOutIndication"
        Me.InOutIndication.ReadOnly = True
        Me.InOutIndication.Width = 200
        '
        'VerificationSource
        '
        Me.VerificationSource.DataPropertyName = "VerificationSource"
        Me.VerificationSource.HeaderText = "VerificationSource"
        Me.VerificationSource.Name = "VerificationSource"
        Me.VerificationSource.ReadOnly = True
        Me.VerificationSource.Width = 200
        '
        'EventID
        '
        Me.EventID.DataPropertyName = "EventID"
        Me.EventID.HeaderText = "EventID"
        Me.EventID.Name = "EventID"
        Me.EventID.ReadOnly = True
        Me.EventID.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Setting_Tool, Me.ToolStripSeparator5, Me.btn_Print_Tool, Me.btn_Export_Tool, Me.ToolStripSeparator1, Me.btn_NewWindow_Tool})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 104)
        '
        'btn_Setting_Tool
        '
        Me.btn_Setting_Tool.Image = My.Resources.Resources.tool
        Me.btn_Setting_Tool.Name = "btn_Setting_Tool"
        Me.btn_Setting_Tool.Size = New System.Drawing.Size(124, 22)
        Me.btn_Setting_Tool.Text = "Setting"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(121, 6)
        '
        'btn_Print_Tool
        '
        Me.btn_Print_Tool.Name = "btn_Print_Tool"
        Me.btn_Print_Tool.Size = New System.Drawing.Size(124, 22)
        Me.btn_Print_Tool.Text = "Print"
        '
        'btn_Export_Tool
        '
        Me.btn_Export_Tool.Name = "btn_Export_Tool"
        Me.btn_Export_Tool.Size = New System.Drawing.Size(124, 22)
        Me.btn_Export_Tool.Text = "Export"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(121, 6)
        '
        'btn_NewWindow_Tool
        '
        Me.btn_NewWindow_Tool.Name = "btn_NewWindow_Tool"
        Me.btn_NewWindow_Tool.Size = New System.Drawing.Size(124, 22)
        Me.btn_NewWindow_Tool.Text = "NewWindow"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Export, Me.btn_Print, Me.ToolStripSeparator3, Me.btn_Setting, Me.ToolStripSeparator2, Me.btn_NewWindow})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(711, 35)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Export
        '
        Me.btn_Export.Image = My.Resources.Resources.export
        Me.btn_Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(45, 32)
        Me.btn_Export.Text = "Export"
        Me.btn_Export.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Print
        '
        Me.btn_Print.Image = My.Resources.Resources.printer
        Me.btn_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Print.Name = "btn_Print"
        Me.btn_Print.Size = New System.Drawing.Size(39, 32)
        Me.btn_Print.Text = "Print"
        Me.btn_Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
        '
        'btn_Setting
        '
        Me.btn_Setting.Image = My.Resources.Resources.tool
        Me.btn_Setting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Setting.Name = "btn_Setting"
        Me.btn_Setting.Size = New System.Drawing.Size(51, 32)
        Me.btn_Setting.Text = "Setting"
        Me.btn_Setting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'btn_NewWindow
        '
        Me.btn_NewWindow.Image = My.Resources.Resources.NewWindow
        Me.btn_NewWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_NewWindow.Name = "btn_NewWindow"
        Me.btn_NewWindow.Size = New System.Drawing.Size(69, 32)
        Me.btn_NewWindow.Text = "New Window"
        Me.btn_NewWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'frm_Monitor_Text
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(711, 426)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Monitor_Text"
        Me.ShowInTaskbar = False
        Me.Tag = "302"
        Me.Text = "Monitor Text"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_Setting_Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_NewWindow_Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Print_Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Export_Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LogIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntryDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntryTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DoorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InOutIndication As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VerificationSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Setting As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_NewWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
End Class
