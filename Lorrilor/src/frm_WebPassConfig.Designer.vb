<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WebPassConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_1 = New System.Windows.Forms.Label
        Me.txt_WebPass1 = New System.Windows.Forms.TextBox
        Me.lbl_2 = New System.Windows.Forms.Label
        Me.txt_WebPass2 = New System.Windows.Forms.TextBox
        Me.lbl_3 = New System.Windows.Forms.Label
        Me.txt_WebPass3 = New System.Windows.Forms.TextBox
        Me.lbl_4 = New System.Windows.Forms.Label
        Me.txt_WebPass4 = New System.Windows.Forms.TextBox
        Me.lbl_5 = New System.Windows.Forms.Label
        Me.txt_WebPass5 = New System.Windows.Forms.TextBox
        Me.lbl_6 = New System.Windows.Forms.Label
        Me.txt_WebPass6 = New System.Windows.Forms.TextBox
        Me.lbl_7 = New System.Windows.Forms.Label
        Me.txt_WebPass7 = New System.Windows.Forms.TextBox
        Me.lbl_8 = New System.Windows.Forms.Label
        Me.txt_WebPass8 = New System.Windows.Forms.TextBox
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_1
        '
        Me.lbl_1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_1.Location = New System.Drawing.Point(29, 23)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(100, 12)
        Me.lbl_1.TabIndex = 0
        Me.lbl_1.Text = "WebPass 1"
        Me.lbl_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass1
        '
        Me.txt_WebPass1.Location = New System.Drawing.Point(135, 20)
        Me.txt_WebPass1.Name = "txt_WebPass1"
        Me.txt_WebPass1.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass1.TabIndex = 0
        '
        'lbl_2
        '
        Me.lbl_2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_2.Location = New System.Drawing.Point(29, 50)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(100, 12)
        Me.lbl_2.TabIndex = 0
        Me.lbl_2.Text = "WebPass 2"
        Me.lbl_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass2
        '
        Me.txt_WebPass2.Location = New System.Drawing.Point(135, 47)
        Me.txt_WebPass2.Name = "txt_WebPass2"
        Me.txt_WebPass2.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass2.TabIndex = 1
        '
        'lbl_3
        '
        Me.lbl_3.BackColor = System.Drawing.Color.Transparent
        Me.lbl_3.Location = New System.Drawing.Point(29, 77)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(100, 12)
        Me.lbl_3.TabIndex = 0
        Me.lbl_3.Text = "WebPass 3"
        Me.lbl_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass3
        '
        Me.txt_WebPass3.Location = New System.Drawing.Point(135, 74)
        Me.txt_WebPass3.Name = "txt_WebPass3"
        Me.txt_WebPass3.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass3.TabIndex = 2
        '
        'lbl_4
        '
        Me.lbl_4.BackColor = System.Drawing.Color.Transparent
        Me.lbl_4.Location = New System.Drawing.Point(29, 104)
        Me.lbl_4.Name = "lbl_4"
        Me.lbl_4.Size = New System.Drawing.Size(100, 12)
        Me.lbl_4.TabIndex = 0
        Me.lbl_4.Text = "WebPass 4"
        Me.lbl_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass4
        '
        Me.txt_WebPass4.Location = New System.Drawing.Point(135, 101)
        Me.txt_WebPass4.Name = "txt_WebPass4"
        Me.txt_WebPass4.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass4.TabIndex = 3
        '
        'lbl_5
        '
        Me.lbl_5.BackColor = System.Drawing.Color.Transparent
        Me.lbl_5.Location = New System.Drawing.Point(29, 131)
        Me.lbl_5.Name = "lbl_5"
        Me.lbl_5.Size = New System.Drawing.Size(100, 12)
        Me.lbl_5.TabIndex = 0
        Me.lbl_5.Text = "WebPass 5"
        Me.lbl_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass5
        '
        Me.txt_WebPass5.Location = New System.Drawing.Point(135, 128)
        Me.txt_WebPass5.Name = "txt_WebPass5"
        Me.txt_WebPass5.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass5.TabIndex = 4
        '
        'lbl_6
        '
        Me.lbl_6.BackColor = System.Drawing.Color.Transparent
        Me.lbl_6.Location = New System.Drawing.Point(29, 158)
        Me.lbl_6.Name = "lbl_6"
        Me.lbl_6.Size = New System.Drawing.Size(100, 12)
        Me.lbl_6.TabIndex = 0
        Me.lbl_6.Text = "WebPass 6"
        Me.lbl_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass6
        '
        Me.txt_WebPass6.Location = New System.Drawing.Point(135, 155)
        Me.txt_WebPass6.Name = "txt_WebPass6"
        Me.txt_WebPass6.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass6.TabIndex = 5
        '
        'lbl_7
        '
        Me.lbl_7.BackColor = System.Drawing.Color.Transparent
        Me.lbl_7.Location = New System.Drawing.Point(29, 185)
        Me.lbl_7.Name = "lbl_7"
        Me.lbl_7.Size = New System.Drawing.Size(100, 12)
        Me.lbl_7.TabIndex = 0
        Me.lbl_7.Text = "WebPass 7"
        Me.lbl_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass7
        '
        Me.txt_WebPass7.Location = New System.Drawing.Point(135, 182)
        Me.txt_WebPass7.Name = "txt_WebPass7"
        Me.txt_WebPass7.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass7.TabIndex = 6
        '
        'lbl_8
        '
        Me.lbl_8.BackColor = System.Drawing.Color.Transparent
        Me.lbl_8.Location = New System.Drawing.Point(29, 212)
        Me.lbl_8.Name = "lbl_8"
        Me.lbl_8.Size = New System.Drawing.Size(100, 12)
        Me.lbl_8.TabIndex = 0
        Me.lbl_8.Text = "WebPass 8"
        Me.lbl_8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WebPass8
        '
        Me.txt_WebPass8.Location = New System.Drawing.Point(135, 209)
        Me.txt_WebPass8.Name = "txt_WebPass8"
        Me.txt_WebPass8.Size = New System.Drawing.Size(100, 21)
        Me.txt_WebPass8.TabIndex = 7
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(63, 244)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(75, 23)
        Me.btn_Write.TabIndex = 8
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(144, 244)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_WebPassConfig
        '
        Me.AcceptButton = Me.btn_Write
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(269, 276)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Write)
        Me.Controls.Add(Me.txt_WebPass8)
        Me.Controls.Add(Me.txt_WebPass6)
        Me.Controls.Add(Me.txt_WebPass3)
        Me.Controls.Add(Me.lbl_8)
        Me.Controls.Add(Me.lbl_6)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.txt_WebPass7)
        Me.Controls.Add(Me.txt_WebPass5)
        Me.Controls.Add(Me.lbl_7)
        Me.Controls.Add(Me.txt_WebPass2)
        Me.Controls.Add(Me.lbl_5)
        Me.Controls.Add(Me.lbl_2)
        Me.Controls.Add(Me.txt_WebPass4)
        Me.Controls.Add(Me.lbl_4)
        Me.Controls.Add(Me.txt_WebPass1)
        Me.Controls.Add(Me.lbl_1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_WebPassConfig"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Webpass Setting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_4 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass4 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_5 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass5 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_6 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass6 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_7 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass7 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_8 As System.Windows.Forms.Label
    Friend WithEvents txt_WebPass8 As System.Windows.Forms.TextBox
    Friend WithEvents btn_Write As system.windows.forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
