<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ExecuteCommandSync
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

    '注意: 以下过程对于 Windows 窗体设计器是必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExecuteIDColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExecuteStatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btn_OK = New System.Windows.Forms.Button
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.lbl_Result = New System.Windows.Forms.Label
        Me.pro_Main = New System.Windows.Forms.ProgressBar
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Bottom.SuspendLayout()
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
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.ExecuteIDColumn, Me.NameColumn, Me.TerminalNameColumn, Me.ExecuteStatusColumn})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.Size = New System.Drawing.Size(540, 303)
        Me.DataGridView1.TabIndex = 0
        '
        'No
        '
        Me.No.DataPropertyName = "No"
        Me.No.HeaderText = "No."
        Me.No.Name = "No"
        Me.No.ReadOnly = True
        Me.No.Width = 60
        '
        'ExecuteIDColumn
        '
        Me.ExecuteIDColumn.DataPropertyName = "ExecuteID"
        Me.ExecuteIDColumn.HeaderText = "ExecuteID"
        Me.ExecuteIDColumn.Name = "ExecuteIDColumn"
        Me.ExecuteIDColumn.ReadOnly = True
        Me.ExecuteIDColumn.Visible = False
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.Visible = False
        '
        'TerminalNameColumn
        '
        Me.TerminalNameColumn.DataPropertyName = "TerminalName"
        Me.TerminalNameColumn.HeaderText = "Terminal"
        Me.TerminalNameColumn.Name = "TerminalNameColumn"
        Me.TerminalNameColumn.ReadOnly = True
        Me.TerminalNameColumn.Width = 120
        '
        'ExecuteStatusColumn
        '
        Me.ExecuteStatusColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ExecuteStatusColumn.DataPropertyName = "ExecuteStatus"
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ExecuteStatusColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.ExecuteStatusColumn.HeaderText = "Note"
        Me.ExecuteStatusColumn.Name = "ExecuteStatusColumn"
        Me.ExecuteStatusColumn.ReadOnly = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(159, 15)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(133, 23)
        Me.btn_OK.TabIndex = 4
        Me.btn_OK.Text = "Cancel"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Controls.Add(Me.lbl_Result)
        Me.pnl_Bottom.Controls.Add(Me.pro_Main)
        Me.pnl_Bottom.Controls.Add(Me.btn_OK)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 303)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(540, 61)
        Me.pnl_Bottom.TabIndex = 7
        '
        'lbl_Result
        '
        Me.lbl_Result.AutoSize = True
        Me.lbl_Result.Location = New System.Drawing.Point(3, 20)
        Me.lbl_Result.Name = "lbl_Result"
        Me.lbl_Result.Size = New System.Drawing.Size(41, 12)
        Me.lbl_Result.TabIndex = 6
        Me.lbl_Result.Text = "Label1"
        '
        'pro_Main
        '
        Me.pro_Main.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pro_Main.Location = New System.Drawing.Point(0, 38)
        Me.pro_Main.Name = "pro_Main"
        Me.pro_Main.Size = New System.Drawing.Size(540, 23)
        Me.pro_Main.TabIndex = 5
        Me.pro_Main.Visible = False
        '
        'frm_ExecuteCommandSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 364)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ExecuteCommandSync"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Executing"
        Me.TopMost = True
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Bottom.ResumeLayout(False)
        Me.pnl_Bottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pro_Main As System.Windows.Forms.ProgressBar
    Private WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_Result As System.Windows.Forms.Label
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExecuteIDColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExecuteStatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
