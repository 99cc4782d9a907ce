<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ConnectToServer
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
        Me.btn_ReConnect = New System.Windows.Forms.Button
        Me.lbl_Status = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btn_ExitApplication = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btn_ReConnect
        '
        Me.btn_ReConnect.Location = New System.Drawing.Point(176, 83)
        Me.btn_ReConnect.Name = "btn_ReConnect"
        Me.btn_ReConnect.Size = New System.Drawing.Size(133, 23)
        Me.btn_ReConnect.TabIndex = 0
        Me.btn_ReConnect.Text = "reConnect"
        Me.btn_ReConnect.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Status.Location = New System.Drawing.Point(-1, 56)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(500, 12)
        Me.lbl_Status.TabIndex = 0
        Me.lbl_Status.Text = "minutes later it will reconnnect automatically"
        Me.lbl_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'btn_ExitApplication
        '
        Me.btn_ExitApplication.Location = New System.Drawing.Point(12, 116)
        Me.btn_ExitApplication.Name = "btn_ExitApplication"
        Me.btn_ExitApplication.Size = New System.Drawing.Size(92, 23)
        Me.btn_ExitApplication.TabIndex = 1
        Me.btn_ExitApplication.Text = "Exit Application"
        Me.btn_ExitApplication.UseVisualStyleBackColor = True
        '
        'frm_ConnectToServer
        '
        Me.AcceptButton = Me.btn_ReConnect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 143)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_ExitApplication)
        Me.Controls.Add(Me.btn_ReConnect)
        Me.Controls.Add(Me.lbl_Status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ConnectToServer"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Connect to Server"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_ReConnect As System.Windows.Forms.Button
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btn_ExitApplication As System.Windows.Forms.Button
End Class
