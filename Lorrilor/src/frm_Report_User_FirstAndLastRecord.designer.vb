<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Report_User_FirstAndLastRecord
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
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.chk_DisplayImage = New System.Windows.Forms.CheckBox
        Me.chk_Item = New System.Windows.Forms.CheckBox
        Me.txt_Value = New System.Windows.Forms.TextBox
        Me.btn_Find = New System.Windows.Forms.Button
        Me.cbo_Item = New System.Windows.Forms.ComboBox
        Me.dtp_DateFrom = New System.Windows.Forms.DateTimePicker
        Me.lbl_ByItem = New System.Windows.Forms.Label
        Me.chk_Date = New System.Windows.Forms.CheckBox
        Me.lbl_From = New System.Windows.Forms.Label
        Me.dtp_DateTo = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.lbl_To = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Print = New System.Windows.Forms.ToolStripButton
        Me.btn_Export = New System.Windows.Forms.ToolStripButton
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.pnl_Top.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.chk_DisplayImage)
        Me.pnl_Top.Controls.Add(Me.chk_Item)
        Me.pnl_Top.Controls.Add(Me.txt_Value)
        Me.pnl_Top.Controls.Add(Me.btn_Find)
        Me.pnl_Top.Controls.Add(Me.cbo_Item)
        Me.pnl_Top.Controls.Add(Me.dtp_DateFrom)
        Me.pnl_Top.Controls.Add(Me.lbl_ByItem)
        Me.pnl_Top.Controls.Add(Me.chk_Date)
        Me.pnl_Top.Controls.Add(Me.lbl_From)
        Me.pnl_Top.Controls.Add(Me.dtp_DateTo)
        Me.pnl_Top.Controls.Add(Me.Label3)
        Me.pnl_Top.Controls.Add(Me.lbl_To)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 35)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(665, 68)
        Me.pnl_Top.TabIndex = 2
        '
        'chk_DisplayImage
        '
        Me.chk_DisplayImage.AutoSize = True
        Me.chk_DisplayImage.BackColor = System.Drawing.Color.Transparent
        Me.chk_DisplayImage.Location = New System.Drawing.Point(566, 31)
        Me.chk_DisplayImage.Name = "chk_DisplayImage"
        Me.chk_DisplayImage.Size = New System.Drawing.Size(156, 16)
        Me.chk_DisplayImage.TabIndex = 9
        Me.chk_DisplayImage.Text = "Display Captured Image"
        Me.chk_DisplayImage.UseVisualStyleBackColor = False
        Me.chk_DisplayImage.Visible = False
        '
        'chk_Item
        '
        Me.chk_Item.AutoSize = True
        Me.chk_Item.Location = New System.Drawing.Point(28, 39)
        Me.chk_Item.Name = "chk_Item"
        Me.chk_Item.Size = New System.Drawing.Size(15, 14)
        Me.chk_Item.TabIndex = 7
        Me.chk_Item.UseVisualStyleBackColor = True
        '
        'txt_Value
        '
        Me.txt_Value.Enabled = False
        Me.txt_Value.Location = New System.Drawing.Point(289, 36)
        Me.txt_Value.Name = "txt_Value"
        Me.txt_Value.Size = New System.Drawing.Size(107, 21)
        Me.txt_Value.TabIndex = 6
        '
        'btn_Find
        '
        Me.btn_Find.Location = New System.Drawing.Point(457, 27)
        Me.btn_Find.Name = "btn_Find"
        Me.btn_Find.Size = New System.Drawing.Size(92, 23)
        Me.btn_Find.TabIndex = 0
        Me.btn_Find.Text = "Query"
        Me.btn_Find.UseVisualStyleBackColor = True
        '
        'cbo_Item
        '
        Me.cbo_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Item.Enabled = False
        Me.cbo_Item.FormattingEnabled = True
        Me.cbo_Item.Location = New System.Drawing.Point(116, 37)
        Me.cbo_Item.Name = "cbo_Item"
        Me.cbo_Item.Size = New System.Drawing.Size(107, 20)
        Me.cbo_Item.TabIndex = 5
        '
        'dtp_DateFrom
        '
        Me.dtp_DateFrom.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateFrom.Location = New System.Drawing.Point(116, 10)
        Me.dtp_DateFrom.Name = "dtp_DateFrom"
        Me.dtp_DateFrom.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateFrom.TabIndex = 2
        '
        'lbl_ByItem
        '
        Me.lbl_ByItem.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ByItem.Location = New System.Drawing.Point(43, 41)
        Me.lbl_ByItem.Name = "lbl_ByItem"
        Me.lbl_ByItem.Size = New System.Drawing.Size(70, 12)
        Me.lbl_ByItem.TabIndex = 4
        Me.lbl_ByItem.Text = "Item"
        Me.lbl_ByItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_Date
        '
        Me.chk_Date.AutoSize = True
        Me.chk_Date.Checked = True
        Me.chk_Date.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Date.Location = New System.Drawing.Point(28, 13)
        Me.chk_Date.Name = "chk_Date"
        Me.chk_Date.Size = New System.Drawing.Size(15, 14)
        Me.chk_Date.TabIndex = 1
        Me.chk_Date.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.BackColor = System.Drawing.Color.Transparent
        Me.lbl_From.Location = New System.Drawing.Point(43, 14)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(70, 12)
        Me.lbl_From.TabIndex = 4
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateTo
        '
        Me.dtp_DateTo.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateTo.Location = New System.Drawing.Point(289, 10)
        Me.dtp_DateTo.Name = "dtp_DateTo"
        Me.dtp_DateTo.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateTo.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(251, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "="
        '
        'lbl_To
        '
        Me.lbl_To.BackColor = System.Drawing.Color.Transparent
        Me.lbl_To.Location = New System.Drawing.Point(227, 14)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(60, 12)
        Me.lbl_To.TabIndex = 4
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Print, Me.btn_Export})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(665, 35)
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
        'pnl_Bottom
        '
        Me.pnl_Bottom.Location = New System.Drawing.Point(209, 153)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(200, 100)
        Me.pnl_Bottom.TabIndex = 3
        '
        'frm_ReportFirstAndLastRecord
        '
        Me.AcceptButton = Me.btn_Find
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(665, 368)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_ReportFirstAndLastRecord"
        Me.Tag = "402"
        Me.Text = "FirstAndLast"
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents chk_DisplayImage As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Item As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Value As System.Windows.Forms.TextBox
    Friend WithEvents btn_Find As System.Windows.Forms.Button
    Friend WithEvents cbo_Item As System.Windows.Forms.ComboBox
    Friend WithEvents dtp_DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_ByItem As System.Windows.Forms.Label
    Friend WithEvents chk_Date As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents dtp_DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
End Class
