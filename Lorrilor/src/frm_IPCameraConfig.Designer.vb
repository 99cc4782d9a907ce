<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_IPCameraConfig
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
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.cbo_Type1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_IP1 = New System.Windows.Forms.TextBox
        Me.lbl_CameraIP = New System.Windows.Forms.Label
        Me.txt_Port1 = New System.Windows.Forms.TextBox
        Me.lbl_Port = New System.Windows.Forms.Label
        Me.lbl_Type = New System.Windows.Forms.Label
        Me.cbo_Type2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_IP2 = New System.Windows.Forms.TextBox
        Me.txt_Port2 = New System.Windows.Forms.TextBox
        Me.cbo_Type3 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbo_Type4 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_IP3 = New System.Windows.Forms.TextBox
        Me.txt_IP4 = New System.Windows.Forms.TextBox
        Me.txt_Port3 = New System.Windows.Forms.TextBox
        Me.txt_Port4 = New System.Windows.Forms.TextBox
        Me.cbo_Type5 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbo_Type6 = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_IP5 = New System.Windows.Forms.TextBox
        Me.txt_IP6 = New System.Windows.Forms.TextBox
        Me.txt_Port5 = New System.Windows.Forms.TextBox
        Me.txt_Port6 = New System.Windows.Forms.TextBox
        Me.cbo_Type7 = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbo_Type8 = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt_IP7 = New System.Windows.Forms.TextBox
        Me.txt_IP8 = New System.Windows.Forms.TextBox
        Me.txt_Port7 = New System.Windows.Forms.TextBox
        Me.txt_Port8 = New System.Windows.Forms.TextBox
        Me.pnl_2_8 = New System.Windows.Forms.Panel
        Me.pnl_2_8.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(130, 281)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(75, 23)
        Me.btn_Write.TabIndex = 0
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(211, 281)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'cbo_Type1
        '
        Me.cbo_Type1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type1.FormattingEnabled = True
        Me.cbo_Type1.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type1.Location = New System.Drawing.Point(211, 38)
        Me.cbo_Type1.Name = "cbo_Type1"
        Me.cbo_Type1.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(32, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(11, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "1"
        '
        'txt_IP1
        '
        Me.txt_IP1.Location = New System.Drawing.Point(49, 38)
        Me.txt_IP1.Name = "txt_IP1"
        Me.txt_IP1.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP1.TabIndex = 4
        '
        'lbl_CameraIP
        '
        Me.lbl_CameraIP.AutoSize = True
        Me.lbl_CameraIP.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CameraIP.Location = New System.Drawing.Point(47, 18)
        Me.lbl_CameraIP.Name = "lbl_CameraIP"
        Me.lbl_CameraIP.Size = New System.Drawing.Size(59, 12)
        Me.lbl_CameraIP.TabIndex = 3
        Me.lbl_CameraIP.Text = "Camera IP"
        '
        'txt_Port1
        '
        Me.txt_Port1.Location = New System.Drawing.Point(155, 38)
        Me.txt_Port1.Name = "txt_Port1"
        Me.txt_Port1.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port1.TabIndex = 4
        '
        'lbl_Port
        '
        Me.lbl_Port.AutoSize = True
        Me.lbl_Port.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Port.Location = New System.Drawing.Point(153, 18)
        Me.lbl_Port.Name = "lbl_Port"
        Me.lbl_Port.Size = New System.Drawing.Size(65, 12)
        Me.lbl_Port.TabIndex = 3
        Me.lbl_Port.Text = "CameraPort"
        '
        'lbl_Type
        '
        Me.lbl_Type.AutoSize = True
        Me.lbl_Type.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Type.Location = New System.Drawing.Point(209, 18)
        Me.lbl_Type.Name = "lbl_Type"
        Me.lbl_Type.Size = New System.Drawing.Size(65, 12)
        Me.lbl_Type.TabIndex = 3
        Me.lbl_Type.Text = "CameraType"
        '
        'cbo_Type2
        '
        Me.cbo_Type2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type2.FormattingEnabled = True
        Me.cbo_Type2.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type2.Location = New System.Drawing.Point(182, 4)
        Me.cbo_Type2.Name = "cbo_Type2"
        Me.cbo_Type2.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type2.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "2"
        '
        'txt_IP2
        '
        Me.txt_IP2.Location = New System.Drawing.Point(20, 4)
        Me.txt_IP2.Name = "txt_IP2"
        Me.txt_IP2.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP2.TabIndex = 4
        '
        'txt_Port2
        '
        Me.txt_Port2.Location = New System.Drawing.Point(126, 4)
        Me.txt_Port2.Name = "txt_Port2"
        Me.txt_Port2.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port2.TabIndex = 4
        '
        'cbo_Type3
        '
        Me.cbo_Type3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type3.FormattingEnabled = True
        Me.cbo_Type3.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type3.Location = New System.Drawing.Point(182, 31)
        Me.cbo_Type3.Name = "cbo_Type3"
        Me.cbo_Type3.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type3.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "3"
        '
        'cbo_Type4
        '
        Me.cbo_Type4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type4.FormattingEnabled = True
        Me.cbo_Type4.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type4.Location = New System.Drawing.Point(182, 58)
        Me.cbo_Type4.Name = "cbo_Type4"
        Me.cbo_Type4.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type4.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "4"
        '
        'txt_IP3
        '
        Me.txt_IP3.Location = New System.Drawing.Point(20, 31)
        Me.txt_IP3.Name = "txt_IP3"
        Me.txt_IP3.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP3.TabIndex = 4
        '
        'txt_IP4
        '
        Me.txt_IP4.Location = New System.Drawing.Point(20, 58)
        Me.txt_IP4.Name = "txt_IP4"
        Me.txt_IP4.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP4.TabIndex = 4
        '
        'txt_Port3
        '
        Me.txt_Port3.Location = New System.Drawing.Point(126, 31)
        Me.txt_Port3.Name = "txt_Port3"
        Me.txt_Port3.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port3.TabIndex = 4
        '
        'txt_Port4
        '
        Me.txt_Port4.Location = New System.Drawing.Point(126, 58)
        Me.txt_Port4.Name = "txt_Port4"
        Me.txt_Port4.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port4.TabIndex = 4
        '
        'cbo_Type5
        '
        Me.cbo_Type5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type5.FormattingEnabled = True
        Me.cbo_Type5.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type5.Location = New System.Drawing.Point(182, 85)
        Me.cbo_Type5.Name = "cbo_Type5"
        Me.cbo_Type5.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type5.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(3, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "5"
        '
        'cbo_Type6
        '
        Me.cbo_Type6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type6.FormattingEnabled = True
        Me.cbo_Type6.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type6.Location = New System.Drawing.Point(182, 112)
        Me.cbo_Type6.Name = "cbo_Type6"
        Me.cbo_Type6.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type6.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(3, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(11, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "6"
        '
        'txt_IP5
        '
        Me.txt_IP5.Location = New System.Drawing.Point(20, 85)
        Me.txt_IP5.Name = "txt_IP5"
        Me.txt_IP5.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP5.TabIndex = 4
        '
        'txt_IP6
        '
        Me.txt_IP6.Location = New System.Drawing.Point(20, 112)
        Me.txt_IP6.Name = "txt_IP6"
        Me.txt_IP6.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP6.TabIndex = 4
        '
        'txt_Port5
        '
        Me.txt_Port5.Location = New System.Drawing.Point(126, 85)
        Me.txt_Port5.Name = "txt_Port5"
        Me.txt_Port5.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port5.TabIndex = 4
        '
        'txt_Port6
        '
        Me.txt_Port6.Location = New System.Drawing.Point(126, 112)
        Me.txt_Port6.Name = "txt_Port6"
        Me.txt_Port6.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port6.TabIndex = 4
        '
        'cbo_Type7
        '
        Me.cbo_Type7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type7.FormattingEnabled = True
        Me.cbo_Type7.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type7.Location = New System.Drawing.Point(182, 139)
        Me.cbo_Type7.Name = "cbo_Type7"
        Me.cbo_Type7.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type7.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(3, 142)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "7"
        '
        'cbo_Type8
        '
        Me.cbo_Type8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type8.FormattingEnabled = True
        Me.cbo_Type8.Items.AddRange(New Object() {"VIVOTEK IP7131/7135", "VIVOTEK IP7133/7330"})
        Me.cbo_Type8.Location = New System.Drawing.Point(182, 166)
        Me.cbo_Type8.Name = "cbo_Type8"
        Me.cbo_Type8.Size = New System.Drawing.Size(153, 20)
        Me.cbo_Type8.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(3, 169)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "8"
        '
        'txt_IP7
        '
        Me.txt_IP7.Location = New System.Drawing.Point(20, 139)
        Me.txt_IP7.Name = "txt_IP7"
        Me.txt_IP7.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP7.TabIndex = 4
        '
        'txt_IP8
        '
        Me.txt_IP8.Location = New System.Drawing.Point(20, 166)
        Me.txt_IP8.Name = "txt_IP8"
        Me.txt_IP8.Size = New System.Drawing.Size(100, 21)
        Me.txt_IP8.TabIndex = 4
        '
        'txt_Port7
        '
        Me.txt_Port7.Location = New System.Drawing.Point(126, 139)
        Me.txt_Port7.Name = "txt_Port7"
        Me.txt_Port7.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port7.TabIndex = 4
        '
        'txt_Port8
        '
        Me.txt_Port8.Location = New System.Drawing.Point(126, 166)
        Me.txt_Port8.Name = "txt_Port8"
        Me.txt_Port8.Size = New System.Drawing.Size(50, 21)
        Me.txt_Port8.TabIndex = 4
        '
        'pnl_2_8
        '
        Me.pnl_2_8.BackColor = System.Drawing.Color.Transparent
        Me.pnl_2_8.Controls.Add(Me.txt_IP2)
        Me.pnl_2_8.Controls.Add(Me.txt_Port8)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type3)
        Me.pnl_2_8.Controls.Add(Me.txt_Port6)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type2)
        Me.pnl_2_8.Controls.Add(Me.txt_Port4)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type5)
        Me.pnl_2_8.Controls.Add(Me.txt_Port2)
        Me.pnl_2_8.Controls.Add(Me.Label6)
        Me.pnl_2_8.Controls.Add(Me.txt_Port7)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type7)
        Me.pnl_2_8.Controls.Add(Me.txt_Port5)
        Me.pnl_2_8.Controls.Add(Me.Label8)
        Me.pnl_2_8.Controls.Add(Me.txt_Port3)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type4)
        Me.pnl_2_8.Controls.Add(Me.Label10)
        Me.pnl_2_8.Controls.Add(Me.txt_IP8)
        Me.pnl_2_8.Controls.Add(Me.Label5)
        Me.pnl_2_8.Controls.Add(Me.txt_IP6)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type6)
        Me.pnl_2_8.Controls.Add(Me.txt_IP4)
        Me.pnl_2_8.Controls.Add(Me.cbo_Type8)
        Me.pnl_2_8.Controls.Add(Me.Label7)
        Me.pnl_2_8.Controls.Add(Me.txt_IP7)
        Me.pnl_2_8.Controls.Add(Me.Label9)
        Me.pnl_2_8.Controls.Add(Me.txt_IP5)
        Me.pnl_2_8.Controls.Add(Me.Label11)
        Me.pnl_2_8.Controls.Add(Me.txt_IP3)
        Me.pnl_2_8.Location = New System.Drawing.Point(29, 60)
        Me.pnl_2_8.Name = "pnl_2_8"
        Me.pnl_2_8.Size = New System.Drawing.Size(348, 201)
        Me.pnl_2_8.TabIndex = 5
        '
        'frm_IPCameraConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(399, 313)
        Me.Controls.Add(Me.txt_Port1)
        Me.Controls.Add(Me.txt_IP1)
        Me.Controls.Add(Me.lbl_Type)
        Me.Controls.Add(Me.lbl_Port)
        Me.Controls.Add(Me.lbl_CameraIP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbo_Type1)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Write)
        Me.Controls.Add(Me.pnl_2_8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_IPCameraConfig"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IP Camera Setting"
        Me.pnl_2_8.ResumeLayout(False)
        Me.pnl_2_8.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents cbo_Type1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_IP1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CameraIP As System.Windows.Forms.Label
    Friend WithEvents txt_Port1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Port As System.Windows.Forms.Label
    Friend WithEvents lbl_Type As System.Windows.Forms.Label
    Friend WithEvents cbo_Type2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_IP2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port2 As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Type3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo_Type4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_IP3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_IP4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port4 As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Type5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbo_Type6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_IP5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_IP6 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port5 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port6 As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Type7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbo_Type8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_IP7 As System.Windows.Forms.TextBox
    Friend WithEvents txt_IP8 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port7 As System.Windows.Forms.TextBox
    Friend WithEvents txt_Port8 As System.Windows.Forms.TextBox
    Friend WithEvents pnl_2_8 As System.Windows.Forms.Panel
End Class
