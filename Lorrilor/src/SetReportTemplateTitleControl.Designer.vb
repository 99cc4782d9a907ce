<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetReportTemplateTitleControl
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "
    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.lbl_Name = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lbl_Name
        '
        Me.lbl_Name.AutoSize = True
        Me.lbl_Name.Location = New System.Drawing.Point(32, 52)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(71, 12)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "Report Name"
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(34, 67)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(335, 21)
        Me.txt_Name.TabIndex = 1
        '
        'lbl_Note
        '
        Me.lbl_Note.AutoSize = True
        Me.lbl_Note.Location = New System.Drawing.Point(32, 102)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(29, 12)
        Me.lbl_Note.TabIndex = 0
        Me.lbl_Note.Text = "Note"
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(34, 117)
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(335, 57)
        Me.txt_Note.TabIndex = 1
        '
        'SetReportTemplateTitleControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.lbl_Name)
        Me.Name = "SetReportTemplateTitleControl"
        Me.Size = New System.Drawing.Size(404, 214)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
End Class
