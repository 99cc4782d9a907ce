<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_EventControl_ConfigV2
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.lbl_Tip = New System.Windows.Forms.Label
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.EventID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Relay1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Relay2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Relay3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IPCamera = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.EmailAlarm = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.btn_all = New System.Windows.Forms.LinkLabel
        Me.btn_Opposite = New System.Windows.Forms.LinkLabel
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Top.SuspendLayout()
        Me.pnl_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(190, 17)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(94, 23)
        Me.btn_Write.TabIndex = 0
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(292, 17)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(94, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.EventID, Me.EventName, Me.Relay1, Me.Relay2, Me.Relay3, Me.IPCamera, Me.EmailAlarm})
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(8, 97)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(636, 150)
        Me.DataGridView1.TabIndex = 4
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.lbl_Tip)
        Me.pnl_Top.Location = New System.Drawing.Point(8, 12)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(551, 41)
        Me.pnl_Top.TabIndex = 5
        '
        'lbl_Tip
        '
        Me.lbl_Tip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Tip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Tip.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(551, 41)
        Me.lbl_Tip.TabIndex = 7
        Me.lbl_Tip.Text = "Description"
        Me.lbl_Tip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Controls.Add(Me.btn_Opposite)
        Me.pnl_Bottom.Controls.Add(Me.btn_all)
        Me.pnl_Bottom.Controls.Add(Me.btn_Write)
        Me.pnl_Bottom.Controls.Add(Me.btn_Cancel)
        Me.pnl_Bottom.Location = New System.Drawing.Point(-3, 371)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(658, 47)
        Me.pnl_Bottom.TabIndex = 6
        '
        'EventID
        '
        Me.EventID.DataPropertyName = "EventID"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.EventID.DefaultCellStyle = DataGridViewCellStyle2
        Me.EventID.HeaderText = "EventID"
        Me.EventID.Name = "EventID"
        Me.EventID.ReadOnly = True
        Me.EventID.Visible = False
        '
        'EventName
        '
        Me.EventName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.EventName.DataPropertyName = "EventName"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        Me.EventName.DefaultCellStyle = DataGridViewCellStyle3
        Me.EventName.HeaderText = "EventName"
        Me.EventName.MinimumWidth = 150
        Me.EventName.Name = "EventName"
        Me.EventName.ReadOnly = True
        '
        'Relay1
        '
        Me.Relay1.DataPropertyName = "Relay1"
        Me.Relay1.FalseValue = "False"
        Me.Relay1.HeaderText = "Relay1"
        Me.Relay1.Name = "Relay1"
        Me.Relay1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Relay1.TrueValue = "True"
        '
        'Relay2
        '
        Me.Relay2.DataPropertyName = "Relay2"
        Me.Relay2.FalseValue = "False"
        Me.Relay2.HeaderText = "Relay2"
        Me.Relay2.Name = "Relay2"
        Me.Relay2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Relay2.TrueValue = "True"
        '
        'Relay3
        '
        Me.Relay3.DataPropertyName = "Relay3"
        Me.Relay3.FalseValue = "False"
        Me.Relay3.HeaderText = "Relay3"
        Me.Relay3.Name = "Relay3"
        Me.Relay3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Relay3.TrueValue = "True"
        '
        'IPCamera
        '
        Me.IPCamera.DataPropertyName = "IPCamera"
        Me.IPCamera.FalseValue = "False"
        Me.IPCamera.HeaderText = "IPCamera"
        Me.IPCamera.Name = "IPCamera"
        Me.IPCamera.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IPCamera.TrueValue = "True"
        '
        'EmailAlarm
        '
        Me.EmailAlarm.DataPropertyName = "EmailAlarm"
        Me.EmailAlarm.FalseValue = "False"
        Me.EmailAlarm.HeaderText = "EmailAlarm"
        Me.EmailAlarm.Name = "EmailAlarm"
        Me.EmailAlarm.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EmailAlarm.TrueValue = "True"
        '
        'btn_all
        '
        Me.btn_all.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btn_all.Location = New System.Drawing.Point(456, 7)
        Me.btn_all.Name = "btn_all"
        Me.btn_all.Size = New System.Drawing.Size(100, 12)
        Me.btn_all.TabIndex = 2
        Me.btn_all.TabStop = True
        Me.btn_all.Text = "SelectAll"
        Me.btn_all.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Opposite
        '
        Me.btn_Opposite.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btn_Opposite.Location = New System.Drawing.Point(555, 7)
        Me.btn_Opposite.Name = "btn_Opposite"
        Me.btn_Opposite.Size = New System.Drawing.Size(100, 12)
        Me.btn_Opposite.TabIndex = 2
        Me.btn_Opposite.TabStop = True
        Me.btn_Opposite.Text = "SelectOpposite"
        Me.btn_Opposite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frm_EventControl_ConfigV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 481)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_EventControl_ConfigV2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents lbl_Tip As System.Windows.Forms.Label
    Friend WithEvents EventID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Relay1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Relay2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Relay3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IPCamera As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EmailAlarm As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btn_Opposite As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_all As System.Windows.Forms.LinkLabel
End Class
