Imports System.Windows.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Person_ModifyBatch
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
        Me.cbo_FieldName = New System.Windows.Forms.ComboBox
        Me.lbl_FeildToModify = New System.Windows.Forms.Label
        Me.cbo_Value = New System.Windows.Forms.ComboBox
        Me.lbl_NewValue = New System.Windows.Forms.Label
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_SelectedPerson = New System.Windows.Forms.Label
        Me.lst_Person = New System.Windows.Forms.CheckedListBox
        Me.pnl_CheckExpire = New System.Windows.Forms.Panel
        Me.chk_CheckExpire = New System.Windows.Forms.CheckBox
        Me.dtp_To = New System.Windows.Forms.DateTimePicker
        Me.dtp_From = New System.Windows.Forms.DateTimePicker
        Me.lbl_ExpireTo = New System.Windows.Forms.Label
        Me.lbl_ExpireFrom = New System.Windows.Forms.Label
        Me.chk_IsEnabled = New System.Windows.Forms.CheckBox
        Me.txt_Value = New System.Windows.Forms.TextBox
        Me.pnl_CheckExpire.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbo_FieldName
        '
        Me.cbo_FieldName.DropDownHeight = 300
        Me.cbo_FieldName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_FieldName.FormattingEnabled = True
        Me.cbo_FieldName.IntegralHeight = False
        Me.cbo_FieldName.Location = New System.Drawing.Point(185, 65)
        Me.cbo_FieldName.Name = "cbo_FieldName"
        Me.cbo_FieldName.Size = New System.Drawing.Size(149, 20)
        Me.cbo_FieldName.TabIndex = 0
        '
        'lbl_FeildToModify
        '
        Me.lbl_FeildToModify.AutoSize = True
        Me.lbl_FeildToModify.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FeildToModify.Location = New System.Drawing.Point(183, 50)
        Me.lbl_FeildToModify.Name = "lbl_FeildToModify"
        Me.lbl_FeildToModify.Size = New System.Drawing.Size(95, 12)
        Me.lbl_FeildToModify.TabIndex = 1
        Me.lbl_FeildToModify.Text = "Feild to Modify"
        '
        'cbo_Value
        '
        Me.cbo_Value.DropDownHeight = 200
        Me.cbo_Value.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Value.FormattingEnabled = True
        Me.cbo_Value.IntegralHeight = False
        Me.cbo_Value.Location = New System.Drawing.Point(185, 123)
        Me.cbo_Value.Name = "cbo_Value"
        Me.cbo_Value.Size = New System.Drawing.Size(149, 20)
        Me.cbo_Value.TabIndex = 0
        '
        'lbl_NewValue
        '
        Me.lbl_NewValue.AutoSize = True
        Me.lbl_NewValue.BackColor = System.Drawing.Color.Transparent
        Me.lbl_NewValue.Location = New System.Drawing.Point(183, 108)
        Me.lbl_NewValue.Name = "lbl_NewValue"
        Me.lbl_NewValue.Size = New System.Drawing.Size(59, 12)
        Me.lbl_NewValue.TabIndex = 1
        Me.lbl_NewValue.Text = "New Value"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(178, 315)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 2
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(259, 315)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_SelectedPerson
        '
        Me.lbl_SelectedPerson.AutoSize = True
        Me.lbl_SelectedPerson.BackColor = System.Drawing.Color.Transparent
        Me.lbl_SelectedPerson.Location = New System.Drawing.Point(12, 7)
        Me.lbl_SelectedPerson.Name = "lbl_SelectedPerson"
        Me.lbl_SelectedPerson.Size = New System.Drawing.Size(101, 12)
        Me.lbl_SelectedPerson.TabIndex = 7
        Me.lbl_SelectedPerson.Text = "Selected Persons"
        '
        'lst_Person
        '
        Me.lst_Person.FormattingEnabled = True
        Me.lst_Person.Location = New System.Drawing.Point(12, 22)
        Me.lst_Person.Name = "lst_Person"
        Me.lst_Person.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lst_Person.Size = New System.Drawing.Size(132, 324)
        Me.lst_Person.TabIndex = 8
        '
        'pnl_CheckExpire
        '
        Me.pnl_CheckExpire.BackColor = System.Drawing.Color.Transparent
        Me.pnl_CheckExpire.Controls.Add(Me.chk_CheckExpire)
        Me.pnl_CheckExpire.Controls.Add(Me.dtp_To)
        Me.pnl_CheckExpire.Controls.Add(Me.dtp_From)
        Me.pnl_CheckExpire.Controls.Add(Me.lbl_ExpireTo)
        Me.pnl_CheckExpire.Controls.Add(Me.lbl_ExpireFrom)
        Me.pnl_CheckExpire.Location = New System.Drawing.Point(178, 205)
        Me.pnl_CheckExpire.Name = "pnl_CheckExpire"
        Me.pnl_CheckExpire.Size = New System.Drawing.Size(160, 104)
        Me.pnl_CheckExpire.TabIndex = 9
        Me.pnl_CheckExpire.Visible = False
        '
        'chk_CheckExpire
        '
        Me.chk_CheckExpire.AutoSize = True
        Me.chk_CheckExpire.BackColor = System.Drawing.Color.Transparent
        Me.chk_CheckExpire.Location = New System.Drawing.Point(3, 3)
        Me.chk_CheckExpire.Name = "chk_CheckExpire"
        Me.chk_CheckExpire.Size = New System.Drawing.Size(90, 16)
        Me.chk_CheckExpire.TabIndex = 10
        Me.chk_CheckExpire.Text = "CheckExpire"
        Me.chk_CheckExpire.UseVisualStyleBackColor = False
        '
        'dtp_To
        '
        Me.dtp_To.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_To.Enabled = False
        Me.dtp_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_To.Location = New System.Drawing.Point(0, 75)
        Me.dtp_To.Name = "dtp_To"
        Me.dtp_To.ShowUpDown = True
        Me.dtp_To.Size = New System.Drawing.Size(149, 21)
        Me.dtp_To.TabIndex = 11
        '
        'dtp_From
        '
        Me.dtp_From.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_From.Enabled = False
        Me.dtp_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_From.Location = New System.Drawing.Point(0, 36)
        Me.dtp_From.Name = "dtp_From"
        Me.dtp_From.ShowUpDown = True
        Me.dtp_From.Size = New System.Drawing.Size(149, 21)
        Me.dtp_From.TabIndex = 11
        '
        'lbl_ExpireTo
        '
        Me.lbl_ExpireTo.AutoSize = True
        Me.lbl_ExpireTo.Location = New System.Drawing.Point(1, 60)
        Me.lbl_ExpireTo.Name = "lbl_ExpireTo"
        Me.lbl_ExpireTo.Size = New System.Drawing.Size(53, 12)
        Me.lbl_ExpireTo.TabIndex = 10
        Me.lbl_ExpireTo.Text = "ExpireTo"
        '
        'lbl_ExpireFrom
        '
        Me.lbl_ExpireFrom.AutoSize = True
        Me.lbl_ExpireFrom.Location = New System.Drawing.Point(-1, 22)
        Me.lbl_ExpireFrom.Name = "lbl_ExpireFrom"
        Me.lbl_ExpireFrom.Size = New System.Drawing.Size(65, 12)
        Me.lbl_ExpireFrom.TabIndex = 10
        Me.lbl_ExpireFrom.Text = "ExpireFrom"
        '
        'chk_IsEnabled
        '
        Me.chk_IsEnabled.AutoSize = True
        Me.chk_IsEnabled.BackColor = System.Drawing.Color.Transparent
        Me.chk_IsEnabled.Location = New System.Drawing.Point(179, 186)
        Me.chk_IsEnabled.Name = "chk_IsEnabled"
        Me.chk_IsEnabled.Size = New System.Drawing.Size(78, 16)
        Me.chk_IsEnabled.TabIndex = 0
        Me.chk_IsEnabled.Text = "IsEnabled"
        Me.chk_IsEnabled.UseVisualStyleBackColor = False
        Me.chk_IsEnabled.Visible = False
        '
        'txt_Value
        '
        Me.txt_Value.Location = New System.Drawing.Point(185, 159)
        Me.txt_Value.MaxLength = 500
        Me.txt_Value.Name = "txt_Value"
        Me.txt_Value.Size = New System.Drawing.Size(149, 21)
        Me.txt_Value.TabIndex = 10
        Me.txt_Value.Visible = False
        '
        'frm_Person_ModifyBatch
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(350, 350)
        Me.Controls.Add(Me.txt_Value)
        Me.Controls.Add(Me.pnl_CheckExpire)
        Me.Controls.Add(Me.chk_IsEnabled)
        Me.Controls.Add(Me.lst_Person)
        Me.Controls.Add(Me.lbl_SelectedPerson)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_NewValue)
        Me.Controls.Add(Me.lbl_FeildToModify)
        Me.Controls.Add(Me.cbo_Value)
        Me.Controls.Add(Me.cbo_FieldName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Person_ModifyBatch"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch Modify"
        Me.pnl_CheckExpire.ResumeLayout(False)
        Me.pnl_CheckExpire.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbo_FieldName As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_FeildToModify As System.Windows.Forms.Label
    Friend WithEvents cbo_Value As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_NewValue As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_SelectedPerson As System.Windows.Forms.Label
    Friend WithEvents lst_Person As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnl_CheckExpire As System.Windows.Forms.Panel
    Friend WithEvents dtp_From As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_ExpireTo As System.Windows.Forms.Label
    Friend WithEvents lbl_ExpireFrom As System.Windows.Forms.Label
    Friend WithEvents chk_IsEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents dtp_To As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk_CheckExpire As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Value As System.Windows.Forms.TextBox
End Class
