<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Image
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Monitor_Image))
        Me.pnl_Main = New System.Windows.Forms.Panel
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_setting = New System.Windows.Forms.ToolStripButton
        Me.btn_NewWindow = New System.Windows.Forms.ToolStripButton
        Me.lbl_FileImage = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_RealtimeImage = New System.Windows.Forms.Label
        Me.lbl_Detail = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chk_ShowAtTop = New System.Windows.Forms.CheckBox
        Me.pnl_Top.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Main
        '
        Me.pnl_Main.AutoScroll = True
        Me.pnl_Main.AutoSize = True
        Me.pnl_Main.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Main.Location = New System.Drawing.Point(0, 35)
        Me.pnl_Main.Name = "pnl_Main"
        Me.pnl_Main.Size = New System.Drawing.Size(873, 435)
        Me.pnl_Main.TabIndex = 2
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.chk_ShowAtTop)
        Me.pnl_Top.Controls.Add(Me.ToolStrip1)
        Me.pnl_Top.Controls.Add(Me.lbl_FileImage)
        Me.pnl_Top.Controls.Add(Me.Label10)
        Me.pnl_Top.Controls.Add(Me.lbl_RealtimeImage)
        Me.pnl_Top.Controls.Add(Me.lbl_Detail)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(873, 35)
        Me.pnl_Top.TabIndex = 3
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_setting, Me.btn_NewWindow})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(117, 34)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_setting
        '
        Me.btn_setting.Image = My.Resources.Resources.tool
        Me.btn_setting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_setting.Name = "btn_setting"
        Me.btn_setting.Size = New System.Drawing.Size(51, 31)
        Me.btn_setting.Text = "Setting"
        Me.btn_setting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_NewWindow
        '
        Me.btn_NewWindow.Image = My.Resources.Resources.NewWindow
        Me.btn_NewWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_NewWindow.Name = "btn_NewWindow"
        Me.btn_NewWindow.Size = New System.Drawing.Size(63, 31)
        Me.btn_NewWindow.Text = "NewWindow"
        Me.btn_NewWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lbl_FileImage
        '
        Me.lbl_FileImage.AutoSize = True
        Me.lbl_FileImage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_FileImage.Location = New System.Drawing.Point(777, 14)
        Me.lbl_FileImage.Name = "lbl_FileImage"
        Me.lbl_FileImage.Size = New System.Drawing.Size(70, 15)
        Me.lbl_FileImage.TabIndex = 2
        Me.lbl_FileImage.Text = "Picture"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label10.Location = New System.Drawing.Point(0, 34)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(873, 1)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "  "
        '
        'lbl_RealtimeImage
        '
        Me.lbl_RealtimeImage.AutoSize = True
        Me.lbl_RealtimeImage.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_RealtimeImage.Location = New System.Drawing.Point(434, 14)
        Me.lbl_RealtimeImage.Name = "lbl_RealtimeImage"
        Me.lbl_RealtimeImage.Size = New System.Drawing.Size(124, 15)
        Me.lbl_RealtimeImage.TabIndex = 2
        Me.lbl_RealtimeImage.Text = "InstanceImage"
        '
        'lbl_Detail
        '
        Me.lbl_Detail.AutoSize = True
        Me.lbl_Detail.Font = New System.Drawing.Font("宋体", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Detail.Location = New System.Drawing.Point(151, 14)
        Me.lbl_Detail.Name = "lbl_Detail"
        Me.lbl_Detail.Size = New System.Drawing.Size(61, 15)
        Me.lbl_Detail.TabIndex = 2
        Me.lbl_Detail.Text = "Detail"
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'chk_ShowAtTop
        '
        Me.chk_ShowAtTop.AutoSize = True
        Me.chk_ShowAtTop.Location = New System.Drawing.Point(245, 14)
        Me.chk_ShowAtTop.Name = "chk_ShowAtTop"
        Me.chk_ShowAtTop.Size = New System.Drawing.Size(90, 16)
        Me.chk_ShowAtTop.TabIndex = 10
        Me.chk_ShowAtTop.Text = "Show at top"
        Me.chk_ShowAtTop.UseVisualStyleBackColor = True
        '
        'frm_Monitor_Image
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(873, 470)
        Me.Controls.Add(Me.pnl_Main)
        Me.Controls.Add(Me.pnl_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Monitor_Image"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "301"
        Me.Text = "Monitor Image"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Main As System.Windows.Forms.Panel
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents lbl_FileImage As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbl_RealtimeImage As System.Windows.Forms.Label
    Friend WithEvents lbl_Detail As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_setting As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_NewWindow As System.Windows.Forms.ToolStripButton
    Friend WithEvents chk_ShowAtTop As System.Windows.Forms.CheckBox
End Class
