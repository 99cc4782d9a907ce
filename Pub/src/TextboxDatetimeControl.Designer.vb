<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextboxDatetimeControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写釋放以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dtp_Datetime = New System.Windows.Forms.DateTimePicker()
        Me.txt_Value = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtp_Datetime
        '
        Me.dtp_Datetime.DropDownAlign = System.Windows.Forms.LeftRightAlignment.Right
        Me.dtp_Datetime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_Datetime.Location = New System.Drawing.Point(93, 1)
        Me.dtp_Datetime.Margin = New System.Windows.Forms.Padding(0)
        Me.dtp_Datetime.Name = "dtp_Datetime"
        Me.dtp_Datetime.Size = New System.Drawing.Size(22, 21)
        Me.dtp_Datetime.TabIndex = 3
        Me.dtp_Datetime.TabStop = False
        '
        'txt_Value
        '
        Me.txt_Value.Location = New System.Drawing.Point(0, 0)
        Me.txt_Value.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Value.Name = "txt_Value"
        Me.txt_Value.Size = New System.Drawing.Size(88, 21)
        Me.txt_Value.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Value)
        Me.Panel1.Controls.Add(Me.dtp_Datetime)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(121, 21)
        Me.Panel1.TabIndex = 5
        '
        'TextboxDatetimeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TextboxDatetimeControl"
        Me.Size = New System.Drawing.Size(121, 21)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents dtp_Datetime As System.Windows.Forms.DateTimePicker
    Private WithEvents txt_Value As System.Windows.Forms.TextBox

End Class
