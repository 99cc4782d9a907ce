<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FunctionKeyTrigger_Add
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblFunctionKey = New System.Windows.Forms.Label
        Me.txtDefine = New System.Windows.Forms.TextBox
        Me.cmbF = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDefine = New System.Windows.Forms.Label
        Me.cmbN1 = New System.Windows.Forms.ComboBox
        Me.lblStartTime = New System.Windows.Forms.Label
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker
        Me.lblEndTime = New System.Windows.Forms.Label
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(79, 183)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(160, 183)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblFunctionKey
        '
        Me.lblFunctionKey.AutoSize = True
        Me.lblFunctionKey.BackColor = System.Drawing.Color.Transparent
        Me.lblFunctionKey.Location = New System.Drawing.Point(23, 20)
        Me.lblFunctionKey.Name = "lblFunctionKey"
        Me.lblFunctionKey.Size = New System.Drawing.Size(65, 12)
        Me.lblFunctionKey.TabIndex = 1
        Me.lblFunctionKey.Text = "FuncionKey"
        '
        'txtDefine
        '
        Me.txtDefine.Location = New System.Drawing.Point(26, 146)
        Me.txtDefine.MaxLength = 15
        Me.txtDefine.Name = "txtDefine"
        Me.txtDefine.Size = New System.Drawing.Size(154, 21)
        Me.txtDefine.TabIndex = 4
        '
        'cmbF
        '
        Me.cmbF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbF.FormattingEnabled = True
        Me.cmbF.Location = New System.Drawing.Point(25, 35)
        Me.cmbF.Name = "cmbF"
        Me.cmbF.Size = New System.Drawing.Size(58, 20)
        Me.cmbF.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(94, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "+"
        '
        'lblDefine
        '
        Me.lblDefine.AutoSize = True
        Me.lblDefine.BackColor = System.Drawing.Color.Transparent
        Me.lblDefine.Location = New System.Drawing.Point(24, 131)
        Me.lblDefine.Name = "lblDefine"
        Me.lblDefine.Size = New System.Drawing.Size(29, 12)
        Me.lblDefine.TabIndex = 1
        Me.lblDefine.Text = "Note"
        '
        'cmbN1
        '
        Me.cmbN1.DropDownHeight = 300
        Me.cmbN1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbN1.FormattingEnabled = True
        Me.cmbN1.IntegralHeight = False
        Me.cmbN1.Location = New System.Drawing.Point(116, 35)
        Me.cmbN1.Name = "cmbN1"
        Me.cmbN1.Size = New System.Drawing.Size(57, 20)
        Me.cmbN1.TabIndex = 1
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.BackColor = System.Drawing.Color.Transparent
        Me.lblStartTime.Location = New System.Drawing.Point(24, 74)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(59, 12)
        Me.lblStartTime.TabIndex = 1
        Me.lblStartTime.Text = "StartTime"
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "HH:mm"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(26, 91)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(57, 21)
        Me.dtpStartTime.TabIndex = 2
        '
        'lblEndTime
        '
        Me.lblEndTime.AutoSize = True
        Me.lblEndTime.BackColor = System.Drawing.Color.Transparent
        Me.lblEndTime.Location = New System.Drawing.Point(114, 74)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(47, 12)
        Me.lblEndTime.TabIndex = 1
        Me.lblEndTime.Text = "EntTime"
        '
        'dtpEndTime
        '
        Me.dtpEndTime.CustomFormat = "HH:mm"
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(116, 91)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(57, 21)
        Me.dtpEndTime.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(94, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(11, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "~"
        '
        'frm_FunctionKeyTrigger_Add
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(256, 218)
        Me.Controls.Add(Me.dtpEndTime)
        Me.Controls.Add(Me.dtpStartTime)
        Me.Controls.Add(Me.cmbN1)
        Me.Controls.Add(Me.cmbF)
        Me.Controls.Add(Me.txtDefine)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblEndTime)
        Me.Controls.Add(Me.lblDefine)
        Me.Controls.Add(Me.lblStartTime)
        Me.Controls.Add(Me.lblFunctionKey)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_FunctionKeyTrigger_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_FunctionKey_Add"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFunctionKey As System.Windows.Forms.Label
    Friend WithEvents txtDefine As System.Windows.Forms.TextBox
    Friend WithEvents cmbF As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDefine As System.Windows.Forms.Label
    Friend WithEvents cmbN1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndTime As System.Windows.Forms.Label
    Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
