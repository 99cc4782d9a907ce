<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SystemInformation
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
        Me.btn_close = New System.Windows.Forms.Button()
        Me.lbl_MaxmiumUserCapacity = New System.Windows.Forms.Label()
        Me.txt_MaxmiumUserAmount = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_General = New System.Windows.Forms.TabPage()
        Me.Tab_Database = New System.Windows.Forms.TabPage()
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_close.Location = New System.Drawing.Point(310, 374)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 0
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'lbl_MaxmiumUserCapacity
        '
        Me.lbl_MaxmiumUserCapacity.AutoSize = True
        Me.lbl_MaxmiumUserCapacity.Location = New System.Drawing.Point(52, 28)
        Me.lbl_MaxmiumUserCapacity.Name = "lbl_MaxmiumUserCapacity"
        Me.lbl_MaxmiumUserCapacity.Size = New System.Drawing.Size(119, 12)
        Me.lbl_MaxmiumUserCapacity.TabIndex = 1
        Me.lbl_MaxmiumUserCapacity.Text = "MaxmiumUserCapacity"
        '
        'txt_MaxmiumUserAmount
        '
        Me.txt_MaxmiumUserAmount.Location = New System.Drawing.Point(80, 43)
        Me.txt_MaxmiumUserAmount.Name = "txt_MaxmiumUserAmount"
        Me.txt_MaxmiumUserAmount.ReadOnly = True
        Me.txt_MaxmiumUserAmount.Size = New System.Drawing.Size(150, 21)
        Me.txt_MaxmiumUserAmount.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_Database)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(377, 356)
        Me.TabControl1.TabIndex = 3
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.lbl_MaxmiumUserCapacity)
        Me.Tab_General.Controls.Add(Me.txt_MaxmiumUserAmount)
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(369, 331)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'Tab_Database
        '
        Me.Tab_Database.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Database.Name = "Tab_Database"
        Me.Tab_Database.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Database.Size = New System.Drawing.Size(369, 331)
        Me.Tab_Database.TabIndex = 1
        Me.Tab_Database.Text = "Database"
        Me.Tab_Database.UseVisualStyleBackColor = True
        '
        'frm_SystemInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_close
        Me.ClientSize = New System.Drawing.Size(399, 404)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btn_close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SystemInformation"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "502"
        Me.Text = "Lorrilor Info"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents lbl_MaxmiumUserCapacity As System.Windows.Forms.Label
    Friend WithEvents txt_MaxmiumUserAmount As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Database As System.Windows.Forms.TabPage
End Class
