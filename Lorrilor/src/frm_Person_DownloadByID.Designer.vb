<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Person_DownloadByID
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
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblUserOnTerminal = New System.Windows.Forms.Label
        Me.lblUserID = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.radMultiID = New System.Windows.Forms.RadioButton
        Me.radSingleID = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.ColumnWidth = 70
        Me.CheckedListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(0, 127)
        Me.CheckedListBox1.MultiColumn = True
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(625, 244)
        Me.CheckedListBox1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblUserOnTerminal)
        Me.Panel1.Controls.Add(Me.lblUserID)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.txtUserID)
        Me.Panel1.Controls.Add(Me.radMultiID)
        Me.Panel1.Controls.Add(Me.radSingleID)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(625, 127)
        Me.Panel1.TabIndex = 1
        '
        'lblUserOnTerminal
        '
        Me.lblUserOnTerminal.AutoSize = True
        Me.lblUserOnTerminal.Location = New System.Drawing.Point(49, 112)
        Me.lblUserOnTerminal.Name = "lblUserOnTerminal"
        Me.lblUserOnTerminal.Size = New System.Drawing.Size(101, 12)
        Me.lblUserOnTerminal.TabIndex = 3
        Me.lblUserOnTerminal.Text = "User On Terminal"
        Me.lblUserOnTerminal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserID
        '
        Me.lblUserID.Location = New System.Drawing.Point(46, 49)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(100, 12)
        Me.lblUserID.TabIndex = 3
        Me.lblUserID.Text = "UserID"
        Me.lblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(521, 44)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(427, 44)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(152, 46)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(100, 21)
        Me.txtUserID.TabIndex = 1
        '
        'radMultiID
        '
        Me.radMultiID.AutoSize = True
        Me.radMultiID.Location = New System.Drawing.Point(51, 78)
        Me.radMultiID.Name = "radMultiID"
        Me.radMultiID.Size = New System.Drawing.Size(95, 16)
        Me.radMultiID.TabIndex = 2
        Me.radMultiID.TabStop = True
        Me.radMultiID.Text = "Multi UserID"
        Me.radMultiID.UseVisualStyleBackColor = True
        '
        'radSingleID
        '
        Me.radSingleID.AutoSize = True
        Me.radSingleID.Checked = True
        Me.radSingleID.Location = New System.Drawing.Point(51, 24)
        Me.radSingleID.Name = "radSingleID"
        Me.radSingleID.Size = New System.Drawing.Size(89, 16)
        Me.radSingleID.TabIndex = 0
        Me.radSingleID.TabStop = True
        Me.radSingleID.Text = "Single User"
        Me.radSingleID.UseVisualStyleBackColor = True
        '
        'frm_Person_DownloadByID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 380)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Controls.Add(Me.Panel1)
        Me.MinimizeBox = False
        Me.Name = "frm_Person_DownloadByID"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_Person_DownloadByID"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radMultiID As System.Windows.Forms.RadioButton
    Friend WithEvents radSingleID As System.Windows.Forms.RadioButton
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblUserID As System.Windows.Forms.Label
    Friend WithEvents lblUserOnTerminal As System.Windows.Forms.Label
End Class
