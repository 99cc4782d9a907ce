<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Option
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
        Me.cmb_Mifare = New System.Windows.Forms.ComboBox
        Me.lbl_MifareDevice = New System.Windows.Forms.Label
        Me.cmb_DefaultPageSize = New System.Windows.Forms.ComboBox
        Me.cmb_DepartmentAmount = New System.Windows.Forms.ComboBox
        Me.lbl_DefaultPageSize = New System.Windows.Forms.Label
        Me.lbl_DepartmentAmount = New System.Windows.Forms.Label
        Me.cmb_FingerSize = New System.Windows.Forms.ComboBox
        Me.lbl_FingerSize = New System.Windows.Forms.Label
        Me.txt_CompanyName = New System.Windows.Forms.TextBox
        Me.lbl_CompanyName = New System.Windows.Forms.Label
        Me.Tab_Display = New System.Windows.Forms.TabPage
        Me.grp_Logo = New System.Windows.Forms.GroupBox
        Me.btn_LogoMenuBrowse = New System.Windows.Forms.Button
        Me.txt_LogoMenu = New System.Windows.Forms.TextBox
        Me.cmb_LogoMenu = New System.Windows.Forms.ComboBox
        Me.lbl_Logo_DisplayStle = New System.Windows.Forms.Label
        Me.grp_CardNo = New System.Windows.Forms.GroupBox
        Me.nup_CardNoMaxLength = New System.Windows.Forms.NumericUpDown
        Me.chk_Pad0IfNotLongEnough = New System.Windows.Forms.CheckBox
        Me.lbl_CardNo_DisplayStyle = New System.Windows.Forms.Label
        Me.cmb_CardNo_DisplayStyle = New System.Windows.Forms.ComboBox
        Me.Tab_Upload = New System.Windows.Forms.TabPage
        Me.chk_Holiday = New System.Windows.Forms.CheckBox
        Me.chk_TimesetTimezoneGroup = New System.Windows.Forms.CheckBox
        Me.chk_Person = New System.Windows.Forms.CheckBox
        Me.lbl_AutoUpload_Des = New System.Windows.Forms.Label
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.Tab_General.SuspendLayout()
        Me.Tab_Display.SuspendLayout()
        Me.grp_Logo.SuspendLayout()
        Me.grp_CardNo.SuspendLayout()
        CType(Me.nup_CardNoMaxLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Upload.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_General)
        Me.TabControl1.Controls.Add(Me.Tab_Display)
        Me.TabControl1.Controls.Add(Me.Tab_Upload)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(447, 319)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_General
        '
        Me.Tab_General.Controls.Add(Me.cmb_Mifare)
        Me.Tab_General.Controls.Add(Me.lbl_MifareDevice)
        Me.Tab_General.Controls.Add(Me.cmb_DefaultPageSize)
        Me.Tab_General.Controls.Add(Me.cmb_DepartmentAmount)
        Me.Tab_General.Controls.Add(Me.lbl_DefaultPageSize)
        Me.Tab_General.Controls.Add(Me.lbl_DepartmentAmount)
        Me.Tab_General.Controls.Add(Me.cmb_FingerSize)
        Me.Tab_General.Controls.Add(Me.lbl_FingerSize)
        Me.Tab_General.Controls.Add(Me.txt_CompanyName)
        Me.Tab_General.Controls.Add(Me.lbl_CompanyName)
        Me.Tab_General.Location = New System.Drawing.Point(4, 22)
        Me.Tab_General.Name = "Tab_General"
        Me.Tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_General.Size = New System.Drawing.Size(439, 293)
        Me.Tab_General.TabIndex = 0
        Me.Tab_General.Text = "General"
        Me.Tab_General.UseVisualStyleBackColor = True
        '
        'cmb_Mifare
        '
        Me.cmb_Mifare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mifare.FormattingEnabled = True
        Me.cmb_Mifare.Location = New System.Drawing.Point(33, 79)
        Me.cmb_Mifare.Name = "cmb_Mifare"
        Me.cmb_Mifare.Size = New System.Drawing.Size(121, 20)
        Me.cmb_Mifare.TabIndex = 18
        '
        'lbl_MifareDevice
        '
        Me.lbl_MifareDevice.AutoSize = True
        Me.lbl_MifareDevice.Location = New System.Drawing.Point(31, 64)
        Me.lbl_MifareDevice.Name = "lbl_MifareDevice"
        Me.lbl_MifareDevice.Size = New System.Drawing.Size(41, 12)
        Me.lbl_MifareDevice.TabIndex = 17
        Me.lbl_MifareDevice.Text = "Mifare"
        '
        'cmb_DefaultPageSize
        '
        Me.cmb_DefaultPageSize.DropDownHeight = 200
        Me.cmb_DefaultPageSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DefaultPageSize.FormattingEnabled = True
        Me.cmb_DefaultPageSize.IntegralHeight = False
        Me.cmb_DefaultPageSize.Location = New System.Drawing.Point(32, 31)
        Me.cmb_DefaultPageSize.Name = "cmb_DefaultPageSize"
        Me.cmb_DefaultPageSize.Size = New System.Drawing.Size(122, 20)
        Me.cmb_DefaultPageSize.TabIndex = 11
        '
        'cmb_DepartmentAmount
        '
        Me.cmb_DepartmentAmount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DepartmentAmount.FormattingEnabled = True
        Me.cmb_DepartmentAmount.Location = New System.Drawing.Point(300, 139)
        Me.cmb_DepartmentAmount.Name = "cmb_DepartmentAmount"
        Me.cmb_DepartmentAmount.Size = New System.Drawing.Size(122, 20)
        Me.cmb_DepartmentAmount.TabIndex = 11
        Me.cmb_DepartmentAmount.Visible = False
        '
        'lbl_DefaultPageSize
        '
        Me.lbl_DefaultPageSize.AutoSize = True
        Me.lbl_DefaultPageSize.Location = New System.Drawing.Point(31, 16)
        Me.lbl_DefaultPageSize.Name = "lbl_DefaultPageSize"
        Me.lbl_DefaultPageSize.Size = New System.Drawing.Size(107, 12)
        Me.lbl_DefaultPageSize.TabIndex = 10
        Me.lbl_DefaultPageSize.Text = "Default Page Size"
        '
        'lbl_DepartmentAmount
        '
        Me.lbl_DepartmentAmount.AutoSize = True
        Me.lbl_DepartmentAmount.Location = New System.Drawing.Point(299, 124)
        Me.lbl_DepartmentAmount.Name = "lbl_DepartmentAmount"
        Me.lbl_DepartmentAmount.Size = New System.Drawing.Size(107, 12)
        Me.lbl_DepartmentAmount.TabIndex = 10
        Me.lbl_DepartmentAmount.Text = "Department Amount"
        Me.lbl_DepartmentAmount.Visible = False
        '
        'cmb_FingerSize
        '
        Me.cmb_FingerSize.Enabled = False
        Me.cmb_FingerSize.FormattingEnabled = True
        Me.cmb_FingerSize.Items.AddRange(New Object() {"352", "384"})
        Me.cmb_FingerSize.Location = New System.Drawing.Point(300, 86)
        Me.cmb_FingerSize.Name = "cmb_FingerSize"
        Me.cmb_FingerSize.Size = New System.Drawing.Size(121, 20)
        Me.cmb_FingerSize.TabIndex = 9
        Me.cmb_FingerSize.Visible = False
        '
        'lbl_FingerSize
        '
        Me.lbl_FingerSize.AutoSize = True
        Me.lbl_FingerSize.Enabled = False
        Me.lbl_FingerSize.Location = New System.Drawing.Point(297, 71)
        Me.lbl_FingerSize.Name = "lbl_FingerSize"
        Me.lbl_FingerSize.Size = New System.Drawing.Size(65, 12)
        Me.lbl_FingerSize.TabIndex = 8
        Me.lbl_FingerSize.Text = "FingerSize"
        Me.lbl_FingerSize.Visible = False
        '
        'txt_CompanyName
        '
        Me.txt_CompanyName.Location = New System.Drawing.Point(32, 241)
        Me.txt_CompanyName.Name = "txt_CompanyName"
        Me.txt_CompanyName.Size = New System.Drawing.Size(370, 21)
        Me.txt_CompanyName.TabIndex = 1
        '
        'lbl_CompanyName
        '
        Me.lbl_CompanyName.AutoSize = True
        Me.lbl_CompanyName.Location = New System.Drawing.Point(30, 226)
        Me.lbl_CompanyName.Name = "lbl_CompanyName"
        Me.lbl_CompanyName.Size = New System.Drawing.Size(71, 12)
        Me.lbl_CompanyName.TabIndex = 0
        Me.lbl_CompanyName.Text = "CompanyName"
        '
        'Tab_Display
        '
        Me.Tab_Display.Controls.Add(Me.grp_Logo)
        Me.Tab_Display.Controls.Add(Me.grp_CardNo)
        Me.Tab_Display.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Display.Name = "Tab_Display"
        Me.Tab_Display.Size = New System.Drawing.Size(439, 293)
        Me.Tab_Display.TabIndex = 2
        Me.Tab_Display.Text = "Display"
        Me.Tab_Display.UseVisualStyleBackColor = True
        '
        'grp_Logo
        '
        Me.grp_Logo.Controls.Add(Me.btn_LogoMenuBrowse)
        Me.grp_Logo.Controls.Add(Me.txt_LogoMenu)
        Me.grp_Logo.Controls.Add(Me.cmb_LogoMenu)
        Me.grp_Logo.Controls.Add(Me.lbl_Logo_DisplayStle)
        Me.grp_Logo.Location = New System.Drawing.Point(17, 147)
        Me.grp_Logo.Name = "grp_Logo"
        Me.grp_Logo.Size = New System.Drawing.Size(405, 103)
        Me.grp_Logo.TabIndex = 1
        Me.grp_Logo.TabStop = False
        Me.grp_Logo.Text = "Logo"
        Me.grp_Logo.Visible = False
        '
        'btn_LogoMenuBrowse
        '
        Me.btn_LogoMenuBrowse.Location = New System.Drawing.Point(366, 56)
        Me.btn_LogoMenuBrowse.Name = "btn_LogoMenuBrowse"
        Me.btn_LogoMenuBrowse.Size = New System.Drawing.Size(33, 23)
        Me.btn_LogoMenuBrowse.TabIndex = 4
        Me.btn_LogoMenuBrowse.Text = "..."
        Me.btn_LogoMenuBrowse.UseVisualStyleBackColor = True
        '
        'txt_LogoMenu
        '
        Me.txt_LogoMenu.Location = New System.Drawing.Point(47, 58)
        Me.txt_LogoMenu.Name = "txt_LogoMenu"
        Me.txt_LogoMenu.Size = New System.Drawing.Size(313, 21)
        Me.txt_LogoMenu.TabIndex = 3
        '
        'cmb_LogoMenu
        '
        Me.cmb_LogoMenu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_LogoMenu.FormattingEnabled = True
        Me.cmb_LogoMenu.Location = New System.Drawing.Point(47, 32)
        Me.cmb_LogoMenu.Name = "cmb_LogoMenu"
        Me.cmb_LogoMenu.Size = New System.Drawing.Size(141, 20)
        Me.cmb_LogoMenu.TabIndex = 2
        '
        'lbl_Logo_DisplayStle
        '
        Me.lbl_Logo_DisplayStle.AutoSize = True
        Me.lbl_Logo_DisplayStle.Location = New System.Drawing.Point(20, 17)
        Me.lbl_Logo_DisplayStle.Name = "lbl_Logo_DisplayStle"
        Me.lbl_Logo_DisplayStle.Size = New System.Drawing.Size(83, 12)
        Me.lbl_Logo_DisplayStle.TabIndex = 1
        Me.lbl_Logo_DisplayStle.Text = "Display Style"
        '
        'grp_CardNo
        '
        Me.grp_CardNo.Controls.Add(Me.nup_CardNoMaxLength)
        Me.grp_CardNo.Controls.Add(Me.chk_Pad0IfNotLongEnough)
        Me.grp_CardNo.Controls.Add(Me.lbl_CardNo_DisplayStyle)
        Me.grp_CardNo.Controls.Add(Me.cmb_CardNo_DisplayStyle)
        Me.grp_CardNo.Location = New System.Drawing.Point(17, 12)
        Me.grp_CardNo.Name = "grp_CardNo"
        Me.grp_CardNo.Size = New System.Drawing.Size(405, 120)
        Me.grp_CardNo.TabIndex = 0
        Me.grp_CardNo.TabStop = False
        Me.grp_CardNo.Text = "CardNo"
        '
        'nup_CardNoMaxLength
        '
        Me.nup_CardNoMaxLength.Enabled = False
        Me.nup_CardNoMaxLength.Location = New System.Drawing.Point(47, 90)
        Me.nup_CardNoMaxLength.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nup_CardNoMaxLength.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nup_CardNoMaxLength.Name = "nup_CardNoMaxLength"
        Me.nup_CardNoMaxLength.Size = New System.Drawing.Size(141, 21)
        Me.nup_CardNoMaxLength.TabIndex = 3
        Me.nup_CardNoMaxLength.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chk_Pad0IfNotLongEnough
        '
        Me.chk_Pad0IfNotLongEnough.AutoSize = True
        Me.chk_Pad0IfNotLongEnough.Location = New System.Drawing.Point(20, 69)
        Me.chk_Pad0IfNotLongEnough.Name = "chk_Pad0IfNotLongEnough"
        Me.chk_Pad0IfNotLongEnough.Size = New System.Drawing.Size(168, 16)
        Me.chk_Pad0IfNotLongEnough.TabIndex = 2
        Me.chk_Pad0IfNotLongEnough.Text = "Pad 0 if not long enough"
        Me.chk_Pad0IfNotLongEnough.UseVisualStyleBackColor = True
        '
        'lbl_CardNo_DisplayStyle
        '
        Me.lbl_CardNo_DisplayStyle.AutoSize = True
        Me.lbl_CardNo_DisplayStyle.Location = New System.Drawing.Point(20, 19)
        Me.lbl_CardNo_DisplayStyle.Name = "lbl_CardNo_DisplayStyle"
        Me.lbl_CardNo_DisplayStyle.Size = New System.Drawing.Size(83, 12)
        Me.lbl_CardNo_DisplayStyle.TabIndex = 1
        Me.lbl_CardNo_DisplayStyle.Text = "Display Style"
        '
        'cmb_CardNo_DisplayStyle
        '
        Me.cmb_CardNo_DisplayStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CardNo_DisplayStyle.FormattingEnabled = True
        Me.cmb_CardNo_DisplayStyle.Location = New System.Drawing.Point(47, 34)
        Me.cmb_CardNo_DisplayStyle.Name = "cmb_CardNo_DisplayStyle"
        Me.cmb_CardNo_DisplayStyle.Size = New System.Drawing.Size(141, 20)
        Me.cmb_CardNo_DisplayStyle.TabIndex = 0
        '
        'Tab_Upload
        '
        Me.Tab_Upload.Controls.Add(Me.chk_Holiday)
        Me.Tab_Upload.Controls.Add(Me.chk_TimesetTimezoneGroup)
        Me.Tab_Upload.Controls.Add(Me.chk_Person)
        Me.Tab_Upload.Controls.Add(Me.lbl_AutoUpload_Des)
        Me.Tab_Upload.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Upload.Name = "Tab_Upload"
        Me.Tab_Upload.Size = New System.Drawing.Size(439, 293)
        Me.Tab_Upload.TabIndex = 1
        Me.Tab_Upload.Text = "Upload"
        Me.Tab_Upload.UseVisualStyleBackColor = True
        '
        'chk_Holiday
        '
        Me.chk_Holiday.AutoSize = True
        Me.chk_Holiday.Location = New System.Drawing.Point(43, 192)
        Me.chk_Holiday.Name = "chk_Holiday"
        Me.chk_Holiday.Size = New System.Drawing.Size(66, 16)
        Me.chk_Holiday.TabIndex = 7
        Me.chk_Holiday.Text = "Holiday"
        Me.chk_Holiday.UseVisualStyleBackColor = True
        Me.chk_Holiday.Visible = False
        '
        'chk_TimesetTimezoneGroup
        '
        Me.chk_TimesetTimezoneGroup.AutoSize = True
        Me.chk_TimesetTimezoneGroup.Location = New System.Drawing.Point(43, 157)
        Me.chk_TimesetTimezoneGroup.Name = "chk_TimesetTimezoneGroup"
        Me.chk_TimesetTimezoneGroup.Size = New System.Drawing.Size(156, 16)
        Me.chk_TimesetTimezoneGroup.TabIndex = 9
        Me.chk_TimesetTimezoneGroup.Text = "Timeset Timezone Group"
        Me.chk_TimesetTimezoneGroup.UseVisualStyleBackColor = True
        Me.chk_TimesetTimezoneGroup.Visible = False
        '
        'chk_Person
        '
        Me.chk_Person.AutoSize = True
        Me.chk_Person.Location = New System.Drawing.Point(43, 123)
        Me.chk_Person.Name = "chk_Person"
        Me.chk_Person.Size = New System.Drawing.Size(60, 16)
        Me.chk_Person.TabIndex = 8
        Me.chk_Person.Text = "Person"
        Me.chk_Person.UseVisualStyleBackColor = True
        Me.chk_Person.Visible = False
        '
        'lbl_AutoUpload_Des
        '
        Me.lbl_AutoUpload_Des.Location = New System.Drawing.Point(26, 87)
        Me.lbl_AutoUpload_Des.Name = "lbl_AutoUpload_Des"
        Me.lbl_AutoUpload_Des.Size = New System.Drawing.Size(386, 33)
        Me.lbl_AutoUpload_Des.TabIndex = 6
        Me.lbl_AutoUpload_Des.Text = "Add or modify following data,auto upload"
        Me.lbl_AutoUpload_Des.Visible = False
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(299, 337)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(380, 337)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_Option
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(483, 368)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Option"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "520"
        Me.Text = "Option"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_General.ResumeLayout(False)
        Me.Tab_General.PerformLayout()
        Me.Tab_Display.ResumeLayout(False)
        Me.grp_Logo.ResumeLayout(False)
        Me.grp_Logo.PerformLayout()
        Me.grp_CardNo.ResumeLayout(False)
        Me.grp_CardNo.PerformLayout()
        CType(Me.nup_CardNoMaxLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Upload.ResumeLayout(False)
        Me.Tab_Upload.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_General As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents txt_CompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CompanyName As System.Windows.Forms.Label
    Friend WithEvents cmb_FingerSize As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_FingerSize As System.Windows.Forms.Label
    Friend WithEvents Tab_Upload As System.Windows.Forms.TabPage
    Friend WithEvents cmb_DefaultPageSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_DepartmentAmount As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DefaultPageSize As System.Windows.Forms.Label
    Friend WithEvents lbl_DepartmentAmount As System.Windows.Forms.Label
    Friend WithEvents Tab_Display As System.Windows.Forms.TabPage
    Friend WithEvents grp_CardNo As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Pad0IfNotLongEnough As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_CardNo_DisplayStyle As System.Windows.Forms.Label
    Friend WithEvents cmb_CardNo_DisplayStyle As System.Windows.Forms.ComboBox
    Friend WithEvents nup_CardNoMaxLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_Holiday As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TimesetTimezoneGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Person As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_AutoUpload_Des As System.Windows.Forms.Label
    Friend WithEvents grp_Logo As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_LogoMenu As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Logo_DisplayStle As System.Windows.Forms.Label
    Friend WithEvents btn_LogoMenuBrowse As System.Windows.Forms.Button
    Friend WithEvents txt_LogoMenu As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Mifare As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_MifareDevice As System.Windows.Forms.Label
End Class
