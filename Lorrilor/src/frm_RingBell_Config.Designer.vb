<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_RingBell_Config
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
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Monday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tuesday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Wednesday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Thursday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Friday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Saturday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sunday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Holiday = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.Monday, Me.Tuesday, Me.Wednesday, Me.Thursday, Me.Friday, Me.Saturday, Me.Sunday, Me.Holiday})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(5, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(652, 478)
        Me.DataGridView1.TabIndex = 0
        '
        'No
        '
        Me.No.DataPropertyName = "No"
        Me.No.HeaderText = "No"
        Me.No.Name = "No"
        Me.No.ReadOnly = True
        Me.No.Width = 70
        Me.No.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Monday
        '
        Me.Monday.DataPropertyName = "Monday"
        Me.Monday.HeaderText = "Monday"
        Me.Monday.Name = "Monday"
        Me.Monday.Width = 70
        Me.Monday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Tuesday
        '
        Me.Tuesday.DataPropertyName = "Tuesday"
        Me.Tuesday.HeaderText = "Tuesday"
        Me.Tuesday.Name = "Tuesday"
        Me.Tuesday.Width = 70
        Me.Tuesday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Wednesday
        '
        Me.Wednesday.DataPropertyName = "Wednesday"
        Me.Wednesday.HeaderText = "Wednesday"
        Me.Wednesday.Name = "Wednesday"
        Me.Wednesday.Width = 70
        Me.Wednesday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Thursday
        '
        Me.Thursday.DataPropertyName = "Thursday"
        Me.Thursday.HeaderText = "Thursday"
        Me.Thursday.Name = "Thursday"
        Me.Thursday.Width = 70
        Me.Thursday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Friday
        '
        Me.Friday.DataPropertyName = "Friday"
        Me.Friday.HeaderText = "Friday"
        Me.Friday.Name = "Friday"
        Me.Friday.Width = 70
        Me.Friday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Saturday
        '
        Me.Saturday.DataPropertyName = "Saturday"
        Me.Saturday.HeaderText = "Saturday"
        Me.Saturday.Name = "Saturday"
        Me.Saturday.Width = 70
        Me.Saturday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Sunday
        '
        Me.Sunday.DataPropertyName = "Sunday"
        Me.Sunday.HeaderText = "Sunday"
        Me.Sunday.Name = "Sunday"
        Me.Sunday.Width = 70
        Me.Sunday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Holiday
        '
        Me.Holiday.DataPropertyName = "Holiday"
        Me.Holiday.HeaderText = "Holiday"
        Me.Holiday.Name = "Holiday"
        Me.Holiday.Width = 70
        Me.Holiday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(433, 12)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(103, 23)
        Me.btn_Write.TabIndex = 1
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(542, 12)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(103, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btn_Write)
        Me.Panel1.Controls.Add(Me.btn_Cancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(5, 483)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(652, 41)
        Me.Panel1.TabIndex = 3
        '
        'frm_RingBell_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 529)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_RingBell_Config"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ring"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Monday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tuesday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wednesday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Thursday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Friday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Saturday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sunday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Holiday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
