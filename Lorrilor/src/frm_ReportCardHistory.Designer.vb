<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ReportCardHistory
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Print = New System.Windows.Forms.ToolStripButton
        Me.btn_Export = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Find = New System.Windows.Forms.ToolStripButton
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.btn_Query = New System.Windows.Forms.Button
        Me.dtp_DateFrom = New System.Windows.Forms.DateTimePicker
        Me.chk_Date = New System.Windows.Forms.CheckBox
        Me.lbl_From = New System.Windows.Forms.Label
        Me.dtp_DateTo = New System.Windows.Forms.DateTimePicker
        Me.lbl_To = New System.Windows.Forms.Label
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.ToolStrip1.SuspendLayout()
        Me.pnl_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Print, Me.btn_Export, Me.ToolStripSeparator1, Me.btn_Find})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(555, 35)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'btn_Export
        '
        Me.btn_Export.Image = My.Resources.Resources.export
        Me.btn_Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(45, 32)
        Me.btn_Export.Text = "Export"
        Me.btn_Export.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'btn_Find
        '
        Me.btn_Find.Image = My.Resources.Resources.find
        Me.btn_Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(33, 32)
        Me.btn_Find.Text = "Find"
        Me.btn_Find.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.btn_Query)
        Me.pnl_Top.Controls.Add(Me.dtp_DateFrom)
        Me.pnl_Top.Controls.Add(Me.chk_Date)
        Me.pnl_Top.Controls.Add(Me.lbl_From)
        Me.pnl_Top.Controls.Add(Me.dtp_DateTo)
        Me.pnl_Top.Controls.Add(Me.lbl_To)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 35)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(555, 51)
        Me.pnl_Top.TabIndex = 2
        '
        'btn_Query
        '
        Me.btn_Query.Location = New System.Drawing.Point(424, 13)
        Me.btn_Query.Name = "btn_Query"
        Me.btn_Query.Size = New System.Drawing.Size(92, 23)
        Me.btn_Query.TabIndex = 10
        Me.btn_Query.Text = "Query"
        Me.btn_Query.UseVisualStyleBackColor = True
        '
        'dtp_DateFrom
        '
        Me.dtp_DateFrom.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateFrom.Location = New System.Drawing.Point(98, 15)
        Me.dtp_DateFrom.Name = "dtp_DateFrom"
        Me.dtp_DateFrom.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateFrom.TabIndex = 6
        '
        'chk_Date
        '
        Me.chk_Date.AutoSize = True
        Me.chk_Date.Checked = True
        Me.chk_Date.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Date.Location = New System.Drawing.Point(10, 18)
        Me.chk_Date.Name = "chk_Date"
        Me.chk_Date.Size = New System.Drawing.Size(15, 14)
        Me.chk_Date.TabIndex = 5
        Me.chk_Date.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.BackColor = System.Drawing.Color.Transparent
        Me.lbl_From.Location = New System.Drawing.Point(25, 19)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(70, 12)
        Me.lbl_From.TabIndex = 9
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateTo
        '
        Me.dtp_DateTo.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateTo.Location = New System.Drawing.Point(268, 15)
        Me.dtp_DateTo.Name = "dtp_DateTo"
        Me.dtp_DateTo.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateTo.TabIndex = 7
        '
        'lbl_To
        '
        Me.lbl_To.BackColor = System.Drawing.Color.Transparent
        Me.lbl_To.Location = New System.Drawing.Point(205, 19)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(60, 12)
        Me.lbl_To.TabIndex = 8
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 86)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(555, 307)
        Me.pnl_Bottom.TabIndex = 3
        '
        'frm_ReportCardHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(555, 393)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_ReportCardHistory"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "403"
        Me.Text = "CardNo History"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents dtp_DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk_Date As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents dtp_DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents btn_Query As System.Windows.Forms.Button
    Friend WithEvents btn_Find As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
End Class
