<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Door_Add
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
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_DoorID = New System.Windows.Forms.Label
        Me.lbl_DoorName = New System.Windows.Forms.Label
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_DoorID = New System.Windows.Forms.TextBox
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.lbl_TerminalID = New System.Windows.Forms.Label
        Me.lbl_DoorIndex = New System.Windows.Forms.Label
        Me.cbo_Terminal = New System.Windows.Forms.ComboBox
        Me.cbo_DoorIndex = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chk_IsTA = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(162, 258)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 6
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(243, 258)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 7
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_DoorID
        '
        Me.lbl_DoorID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorID.Location = New System.Drawing.Point(12, 28)
        Me.lbl_DoorID.Name = "lbl_DoorID"
        Me.lbl_DoorID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_DoorID.TabIndex = 2
        Me.lbl_DoorID.Text = "DoorID"
        Me.lbl_DoorID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorName
        '
        Me.lbl_DoorName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorName.Location = New System.Drawing.Point(12, 60)
        Me.lbl_DoorName.Name = "lbl_DoorName"
        Me.lbl_DoorName.Size = New System.Drawing.Size(100, 12)
        Me.lbl_DoorName.TabIndex = 2
        Me.lbl_DoorName.Text = "DoorName"
        Me.lbl_DoorName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Note
        '
        Me.lbl_Note.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Note.Location = New System.Drawing.Point(12, 196)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Note.TabIndex = 2
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_DoorID
        '
        Me.txt_DoorID.Location = New System.Drawing.Point(118, 23)
        Me.txt_DoorID.Name = "txt_DoorID"
        Me.txt_DoorID.Size = New System.Drawing.Size(145, 21)
        Me.txt_DoorID.TabIndex = 0
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(118, 55)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(145, 21)
        Me.txt_Name.TabIndex = 1
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(118, 174)
        Me.txt_Note.MaxLength = 500
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(200, 65)
        Me.txt_Note.TabIndex = 5
        '
        'lbl_TerminalID
        '
        Me.lbl_TerminalID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TerminalID.Location = New System.Drawing.Point(12, 97)
        Me.lbl_TerminalID.Name = "lbl_TerminalID"
        Me.lbl_TerminalID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_TerminalID.TabIndex = 2
        Me.lbl_TerminalID.Text = "Terminal"
        Me.lbl_TerminalID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorIndex
        '
        Me.lbl_DoorIndex.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorIndex.Location = New System.Drawing.Point(12, 128)
        Me.lbl_DoorIndex.Name = "lbl_DoorIndex"
        Me.lbl_DoorIndex.Size = New System.Drawing.Size(100, 12)
        Me.lbl_DoorIndex.TabIndex = 2
        Me.lbl_DoorIndex.Text = "DoorIndex"
        Me.lbl_DoorIndex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Terminal
        '
        Me.cbo_Terminal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Terminal.FormattingEnabled = True
        Me.cbo_Terminal.Location = New System.Drawing.Point(118, 92)
        Me.cbo_Terminal.Name = "cbo_Terminal"
        Me.cbo_Terminal.Size = New System.Drawing.Size(145, 20)
        Me.cbo_Terminal.TabIndex = 2
        '
        'cbo_DoorIndex
        '
        Me.cbo_DoorIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorIndex.FormattingEnabled = True
        Me.cbo_DoorIndex.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cbo_DoorIndex.Location = New System.Drawing.Point(118, 126)
        Me.cbo_DoorIndex.Name = "cbo_DoorIndex"
        Me.cbo_DoorIndex.Size = New System.Drawing.Size(145, 20)
        Me.cbo_DoorIndex.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label6.Location = New System.Drawing.Point(7, 248)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(330, 1)
        Me.Label6.TabIndex = 6
        '
        'chk_IsTA
        '
        Me.chk_IsTA.AutoSize = True
        Me.chk_IsTA.Location = New System.Drawing.Point(118, 152)
        Me.chk_IsTA.Name = "chk_IsTA"
        Me.chk_IsTA.Size = New System.Drawing.Size(54, 16)
        Me.chk_IsTA.TabIndex = 4
        Me.chk_IsTA.Text = "Is TA"
        Me.chk_IsTA.UseVisualStyleBackColor = True
        '
        'frm_Door_Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(344, 288)
        Me.Controls.Add(Me.chk_IsTA)
        Me.Controls.Add(Me.txt_DoorID)
        Me.Controls.Add(Me.cbo_DoorIndex)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_DoorID)
        Me.Controls.Add(Me.cbo_Terminal)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_DoorName)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.lbl_DoorIndex)
        Me.Controls.Add(Me.lbl_TerminalID)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.txt_Name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Door_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_DoorID As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorName As System.Windows.Forms.Label
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_DoorID As System.Windows.Forms.TextBox
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TerminalID As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorIndex As System.Windows.Forms.Label
    Friend WithEvents cbo_Terminal As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_DoorIndex As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chk_IsTA As System.Windows.Forms.CheckBox
End Class
