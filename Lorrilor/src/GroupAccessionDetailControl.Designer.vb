<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupAccessionDetailControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv_Detail = New System.Windows.Forms.DataGridView()
        Me.DoorIDDetail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDetail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccessibleDetail = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TimeZoneIDDetail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_GroupDetail = New System.Windows.Forms.Label()
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_Detail
        '
        Me.dgv_Detail.AllowUserToAddRows = False
        Me.dgv_Detail.AllowUserToDeleteRows = False
        Me.dgv_Detail.AllowUserToResizeRows = False
        Me.dgv_Detail.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DoorIDDetail, Me.NameDetail, Me.AccessibleDetail, Me.TimeZoneIDDetail})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Detail.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detail.Location = New System.Drawing.Point(0, 30)
        Me.dgv_Detail.Name = "dgv_Detail"
        Me.dgv_Detail.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detail.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Detail.RowHeadersVisible = False
        Me.dgv_Detail.RowHeadersWidth = 11
        Me.dgv_Detail.RowTemplate.Height = 21
        Me.dgv_Detail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detail.Size = New System.Drawing.Size(369, 384)
        Me.dgv_Detail.TabIndex = 13
        '
        'DoorIDDetail
        '
        Me.DoorIDDetail.DataPropertyName = "DoorID"
        Me.DoorIDDetail.HeaderText = "DoorID"
        Me.DoorIDDetail.Name = "DoorIDDetail"
        Me.DoorIDDetail.ReadOnly = True
        Me.DoorIDDetail.Width = 80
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
        Me.AccessibleDetail.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AccessibleDetail.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.AccessibleDetail.Width = 110
        '
        'TimeZoneIDDetail
        '
        Me.TimeZoneIDDetail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TimeZoneIDDetail.DataPropertyName = "TimeZoneIDName"
        Me.TimeZoneIDDetail.HeaderText = "TimeZone"
        Me.TimeZoneIDDetail.MinimumWidth = 60
        Me.TimeZoneIDDetail.Name = "TimeZoneIDDetail"
        Me.TimeZoneIDDetail.ReadOnly = True
        Me.TimeZoneIDDetail.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TimeZoneIDDetail.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lbl_GroupDetail
        '
        Me.lbl_GroupDetail.BackColor = System.Drawing.Color.Transparent
        Me.lbl_GroupDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_GroupDetail.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_GroupDetail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_GroupDetail.Location = New System.Drawing.Point(0, 0)
        Me.lbl_GroupDetail.Name = "lbl_GroupDetail"
        Me.lbl_GroupDetail.Size = New System.Drawing.Size(369, 30)
        Me.lbl_GroupDetail.TabIndex = 14
        Me.lbl_GroupDetail.Text = "Detail"
        Me.lbl_GroupDetail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupAccessionDetailControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.dgv_Detail)
        Me.Controls.Add(Me.lbl_GroupDetail)
        Me.Name = "GroupAccessionDetailControl"
        Me.Size = New System.Drawing.Size(369, 414)
        CType(Me.dgv_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv_Detail As System.Windows.Forms.DataGridView
    Friend WithEvents DoorIDDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccessibleDetail As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TimeZoneIDDetail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_GroupDetail As System.Windows.Forms.Label

End Class
