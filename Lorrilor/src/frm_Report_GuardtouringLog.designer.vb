<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Report_GuardtouringLog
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
        Me.chk_DisplayImage = New System.Windows.Forms.CheckBox
        Me.cbo_Door = New System.Windows.Forms.ComboBox
        Me.chk_Door = New System.Windows.Forms.CheckBox
        Me.btn_Find = New System.Windows.Forms.Button
        Me.dtp_DateFrom = New System.Windows.Forms.DateTimePicker
        Me.lbl_ByDoor = New System.Windows.Forms.Label
        Me.chk_Date = New System.Windows.Forms.CheckBox
        Me.lbl_From = New System.Windows.Forms.Label
        Me.dtp_DateTo = New System.Windows.Forms.DateTimePicker
        Me.lbl_To = New System.Windows.Forms.Label
        Me.btn_Print = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Export = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_ViewImage = New System.Windows.Forms.ToolStripButton
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.pnl_Top.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.chk_DisplayImage)
        Me.pnl_Top.Controls.Add(Me.cbo_Door)
        Me.pnl_Top.Controls.Add(Me.chk_Door)
        Me.pnl_Top.Controls.Add(Me.btn_Find)
        Me.pnl_Top.Controls.Add(Me.dtp_DateFrom)
        Me.pnl_Top.Controls.Add(Me.lbl_ByDoor)
        Me.pnl_Top.Controls.Add(Me.chk_Date)
        Me.pnl_Top.Controls.Add(Me.lbl_From)
        Me.pnl_Top.Controls.Add(Me.dtp_DateTo)
        Me.pnl_Top.Controls.Add(Me.lbl_To)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 35)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(626, 60)
        Me.pnl_Top.TabIndex = 0
        '
        'chk_DisplayImage
        '
        Me.chk_DisplayImage.AutoSize = True
        Me.chk_DisplayImage.BackColor = System.Drawing.Color.Transparent
        Me.chk_DisplayImage.Location = New System.Drawing.Point(571, 27)
        Me.chk_DisplayImage.Name = "chk_DisplayImage"
        Me.chk_DisplayImage.Size = New System.Drawing.Size(126, 16)
        Me.chk_DisplayImage.TabIndex = 9
        Me.chk_DisplayImage.Text = "ShowCapturedImage"
        Me.chk_DisplayImage.UseVisualStyleBackColor = False
        '
        'cbo_Door
        '
        Me.cbo_Door.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Door.Enabled = False
        Me.cbo_Door.FormattingEnabled = True
        Me.cbo_Door.Location = New System.Drawing.Point(121, 30)
        Me.cbo_Door.Name = "cbo_Door"
        Me.cbo_Door.Size = New System.Drawing.Size(107, 20)
        Me.cbo_Door.TabIndex = 8
        '
        'chk_Door
        '
        Me.chk_Door.AutoSize = True
        Me.chk_Door.Location = New System.Drawing.Point(24, 34)
        Me.chk_Door.Name = "chk_Door"
        Me.chk_Door.Size = New System.Drawing.Size(15, 14)
        Me.chk_Door.TabIndex = 7
        Me.chk_Door.UseVisualStyleBackColor = True
        '
        'btn_Find
        '
        Me.btn_Find.Location = New System.Drawing.Point(454, 23)
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(92, 23)
        Me.btn_Find.TabIndex = 0
        Me.btn_Find.Text = "Qeury"
        Me.btn_Find.UseVisualStyleBackColor = True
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
        'lbl_ByDoor
        '
        Me.lbl_ByDoor.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ByDoor.Location = New System.Drawing.Point(36, 34)
        Me.lbl_ByDoor.Name = "lbl_ByDoor"
        Me.lbl_ByDoor.Size = New System.Drawing.Size(80, 12)
        Me.lbl_ByDoor.TabIndex = 4
        Me.lbl_ByDoor.Text = "Door"
        Me.lbl_ByDoor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_Date
        '
        Me.chk_Date.AutoSize = True
        Me.chk_Date.Checked = True
        Me.chk_Date.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Date.Location = New System.Drawing.Point(24, 6)
        Me.chk_Date.Name = "chk_Date"
        Me.chk_Date.Size = New System.Drawing.Size(15, 14)
        Me.chk_Date.TabIndex = 1
        Me.chk_Date.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.BackColor = System.Drawing.Color.Transparent
        Me.lbl_From.Location = New System.Drawing.Point(36, 7)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(80, 12)
        Me.lbl_From.TabIndex = 4
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateTo
        '
        Me.dtp_DateTo.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateTo.Location = New System.Drawing.Point(312, 3)
        Me.dtp_DateTo.Name = "dtp_DateTo"
        Me.dtp_DateTo.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateTo.TabIndex = 3
        '
        'lbl_To
        '
        Me.lbl_To.BackColor = System.Drawing.Color.Transparent
        Me.lbl_To.Location = New System.Drawing.Point(230, 7)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(80, 12)
        Me.lbl_To.TabIndex = 4
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Print, Me.btn_Export, Me.ToolStripSeparator2, Me.btn_ViewImage})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(626, 35)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Export
        '
        Me.btn_Export.Image = My.Resources.Resources.ExportText
        Me.btn_Export.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(51, 32)
        Me.btn_Export.Text = "To Text"
        Me.btn_Export.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'btn_ViewImage
        '
        Me.btn_ViewImage.Image = My.Resources.Resources.viewImage
        Me.btn_ViewImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ViewImage.Name = "btn_ViewImage"
        Me.btn_ViewImage.Size = New System.Drawing.Size(63, 32)
        Me.btn_ViewImage.Text = "ViewImage"
        Me.btn_ViewImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 95)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(626, 297)
        Me.pnl_Bottom.TabIndex = 1
        '
        'frm_Report_GuardtouringLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 392)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_Report_GuardtouringLog"
        Me.Tag = "406"
        Me.Text = "EntryLog"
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
    Friend WithEvents dtp_DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents chk_DisplayImage As System.Windows.Forms.CheckBox
    Friend WithEvents cbo_Door As System.Windows.Forms.ComboBox
    Friend WithEvents chk_Door As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_ByDoor As System.Windows.Forms.Label
    Friend WithEvents btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_ViewImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
End Class
