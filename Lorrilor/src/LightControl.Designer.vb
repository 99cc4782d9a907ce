<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LightControl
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
        Me.components = New System.ComponentModel.Container
        Me.pic_Image = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip_Edit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Modify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip_RemoteControl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_NormalOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_ForceOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.btn_ForceClose = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_BackToNormalStatus = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Edit.SuspendLayout()
        Me.ContextMenuStrip_RemoteControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'pic_Image
        '
        Me.pic_Image.Location = New System.Drawing.Point(0, 0)
        Me.pic_Image.Margin = New System.Windows.Forms.Padding(0)
        Me.pic_Image.Name = "pic_Image"
        Me.pic_Image.Size = New System.Drawing.Size(24, 24)
        Me.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_Image.TabIndex = 0
        Me.pic_Image.TabStop = False
        '
        'ContextMenuStrip_Edit
        '
        Me.ContextMenuStrip_Edit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Modify, Me.ToolStripSeparator1, Me.btn_Delete})
        Me.ContextMenuStrip_Edit.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip_Edit.Size = New System.Drawing.Size(107, 54)
        '
        'btn_Modify
        '
        Me.btn_Modify.Name = "btn_Modify"
        Me.btn_Modify.Size = New System.Drawing.Size(106, 22)
        Me.btn_Modify.Text = "Modify"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(103, 6)
        '
        'btn_Delete
        '
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(106, 22)
        Me.btn_Delete.Text = "Delete"
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ContextMenuStrip_RemoteControl
        '
        Me.ContextMenuStrip_RemoteControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_NormalOpen, Me.ToolStripSeparator3, Me.btn_ForceOpen, Me.btn_ForceClose, Me.ToolStripSeparator2, Me.btn_BackToNormalStatus})
        Me.ContextMenuStrip_RemoteControl.Name = "ContextMenuStrip_RemoteControl"
        Me.ContextMenuStrip_RemoteControl.Size = New System.Drawing.Size(191, 104)
        '
        'btn_NormalOpen
        '
        Me.btn_NormalOpen.Name = "btn_NormalOpen"
        Me.btn_NormalOpen.Size = New System.Drawing.Size(190, 22)
        Me.btn_NormalOpen.Text = "Open Door"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(187, 6)
        '
        'btn_ForceOpen
        '
        Me.btn_ForceOpen.Name = "btn_ForceOpen"
        Me.btn_ForceOpen.Size = New System.Drawing.Size(190, 22)
        Me.btn_ForceOpen.Text = "Force Open"
        '
        'btn_ForceClose
        '
        Me.btn_ForceClose.Name = "btn_ForceClose"
        Me.btn_ForceClose.Size = New System.Drawing.Size(190, 22)
        Me.btn_ForceClose.Text = "Force Close"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'btn_BackToNormalStatus
        '
        Me.btn_BackToNormalStatus.Name = "btn_BackToNormalStatus"
        Me.btn_BackToNormalStatus.Size = New System.Drawing.Size(190, 22)
        Me.btn_BackToNormalStatus.Text = "Back to Normal State"
        '
        'LightControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.pic_Image)
        Me.Name = "LightControl"
        Me.Size = New System.Drawing.Size(24, 24)
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Edit.ResumeLayout(False)
        Me.ContextMenuStrip_RemoteControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip_Edit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents pic_Image As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip_RemoteControl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_NormalOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ForceOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ForceClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_BackToNormalStatus As System.Windows.Forms.ToolStripMenuItem

End Class
