<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChoosePerson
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.lblDep = New System.Windows.Forms.Label
        Me.dgvAva = New System.Windows.Forms.DataGridView
        Me.UserID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmployeeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblAva = New System.Windows.Forms.Label
        Me.lblSel = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnFind = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbItem = New System.Windows.Forms.ComboBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.btnRight = New System.Windows.Forms.Button
        Me.btnRightAll = New System.Windows.Forms.Button
        Me.btnLeft = New System.Windows.Forms.Button
        Me.btnLeftAll = New System.Windows.Forms.Button
        Me.dgvSel = New System.Windows.Forms.DataGridView
        Me.UID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dep = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        CType(Me.dgvAva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Controls.Add(Me.lblDep)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(177, 437)
        Me.Panel1.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(0, 23)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(177, 414)
        Me.TreeView1.TabIndex = 1
        '
        'lblDep
        '
        Me.lblDep.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDep.Location = New System.Drawing.Point(0, 0)
        Me.lblDep.Name = "lblDep"
        Me.lblDep.Size = New System.Drawing.Size(177, 23)
        Me.lblDep.TabIndex = 1
        Me.lblDep.Text = "部門列表"
        Me.lblDep.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'dgvAva
        '
        Me.dgvAva.AllowUserToAddRows = False
        Me.dgvAva.AllowUserToDeleteRows = False
        Me.dgvAva.AllowUserToResizeRows = False
        Me.dgvAva.BackgroundColor = System.Drawing.Color.White
        Me.dgvAva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvAva.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvAva.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserID, Me.EmployeeID, Me.UserName, Me.CardNo, Me.Department})
        Me.dgvAva.Location = New System.Drawing.Point(183, 25)
        Me.dgvAva.Name = "dgvAva"
        Me.dgvAva.ReadOnly = True
        Me.dgvAva.RowHeadersVisible = False
        Me.dgvAva.RowTemplate.Height = 19
        Me.dgvAva.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAva.Size = New System.Drawing.Size(315, 339)
        Me.dgvAva.TabIndex = 1
        '
        'UserID
        '
        Me.UserID.DataPropertyName = "UserID"
        Me.UserID.HeaderText = "UserID"
        Me.UserID.Name = "UserID"
        Me.UserID.ReadOnly = True
        Me.UserID.Width = 60
        '
        'EmployeeID
        '
        Me.EmployeeID.DataPropertyName = "EmployeeID"
        Me.EmployeeID.HeaderText = "EmployeeID"
        Me.EmployeeID.Name = "EmployeeID"
        Me.EmployeeID.ReadOnly = True
        Me.EmployeeID.Width = 50
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "Name"
        Me.UserName.HeaderText = "UserName"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        Me.UserName.Width = 60
        '
        'CardNo
        '
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "CardNo"
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        Me.CardNo.Width = 80
        '
        'Department
        '
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        '
        'lblAva
        '
        Me.lblAva.BackColor = System.Drawing.Color.Transparent
        Me.lblAva.Location = New System.Drawing.Point(183, 2)
        Me.lblAva.Name = "lblAva"
        Me.lblAva.Size = New System.Drawing.Size(100, 23)
        Me.lblAva.TabIndex = 2
        Me.lblAva.Text = "可選人員"
        Me.lblAva.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblSel
        '
        Me.lblSel.BackColor = System.Drawing.Color.Transparent
        Me.lblSel.Location = New System.Drawing.Point(549, 2)
        Me.lblSel.Name = "lblSel"
        Me.lblSel.Size = New System.Drawing.Size(100, 23)
        Me.lblSel.TabIndex = 2
        Me.lblSel.Text = "已選人員"
        Me.lblSel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(626, 394)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 31)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(728, 394)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(290, 395)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(77, 31)
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(327, 374)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(11, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "="
        '
        'cmbItem
        '
        Me.cmbItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItem.FormattingEnabled = True
        Me.cmbItem.Location = New System.Drawing.Point(181, 371)
        Me.cmbItem.Name = "cmbItem"
        Me.cmbItem.Size = New System.Drawing.Size(122, 20)
        Me.cmbItem.TabIndex = 6
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(363, 371)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(135, 21)
        Me.txtValue.TabIndex = 7
        '
        'btnRight
        '
        Me.btnRight.Location = New System.Drawing.Point(499, 61)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(45, 23)
        Me.btnRight.TabIndex = 8
        Me.btnRight.Text = "->"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnRightAll
        '
        Me.btnRightAll.Location = New System.Drawing.Point(499, 105)
        Me.btnRightAll.Name = "btnRightAll"
        Me.btnRightAll.Size = New System.Drawing.Size(45, 23)
        Me.btnRightAll.TabIndex = 8
        Me.btnRightAll.Text = "->>"
        Me.btnRightAll.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        Me.btnLeft.Location = New System.Drawing.Point(499, 182)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(45, 23)
        Me.btnLeft.TabIndex = 8
        Me.btnLeft.Text = "<-"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'btnLeftAll
        '
        Me.btnLeftAll.Location = New System.Drawing.Point(499, 226)
        Me.btnLeftAll.Name = "btnLeftAll"
        Me.btnLeftAll.Size = New System.Drawing.Size(45, 23)
        Me.btnLeftAll.TabIndex = 8
        Me.btnLeftAll.Text = "<<-"
        Me.btnLeftAll.UseVisualStyleBackColor = True
        '
        'dgvSel
        '
        Me.dgvSel.AllowUserToAddRows = False
        Me.dgvSel.AllowUserToDeleteRows = False
        Me.dgvSel.AllowUserToResizeRows = False
        Me.dgvSel.BackgroundColor = System.Drawing.Color.White
        Me.dgvSel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvSel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UID, Me.EID, Me.UName, Me.CNo, Me.Dep})
        Me.dgvSel.Location = New System.Drawing.Point(547, 25)
        Me.dgvSel.Name = "dgvSel"
        Me.dgvSel.ReadOnly = True
        Me.dgvSel.RowHeadersVisible = False
        Me.dgvSel.RowTemplate.Height = 19
        Me.dgvSel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSel.Size = New System.Drawing.Size(315, 339)
        Me.dgvSel.TabIndex = 1
        '
        'UID
        '
        Me.UID.DataPropertyName = "UserID"
        Me.UID.HeaderText = "UserID"
        Me.UID.Name = "UID"
        Me.UID.ReadOnly = True
        Me.UID.Width = 60
        '
        'EID
        '
        Me.EID.DataPropertyName = "EmployeeID"
        Me.EID.HeaderText = "EmployeeID"
        Me.EID.Name = "EID"
        Me.EID.ReadOnly = True
        Me.EID.Width = 50
        '
        'UName
        '
        Me.UName.DataPropertyName = "Name"
        Me.UName.HeaderText = "UserName"
        Me.UName.Name = "UName"
        Me.UName.ReadOnly = True
        Me.UName.Width = 60
        '
        'CNo
        '
        Me.CNo.DataPropertyName = "CardNo"
        Me.CNo.HeaderText = "CardNo"
        Me.CNo.Name = "CNo"
        Me.CNo.ReadOnly = True
        Me.CNo.Width = 80
        '
        'Dep
        '
        Me.Dep.DataPropertyName = "Department"
        Me.Dep.HeaderText = "Department"
        Me.Dep.Name = "Dep"
        Me.Dep.ReadOnly = True
        '
        'frmChoosePerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(869, 437)
        Me.Controls.Add(Me.btnLeftAll)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnRightAll)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.cmbItem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblSel)
        Me.Controls.Add(Me.lblAva)
        Me.Controls.Add(Me.dgvSel)
        Me.Controls.Add(Me.dgvAva)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChoosePerson"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChoosePerson"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvAva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents lblDep As System.Windows.Forms.Label
    Friend WithEvents dgvAva As System.Windows.Forms.DataGridView
    Friend WithEvents lblAva As System.Windows.Forms.Label
    Friend WithEvents lblSel As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnRightAll As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnLeftAll As System.Windows.Forms.Button
    Friend WithEvents dgvSel As System.Windows.Forms.DataGridView
    Friend WithEvents UserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dep As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
