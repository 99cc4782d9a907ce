<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TimeZone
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.TimeZoneID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsFixed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ZoneData = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Add = New System.Windows.Forms.ToolStripButton
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_ShowDetail = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_UpLoad = New System.Windows.Forms.ToolStripButton
        Me.btn_MoreAction = New System.Windows.Forms.ToolStripDropDownButton
        Me.btn_DeleteFromTerminal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_ClearAllFromTerminal = New System.Windows.Forms.ToolStripMenuItem
        Me.spl_main = New System.Windows.Forms.SplitContainer
        Me.dgv_Detail = New System.Windows.Forms.DataGridView
        Me.TimeSetNoDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MondayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TuesdayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WednesdayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ThursdayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FridayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SaturdayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SundayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HolidayDetail = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lbl_TimeZoneDetail = New System.Windows.Forms.Label
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.spl_main.Panel1.SuspendLayout()
        Me.spl_main.Panel2.SuspendLayout()
        Me.spl_main.SuspendLayout()
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeZoneID, Me.IsFixed, Me.NameColumn, Me.ZoneData, Me.Note})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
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
        Me.DataGridView1.Size = New System.Drawing.Size(190, 285)
        Me.DataGridView1.TabIndex = 7
        '
        'TimeZoneID
        '
        Me.TimeZoneID.DataPropertyName = "TimeZoneID"
        Me.TimeZoneID.HeaderText = "TimeZoneID"
        Me.TimeZoneID.Name = "TimeZoneID"
        Me.TimeZoneID.ReadOnly = True
        '
        'IsFixed
        '
        Me.IsFixed.DataPropertyName = "IsFixed"
        Me.IsFixed.HeaderText = "IsFixed"
        Me.IsFixed.Name = "IsFixed"
        Me.IsFixed.ReadOnly = True
        Me.IsFixed.Visible = False
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "TimeZoneName"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'ZoneData
        '
        Me.ZoneData.DataPropertyName = "ZoneData"
        DataGridViewCellStyle4.Format = "MM:dd"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.ZoneData.DefaultCellStyle = DataGridViewCellStyle4
        Me.ZoneData.HeaderText = "ZoneData"
        Me.ZoneData.Name = "ZoneData"
        Me.ZoneData.ReadOnly = True
        Me.ZoneData.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ZoneData.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ZoneData.Visible = False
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.ToolStripSeparator1, Me.btn_Refresh, Me.ToolStripSeparator2, Me.btn_ShowDetail, Me.ToolStripSeparator4, Me.btn_UpLoad, Me.btn_MoreAction})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(612, 40)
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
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
        'btn_MoreAction
        '
        Me.btn_MoreAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_DeleteFromTerminal, Me.ToolStripSeparator5, Me.btn_ClearAllFromTerminal})
        Me.btn_MoreAction.Image = Global.Lorrilor.My.Resources.Resources.MoreAction
        Me.btn_MoreAction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MoreAction.Name = "btn_MoreAction"
        Me.btn_MoreAction.Size = New System.Drawing.Size(42, 37)
        Me.btn_MoreAction.Text = "More"
        Me.btn_MoreAction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'spl_main
        '
        Me.spl_main.Location = New System.Drawing.Point(29, 85)
        Me.spl_main.Name = "spl_main"
        '
        'spl_main.Panel1
        '
        Me.spl_main.Panel1.Controls.Add(Me.DataGridView1)
        '
        'spl_main.Panel2
        '
        Me.spl_main.Panel2.Controls.Add(Me.dgv_Detail)
        Me.spl_main.Panel2.Controls.Add(Me.lbl_TimeZoneDetail)
        Me.spl_main.Size = New System.Drawing.Size(571, 285)
        Me.spl_main.SplitterDistance = 190
        Me.spl_main.TabIndex = 9
        '
        'dgv_Detail
        '
        Me.dgv_Detail.AllowUserToAddRows = False
        Me.dgv_Detail.AllowUserToDeleteRows = False
        Me.dgv_Detail.AllowUserToResizeRows = False
        Me.dgv_Detail.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_Detail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeSetNoDetail, Me.MondayDetail, Me.TuesdayDetail, Me.WednesdayDetail, Me.ThursdayDetail, Me.FridayDetail, Me.SaturdayDetail, Me.SundayDetail, Me.HolidayDetail})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detail.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgv_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detail.Location = New System.Drawing.Point(0, 30)
        Me.dgv_Detail.Name = "dgv_Detail"
        Me.dgv_Detail.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detail.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Detail.RowHeadersVisible = False
        Me.dgv_Detail.RowHeadersWidth = 11
        Me.dgv_Detail.RowTemplate.Height = 20
        Me.dgv_Detail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detail.Size = New System.Drawing.Size(377, 255)
        Me.dgv_Detail.TabIndex = 8
        '
        'TimeSetNoDetail
        '
        Me.TimeSetNoDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.TimeSetNoDetail.DataPropertyName = "TimeSetNo"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.TimeSetNoDetail.DefaultCellStyle = DataGridViewCellStyle8
        Me.TimeSetNoDetail.HeaderText = "TimeSet"
        Me.TimeSetNoDetail.Name = "TimeSetNoDetail"
        Me.TimeSetNoDetail.ReadOnly = True
        Me.TimeSetNoDetail.Width = 72
        '
        'MondayDetail
        '
        Me.MondayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.MondayDetail.DataPropertyName = "Monday"
        Me.MondayDetail.HeaderText = "Monday"
        Me.MondayDetail.Name = "MondayDetail"
        Me.MondayDetail.ReadOnly = True
        Me.MondayDetail.Width = 66
        '
        'TuesdayDetail
        '
        Me.TuesdayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.TuesdayDetail.DataPropertyName = "Tuesday"
        Me.TuesdayDetail.HeaderText = "Tuesday"
        Me.TuesdayDetail.Name = "TuesdayDetail"
        Me.TuesdayDetail.ReadOnly = True
        Me.TuesdayDetail.Width = 72
        '
        'WednesdayDetail
        '
        Me.WednesdayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.WednesdayDetail.DataPropertyName = "Wednesday"
        DataGridViewCellStyle9.Format = "MM:dd"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.WednesdayDetail.DefaultCellStyle = DataGridViewCellStyle9
        Me.WednesdayDetail.HeaderText = "Wednesday"
        Me.WednesdayDetail.Name = "WednesdayDetail"
        Me.WednesdayDetail.ReadOnly = True
        Me.WednesdayDetail.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WednesdayDetail.Width = 84
        '
        'ThursdayDetail
        '
        Me.ThursdayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ThursdayDetail.DataPropertyName = "Thursday"
        Me.ThursdayDetail.HeaderText = "Thursday"
        Me.ThursdayDetail.Name = "ThursdayDetail"
        Me.ThursdayDetail.ReadOnly = True
        Me.ThursdayDetail.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ThursdayDetail.Width = 78
        '
        'FridayDetail
        '
        Me.FridayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.FridayDetail.DataPropertyName = "Friday"
        Me.FridayDetail.HeaderText = "Friday"
        Me.FridayDetail.Name = "FridayDetail"
        Me.FridayDetail.ReadOnly = True
        Me.FridayDetail.Width = 66
        '
        'SaturdayDetail
        '
        Me.SaturdayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.SaturdayDetail.DataPropertyName = "Saturday"
        Me.SaturdayDetail.HeaderText = "Saturday"
        Me.SaturdayDetail.Name = "SaturdayDetail"
        Me.SaturdayDetail.ReadOnly = True
        Me.SaturdayDetail.Width = 78
        '
        'SundayDetail
        '
        Me.SundayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.SundayDetail.DataPropertyName = "Sunday"
        Me.SundayDetail.HeaderText = "Sunday"
        Me.SundayDetail.Name = "SundayDetail"
        Me.SundayDetail.ReadOnly = True
        Me.SundayDetail.Width = 66
        '
        'HolidayDetail
        '
        Me.HolidayDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.HolidayDetail.DataPropertyName = "Holiday"
        Me.HolidayDetail.HeaderText = "Holiday"
        Me.HolidayDetail.Name = "HolidayDetail"
        Me.HolidayDetail.ReadOnly = True
        Me.HolidayDetail.Width = 72
        '
        'lbl_TimeZoneDetail
        '
        Me.lbl_TimeZoneDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_TimeZoneDetail.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_TimeZoneDetail.Location = New System.Drawing.Point(0, 0)
        Me.lbl_TimeZoneDetail.Name = "lbl_TimeZoneDetail"
        Me.lbl_TimeZoneDetail.Size = New System.Drawing.Size(377, 30)
        Me.lbl_TimeZoneDetail.TabIndex = 9
        Me.lbl_TimeZoneDetail.Text = "TimeZone Detail"
        Me.lbl_TimeZoneDetail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_TimeZone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 418)
        Me.Controls.Add(Me.spl_main)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_TimeZone"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "203"
        Me.Text = "TimeZone"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.spl_main.Panel1.ResumeLayout(False)
        Me.spl_main.Panel2.ResumeLayout(False)
        Me.spl_main.ResumeLayout(False)
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_UpLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ShowDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents spl_main As System.Windows.Forms.SplitContainer
    Friend WithEvents dgv_Detail As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_TimeZoneDetail As System.Windows.Forms.Label
    Friend WithEvents btn_MoreAction As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_DeleteFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_ClearAllFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeZoneID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsFixed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZoneData As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeSetNoDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MondayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TuesdayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WednesdayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThursdayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FridayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaturdayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SundayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HolidayDetail As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
