<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_sync_Setting_Record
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
        Me.grp_Door = New System.Windows.Forms.GroupBox
        Me.pnl_door = New System.Windows.Forms.Panel
        Me.lbl_DoorNo = New System.Windows.Forms.Label
        Me.txt_Door = New System.Windows.Forms.TextBox
        Me.btn_Delete = New System.Windows.Forms.Button
        Me.lst_Door = New System.Windows.Forms.ListBox
        Me.btn_Add = New System.Windows.Forms.Button
        Me.rad_selectDoor = New System.Windows.Forms.RadioButton
        Me.rad_AllDoor = New System.Windows.Forms.RadioButton
        Me.chk_OnlyNormalRecord = New System.Windows.Forms.CheckBox
        Me.grp_Door.SuspendLayout()
        Me.pnl_door.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(138, 286)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 2
        Me.btn_OK.Text = "确定"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(219, 286)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 3
        Me.btn_Cancel.Text = "取消"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'grp_Door
        '
        Me.grp_Door.Controls.Add(Me.pnl_door)
        Me.grp_Door.Controls.Add(Me.rad_selectDoor)
        Me.grp_Door.Controls.Add(Me.rad_AllDoor)
        Me.grp_Door.Location = New System.Drawing.Point(12, 12)
        Me.grp_Door.Name = "grp_Door"
        Me.grp_Door.Size = New System.Drawing.Size(282, 233)
        Me.grp_Door.TabIndex = 0
        Me.grp_Door.TabStop = False
        Me.grp_Door.Text = "门"
        '
        'pnl_door
        '
        Me.pnl_door.Controls.Add(Me.lbl_DoorNo)
        Me.pnl_door.Controls.Add(Me.txt_Door)
        Me.pnl_door.Controls.Add(Me.btn_Delete)
        Me.pnl_door.Controls.Add(Me.lst_Door)
        Me.pnl_door.Controls.Add(Me.btn_Add)
        Me.pnl_door.Location = New System.Drawing.Point(6, 64)
        Me.pnl_door.Name = "pnl_door"
        Me.pnl_door.Size = New System.Drawing.Size(270, 162)
        Me.pnl_door.TabIndex = 0
        '
        'lbl_DoorNo
        '
        Me.lbl_DoorNo.Location = New System.Drawing.Point(1, 10)
        Me.lbl_DoorNo.Name = "lbl_DoorNo"
        Me.lbl_DoorNo.Size = New System.Drawing.Size(90, 12)
        Me.lbl_DoorNo.TabIndex = 4
        Me.lbl_DoorNo.Text = "Somac门编号"
        Me.lbl_DoorNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Door
        '
        Me.txt_Door.Location = New System.Drawing.Point(94, 5)
        Me.txt_Door.Name = "txt_Door"
        Me.txt_Door.Size = New System.Drawing.Size(75, 21)
        Me.txt_Door.TabIndex = 0
        '
        'btn_Delete
        '
        Me.btn_Delete.Enabled = False
        Me.btn_Delete.Location = New System.Drawing.Point(191, 73)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(75, 23)
        Me.btn_Delete.TabIndex = 3
        Me.btn_Delete.Text = "删除"
        Me.btn_Delete.UseVisualStyleBackColor = True
        '
        'lst_Door
        '
        Me.lst_Door.FormattingEnabled = True
        Me.lst_Door.ItemHeight = 12
        Me.lst_Door.Location = New System.Drawing.Point(49, 32)
        Me.lst_Door.Name = "lst_Door"
        Me.lst_Door.Size = New System.Drawing.Size(120, 124)
        Me.lst_Door.TabIndex = 2
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(191, 5)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_Add.TabIndex = 1
        Me.btn_Add.Text = "添加"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'rad_selectDoor
        '
        Me.rad_selectDoor.AutoSize = True
        Me.rad_selectDoor.Location = New System.Drawing.Point(23, 42)
        Me.rad_selectDoor.Name = "rad_selectDoor"
        Me.rad_selectDoor.Size = New System.Drawing.Size(59, 16)
        Me.rad_selectDoor.TabIndex = 1
        Me.rad_selectDoor.TabStop = True
        Me.rad_selectDoor.Text = "下列门"
        Me.rad_selectDoor.UseVisualStyleBackColor = True
        '
        'rad_AllDoor
        '
        Me.rad_AllDoor.AutoSize = True
        Me.rad_AllDoor.Location = New System.Drawing.Point(23, 20)
        Me.rad_AllDoor.Name = "rad_AllDoor"
        Me.rad_AllDoor.Size = New System.Drawing.Size(71, 16)
        Me.rad_AllDoor.TabIndex = 0
        Me.rad_AllDoor.TabStop = True
        Me.rad_AllDoor.Text = "全部的门"
        Me.rad_AllDoor.UseVisualStyleBackColor = True
        '
        'chk_OnlyNormalRecord
        '
        Me.chk_OnlyNormalRecord.AutoSize = True
        Me.chk_OnlyNormalRecord.Location = New System.Drawing.Point(12, 263)
        Me.chk_OnlyNormalRecord.Name = "chk_OnlyNormalRecord"
        Me.chk_OnlyNormalRecord.Size = New System.Drawing.Size(144, 16)
        Me.chk_OnlyNormalRecord.TabIndex = 1
        Me.chk_OnlyNormalRecord.Text = "只下载正常刷卡的记录"
        Me.chk_OnlyNormalRecord.UseVisualStyleBackColor = True
        '
        'frm_sync_Setting_Record
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(306, 318)
        Me.Controls.Add(Me.chk_OnlyNormalRecord)
        Me.Controls.Add(Me.grp_Door)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_sync_Setting_Record"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "进出记录下载设置"
        Me.grp_Door.ResumeLayout(False)
        Me.grp_Door.PerformLayout()
        Me.pnl_door.ResumeLayout(False)
        Me.pnl_door.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents grp_Door As System.Windows.Forms.GroupBox
    Friend WithEvents rad_selectDoor As System.Windows.Forms.RadioButton
    Friend WithEvents rad_AllDoor As System.Windows.Forms.RadioButton
    Friend WithEvents lst_Door As System.Windows.Forms.ListBox
    Friend WithEvents chk_OnlyNormalRecord As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Door As System.Windows.Forms.TextBox
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents pnl_door As System.Windows.Forms.Panel
    Friend WithEvents lbl_DoorNo As System.Windows.Forms.Label
End Class
