<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FireAlarm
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
        Me.lbl_Title = New System.Windows.Forms.Label
        Me.lbl_DoorInfo = New System.Windows.Forms.Label
        Me.btn_ReleaseFireAlarm = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbl_Title
        '
        Me.lbl_Title.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Title.Font = New System.Drawing.Font("宋体", 30.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Title.ForeColor = System.Drawing.Color.Red
        Me.lbl_Title.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(419, 74)
        Me.lbl_Title.TabIndex = 0
        Me.lbl_Title.Text = "Fire"
        Me.lbl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_DoorInfo
        '
        Me.lbl_DoorInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_DoorInfo.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_DoorInfo.ForeColor = System.Drawing.Color.Red
        Me.lbl_DoorInfo.Location = New System.Drawing.Point(0, 74)
        Me.lbl_DoorInfo.Name = "lbl_DoorInfo"
        Me.lbl_DoorInfo.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.lbl_DoorInfo.Size = New System.Drawing.Size(419, 82)
        Me.lbl_DoorInfo.TabIndex = 0
        Me.lbl_DoorInfo.Text = "Door"
        '
        'btn_ReleaseFireAlarm
        '
        Me.btn_ReleaseFireAlarm.Location = New System.Drawing.Point(312, 163)
        Me.btn_ReleaseFireAlarm.Name = "btn_ReleaseFireAlarm"
        Me.btn_ReleaseFireAlarm.Size = New System.Drawing.Size(85, 23)
        Me.btn_ReleaseFireAlarm.TabIndex = 1
        Me.btn_ReleaseFireAlarm.Text = "ReleaseAlarm"
        Me.btn_ReleaseFireAlarm.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(129, 163)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(85, 23)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frm_FireAlarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 192)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_ReleaseFireAlarm)
        Me.Controls.Add(Me.lbl_DoorInfo)
        Me.Controls.Add(Me.lbl_Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_FireAlarm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FireAlarm"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lbl_Title As System.Windows.Forms.Label
    Private WithEvents lbl_DoorInfo As System.Windows.Forms.Label
    Private WithEvents btn_ReleaseFireAlarm As System.Windows.Forms.Button
    Private WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
