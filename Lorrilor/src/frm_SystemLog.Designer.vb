<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SystemLog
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
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.btn_Find = New System.Windows.Forms.Button
        Me.chk_Date = New System.Windows.Forms.CheckBox
        Me.lbl_From = New System.Windows.Forms.Label
        Me.dtp_DateFrom = New System.Windows.Forms.DateTimePicker
        Me.lbl_To = New System.Windows.Forms.Label
        Me.dtp_DateTo = New System.Windows.Forms.DateTimePicker
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Print = New System.Windows.Forms.ToolStripButton
        Me.btn_Export = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.pnl_Top.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.btn_Find)
        Me.pnl_Top.Controls.Add(Me.chk_Date)
        Me.pnl_Top.Controls.Add(Me.lbl_From)
        Me.pnl_Top.Controls.Add(Me.dtp_DateFrom)
        Me.pnl_Top.Controls.Add(Me.lbl_To)
        Me.pnl_Top.Controls.Add(Me.dtp_DateTo)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 35)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(626, 32)
        Me.pnl_Top.TabIndex = 0
        '
        'btn_Find
        '
        Me.btn_Find.Location = New System.Drawing.Point(454, 3)
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(92, 23)
        Me.btn_Find.TabIndex = 5
        Me.btn_Find.Text = "Query"
        Me.btn_Find.UseVisualStyleBackColor = True
        '
        'chk_Date
        '
        Me.chk_Date.AutoSize = True
        Me.chk_Date.Checked = True
        Me.chk_Date.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Date.Location = New System.Drawing.Point(24, 6)
        Me.chk_Date.Name = "chk_Date"
        Me.chk_Date.Size = New System.Drawing.Size(15, 14)
        Me.chk_Date.TabIndex = 0
        Me.chk_Date.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.BackColor = System.Drawing.Color.Transparent
        Me.lbl_From.Location = New System.Drawing.Point(36, 7)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(80, 12)
        Me.lbl_From.TabIndex = 1
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateFrom
        '
        Me.dtp_DateFrom.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateFrom.Location = New System.Drawing.Point(121, 3)
        Me.dtp_DateFrom.Name = "dtp_DateFrom"
        Me.dtp_DateFrom.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateFrom.TabIndex = 2
        '
        'lbl_To
        '
        Me.lbl_To.BackColor = System.Drawing.Color.Transparent
        Me.lbl_To.Location = New System.Drawing.Point(230, 7)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(80, 12)
        Me.lbl_To.TabIndex = 3
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtp_DateTo
        '
        Me.dtp_DateTo.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateTo.Location = New System.Drawing.Point(312, 3)
        Me.dtp_DateTo.Name = "dtp_DateTo"
        Me.dtp_DateTo.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateTo.TabIndex = 4
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Print, Me.btn_Export, Me.ToolStripSeparator1, Me.btn_Delete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(626, 35)
        Me.ToolStrip1.TabIndex = 0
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
        Me.btn_Export.Image = My.Resources.Resources.ExportText
        Me.btn_Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(51, 32)
        Me.btn_Export.Text = "Export"
        Me.btn_Export.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'btn_Delete
        '
        Me.btn_Delete.Image = My.Resources.Resources.del
        Me.btn_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(45, 32)
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 67)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(626, 325)
        Me.pnl_Bottom.TabIndex = 1
        '
        'frm_SystemLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 392)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_SystemLog"
        Me.Tag = "501"
        Me.Text = "SystemLog"
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents btn_Find As System.Windows.Forms.Button
    Friend WithEvents chk_Date As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents dtp_DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents dtp_DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel

End Class
