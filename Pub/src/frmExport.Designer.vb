<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
    Inherits System.Windows.Forms.Form

    'Form overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_FileType = New System.Windows.Forms.Label()
        Me.cbo_FileType = New System.Windows.Forms.ComboBox()
        Me.lbl_FileName = New System.Windows.Forms.Label()
        Me.txt_FileName = New System.Windows.Forms.TextBox()
        Me.btn_Browse = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbl_FileType
        '
        Me.lbl_FileType.AutoSize = True
        Me.lbl_FileType.Location = New System.Drawing.Point(12, 18)
        Me.lbl_FileType.Name = "lbl_FileType"
        Me.lbl_FileType.Size = New System.Drawing.Size(59, 12)
        Me.lbl_FileType.TabIndex = 0
        Me.lbl_FileType.Text = "File Type"
        '
        'cbo_FileType
        '
        Me.cbo_FileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_FileType.FormattingEnabled = True
        Me.cbo_FileType.Location = New System.Drawing.Point(96, 14)
        Me.cbo_FileType.Name = "cbo_FileType"
        Me.cbo_FileType.Size = New System.Drawing.Size(300, 20)
        Me.cbo_FileType.TabIndex = 1
        '
        'lbl_FileName
        '
        Me.lbl_FileName.AutoSize = True
        Me.lbl_FileName.Location = New System.Drawing.Point(12, 49)
        Me.lbl_FileName.Name = "lbl_FileName"
        Me.lbl_FileName.Size = New System.Drawing.Size(59, 12)
        Me.lbl_FileName.TabIndex = 2
        Me.lbl_FileName.Text = "File Path"
        '
        'txt_FileName
        '
        Me.txt_FileName.Location = New System.Drawing.Point(96, 45)
        Me.txt_FileName.Name = "txt_FileName"
        Me.txt_FileName.Size = New System.Drawing.Size(240, 21)
        Me.txt_FileName.TabIndex = 3
        '
        'btn_Browse
        '
        Me.btn_Browse.Location = New System.Drawing.Point(340, 44)
        Me.btn_Browse.Name = "btn_Browse"
        Me.btn_Browse.Size = New System.Drawing.Size(56, 23)
        Me.btn_Browse.TabIndex = 4
        Me.btn_Browse.Text = "Browse"
        Me.btn_Browse.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(240, 84)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 5
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(321, 84)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 6
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(410, 120)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Browse)
        Me.Controls.Add(Me.txt_FileName)
        Me.Controls.Add(Me.lbl_FileName)
        Me.Controls.Add(Me.cbo_FileType)
        Me.Controls.Add(Me.lbl_FileType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_FileType As System.Windows.Forms.Label
    Friend WithEvents cbo_FileType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_FileName As System.Windows.Forms.Label
    Friend WithEvents txt_FileName As System.Windows.Forms.TextBox
    Friend WithEvents btn_Browse As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
