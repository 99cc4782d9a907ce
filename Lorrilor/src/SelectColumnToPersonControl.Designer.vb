<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectColumnToPersonControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.cbo_OutFeild = New System.Windows.Forms.ComboBox
        Me.lbl_OutsideColumn = New System.Windows.Forms.Label
        Me.cbo_PersonFeild = New System.Windows.Forms.ComboBox
        Me.lbl_PersonColumn = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lbl_ColumnAdded = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.btnDelete = New System.Windows.Forms.Button
        Me.OutFeild = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PersonFeildName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PersonFeild = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbo_OutFeild
        '
        Me.cbo_OutFeild.DropDownHeight = 200
        Me.cbo_OutFeild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_OutFeild.FormattingEnabled = True
        Me.cbo_OutFeild.IntegralHeight = False
        Me.cbo_OutFeild.Location = New System.Drawing.Point(14, 24)
        Me.cbo_OutFeild.Name = "cbo_OutFeild"
        Me.cbo_OutFeild.Size = New System.Drawing.Size(105, 20)
        Me.cbo_OutFeild.TabIndex = 0
        '
        'lbl_OutsideColumn
        '
        Me.lbl_OutsideColumn.AutoSize = True
        Me.lbl_OutsideColumn.Location = New System.Drawing.Point(12, 9)
        Me.lbl_OutsideColumn.Name = "lbl_OutsideColumn"
        Me.lbl_OutsideColumn.Size = New System.Drawing.Size(83, 12)
        Me.lbl_OutsideColumn.TabIndex = 1
        Me.lbl_OutsideColumn.Text = "OutsideColumn"
        '
        'cbo_PersonFeild
        '
        Me.cbo_PersonFeild.DropDownHeight = 200
        Me.cbo_PersonFeild.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_PersonFeild.FormattingEnabled = True
        Me.cbo_PersonFeild.IntegralHeight = False
        Me.cbo_PersonFeild.Location = New System.Drawing.Point(184, 24)
        Me.cbo_PersonFeild.Name = "cbo_PersonFeild"
        Me.cbo_PersonFeild.Size = New System.Drawing.Size(121, 20)
        Me.cbo_PersonFeild.TabIndex = 0
        '
        'lbl_PersonColumn
        '
        Me.lbl_PersonColumn.AutoSize = True
        Me.lbl_PersonColumn.Location = New System.Drawing.Point(182, 9)
        Me.lbl_PersonColumn.Name = "lbl_PersonColumn"
        Me.lbl_PersonColumn.Size = New System.Drawing.Size(77, 12)
        Me.lbl_PersonColumn.TabIndex = 1
        Me.lbl_PersonColumn.Text = "PersonColumn"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(135, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "<-->"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(323, 21)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lbl_ColumnAdded
        '
        Me.lbl_ColumnAdded.AutoSize = True
        Me.lbl_ColumnAdded.Location = New System.Drawing.Point(12, 61)
        Me.lbl_ColumnAdded.Name = "lbl_ColumnAdded"
        Me.lbl_ColumnAdded.Size = New System.Drawing.Size(71, 12)
        Me.lbl_ColumnAdded.TabIndex = 1
        Me.lbl_ColumnAdded.Text = "ColumnAdded"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OutFeild, Me.PersonFeildName, Me.PersonFeild})
        Me.DataGridView1.Location = New System.Drawing.Point(49, 125)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(240, 84)
        Me.DataGridView1.TabIndex = 3
        '
        'pnl_Top
        '
        Me.pnl_Top.Controls.Add(Me.btnDelete)
        Me.pnl_Top.Controls.Add(Me.lbl_OutsideColumn)
        Me.pnl_Top.Controls.Add(Me.cbo_OutFeild)
        Me.pnl_Top.Controls.Add(Me.lbl_ColumnAdded)
        Me.pnl_Top.Controls.Add(Me.btnAdd)
        Me.pnl_Top.Controls.Add(Me.cbo_PersonFeild)
        Me.pnl_Top.Controls.Add(Me.Label3)
        Me.pnl_Top.Controls.Add(Me.lbl_PersonColumn)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(464, 77)
        Me.pnl_Top.TabIndex = 4
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(323, 50)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'OutFeild
        '
        Me.OutFeild.DataPropertyName = "OutFeild"
        Me.OutFeild.HeaderText = "OutsideColumn"
        Me.OutFeild.Name = "OutFeild"
        Me.OutFeild.ReadOnly = True
        Me.OutFeild.Width = 150
        '
        'PersonFeildName
        '
        Me.PersonFeildName.DataPropertyName = "PersonFeildName"
        Me.PersonFeildName.HeaderText = "Name"
        Me.PersonFeildName.Name = "PersonFeildName"
        Me.PersonFeildName.ReadOnly = True
        Me.PersonFeildName.Visible = False
        '
        'PersonFeild
        '
        Me.PersonFeild.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PersonFeild.DataPropertyName = "PersonFeild"
        Me.PersonFeild.HeaderText = "PersonColumn"
        Me.PersonFeild.MinimumWidth = 120
        Me.PersonFeild.Name = "PersonFeild"
        Me.PersonFeild.ReadOnly = True
        '
        'SelectColumnToPersonControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Top)
        Me.Name = "SelectColumnToPersonControl"
        Me.Size = New System.Drawing.Size(464, 262)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbo_OutFeild As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_OutsideColumn As System.Windows.Forms.Label
    Friend WithEvents cbo_PersonFeild As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_PersonColumn As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lbl_ColumnAdded As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents OutFeild As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonFeildName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PersonFeild As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
