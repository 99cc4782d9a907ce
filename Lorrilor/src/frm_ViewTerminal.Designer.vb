<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ViewTerminal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.spl_main = New System.Windows.Forms.SplitContainer
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyNameLink = New System.Windows.Forms.DataGridViewLinkColumn
        Me.OwnerTerminal = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lbl_Total = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_TerminalChildren = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_ErrorMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.btn_Find = New System.Windows.Forms.Button
        Me.txt_Find = New System.Windows.Forms.TextBox
        Me.lbl_Find = New System.Windows.Forms.Label
        Me.spl_main.Panel1.SuspendLayout()
        Me.spl_main.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.pnl_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'spl_main
        '
        Me.spl_main.BackColor = System.Drawing.Color.Transparent
        Me.spl_main.Location = New System.Drawing.Point(23, 74)
        Me.spl_main.Name = "spl_main"
        '
        'spl_main.Panel1
        '
        Me.spl_main.Panel1.Controls.Add(Me.DataGridView1)
        Me.spl_main.Size = New System.Drawing.Size(571, 285)
        Me.spl_main.SplitterDistance = 306
        Me.spl_main.TabIndex = 10
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.KeyName, Me.KeyNameLink, Me.OwnerTerminal})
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
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(306, 285)
        Me.DataGridView1.TabIndex = 7
        '
        'No
        '
        Me.No.DataPropertyName = "No"
        Me.No.HeaderText = "No."
        Me.No.Name = "No"
        Me.No.ReadOnly = True
        Me.No.Width = 60
        '
        'KeyName
        '
        Me.KeyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.KeyName.DataPropertyName = "KeyName"
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.KeyName.DefaultCellStyle = DataGridViewCellStyle4
        Me.KeyName.HeaderText = "KeyName"
        Me.KeyName.Name = "KeyName"
        Me.KeyName.ReadOnly = True
        Me.KeyName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.KeyName.Width = 72
        '
        'KeyNameLink
        '
        Me.KeyNameLink.DataPropertyName = "KeyName"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.KeyNameLink.DefaultCellStyle = DataGridViewCellStyle5
        Me.KeyNameLink.HeaderText = "KeyNameLink"
        Me.KeyNameLink.Name = "KeyNameLink"
        Me.KeyNameLink.ReadOnly = True
        '
        'OwnerTerminal
        '
        Me.OwnerTerminal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.OwnerTerminal.DataPropertyName = "OwnerTerminal"
        DataGridViewCellStyle6.Format = "MM:dd"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.OwnerTerminal.DefaultCellStyle = DataGridViewCellStyle6
        Me.OwnerTerminal.HeaderText = "Terminal"
        Me.OwnerTerminal.Name = "OwnerTerminal"
        Me.OwnerTerminal.ReadOnly = True
        Me.OwnerTerminal.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OwnerTerminal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_Total, Me.lbl_TerminalChildren, Me.lbl_ErrorMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 469)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(617, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lbl_Total
        '
        Me.lbl_Total.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.lbl_Total.Name = "lbl_Total"
        Me.lbl_Total.Size = New System.Drawing.Size(47, 17)
        Me.lbl_Total.Text = "Total:0"
        '
        'lbl_TerminalChildren
        '
        Me.lbl_TerminalChildren.Name = "lbl_TerminalChildren"
        Me.lbl_TerminalChildren.Size = New System.Drawing.Size(53, 17)
        Me.lbl_TerminalChildren.Text = "Children"
        Me.lbl_TerminalChildren.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ErrorMessage
        '
        Me.lbl_ErrorMessage.Name = "lbl_ErrorMessage"
        Me.lbl_ErrorMessage.Size = New System.Drawing.Size(482, 17)
        Me.lbl_ErrorMessage.Spring = True
        Me.lbl_ErrorMessage.Text = "Error message"
        Me.lbl_ErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Top.Controls.Add(Me.btn_Find)
        Me.pnl_Top.Controls.Add(Me.txt_Find)
        Me.pnl_Top.Controls.Add(Me.lbl_Find)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(617, 50)
        Me.pnl_Top.TabIndex = 12
        '
        'btn_Find
        '
        Me.btn_Find.Image = My.Resources.Resources.find
        Me.btn_Find.Location = New System.Drawing.Point(276, 14)
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(75, 23)
        Me.btn_Find.TabIndex = 1
        Me.btn_Find.UseVisualStyleBackColor = True
        '
        'txt_Find
        '
        Me.txt_Find.Location = New System.Drawing.Point(131, 16)
        Me.txt_Find.Name = "txt_Find"
        Me.txt_Find.Size = New System.Drawing.Size(116, 21)
        Me.txt_Find.TabIndex = 0
        '
        'lbl_Find
        '
        Me.lbl_Find.Location = New System.Drawing.Point(3, 21)
        Me.lbl_Find.Name = "lbl_Find"
        Me.lbl_Find.Size = New System.Drawing.Size(122, 12)
        Me.lbl_Find.TabIndex = 0
        Me.lbl_Find.Text = "Find"
        Me.lbl_Find.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_ViewTerminal
        '
        Me.AcceptButton = Me.btn_Find
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(617, 491)
        Me.Controls.Add(Me.spl_main)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnl_Top)
        Me.MinimizeBox = False
        Me.Name = "frm_ViewTerminal"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ViewTerminal"
        Me.spl_main.Panel1.ResumeLayout(False)
        Me.spl_main.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents spl_main As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lbl_Total As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_TerminalChildren As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_ErrorMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents btn_Find As System.Windows.Forms.Button
    Friend WithEvents txt_Find As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Find As System.Windows.Forms.Label
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyNameLink As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents OwnerTerminal As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
