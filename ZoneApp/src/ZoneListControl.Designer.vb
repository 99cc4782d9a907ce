<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZoneListControl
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
        Me.lbl_Name = New System.Windows.Forms.Label
        Me.cmb_ZoneList = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lbl_Name
        '
        Me.lbl_Name.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbl_Name.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(54, 23)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "Label1"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_ZoneList
        '
        Me.cmb_ZoneList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmb_ZoneList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ZoneList.FormattingEnabled = True
        Me.cmb_ZoneList.Location = New System.Drawing.Point(54, 0)
        Me.cmb_ZoneList.Name = "cmb_ZoneList"
        Me.cmb_ZoneList.Size = New System.Drawing.Size(103, 20)
        Me.cmb_ZoneList.TabIndex = 1
        '
        'ZoneListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmb_ZoneList)
        Me.Controls.Add(Me.lbl_Name)
        Me.Name = "ZoneListControl"
        Me.Size = New System.Drawing.Size(157, 23)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lbl_Name As System.Windows.Forms.Label
    Private WithEvents cmb_ZoneList As System.Windows.Forms.ComboBox

End Class
