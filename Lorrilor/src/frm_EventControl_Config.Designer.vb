<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_EventControl_Config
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.btn_Write = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.cbo_AlarmLevel = New System.Windows.Forms.ComboBox
        Me.lbl_TriggerLevel = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.EventID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LastTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventLevel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Alarm = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IPCamera = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.lbl_Tip = New System.Windows.Forms.Label
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Top.SuspendLayout()
        Me.pnl_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(47, 15)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(94, 23)
        Me.btn_Write.TabIndex = 0
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(149, 15)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(94, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'cbo_AlarmLevel
        '
        Me.cbo_AlarmLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AlarmLevel.FormattingEnabled = True
        Me.cbo_AlarmLevel.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cbo_AlarmLevel.Location = New System.Drawing.Point(20, 24)
        Me.cbo_AlarmLevel.Name = "cbo_AlarmLevel"
        Me.cbo_AlarmLevel.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AlarmLevel.TabIndex = 2
        '
        'lbl_TriggerLevel
        '
        Me.lbl_TriggerLevel.AutoSize = True
        Me.lbl_TriggerLevel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TriggerLevel.Location = New System.Drawing.Point(18, 9)
        Me.lbl_TriggerLevel.Name = "lbl_TriggerLevel"
        Me.lbl_TriggerLevel.Size = New System.Drawing.Size(77, 12)
        Me.lbl_TriggerLevel.TabIndex = 3
        Me.lbl_TriggerLevel.Text = "TriggerLevel"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.EventID, Me.EventName, Me.LastTime, Me.EventLevel, Me.Alarm, Me.IPCamera})
        Me.DataGridView1.Location = New System.Drawing.Point(28, 100)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(472, 150)
        Me.DataGridView1.TabIndex = 4
        '
        'EventID
        '
        Me.EventID.DataPropertyName = "EventID"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.EventID.DefaultCellStyle = DataGridViewCellStyle1
        Me.EventID.HeaderText = "EventID"
        Me.EventID.Name = "EventID"
        Me.EventID.ReadOnly = True
        Me.EventID.Visible = False
        '
        'EventName
        '
        Me.EventName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.EventName.DataPropertyName = "EventName"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        Me.EventName.DefaultCellStyle = DataGridViewCellStyle2
        Me.EventName.HeaderText = "EventName"
        Me.EventName.MinimumWidth = 150
        Me.EventName.Name = "EventName"
        Me.EventName.ReadOnly = True
        '
        'LastTime
        '
        Me.LastTime.DataPropertyName = "LastTime"
        Me.LastTime.HeaderText = "LastTime"
        Me.LastTime.Name = "LastTime"
        '
        'EventLevel
        '
        Me.EventLevel.DataPropertyName = "EventLevel"
        Me.EventLevel.HeaderText = "EventLevel"
        Me.EventLevel.Name = "EventLevel"
        Me.EventLevel.ReadOnly = True
        '
        'Alarm
        '
        Me.Alarm.DataPropertyName = "Alarm"
        Me.Alarm.HeaderText = "Alarm"
        Me.Alarm.Name = "Alarm"
        '
        'IPCamera
        '
        Me.IPCamera.DataPropertyName = "IPCamera"
        Me.IPCamera.HeaderText = "IP Camera"
        Me.IPCamera.Name = "IPCamera"
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.lbl_Tip)
        Me.pnl_Top.Controls.Add(Me.cbo_AlarmLevel)
        Me.pnl_Top.Controls.Add(Me.lbl_TriggerLevel)
        Me.pnl_Top.Location = New System.Drawing.Point(8, 12)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(551, 53)
        Me.pnl_Top.TabIndex = 5
        '
        'lbl_Tip
        '
        Me.lbl_Tip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Tip.Dock = System.Windows.Forms.DockStyle.Right
        Me.lbl_Tip.Location = New System.Drawing.Point(271, 0)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(280, 53)
        Me.lbl_Tip.TabIndex = 7
        Me.lbl_Tip.Text = "Description"
        Me.lbl_Tip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Controls.Add(Me.btn_Write)
        Me.pnl_Bottom.Controls.Add(Me.btn_Cancel)
        Me.pnl_Bottom.Location = New System.Drawing.Point(12, 371)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(308, 47)
        Me.pnl_Bottom.TabIndex = 6
        '
        'frm_EventControl_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 430)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_EventControl_Config"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.pnl_Bottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents cbo_AlarmLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_TriggerLevel As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents lbl_Tip As System.Windows.Forms.Label
    Friend WithEvents EventID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LastTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Alarm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IPCamera As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
