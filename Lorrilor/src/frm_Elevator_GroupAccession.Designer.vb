<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Elevator_GroupAccession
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
        Me.lbl_GroupID = New System.Windows.Forms.Label
        Me.txt_GroupID = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lbl_From = New System.Windows.Forms.Label
        Me.lbl_To = New System.Windows.Forms.Label
        Me.num_Small = New System.Windows.Forms.NumericUpDown
        Me.num_Big = New System.Windows.Forms.NumericUpDown
        Me.btn_Select = New System.Windows.Forms.Button
        Me.btn_UnSelect = New System.Windows.Forms.Button
        Me.grp_Floor = New System.Windows.Forms.GroupBox
        CType(Me.num_Small, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_Big, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_GroupID
        '
        Me.lbl_GroupID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_GroupID.Location = New System.Drawing.Point(5, 27)
        Me.lbl_GroupID.Name = "lbl_GroupID"
        Me.lbl_GroupID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_GroupID.TabIndex = 0
        Me.lbl_GroupID.Text = "GroupID"
        Me.lbl_GroupID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_GroupID
        '
        Me.txt_GroupID.Location = New System.Drawing.Point(109, 23)
        Me.txt_GroupID.Name = "txt_GroupID"
        Me.txt_GroupID.ReadOnly = True
        Me.txt_GroupID.Size = New System.Drawing.Size(100, 21)
        Me.txt_GroupID.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(249, 449)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(330, 449)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.BackColor = System.Drawing.Color.Transparent
        Me.lbl_From.Location = New System.Drawing.Point(1, 414)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(40, 12)
        Me.lbl_From.TabIndex = 0
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_To
        '
        Me.lbl_To.BackColor = System.Drawing.Color.Transparent
        Me.lbl_To.Location = New System.Drawing.Point(90, 414)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(40, 12)
        Me.lbl_To.TabIndex = 0
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'num_Small
        '
        Me.num_Small.Location = New System.Drawing.Point(43, 409)
        Me.num_Small.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.num_Small.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_Small.Name = "num_Small"
        Me.num_Small.Size = New System.Drawing.Size(46, 21)
        Me.num_Small.TabIndex = 2
        Me.num_Small.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'num_Big
        '
        Me.num_Big.Location = New System.Drawing.Point(132, 409)
        Me.num_Big.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.num_Big.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_Big.Name = "num_Big"
        Me.num_Big.Size = New System.Drawing.Size(46, 21)
        Me.num_Big.TabIndex = 3
        Me.num_Big.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btn_Select
        '
        Me.btn_Select.Location = New System.Drawing.Point(184, 407)
        Me.btn_Select.Name = "btn_Select"
        Me.btn_Select.Size = New System.Drawing.Size(75, 23)
        Me.btn_Select.TabIndex = 4
        Me.btn_Select.Text = "Select"
        Me.btn_Select.UseVisualStyleBackColor = True
        '
        'btn_UnSelect
        '
        Me.btn_UnSelect.Location = New System.Drawing.Point(265, 407)
        Me.btn_UnSelect.Name = "btn_UnSelect"
        Me.btn_UnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btn_UnSelect.TabIndex = 5
        Me.btn_UnSelect.Text = "Unselect"
        Me.btn_UnSelect.UseVisualStyleBackColor = True
        '
        'grp_Floor
        '
        Me.grp_Floor.BackColor = System.Drawing.Color.Transparent
        Me.grp_Floor.Location = New System.Drawing.Point(9, 51)
        Me.grp_Floor.Name = "grp_Floor"
        Me.grp_Floor.Size = New System.Drawing.Size(396, 350)
        Me.grp_Floor.TabIndex = 6
        Me.grp_Floor.TabStop = False
        Me.grp_Floor.Text = "Floor"
        '
        'frm_Elevator_GroupAccession
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(417, 480)
        Me.Controls.Add(Me.grp_Floor)
        Me.Controls.Add(Me.num_Big)
        Me.Controls.Add(Me.num_Small)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btn_UnSelect)
        Me.Controls.Add(Me.btn_Select)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txt_GroupID)
        Me.Controls.Add(Me.lbl_To)
        Me.Controls.Add(Me.lbl_From)
        Me.Controls.Add(Me.lbl_GroupID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Elevator_GroupAccession"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Floor Accession"
        CType(Me.num_Small, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_Big, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_GroupID As System.Windows.Forms.Label
    Friend WithEvents txt_GroupID As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents num_Small As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_Big As System.Windows.Forms.NumericUpDown
    Friend WithEvents btn_Select As System.Windows.Forms.Button
    Friend WithEvents btn_UnSelect As System.Windows.Forms.Button
    Friend WithEvents grp_Floor As System.Windows.Forms.GroupBox
End Class
