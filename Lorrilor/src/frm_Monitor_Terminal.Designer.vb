<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Terminal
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
        Me.dgv1 = New System.Windows.Forms.DataGridView
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChannelID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalLogAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LatestGetTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TotalAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SuccessAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FailedAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv1
        '
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.AllowUserToDeleteRows = False
        Me.dgv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Status, Me.ChannelID, Me.TerminalID, Me.TerminalName, Me.TerminalLogAmount, Me.LatestGetTime, Me.TotalAmount, Me.SuccessAmount, Me.FailedAmount, Me.Note})
        Me.dgv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv1.Location = New System.Drawing.Point(0, 35)
        Me.dgv1.Name = "dgv1"
        Me.dgv1.ReadOnly = True
        Me.dgv1.RowHeadersWidth = 10
        Me.dgv1.RowTemplate.Height = 23
        Me.dgv1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv1.Size = New System.Drawing.Size(712, 421)
        Me.dgv1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnRefresh})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(712, 35)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.refresh
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(51, 32)
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Status
        '
        Me.Status.DataPropertyName = "Status"
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 60
        '
        'ChannelID
        '
        Me.ChannelID.DataPropertyName = "ChannelID"
        Me.ChannelID.HeaderText = "ChannelID"
        Me.ChannelID.Name = "ChannelID"
        Me.ChannelID.ReadOnly = True
        Me.ChannelID.Visible = False
        '
        'TerminalID
        '
        Me.TerminalID.DataPropertyName = "TerminalID"
        Me.TerminalID.HeaderText = "TerminalID"
        Me.TerminalID.Name = "TerminalID"
        Me.TerminalID.ReadOnly = True
        '
        'TerminalName
        '
        Me.TerminalName.DataPropertyName = "Name"
        Me.TerminalName.HeaderText = "TerminalName"
        Me.TerminalName.Name = "TerminalName"
        Me.TerminalName.ReadOnly = True
        '
        'TerminalLogAmount
        '
        Me.TerminalLogAmount.DataPropertyName = "TerminalLogAmount"
        Me.TerminalLogAmount.HeaderText = "TerminalLogAmount"
        Me.TerminalLogAmount.Name = "TerminalLogAmount"
        Me.TerminalLogAmount.ReadOnly = True
        Me.TerminalLogAmount.Width = 120
        '
        'LatestGetTime
        '
        Me.LatestGetTime.DataPropertyName = "LatestGetTime"
        Me.LatestGetTime.HeaderText = "LatestGetTime"
        Me.LatestGetTime.Name = "LatestGetTime"
        Me.LatestGetTime.ReadOnly = True
        Me.LatestGetTime.Width = 130
        '
        'TotalAmount
        '
        Me.TotalAmount.DataPropertyName = "TotalAmount"
        Me.TotalAmount.HeaderText = "TotalAmount"
        Me.TotalAmount.Name = "TotalAmount"
        Me.TotalAmount.ReadOnly = True
        '
        'SuccessAmount
        '
        Me.SuccessAmount.DataPropertyName = "SuccessAmount"
        Me.SuccessAmount.HeaderText = "SuccessAmount"
        Me.SuccessAmount.Name = "SuccessAmount"
        Me.SuccessAmount.ReadOnly = True
        '
        'FailedAmount
        '
        Me.FailedAmount.DataPropertyName = "FailedAmount"
        Me.FailedAmount.HeaderText = "FailedAmount"
        Me.FailedAmount.Name = "FailedAmount"
        Me.FailedAmount.ReadOnly = True
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.MinimumWidth = 120
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        '
        'frm_Monitor_Terminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 456)
        Me.Controls.Add(Me.dgv1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Monitor_Terminal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "304"
        Me.Text = "frm_Monitor_Terminal"
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChannelID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalLogAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LatestGetTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SuccessAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FailedAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
