<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectDataTypeControl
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
        Me.rad_Access = New System.Windows.Forms.RadioButton()
        Me.rad_MSExpress = New System.Windows.Forms.RadioButton()
        Me.rad_MSServer = New System.Windows.Forms.RadioButton()
        Me.rad_Excel = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'rad_Access
        '
        Me.rad_Access.AutoSize = True
        Me.rad_Access.Location = New System.Drawing.Point(22, 51)
        Me.rad_Access.Name = "rad_Access"
        Me.rad_Access.Size = New System.Drawing.Size(161, 16)
        Me.rad_Access.TabIndex = 0
        Me.rad_Access.Text = "Microsoft Access(*.mdb)"
        Me.rad_Access.UseVisualStyleBackColor = True
        '
        'rad_MSExpress
        '
        Me.rad_MSExpress.AutoSize = True
        Me.rad_MSExpress.Location = New System.Drawing.Point(22, 82)
        Me.rad_MSExpress.Name = "rad_MSExpress"
        Me.rad_MSExpress.Size = New System.Drawing.Size(143, 16)
        Me.rad_MSExpress.TabIndex = 0
        Me.rad_MSExpress.Text = "MSSQL Express(*.mdf)"
        Me.rad_MSExpress.UseVisualStyleBackColor = True
        '
        'rad_MSServer
        '
        Me.rad_MSServer.AutoSize = True
        Me.rad_MSServer.Location = New System.Drawing.Point(22, 114)
        Me.rad_MSServer.Name = "rad_MSServer"
        Me.rad_MSServer.Size = New System.Drawing.Size(95, 16)
        Me.rad_MSServer.TabIndex = 1
        Me.rad_MSServer.Text = "MSSQL Server"
        Me.rad_MSServer.UseVisualStyleBackColor = True
        '
        'rad_Excel
        '
        Me.rad_Excel.AutoSize = True
        Me.rad_Excel.Location = New System.Drawing.Point(22, 18)
        Me.rad_Excel.Name = "rad_Excel"
        Me.rad_Excel.Size = New System.Drawing.Size(197, 16)
        Me.rad_Excel.TabIndex = 2
        Me.rad_Excel.Text = "Microsoft Excel(*.xls|*.xlsx)"
        Me.rad_Excel.UseVisualStyleBackColor = True
        '
        'SelectDataTypeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rad_Excel)
        Me.Controls.Add(Me.rad_MSServer)
        Me.Controls.Add(Me.rad_MSExpress)
        Me.Controls.Add(Me.rad_Access)
        Me.Name = "SelectDataTypeControl"
        Me.Size = New System.Drawing.Size(217, 145)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rad_Access As System.Windows.Forms.RadioButton
    Friend WithEvents rad_MSExpress As System.Windows.Forms.RadioButton
    Friend WithEvents rad_MSServer As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Excel As System.Windows.Forms.RadioButton

End Class
