<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PersonGroupAdd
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
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cmbAvailable = New System.Windows.Forms.ComboBox
        Me.btnAddTerminal = New System.Windows.Forms.Button
        Me.lblAvailableTerminal = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.btnDeleteTerminal = New System.Windows.Forms.Button
        Me.lblSelectedTerminal = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabGeneral = New System.Windows.Forms.TabPage
        Me.TabTerminal = New System.Windows.Forms.TabPage
        Me.TabPerson = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmployeeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnRemovePerson = New System.Windows.Forms.Button
        Me.btnImportPerson = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabGeneral.SuspendLayout()
        Me.TabTerminal.SuspendLayout()
        Me.TabPerson.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(165, 419)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 29)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Location = New System.Drawing.Point(80, 38)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(29, 12)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(82, 53)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(289, 21)
        Me.txtName.TabIndex = 0
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.Color.Transparent
        Me.lblNote.Location = New System.Drawing.Point(79, 101)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(29, 12)
        Me.lblNote.TabIndex = 1
        Me.lblNote.Text = "Note"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(81, 116)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(290, 48)
        Me.txtNote.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(377, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(11, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "*"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(280, 419)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 29)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmbAvailable
        '
        Me.cmbAvailable.DropDownHeight = 300
        Me.cmbAvailable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAvailable.FormattingEnabled = True
        Me.cmbAvailable.IntegralHeight = False
        Me.cmbAvailable.Location = New System.Drawing.Point(39, 51)
        Me.cmbAvailable.Name = "cmbAvailable"
        Me.cmbAvailable.Size = New System.Drawing.Size(307, 20)
        Me.cmbAvailable.TabIndex = 2
        '
        'btnAddTerminal
        '
        Me.btnAddTerminal.Location = New System.Drawing.Point(361, 49)
        Me.btnAddTerminal.Name = "btnAddTerminal"
        Me.btnAddTerminal.Size = New System.Drawing.Size(75, 23)
        Me.btnAddTerminal.TabIndex = 3
        Me.btnAddTerminal.Text = "Add"
        Me.btnAddTerminal.UseVisualStyleBackColor = True
        '
        'lblAvailableTerminal
        '
        Me.lblAvailableTerminal.AutoSize = True
        Me.lblAvailableTerminal.BackColor = System.Drawing.Color.Transparent
        Me.lblAvailableTerminal.Location = New System.Drawing.Point(39, 36)
        Me.lblAvailableTerminal.Name = "lblAvailableTerminal"
        Me.lblAvailableTerminal.Size = New System.Drawing.Size(113, 12)
        Me.lblAvailableTerminal.TabIndex = 1
        Me.lblAvailableTerminal.Text = "Available Terminal"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(41, 112)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(306, 244)
        Me.ListBox1.TabIndex = 4
        '
        'btnDeleteTerminal
        '
        Me.btnDeleteTerminal.Location = New System.Drawing.Point(363, 174)
        Me.btnDeleteTerminal.Name = "btnDeleteTerminal"
        Me.btnDeleteTerminal.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteTerminal.TabIndex = 5
        Me.btnDeleteTerminal.Text = "Remove"
        Me.btnDeleteTerminal.UseVisualStyleBackColor = True
        '
        'lblSelectedTerminal
        '
        Me.lblSelectedTerminal.AutoSize = True
        Me.lblSelectedTerminal.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedTerminal.Location = New System.Drawing.Point(39, 97)
        Me.lblSelectedTerminal.Name = "lblSelectedTerminal"
        Me.lblSelectedTerminal.Size = New System.Drawing.Size(83, 12)
        Me.lblSelectedTerminal.TabIndex = 1
        Me.lblSelectedTerminal.Text = "Terminal List"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabGeneral)
        Me.TabControl1.Controls.Add(Me.TabTerminal)
        Me.TabControl1.Controls.Add(Me.TabPerson)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(481, 400)
        Me.TabControl1.TabIndex = 10
        '
        'TabGeneral
        '
        Me.TabGeneral.Controls.Add(Me.txtNote)
        Me.TabGeneral.Controls.Add(Me.lblName)
        Me.TabGeneral.Controls.Add(Me.Label1)
        Me.TabGeneral.Controls.Add(Me.txtName)
        Me.TabGeneral.Controls.Add(Me.lblNote)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 21)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGeneral.Size = New System.Drawing.Size(473, 375)
        Me.TabGeneral.TabIndex = 0
        Me.TabGeneral.Text = "General"
        Me.TabGeneral.UseVisualStyleBackColor = True
        '
        'TabTerminal
        '
        Me.TabTerminal.Controls.Add(Me.ListBox1)
        Me.TabTerminal.Controls.Add(Me.lblAvailableTerminal)
        Me.TabTerminal.Controls.Add(Me.btnDeleteTerminal)
        Me.TabTerminal.Controls.Add(Me.lblSelectedTerminal)
        Me.TabTerminal.Controls.Add(Me.btnAddTerminal)
        Me.TabTerminal.Controls.Add(Me.cmbAvailable)
        Me.TabTerminal.Location = New System.Drawing.Point(4, 21)
        Me.TabTerminal.Name = "TabTerminal"
        Me.TabTerminal.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTerminal.Size = New System.Drawing.Size(473, 375)
        Me.TabTerminal.TabIndex = 1
        Me.TabTerminal.Text = "Terminal"
        Me.TabTerminal.UseVisualStyleBackColor = True
        '
        'TabPerson
        '
        Me.TabPerson.Controls.Add(Me.DataGridView1)
        Me.TabPerson.Controls.Add(Me.btnRemovePerson)
        Me.TabPerson.Controls.Add(Me.btnImportPerson)
        Me.TabPerson.Location = New System.Drawing.Point(4, 21)
        Me.TabPerson.Name = "TabPerson"
        Me.TabPerson.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPerson.Size = New System.Drawing.Size(473, 375)
        Me.TabPerson.TabIndex = 2
        Me.TabPerson.Text = "Person"
        Me.TabPerson.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserID, Me.UserName, Me.EmployeeID, Me.Department})
        Me.DataGridView1.Location = New System.Drawing.Point(15, 53)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(443, 302)
        Me.DataGridView1.TabIndex = 1
        '
        'UserID
        '
        Me.UserID.DataPropertyName = "UserID"
        Me.UserID.HeaderText = "UserID"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        Me.UserID.Width = 80
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "Name"
        Me.UserName.HeaderText = "UserName"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        '
        'EmployeeID
        '
        Me.EmployeeID.DataPropertyName = "EmployeeID"
        Me.EmployeeID.HeaderText = "EmployeeID"
        Me.EmployeeID.Name = "EmployeeID"
        Me.EmployeeID.ReadOnly = True
        '
        'Department
        '
        Me.Department.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        '
        'btnRemovePerson
        '
        Me.btnRemovePerson.Location = New System.Drawing.Point(377, 24)
        Me.btnRemovePerson.Name = "btnRemovePerson"
        Me.btnRemovePerson.Size = New System.Drawing.Size(81, 23)
        Me.btnRemovePerson.TabIndex = 0
        Me.btnRemovePerson.Text = "Remove Person"
        Me.btnRemovePerson.UseVisualStyleBackColor = True
        '
        'btnImportPerson
        '
        Me.btnImportPerson.Location = New System.Drawing.Point(15, 24)
        Me.btnImportPerson.Name = "btnImportPerson"
        Me.btnImportPerson.Size = New System.Drawing.Size(81, 23)
        Me.btnImportPerson.TabIndex = 0
        Me.btnImportPerson.Text = "Import Person"
        Me.btnImportPerson.UseVisualStyleBackColor = True
        '
        'frm_PersonGroupAdd
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(504, 455)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_PersonGroupAdd"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add"
        Me.TabControl1.ResumeLayout(False)
        Me.TabGeneral.ResumeLayout(False)
        Me.TabGeneral.PerformLayout()
        Me.TabTerminal.ResumeLayout(False)
        Me.TabTerminal.PerformLayout()
        Me.TabPerson.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cmbAvailable As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddTerminal As System.Windows.Forms.Button
    Friend WithEvents lblAvailableTerminal As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteTerminal As System.Windows.Forms.Button
    Friend WithEvents lblSelectedTerminal As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabTerminal As System.Windows.Forms.TabPage
    Friend WithEvents TabPerson As System.Windows.Forms.TabPage
    Friend WithEvents btnRemovePerson As System.Windows.Forms.Button
    Friend WithEvents btnImportPerson As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
