<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_AutoRegisterUser_Setting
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Tab_General = New System.Windows.Forms.TabPage
        Me.Tab_Department = New System.Windows.Forms.TabPage
        Me.dgv_Department = New System.Windows.Forms.DataGridView
        Me.Dep_Column_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DepartmentID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dep_Column_Group = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.cbo_Group_Dep = New System.Windows.Forms.ComboBox
        Me.lbl_ToGroup_Department = New System.Windows.Forms.Label
        Me.Tab_Title = New System.Windows.Forms.TabPage
        Me.dgv_Title = New System.Windows.Forms.DataGridView
        Me.Title_Column_Name = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TitleID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Title_Column_Group = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.cbo_Group_Title = New System.Windows.Forms.ComboBox
        Me.lbl_ToGroup_Title = New System.Windows.Forms.Label
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.Tab_Department.SuspendLayout()
        CType(Me.dgv_Department, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Title.SuspendLayout()
        CType(Me.dgv_Title, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_Department)
        Me.TabControl1.Controls.Add(Me.Tab_Title)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(417, 312)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Location = New System.Drawing.Point(4, 21)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(409, 287)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'Tab_Department
        '
        Me.Tab_Department.Controls.Add(Me.dgv_Department)
        Me.Tab_Department.Controls.Add(Me.cbo_Group_Dep)
        Me.Tab_Department.Controls.Add(Me.lbl_ToGroup_Department)
        Me.Tab_Department.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Department.Name = "Tab_Department"
        Me.Tab_Department.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Department.Size = New System.Drawing.Size(409, 287)
        Me.Tab_Department.TabIndex = 1
        Me.Tab_Department.Text = "DepartmentAndGroup"
        Me.Tab_Department.UseVisualStyleBackColor = True
        '
        'dgv_Department
        '
        Me.dgv_Department.AllowUserToAddRows = False
        Me.dgv_Department.AllowUserToDeleteRows = False
        Me.dgv_Department.AllowUserToResizeRows = False
        Me.dgv_Department.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgv_Department.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Department.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Department.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Dep_Column_Name, Me.DepartmentID, Me.Dep_Column_Group})
        Me.dgv_Department.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Department.Location = New System.Drawing.Point(21, 38)
        Me.dgv_Department.MultiSelect = False
        Me.dgv_Department.Name = "dgv_Department"
        Me.dgv_Department.RowHeadersVisible = False
        Me.dgv_Department.RowTemplate.Height = 23
        Me.dgv_Department.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_Department.Size = New System.Drawing.Size(366, 228)
        Me.dgv_Department.TabIndex = 0
        '
        'Dep_Column_Name
        '
        Me.Dep_Column_Name.DataPropertyName = "Name"
        Me.Dep_Column_Name.HeaderText = "Department"
        Me.Dep_Column_Name.Name = "Dep_Column_Name"
        Me.Dep_Column_Name.ReadOnly = True
        Me.Dep_Column_Name.Width = 150
        '
        'DepartmentID
        '
        Me.DepartmentID.DataPropertyName = "ID"
        Me.DepartmentID.HeaderText = "DepartmentID"
        Me.DepartmentID.Name = "DepartmentID"
        Me.DepartmentID.Visible = False
        '
        'Dep_Column_Group
        '
        Me.Dep_Column_Group.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Dep_Column_Group.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Dep_Column_Group.HeaderText = "Group"
        Me.Dep_Column_Group.Name = "Dep_Column_Group"
        Me.Dep_Column_Group.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Dep_Column_Group.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cbo_Group_Dep
        '
        Me.cbo_Group_Dep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group_Dep.FormattingEnabled = True
        Me.cbo_Group_Dep.Location = New System.Drawing.Point(126, 12)
        Me.cbo_Group_Dep.Name = "cbo_Group_Dep"
        Me.cbo_Group_Dep.Size = New System.Drawing.Size(261, 20)
        Me.cbo_Group_Dep.TabIndex = 1
        '
        'lbl_ToGroup_Department
        '
        Me.lbl_ToGroup_Department.Location = New System.Drawing.Point(19, 15)
        Me.lbl_ToGroup_Department.Name = "lbl_ToGroup_Department"
        Me.lbl_ToGroup_Department.Size = New System.Drawing.Size(100, 12)
        Me.lbl_ToGroup_Department.TabIndex = 0
        Me.lbl_ToGroup_Department.Text = "To Group"
        Me.lbl_ToGroup_Department.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_Title
        '
        Me.Tab_Title.Controls.Add(Me.dgv_Title)
        Me.Tab_Title.Controls.Add(Me.cbo_Group_Title)
        Me.Tab_Title.Controls.Add(Me.lbl_ToGroup_Title)
        Me.Tab_Title.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Title.Name = "Tab_Title"
        Me.Tab_Title.Size = New System.Drawing.Size(409, 287)
        Me.Tab_Title.TabIndex = 2
        Me.Tab_Title.Text = "WorkTitleAndGroup"
        Me.Tab_Title.UseVisualStyleBackColor = True
        '
        'dgv_Title
        '
        Me.dgv_Title.AllowUserToAddRows = False
        Me.dgv_Title.AllowUserToDeleteRows = False
        Me.dgv_Title.AllowUserToResizeRows = False
        Me.dgv_Title.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgv_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Title.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Title.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Title_Column_Name, Me.TitleID, Me.Title_Column_Group})
        Me.dgv_Title.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Title.Location = New System.Drawing.Point(22, 38)
        Me.dgv_Title.Name = "dgv_Title"
        Me.dgv_Title.RowHeadersVisible = False
        Me.dgv_Title.RowTemplate.Height = 23
        Me.dgv_Title.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_Title.Size = New System.Drawing.Size(364, 228)
        Me.dgv_Title.TabIndex = 0
        '
        'Title_Column_Name
        '
        Me.Title_Column_Name.DataPropertyName = "Name"
        Me.Title_Column_Name.HeaderText = "Title"
        Me.Title_Column_Name.Name = "Title_Column_Name"
        Me.Title_Column_Name.ReadOnly = True
        Me.Title_Column_Name.Width = 150
        '
        'TitleID
        '
        Me.TitleID.DataPropertyName = "ID"
        Me.TitleID.HeaderText = "TitleID"
        Me.TitleID.Name = "TitleID"
        Me.TitleID.Visible = False
        '
        'Title_Column_Group
        '
        Me.Title_Column_Group.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Title_Column_Group.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Title_Column_Group.HeaderText = "Group"
        Me.Title_Column_Group.Name = "Title_Column_Group"
        Me.Title_Column_Group.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Title_Column_Group.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'cbo_Group_Title
        '
        Me.cbo_Group_Title.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group_Title.FormattingEnabled = True
        Me.cbo_Group_Title.Location = New System.Drawing.Point(126, 12)
        Me.cbo_Group_Title.Name = "cbo_Group_Title"
        Me.cbo_Group_Title.Size = New System.Drawing.Size(260, 20)
        Me.cbo_Group_Title.TabIndex = 1
        '
        'lbl_ToGroup_Title
        '
        Me.lbl_ToGroup_Title.Location = New System.Drawing.Point(20, 15)
        Me.lbl_ToGroup_Title.Name = "lbl_ToGroup_Title"
        Me.lbl_ToGroup_Title.Size = New System.Drawing.Size(100, 12)
        Me.lbl_ToGroup_Title.TabIndex = 0
        Me.lbl_ToGroup_Title.Text = "To Group"
        Me.lbl_ToGroup_Title.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(269, 330)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(350, 330)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_AutoRegisterUser_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 359)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_AutoRegisterUser_Setting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_Department.ResumeLayout(False)
        CType(Me.dgv_Department, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Title.ResumeLayout(False)
        CType(Me.dgv_Title, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Department As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_ToGroup_Department As System.Windows.Forms.Label
    Friend WithEvents dgv_Department As System.Windows.Forms.DataGridView
    Friend WithEvents cbo_Group_Dep As System.Windows.Forms.ComboBox
    Friend WithEvents dgv_Title As System.Windows.Forms.DataGridView
    Friend WithEvents cbo_Group_Title As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ToGroup_Title As System.Windows.Forms.Label
    Friend WithEvents Tab_Title As System.Windows.Forms.TabPage
    Friend WithEvents Dep_Column_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepartmentID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dep_Column_Group As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Title_Column_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TitleID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Title_Column_Group As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
