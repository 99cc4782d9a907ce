<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VerifyDataToPersonControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.btn_Verify = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.OutFeild = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PersonFeild = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnl_Bottom.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Bottom
        '

        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.Controls.Add(Me.btn_Verify)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 262)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(388, 30)
        Me.pnl_Bottom.TabIndex = 0
        '
        'btn_Verify
        '
        Me.btn_Verify.Location = New System.Drawing.Point(14, 4)
        Me.btn_Verify.Name = "btn_Verify"
        Me.btn_Verify.Size = New System.Drawing.Size(112, 23)
        Me.btn_Verify.TabIndex = 0
        Me.btn_Verify.Text = "StartVerify"
        Me.btn_Verify.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OutFeild, Me.PersonFeild, Me.Note})
        Me.DataGridView1.Location = New System.Drawing.Point(55, 99)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(240, 84)
        Me.DataGridView1.TabIndex = 4
        '
        'OutFeild
        '
        Me.OutFeild.DataPropertyName = "OutFeild"
        Me.OutFeild.HeaderText = "OutsideColumn"
        Me.OutFeild.MinimumWidth = 120
        Me.OutFeild.Name = "OutFeild"
        Me.OutFeild.ReadOnly = True
        Me.OutFeild.Width = 120
        '
        'PersonFeild
        '
        Me.PersonFeild.DataPropertyName = "PersonFeild"
        Me.PersonFeild.HeaderText = "UserColumn"
        Me.PersonFeild.MinimumWidth = 120
        Me.PersonFeild.Name = "PersonFeild"
        Me.PersonFeild.ReadOnly = True
        Me.PersonFeild.Width = 120
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Description"
        Me.Note.MinimumWidth = 120
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        '
        'VerifyDataToPersonControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Name = "VerifyDataToPersonControl"
        Me.Size = New System.Drawing.Size(388, 292)
        Me.pnl_Bottom.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Private WithEvents btn_Verify As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents OutFeild As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonFeild As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
