<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Holiday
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
        Dim DataGridViewCellStyle123 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.HolidayID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Holiday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Month = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Day = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_Add = New System.Windows.Forms.ToolStripButton()
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton()
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_UpLoad = New System.Windows.Forms.ToolStripButton()
        Me.btn_DownLoad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_MoreAction = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ViewFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DeleteFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ClearAllFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HolidayID, Me.NameColumn, Me.Holiday, Me.Month, Me.Day, Me.Note})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 40)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 11
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(669, 428)
        Me.DataGridView1.TabIndex = 4
        '
        'HolidayID
        '
        Me.HolidayID.DataPropertyName = "HolidayID"
        Me.HolidayID.HeaderText = "HolidayID"
        Me.HolidayID.Name = "HolidayID"
        Me.HolidayID.ReadOnly = True
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "HolidayName"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'Holiday
        '
        Me.Holiday.DataPropertyName = "Holiday"
        Me.Holiday.HeaderText = "Holiday"
        Me.Holiday.Name = "Holiday"
        Me.Holiday.ReadOnly = True
        '
        'Month
        '
        Me.Month.DataPropertyName = "Month"
        DataGridViewCellStyle123.NullValue = Nothing
        Me.Month.DefaultCellStyle = DataGridViewCellStyle123
        Me.Month.HeaderText = "Month"
        Me.Month.Name = "Month"
        Me.Month.ReadOnly = True
        Me.Month.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Month.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Month.Visible = False
        '
        'Day
        '
        Me.Day.DataPropertyName = "Day"
        Me.Day.HeaderText = "Day"
        Me.Day.Name = "Day"
        Me.Day.ReadOnly = True
        Me.Day.Visible = False
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        Me.Note.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Note.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh, Me.ToolStripSeparator3, Me.btn_UpLoad, Me.btn_DownLoad, Me.ToolStripSeparator4, Me.btn_MoreAction})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(669, 40)
        Me.ToolStrip1.TabIndex = 3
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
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
        'btn_DownLoad
        '
        Me.btn_DownLoad.Image = My.Resources.Resources.download
        Me.btn_DownLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_DownLoad.Name = "btn_DownLoad"
        Me.btn_DownLoad.Size = New System.Drawing.Size(57, 37)
        Me.btn_DownLoad.Text = "Download"
        Me.btn_DownLoad.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'btn_MoreAction
        '
        Me.btn_MoreAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ViewFromTerminal, Me.btn_DeleteFromTerminal, Me.ToolStripSeparator5, Me.btn_ClearAllFromTerminal})
        Me.btn_MoreAction.Image = My.Resources.Resources.MoreAction
        Me.btn_MoreAction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MoreAction.Name = "btn_MoreAction"
        Me.btn_MoreAction.Size = New System.Drawing.Size(42, 37)
        Me.btn_MoreAction.Text = "More"
        Me.btn_MoreAction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_ViewFromTerminal
        '
        Me.btn_ViewFromTerminal.Name = "btn_ViewFromTerminal"
        Me.btn_ViewFromTerminal.Size = New System.Drawing.Size(244, 22)
        Me.btn_ViewFromTerminal.Text = "View From Terminal"
        '
        'btn_DeleteFromTerminal
        '
        Me.btn_DeleteFromTerminal.Name = "btn_DeleteFromTerminal"
        Me.btn_DeleteFromTerminal.Size = New System.Drawing.Size(244, 22)
        Me.btn_DeleteFromTerminal.Text = "Delete Selected From Terminal"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(241, 6)
        '
        'btn_ClearAllFromTerminal
        '
        Me.btn_ClearAllFromTerminal.Name = "btn_ClearAllFromTerminal"
        Me.btn_ClearAllFromTerminal.Size = New System.Drawing.Size(244, 22)
        Me.btn_ClearAllFromTerminal.Text = "Clear All From Terminal"
        '
        'frm_Holiday
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 468)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Holiday"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "206"
        Me.Text = "Holiday"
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
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_UpLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_DownLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_MoreAction As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ViewFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DeleteFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_ClearAllFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HolidayID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Holiday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Month As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Day As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
