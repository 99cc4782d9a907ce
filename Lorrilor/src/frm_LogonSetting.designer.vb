<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LogonSetting
    Inherits System.Windows.Forms.Form

    'Form Overrides dispose to clean up the component list.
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblServerIP = New System.Windows.Forms.Label
        Me.txtServerIP = New System.Windows.Forms.TextBox
        Me.lblServerPort = New System.Windows.Forms.Label
        Me.txtServerPort = New System.Windows.Forms.TextBox
        Me.chk_IsFromInternet = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(67, 95)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(148, 95)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblServerIP
        '
        Me.lblServerIP.AutoSize = True
        Me.lblServerIP.BackColor = System.Drawing.Color.Transparent
        Me.lblServerIP.Location = New System.Drawing.Point(42, 20)
        Me.lblServerIP.Name = "lblServerIP"
        Me.lblServerIP.Size = New System.Drawing.Size(53, 12)
        Me.lblServerIP.TabIndex = 2
        Me.lblServerIP.Text = "ServerIP"
        '
        'txtServerIP
        '
        Me.txtServerIP.Location = New System.Drawing.Point(44, 35)
        Me.txtServerIP.Name = "txtServerIP"
        Me.txtServerIP.Size = New System.Drawing.Size(152, 21)
        Me.txtServerIP.TabIndex = 0
        '
        'lblServerPort
        '
        Me.lblServerPort.AutoSize = True
        Me.lblServerPort.BackColor = System.Drawing.Color.Transparent
        Me.lblServerPort.Location = New System.Drawing.Point(200, 20)
        Me.lblServerPort.Name = "lblServerPort"
        Me.lblServerPort.Size = New System.Drawing.Size(71, 12)
        Me.lblServerPort.TabIndex = 2
        Me.lblServerPort.Text = "Server Port"
        '
        'txtServerPort
        '
        Me.txtServerPort.Location = New System.Drawing.Point(202, 35)
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(60, 21)
        Me.txtServerPort.TabIndex = 1
        '
        'chk_IsFromInternet
        '
        Me.chk_IsFromInternet.AutoSize = True
        Me.chk_IsFromInternet.Location = New System.Drawing.Point(44, 62)
        Me.chk_IsFromInternet.Name = "chk_IsFromInternet"
        Me.chk_IsFromInternet.Size = New System.Drawing.Size(120, 16)
        Me.chk_IsFromInternet.TabIndex = 2
        Me.chk_IsFromInternet.Text = "Is From Internet"
        Me.chk_IsFromInternet.UseVisualStyleBackColor = True
        '
        'frm_LogonSetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(298, 128)
        Me.Controls.Add(Me.chk_IsFromInternet)
        Me.Controls.Add(Me.txtServerPort)
        Me.Controls.Add(Me.lblServerPort)
        Me.Controls.Add(Me.txtServerIP)
        Me.Controls.Add(Me.lblServerIP)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LogonSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LogonSetting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblServerIP As System.Windows.Forms.Label
    Friend WithEvents txtServerIP As System.Windows.Forms.TextBox
    Friend WithEvents lblServerPort As System.Windows.Forms.Label
    Friend WithEvents txtServerPort As System.Windows.Forms.TextBox
    Friend WithEvents chk_IsFromInternet As System.Windows.Forms.CheckBox
End Class
