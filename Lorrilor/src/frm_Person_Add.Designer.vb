Partial Class frm_Person_Add
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_Main = New System.Windows.Forms.TabPage()
        Me.pnl_UserID = New System.Windows.Forms.Panel()
        Me.txt_UserID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_UserID = New System.Windows.Forms.Label()
        Me.pnl_EmpID = New System.Windows.Forms.Panel()
        Me.lbl_IsEnabled = New System.Windows.Forms.Label()
        Me.lbl_CheckExpire = New System.Windows.Forms.Label()
        Me.lbl_UserType = New System.Windows.Forms.Label()
        Me.chk_UserEnabled = New System.Windows.Forms.CheckBox()
        Me.cbo_BypassTimeZoneLevel = New System.Windows.Forms.ComboBox()
        Me.txt_CardNo = New System.Windows.Forms.TextBox()
        Me.lbl_BypassTimeZoneLevel = New System.Windows.Forms.Label()
        Me.chk_CheckExpire = New System.Windows.Forms.CheckBox()
        Me.txt_EmployeeID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_EmployeeID = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.lbl_CardNo = New System.Windows.Forms.Label()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.lbl_Department = New System.Windows.Forms.Label()
        Me.cbo_UserType = New System.Windows.Forms.ComboBox()
        Me.cbo_Department = New System.Windows.Forms.ComboBox()
        Me.pnl_Group = New System.Windows.Forms.Panel()
        Me.cbo_Group03 = New System.Windows.Forms.ComboBox()
        Me.dtp_ExpireTo = New System.Windows.Forms.DateTimePicker()
        Me.lbl_Group04 = New System.Windows.Forms.Label()
        Me.lbl_Group02 = New System.Windows.Forms.Label()
        Me.lbl_ExpireFrom = New System.Windows.Forms.Label()
        Me.lbl_ExpireTo = New System.Windows.Forms.Label()
        Me.lbl_Group01 = New System.Windows.Forms.Label()
        Me.cbo_Group02 = New System.Windows.Forms.ComboBox()
        Me.lbl_Group03 = New System.Windows.Forms.Label()
        Me.cbo_Group04 = New System.Windows.Forms.ComboBox()
        Me.lbl_PersonalPassword = New System.Windows.Forms.Label()
        Me.txt_PersonalPasswordConfirm = New System.Windows.Forms.TextBox()
        Me.lbl_PersonalPasswordConfirm = New System.Windows.Forms.Label()
        Me.txt_PersonalPassword = New System.Windows.Forms.TextBox()
        Me.dtp_ExpireFrom = New System.Windows.Forms.DateTimePicker()
        Me.cbo_Group01 = New System.Windows.Forms.ComboBox()
        Me.btn_SelectPicture = New System.Windows.Forms.PictureBox()
        Me.btn_RemovePicture = New System.Windows.Forms.PictureBox()
        Me.btn_FromCamera = New System.Windows.Forms.PictureBox()
        Me.lbl_NoPhoto = New System.Windows.Forms.Label()
        Me.mnu_Photo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_ViewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_SaveAsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pic_Image = New System.Windows.Forms.PictureBox()
        Me.Tab_Basic = New System.Windows.Forms.TabPage()
        Me.cbo_MaritalStatus = New System.Windows.Forms.ComboBox()
        Me.lbl_marrigeStatus = New System.Windows.Forms.Label()
        Me.lbl_SkillLevel = New System.Windows.Forms.Label()
        Me.txt_WorkUnit = New System.Windows.Forms.TextBox()
        Me.lbl_WorkUnit = New System.Windows.Forms.Label()
        Me.lbl_WorkTitle = New System.Windows.Forms.Label()
        Me.lbl_Position = New System.Windows.Forms.Label()
        Me.cbo_Position = New System.Windows.Forms.ComboBox()
        Me.cbo_SkillLevel = New System.Windows.Forms.ComboBox()
        Me.cbo_Title = New System.Windows.Forms.ComboBox()
        Me.cbo_WorkStatus = New System.Windows.Forms.ComboBox()
        Me.lbl_WorkStatus = New System.Windows.Forms.Label()
        Me.cbo_CredentialName = New System.Windows.Forms.ComboBox()
        Me.lbl_EntryDate = New System.Windows.Forms.Label()
        Me.cbo_Education = New System.Windows.Forms.ComboBox()
        Me.lbl_DismissionDate = New System.Windows.Forms.Label()
        Me.lbl_credentialName = New System.Windows.Forms.Label()
        Me.lbl_education = New System.Windows.Forms.Label()
        Me.lbl_credentialNo = New System.Windows.Forms.Label()
        Me.txt_NickName = New System.Windows.Forms.TextBox()
        Me.txt_FirstName = New System.Windows.Forms.TextBox()
        Me.txt_LastName = New System.Windows.Forms.TextBox()
        Me.txt_GraduatedSchool = New System.Windows.Forms.TextBox()
        Me.txt_CredentialNo = New System.Windows.Forms.TextBox()
        Me.txt_EnglishName = New System.Windows.Forms.TextBox()
        Me.txt_Major = New System.Windows.Forms.TextBox()
        Me.lbl_GraduationDate = New System.Windows.Forms.Label()
        Me.lbl_NickName = New System.Windows.Forms.Label()
        Me.cbo_Sex = New System.Windows.Forms.ComboBox()
        Me.lbl_FirstName = New System.Windows.Forms.Label()
        Me.lbl_Major = New System.Windows.Forms.Label()
        Me.lbl_LastName = New System.Windows.Forms.Label()
        Me.lbl_BirthDay = New System.Windows.Forms.Label()
        Me.lbl_GraduatedSchool = New System.Windows.Forms.Label()
        Me.lbl_sex = New System.Windows.Forms.Label()
        Me.lbl_EnglishName = New System.Windows.Forms.Label()
        Me.Tab_ContactDetail = New System.Windows.Forms.TabPage()
        Me.txt_PersonalEmail = New System.Windows.Forms.TextBox()
        Me.txt_WorkPhone = New System.Windows.Forms.TextBox()
        Me.lbl_PersonalEmail = New System.Windows.Forms.Label()
        Me.lbl_WorkEmail = New System.Windows.Forms.Label()
        Me.txt_PersonalPhone = New System.Windows.Forms.TextBox()
        Me.lbl_OtherContacts = New System.Windows.Forms.Label()
        Me.lbl_FamilyAddress = New System.Windows.Forms.Label()
        Me.lbl_workPhone = New System.Windows.Forms.Label()
        Me.txt_WorkEmail = New System.Windows.Forms.TextBox()
        Me.txt_OtherContacts = New System.Windows.Forms.TextBox()
        Me.txt_FamilyAddress = New System.Windows.Forms.TextBox()
        Me.lbl_Postcode = New System.Windows.Forms.Label()
        Me.lbl_PersonalPhone = New System.Windows.Forms.Label()
        Me.txt_FamilyPhone = New System.Windows.Forms.TextBox()
        Me.txt_Postcode = New System.Windows.Forms.TextBox()
        Me.lbl_FamilyPhone = New System.Windows.Forms.Label()
        Me.Tab_Other = New System.Windows.Forms.TabPage()
        Me.cbo_NativePlace = New System.Windows.Forms.ComboBox()
        Me.txt_Hobby = New System.Windows.Forms.TextBox()
        Me.lbl_Hobby = New System.Windows.Forms.Label()
        Me.txt_SocialSecurityNo = New System.Windows.Forms.TextBox()
        Me.lbl_SocialSecurityNo = New System.Windows.Forms.Label()
        Me.cbo_PoliticalStatus = New System.Windows.Forms.ComboBox()
        Me.lbl_NativePlace = New System.Windows.Forms.Label()
        Me.cbo_Nation = New System.Windows.Forms.ComboBox()
        Me.lbl_nation = New System.Windows.Forms.Label()
        Me.txt_Note = New System.Windows.Forms.TextBox()
        Me.cbo_Religion = New System.Windows.Forms.ComboBox()
        Me.lbl_political_Status = New System.Windows.Forms.Label()
        Me.lbl_religion = New System.Windows.Forms.Label()
        Me.lbl_Note = New System.Windows.Forms.Label()
        Me.Tab_Finger = New System.Windows.Forms.TabPage()
        Me.lblFPGuide = New System.Windows.Forms.Label()
        Me.picFPGuide = New System.Windows.Forms.PictureBox()
        Me.Tab_Face = New System.Windows.Forms.TabPage()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.cmbTerminalListFace = New System.Windows.Forms.ComboBox()
        Me.lblTerminalList = New System.Windows.Forms.Label()
        Me.btnDownloadFace = New System.Windows.Forms.Button()
        Me.btnRemoveFace = New System.Windows.Forms.Button()
        Me.Tab_Vein = New System.Windows.Forms.TabPage()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_ReadCard = New System.Windows.Forms.Button()
        Me.btn_WriteCard = New System.Windows.Forms.Button()
        Me.txt_GraduatedDate = New Pub.TextboxDatetimeControl()
        Me.txt_DismissionDate = New Pub.TextboxDatetimeControl()
        Me.txt_EntryDate = New Pub.TextboxDatetimeControl()
        Me.txt_BirthDay = New Pub.TextboxDatetimeControl()
        Me.lblFPGuideDes = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.Tab_Main.SuspendLayout()
        Me.pnl_UserID.SuspendLayout()
        Me.pnl_EmpID.SuspendLayout()
        Me.pnl_Group.SuspendLayout()
        CType(Me.btn_SelectPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_RemovePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_FromCamera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Photo.SuspendLayout()
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Basic.SuspendLayout()
        Me.Tab_ContactDetail.SuspendLayout()
        Me.Tab_Other.SuspendLayout()
        Me.Tab_Finger.SuspendLayout()
        CType(Me.picFPGuide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Face.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(504, 392)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 48
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(417, 392)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 47
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_Main)
        Me.TabControl1.Controls.Add(Me.Tab_Basic)
        Me.TabControl1.Controls.Add(Me.Tab_ContactDetail)
        Me.TabControl1.Controls.Add(Me.Tab_Other)
        Me.TabControl1.Controls.Add(Me.Tab_Finger)
        Me.TabControl1.Controls.Add(Me.Tab_Face)
        Me.TabControl1.Controls.Add(Me.Tab_Vein)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(569, 372)
        Me.TabControl1.TabIndex = 46
        '
        'Tab_Main
        '
        Me.Tab_Main.Controls.Add(Me.pnl_UserID)
        Me.Tab_Main.Controls.Add(Me.pnl_EmpID)
        Me.Tab_Main.Controls.Add(Me.pnl_Group)
        Me.Tab_Main.Controls.Add(Me.btn_SelectPicture)
        Me.Tab_Main.Controls.Add(Me.btn_RemovePicture)
        Me.Tab_Main.Controls.Add(Me.btn_FromCamera)
        Me.Tab_Main.Controls.Add(Me.lbl_NoPhoto)
        Me.Tab_Main.Controls.Add(Me.pic_Image)
        Me.Tab_Main.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Main.Name = "Tab_Main"
        Me.Tab_Main.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Main.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Main.TabIndex = 0
        Me.Tab_Main.Text = "Main"
        Me.Tab_Main.UseVisualStyleBackColor = True
        '
        'pnl_UserID
        '
        Me.pnl_UserID.Controls.Add(Me.txt_UserID)
        Me.pnl_UserID.Controls.Add(Me.Label2)
        Me.pnl_UserID.Controls.Add(Me.lbl_UserID)
        Me.pnl_UserID.Location = New System.Drawing.Point(15, 6)
        Me.pnl_UserID.Name = "pnl_UserID"
        Me.pnl_UserID.Size = New System.Drawing.Size(271, 27)
        Me.pnl_UserID.TabIndex = 0
        '
        'txt_UserID
        '
        Me.txt_UserID.Location = New System.Drawing.Point(130, 5)
        Me.txt_UserID.Name = "txt_UserID"
        Me.txt_UserID.Size = New System.Drawing.Size(123, 21)
        Me.txt_UserID.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(259, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "*"
        '
        'lbl_UserID
        '
        Me.lbl_UserID.Location = New System.Drawing.Point(2, 9)
        Me.lbl_UserID.Name = "lbl_UserID"
        Me.lbl_UserID.Size = New System.Drawing.Size(125, 12)
        Me.lbl_UserID.TabIndex = 21
        Me.lbl_UserID.Text = "UserID"
        Me.lbl_UserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_EmpID
        '
        Me.pnl_EmpID.Controls.Add(Me.lbl_IsEnabled)
        Me.pnl_EmpID.Controls.Add(Me.lbl_CheckExpire)
        Me.pnl_EmpID.Controls.Add(Me.lbl_UserType)
        Me.pnl_EmpID.Controls.Add(Me.chk_UserEnabled)
        Me.pnl_EmpID.Controls.Add(Me.cbo_BypassTimeZoneLevel)
        Me.pnl_EmpID.Controls.Add(Me.txt_CardNo)
        Me.pnl_EmpID.Controls.Add(Me.lbl_BypassTimeZoneLevel)
        Me.pnl_EmpID.Controls.Add(Me.chk_CheckExpire)
        Me.pnl_EmpID.Controls.Add(Me.txt_EmployeeID)
        Me.pnl_EmpID.Controls.Add(Me.Label1)
        Me.pnl_EmpID.Controls.Add(Me.lbl_EmployeeID)
        Me.pnl_EmpID.Controls.Add(Me.lbl_Name)
        Me.pnl_EmpID.Controls.Add(Me.lbl_CardNo)
        Me.pnl_EmpID.Controls.Add(Me.txt_Name)
        Me.pnl_EmpID.Controls.Add(Me.lbl_Department)
        Me.pnl_EmpID.Controls.Add(Me.cbo_UserType)
        Me.pnl_EmpID.Controls.Add(Me.cbo_Department)
        Me.pnl_EmpID.Location = New System.Drawing.Point(15, 36)
        Me.pnl_EmpID.Name = "pnl_EmpID"
        Me.pnl_EmpID.Size = New System.Drawing.Size(271, 197)
        Me.pnl_EmpID.TabIndex = 1
        '
        'lbl_IsEnabled
        '
        Me.lbl_IsEnabled.Location = New System.Drawing.Point(2, 162)
        Me.lbl_IsEnabled.Name = "lbl_IsEnabled"
        Me.lbl_IsEnabled.Size = New System.Drawing.Size(125, 12)
        Me.lbl_IsEnabled.TabIndex = 2
        Me.lbl_IsEnabled.Text = "IsEnabled"
        Me.lbl_IsEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CheckExpire
        '
        Me.lbl_CheckExpire.Location = New System.Drawing.Point(2, 183)
        Me.lbl_CheckExpire.Name = "lbl_CheckExpire"
        Me.lbl_CheckExpire.Size = New System.Drawing.Size(125, 12)
        Me.lbl_CheckExpire.TabIndex = 2
        Me.lbl_CheckExpire.Text = "CheckExpire"
        Me.lbl_CheckExpire.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_UserType
        '
        Me.lbl_UserType.Location = New System.Drawing.Point(2, 114)
        Me.lbl_UserType.Name = "lbl_UserType"
        Me.lbl_UserType.Size = New System.Drawing.Size(125, 12)
        Me.lbl_UserType.TabIndex = 2
        Me.lbl_UserType.Text = "UserType"
        Me.lbl_UserType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_UserEnabled
        '
        Me.chk_UserEnabled.AutoSize = True
        Me.chk_UserEnabled.Location = New System.Drawing.Point(130, 161)
        Me.chk_UserEnabled.Name = "chk_UserEnabled"
        Me.chk_UserEnabled.Size = New System.Drawing.Size(15, 14)
        Me.chk_UserEnabled.TabIndex = 7
        Me.chk_UserEnabled.UseVisualStyleBackColor = True
        '
        'cbo_BypassTimeZoneLevel
        '
        Me.cbo_BypassTimeZoneLevel.DropDownHeight = 300
        Me.cbo_BypassTimeZoneLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_BypassTimeZoneLevel.FormattingEnabled = True
        Me.cbo_BypassTimeZoneLevel.IntegralHeight = False
        Me.cbo_BypassTimeZoneLevel.Location = New System.Drawing.Point(130, 135)
        Me.cbo_BypassTimeZoneLevel.Name = "cbo_BypassTimeZoneLevel"
        Me.cbo_BypassTimeZoneLevel.Size = New System.Drawing.Size(123, 20)
        Me.cbo_BypassTimeZoneLevel.TabIndex = 6
        '
        'txt_CardNo
        '
        Me.txt_CardNo.Location = New System.Drawing.Point(130, 29)
        Me.txt_CardNo.Name = "txt_CardNo"
        Me.txt_CardNo.Size = New System.Drawing.Size(123, 21)
        Me.txt_CardNo.TabIndex = 2
        '
        'lbl_BypassTimeZoneLevel
        '
        Me.lbl_BypassTimeZoneLevel.Location = New System.Drawing.Point(2, 139)
        Me.lbl_BypassTimeZoneLevel.Name = "lbl_BypassTimeZoneLevel"
        Me.lbl_BypassTimeZoneLevel.Size = New System.Drawing.Size(125, 12)
        Me.lbl_BypassTimeZoneLevel.TabIndex = 2
        Me.lbl_BypassTimeZoneLevel.Text = "BypassTimeZoneLevel"
        Me.lbl_BypassTimeZoneLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_CheckExpire
        '
        Me.chk_CheckExpire.AutoSize = True
        Me.chk_CheckExpire.Location = New System.Drawing.Point(130, 181)
        Me.chk_CheckExpire.Name = "chk_CheckExpire"
        Me.chk_CheckExpire.Size = New System.Drawing.Size(15, 14)
        Me.chk_CheckExpire.TabIndex = 10
        Me.chk_CheckExpire.UseVisualStyleBackColor = True
        '
        'txt_EmployeeID
        '
        Me.txt_EmployeeID.Location = New System.Drawing.Point(130, 2)
        Me.txt_EmployeeID.MaxLength = 10
        Me.txt_EmployeeID.Name = "txt_EmployeeID"
        Me.txt_EmployeeID.Size = New System.Drawing.Size(123, 21)
        Me.txt_EmployeeID.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(259, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(11, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "*"
        '
        'lbl_EmployeeID
        '
        Me.lbl_EmployeeID.Location = New System.Drawing.Point(2, 6)
        Me.lbl_EmployeeID.Name = "lbl_EmployeeID"
        Me.lbl_EmployeeID.Size = New System.Drawing.Size(125, 12)
        Me.lbl_EmployeeID.TabIndex = 0
        Me.lbl_EmployeeID.Text = "EmployeeID"
        Me.lbl_EmployeeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Name
        '
        Me.lbl_Name.Location = New System.Drawing.Point(2, 60)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "Name"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CardNo
        '
        Me.lbl_CardNo.Location = New System.Drawing.Point(2, 34)
        Me.lbl_CardNo.Name = "lbl_CardNo"
        Me.lbl_CardNo.Size = New System.Drawing.Size(125, 12)
        Me.lbl_CardNo.TabIndex = 0
        Me.lbl_CardNo.Text = "CardNo"
        Me.lbl_CardNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(130, 56)
        Me.txt_Name.MaxLength = 15
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(123, 21)
        Me.txt_Name.TabIndex = 3
        '
        'lbl_Department
        '
        Me.lbl_Department.Location = New System.Drawing.Point(2, 87)
        Me.lbl_Department.Name = "lbl_Department"
        Me.lbl_Department.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Department.TabIndex = 0
        Me.lbl_Department.Text = "Department"
        Me.lbl_Department.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_UserType
        '
        Me.cbo_UserType.DropDownHeight = 300
        Me.cbo_UserType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_UserType.FormattingEnabled = True
        Me.cbo_UserType.IntegralHeight = False
        Me.cbo_UserType.Location = New System.Drawing.Point(130, 109)
        Me.cbo_UserType.Name = "cbo_UserType"
        Me.cbo_UserType.Size = New System.Drawing.Size(123, 20)
        Me.cbo_UserType.TabIndex = 5
        '
        'cbo_Department
        '
        Me.cbo_Department.DropDownHeight = 300
        Me.cbo_Department.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Department.FormattingEnabled = True
        Me.cbo_Department.IntegralHeight = False
        Me.cbo_Department.Location = New System.Drawing.Point(130, 83)
        Me.cbo_Department.Name = "cbo_Department"
        Me.cbo_Department.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Department.TabIndex = 4
        '
        'pnl_Group
        '
        Me.pnl_Group.Controls.Add(Me.cbo_Group03)
        Me.pnl_Group.Controls.Add(Me.dtp_ExpireTo)
        Me.pnl_Group.Controls.Add(Me.lbl_Group04)
        Me.pnl_Group.Controls.Add(Me.lbl_Group02)
        Me.pnl_Group.Controls.Add(Me.lbl_ExpireFrom)
        Me.pnl_Group.Controls.Add(Me.lbl_ExpireTo)
        Me.pnl_Group.Controls.Add(Me.lbl_Group01)
        Me.pnl_Group.Controls.Add(Me.cbo_Group02)
        Me.pnl_Group.Controls.Add(Me.lbl_Group03)
        Me.pnl_Group.Controls.Add(Me.cbo_Group04)
        Me.pnl_Group.Controls.Add(Me.lbl_PersonalPassword)
        Me.pnl_Group.Controls.Add(Me.txt_PersonalPasswordConfirm)
        Me.pnl_Group.Controls.Add(Me.lbl_PersonalPasswordConfirm)
        Me.pnl_Group.Controls.Add(Me.txt_PersonalPassword)
        Me.pnl_Group.Controls.Add(Me.dtp_ExpireFrom)
        Me.pnl_Group.Controls.Add(Me.cbo_Group01)
        Me.pnl_Group.Location = New System.Drawing.Point(15, 236)
        Me.pnl_Group.Name = "pnl_Group"
        Me.pnl_Group.Size = New System.Drawing.Size(533, 105)
        Me.pnl_Group.TabIndex = 2
        '
        'cbo_Group03
        '
        Me.cbo_Group03.DropDownHeight = 300
        Me.cbo_Group03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group03.FormattingEnabled = True
        Me.cbo_Group03.IntegralHeight = False
        Me.cbo_Group03.Location = New System.Drawing.Point(130, 81)
        Me.cbo_Group03.Name = "cbo_Group03"
        Me.cbo_Group03.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Group03.TabIndex = 17
        '
        'dtp_ExpireTo
        '
        Me.dtp_ExpireTo.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_ExpireTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_ExpireTo.Location = New System.Drawing.Point(376, 0)
        Me.dtp_ExpireTo.Name = "dtp_ExpireTo"
        Me.dtp_ExpireTo.ShowUpDown = True
        Me.dtp_ExpireTo.Size = New System.Drawing.Size(123, 21)
        Me.dtp_ExpireTo.TabIndex = 12
        '
        'lbl_Group04
        '
        Me.lbl_Group04.Location = New System.Drawing.Point(253, 86)
        Me.lbl_Group04.Name = "lbl_Group04"
        Me.lbl_Group04.Size = New System.Drawing.Size(120, 12)
        Me.lbl_Group04.TabIndex = 2
        Me.lbl_Group04.Text = "Group04"
        Me.lbl_Group04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Group02
        '
        Me.lbl_Group02.Location = New System.Drawing.Point(253, 60)
        Me.lbl_Group02.Name = "lbl_Group02"
        Me.lbl_Group02.Size = New System.Drawing.Size(120, 12)
        Me.lbl_Group02.TabIndex = 2
        Me.lbl_Group02.Text = "Group02"
        Me.lbl_Group02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ExpireFrom
        '
        Me.lbl_ExpireFrom.Location = New System.Drawing.Point(2, 5)
        Me.lbl_ExpireFrom.Name = "lbl_ExpireFrom"
        Me.lbl_ExpireFrom.Size = New System.Drawing.Size(125, 12)
        Me.lbl_ExpireFrom.TabIndex = 2
        Me.lbl_ExpireFrom.Text = "ExpireFrom"
        Me.lbl_ExpireFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ExpireTo
        '
        Me.lbl_ExpireTo.Location = New System.Drawing.Point(253, 5)
        Me.lbl_ExpireTo.Name = "lbl_ExpireTo"
        Me.lbl_ExpireTo.Size = New System.Drawing.Size(120, 12)
        Me.lbl_ExpireTo.TabIndex = 2
        Me.lbl_ExpireTo.Text = "ExpireTo"
        Me.lbl_ExpireTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Group01
        '
        Me.lbl_Group01.Location = New System.Drawing.Point(2, 60)
        Me.lbl_Group01.Name = "lbl_Group01"
        Me.lbl_Group01.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Group01.TabIndex = 2
        Me.lbl_Group01.Text = "Group01"
        Me.lbl_Group01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Group02
        '
        Me.cbo_Group02.DropDownHeight = 300
        Me.cbo_Group02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group02.FormattingEnabled = True
        Me.cbo_Group02.IntegralHeight = False
        Me.cbo_Group02.Location = New System.Drawing.Point(375, 55)
        Me.cbo_Group02.Name = "cbo_Group02"
        Me.cbo_Group02.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Group02.TabIndex = 16
        '
        'lbl_Group03
        '
        Me.lbl_Group03.Location = New System.Drawing.Point(2, 86)
        Me.lbl_Group03.Name = "lbl_Group03"
        Me.lbl_Group03.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Group03.TabIndex = 2
        Me.lbl_Group03.Text = "Group03"
        Me.lbl_Group03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Group04
        '
        Me.cbo_Group04.DropDownHeight = 300
        Me.cbo_Group04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group04.FormattingEnabled = True
        Me.cbo_Group04.IntegralHeight = False
        Me.cbo_Group04.Location = New System.Drawing.Point(375, 81)
        Me.cbo_Group04.Name = "cbo_Group04"
        Me.cbo_Group04.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Group04.TabIndex = 18
        '
        'lbl_PersonalPassword
        '
        Me.lbl_PersonalPassword.Location = New System.Drawing.Point(2, 32)
        Me.lbl_PersonalPassword.Name = "lbl_PersonalPassword"
        Me.lbl_PersonalPassword.Size = New System.Drawing.Size(125, 12)
        Me.lbl_PersonalPassword.TabIndex = 2
        Me.lbl_PersonalPassword.Text = "Personal Password"
        Me.lbl_PersonalPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PersonalPasswordConfirm
        '
        Me.txt_PersonalPasswordConfirm.Location = New System.Drawing.Point(375, 27)
        Me.txt_PersonalPasswordConfirm.MaxLength = 8
        Me.txt_PersonalPasswordConfirm.Name = "txt_PersonalPasswordConfirm"
        Me.txt_PersonalPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_PersonalPasswordConfirm.Size = New System.Drawing.Size(123, 21)
        Me.txt_PersonalPasswordConfirm.TabIndex = 14
        '
        'lbl_PersonalPasswordConfirm
        '
        Me.lbl_PersonalPasswordConfirm.Location = New System.Drawing.Point(253, 32)
        Me.lbl_PersonalPasswordConfirm.Name = "lbl_PersonalPasswordConfirm"
        Me.lbl_PersonalPasswordConfirm.Size = New System.Drawing.Size(120, 12)
        Me.lbl_PersonalPasswordConfirm.TabIndex = 2
        Me.lbl_PersonalPasswordConfirm.Text = "Password Confirm"
        Me.lbl_PersonalPasswordConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PersonalPassword
        '
        Me.txt_PersonalPassword.Location = New System.Drawing.Point(130, 29)
        Me.txt_PersonalPassword.MaxLength = 8
        Me.txt_PersonalPassword.Name = "txt_PersonalPassword"
        Me.txt_PersonalPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_PersonalPassword.Size = New System.Drawing.Size(123, 21)
        Me.txt_PersonalPassword.TabIndex = 13
        '
        'dtp_ExpireFrom
        '
        Me.dtp_ExpireFrom.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_ExpireFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_ExpireFrom.Location = New System.Drawing.Point(130, 0)
        Me.dtp_ExpireFrom.Name = "dtp_ExpireFrom"
        Me.dtp_ExpireFrom.ShowUpDown = True
        Me.dtp_ExpireFrom.Size = New System.Drawing.Size(123, 21)
        Me.dtp_ExpireFrom.TabIndex = 11
        '
        'cbo_Group01
        '
        Me.cbo_Group01.DropDownHeight = 300
        Me.cbo_Group01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Group01.FormattingEnabled = True
        Me.cbo_Group01.IntegralHeight = False
        Me.cbo_Group01.Location = New System.Drawing.Point(130, 55)
        Me.cbo_Group01.Name = "cbo_Group01"
        Me.cbo_Group01.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Group01.TabIndex = 15
        '
        'btn_SelectPicture
        '
        Me.btn_SelectPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_SelectPicture.Image = My.Resources.Resources.Disk
        Me.btn_SelectPicture.Location = New System.Drawing.Point(419, 178)
        Me.btn_SelectPicture.Name = "btn_SelectPicture"
        Me.btn_SelectPicture.Size = New System.Drawing.Size(23, 23)
        Me.btn_SelectPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_SelectPicture.TabIndex = 20
        Me.btn_SelectPicture.TabStop = False
        '
        'btn_RemovePicture
        '
        Me.btn_RemovePicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_RemovePicture.Image = My.Resources.Resources.del
        Me.btn_RemovePicture.Location = New System.Drawing.Point(490, 178)
        Me.btn_RemovePicture.Name = "btn_RemovePicture"
        Me.btn_RemovePicture.Size = New System.Drawing.Size(23, 23)
        Me.btn_RemovePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_RemovePicture.TabIndex = 20
        Me.btn_RemovePicture.TabStop = False
        '
        'btn_FromCamera
        '
        Me.btn_FromCamera.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_FromCamera.Image = My.Resources.Resources.Camera
        Me.btn_FromCamera.Location = New System.Drawing.Point(390, 178)
        Me.btn_FromCamera.Name = "btn_FromCamera"
        Me.btn_FromCamera.Size = New System.Drawing.Size(23, 23)
        Me.btn_FromCamera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_FromCamera.TabIndex = 19
        Me.btn_FromCamera.TabStop = False
        '
        'lbl_NoPhoto
        '
        Me.lbl_NoPhoto.ContextMenuStrip = Me.mnu_Photo
        Me.lbl_NoPhoto.Location = New System.Drawing.Point(390, 73)
        Me.lbl_NoPhoto.Name = "lbl_NoPhoto"
        Me.lbl_NoPhoto.Size = New System.Drawing.Size(122, 43)
        Me.lbl_NoPhoto.TabIndex = 2
        Me.lbl_NoPhoto.Text = "No Photo"
        Me.lbl_NoPhoto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnu_Photo
        '
        Me.mnu_Photo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ViewItem, Me.btn_SaveAsItem})
        Me.mnu_Photo.Name = "mnu_Photo"
        Me.mnu_Photo.Size = New System.Drawing.Size(121, 48)
        '
        'btn_ViewItem
        '
        Me.btn_ViewItem.Name = "btn_ViewItem"
        Me.btn_ViewItem.Size = New System.Drawing.Size(120, 22)
        Me.btn_ViewItem.Text = "View"
        '
        'btn_SaveAsItem
        '
        Me.btn_SaveAsItem.Name = "btn_SaveAsItem"
        Me.btn_SaveAsItem.Size = New System.Drawing.Size(120, 22)
        Me.btn_SaveAsItem.Text = "Save as"
        '
        'pic_Image
        '
        Me.pic_Image.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Image.ContextMenuStrip = Me.mnu_Photo
        Me.pic_Image.Location = New System.Drawing.Point(389, 15)
        Me.pic_Image.Name = "pic_Image"
        Me.pic_Image.Size = New System.Drawing.Size(124, 162)
        Me.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_Image.TabIndex = 7
        Me.pic_Image.TabStop = False
        '
        'Tab_Basic
        '
        Me.Tab_Basic.Controls.Add(Me.txt_GraduatedDate)
        Me.Tab_Basic.Controls.Add(Me.txt_DismissionDate)
        Me.Tab_Basic.Controls.Add(Me.txt_EntryDate)
        Me.Tab_Basic.Controls.Add(Me.txt_BirthDay)
        Me.Tab_Basic.Controls.Add(Me.cbo_MaritalStatus)
        Me.Tab_Basic.Controls.Add(Me.lbl_marrigeStatus)
        Me.Tab_Basic.Controls.Add(Me.lbl_SkillLevel)
        Me.Tab_Basic.Controls.Add(Me.txt_WorkUnit)
        Me.Tab_Basic.Controls.Add(Me.lbl_WorkUnit)
        Me.Tab_Basic.Controls.Add(Me.lbl_WorkTitle)
        Me.Tab_Basic.Controls.Add(Me.lbl_Position)
        Me.Tab_Basic.Controls.Add(Me.cbo_Position)
        Me.Tab_Basic.Controls.Add(Me.cbo_SkillLevel)
        Me.Tab_Basic.Controls.Add(Me.cbo_Title)
        Me.Tab_Basic.Controls.Add(Me.cbo_WorkStatus)
        Me.Tab_Basic.Controls.Add(Me.lbl_WorkStatus)
        Me.Tab_Basic.Controls.Add(Me.cbo_CredentialName)
        Me.Tab_Basic.Controls.Add(Me.lbl_EntryDate)
        Me.Tab_Basic.Controls.Add(Me.cbo_Education)
        Me.Tab_Basic.Controls.Add(Me.lbl_DismissionDate)
        Me.Tab_Basic.Controls.Add(Me.lbl_credentialName)
        Me.Tab_Basic.Controls.Add(Me.lbl_education)
        Me.Tab_Basic.Controls.Add(Me.lbl_credentialNo)
        Me.Tab_Basic.Controls.Add(Me.txt_NickName)
        Me.Tab_Basic.Controls.Add(Me.txt_FirstName)
        Me.Tab_Basic.Controls.Add(Me.txt_LastName)
        Me.Tab_Basic.Controls.Add(Me.txt_GraduatedSchool)
        Me.Tab_Basic.Controls.Add(Me.txt_CredentialNo)
        Me.Tab_Basic.Controls.Add(Me.txt_EnglishName)
        Me.Tab_Basic.Controls.Add(Me.txt_Major)
        Me.Tab_Basic.Controls.Add(Me.lbl_GraduationDate)
        Me.Tab_Basic.Controls.Add(Me.lbl_NickName)
        Me.Tab_Basic.Controls.Add(Me.cbo_Sex)
        Me.Tab_Basic.Controls.Add(Me.lbl_FirstName)
        Me.Tab_Basic.Controls.Add(Me.lbl_Major)
        Me.Tab_Basic.Controls.Add(Me.lbl_LastName)
        Me.Tab_Basic.Controls.Add(Me.lbl_BirthDay)
        Me.Tab_Basic.Controls.Add(Me.lbl_GraduatedSchool)
        Me.Tab_Basic.Controls.Add(Me.lbl_sex)
        Me.Tab_Basic.Controls.Add(Me.lbl_EnglishName)
        Me.Tab_Basic.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Basic.Name = "Tab_Basic"
        Me.Tab_Basic.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Basic.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Basic.TabIndex = 2
        Me.Tab_Basic.Text = "BasicInfo"
        Me.Tab_Basic.UseVisualStyleBackColor = True
        '
        'cbo_MaritalStatus
        '
        Me.cbo_MaritalStatus.DropDownHeight = 300
        Me.cbo_MaritalStatus.FormattingEnabled = True
        Me.cbo_MaritalStatus.IntegralHeight = False
        Me.cbo_MaritalStatus.Location = New System.Drawing.Point(388, 160)
        Me.cbo_MaritalStatus.Name = "cbo_MaritalStatus"
        Me.cbo_MaritalStatus.Size = New System.Drawing.Size(123, 20)
        Me.cbo_MaritalStatus.TabIndex = 11
        '
        'lbl_marrigeStatus
        '
        Me.lbl_marrigeStatus.Location = New System.Drawing.Point(260, 164)
        Me.lbl_marrigeStatus.Name = "lbl_marrigeStatus"
        Me.lbl_marrigeStatus.Size = New System.Drawing.Size(125, 12)
        Me.lbl_marrigeStatus.TabIndex = 29
        Me.lbl_marrigeStatus.Text = "MaritalStatus"
        Me.lbl_marrigeStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SkillLevel
        '
        Me.lbl_SkillLevel.Location = New System.Drawing.Point(260, 136)
        Me.lbl_SkillLevel.Name = "lbl_SkillLevel"
        Me.lbl_SkillLevel.Size = New System.Drawing.Size(125, 12)
        Me.lbl_SkillLevel.TabIndex = 0
        Me.lbl_SkillLevel.Text = "SkillLevel"
        Me.lbl_SkillLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WorkUnit
        '
        Me.txt_WorkUnit.Location = New System.Drawing.Point(134, 106)
        Me.txt_WorkUnit.Name = "txt_WorkUnit"
        Me.txt_WorkUnit.Size = New System.Drawing.Size(123, 21)
        Me.txt_WorkUnit.TabIndex = 6
        '
        'lbl_WorkUnit
        '
        Me.lbl_WorkUnit.Location = New System.Drawing.Point(6, 109)
        Me.lbl_WorkUnit.Name = "lbl_WorkUnit"
        Me.lbl_WorkUnit.Size = New System.Drawing.Size(125, 12)
        Me.lbl_WorkUnit.TabIndex = 0
        Me.lbl_WorkUnit.Text = "WorkUnit"
        Me.lbl_WorkUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_WorkTitle
        '
        Me.lbl_WorkTitle.Location = New System.Drawing.Point(6, 136)
        Me.lbl_WorkTitle.Name = "lbl_WorkTitle"
        Me.lbl_WorkTitle.Size = New System.Drawing.Size(125, 12)
        Me.lbl_WorkTitle.TabIndex = 0
        Me.lbl_WorkTitle.Text = "WorkTitle"
        Me.lbl_WorkTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Position
        '
        Me.lbl_Position.Location = New System.Drawing.Point(260, 109)
        Me.lbl_Position.Name = "lbl_Position"
        Me.lbl_Position.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Position.TabIndex = 0
        Me.lbl_Position.Text = "Position"
        Me.lbl_Position.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Position
        '
        Me.cbo_Position.DropDownHeight = 300
        Me.cbo_Position.FormattingEnabled = True
        Me.cbo_Position.IntegralHeight = False
        Me.cbo_Position.Location = New System.Drawing.Point(388, 106)
        Me.cbo_Position.Name = "cbo_Position"
        Me.cbo_Position.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Position.TabIndex = 7
        '
        'cbo_SkillLevel
        '
        Me.cbo_SkillLevel.DropDownHeight = 300
        Me.cbo_SkillLevel.FormattingEnabled = True
        Me.cbo_SkillLevel.IntegralHeight = False
        Me.cbo_SkillLevel.Location = New System.Drawing.Point(388, 133)
        Me.cbo_SkillLevel.Name = "cbo_SkillLevel"
        Me.cbo_SkillLevel.Size = New System.Drawing.Size(123, 20)
        Me.cbo_SkillLevel.TabIndex = 9
        '
        'cbo_Title
        '
        Me.cbo_Title.DropDownHeight = 300
        Me.cbo_Title.FormattingEnabled = True
        Me.cbo_Title.IntegralHeight = False
        Me.cbo_Title.Location = New System.Drawing.Point(134, 133)
        Me.cbo_Title.Name = "cbo_Title"
        Me.cbo_Title.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Title.TabIndex = 8
        '
        'cbo_WorkStatus
        '
        Me.cbo_WorkStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WorkStatus.FormattingEnabled = True
        Me.cbo_WorkStatus.Location = New System.Drawing.Point(134, 26)
        Me.cbo_WorkStatus.Name = "cbo_WorkStatus"
        Me.cbo_WorkStatus.Size = New System.Drawing.Size(123, 20)
        Me.cbo_WorkStatus.TabIndex = 0
        '
        'lbl_WorkStatus
        '
        Me.lbl_WorkStatus.Location = New System.Drawing.Point(6, 30)
        Me.lbl_WorkStatus.Name = "lbl_WorkStatus"
        Me.lbl_WorkStatus.Size = New System.Drawing.Size(125, 12)
        Me.lbl_WorkStatus.TabIndex = 0
        Me.lbl_WorkStatus.Text = "WorkStatus"
        Me.lbl_WorkStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_CredentialName
        '
        Me.cbo_CredentialName.DropDownHeight = 300
        Me.cbo_CredentialName.FormattingEnabled = True
        Me.cbo_CredentialName.IntegralHeight = False
        Me.cbo_CredentialName.Location = New System.Drawing.Point(134, 214)
        Me.cbo_CredentialName.Name = "cbo_CredentialName"
        Me.cbo_CredentialName.Size = New System.Drawing.Size(123, 20)
        Me.cbo_CredentialName.TabIndex = 14
        '
        'lbl_EntryDate
        '
        Me.lbl_EntryDate.Location = New System.Drawing.Point(6, 191)
        Me.lbl_EntryDate.Name = "lbl_EntryDate"
        Me.lbl_EntryDate.Size = New System.Drawing.Size(125, 12)
        Me.lbl_EntryDate.TabIndex = 21
        Me.lbl_EntryDate.Text = "EntryDate"
        Me.lbl_EntryDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Education
        '
        Me.cbo_Education.DropDownHeight = 300
        Me.cbo_Education.FormattingEnabled = True
        Me.cbo_Education.IntegralHeight = False
        Me.cbo_Education.Location = New System.Drawing.Point(134, 240)
        Me.cbo_Education.Name = "cbo_Education"
        Me.cbo_Education.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Education.TabIndex = 16
        '
        'lbl_DismissionDate
        '
        Me.lbl_DismissionDate.Location = New System.Drawing.Point(260, 189)
        Me.lbl_DismissionDate.Name = "lbl_DismissionDate"
        Me.lbl_DismissionDate.Size = New System.Drawing.Size(125, 12)
        Me.lbl_DismissionDate.TabIndex = 23
        Me.lbl_DismissionDate.Text = "DismissionDate"
        Me.lbl_DismissionDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_credentialName
        '
        Me.lbl_credentialName.Location = New System.Drawing.Point(6, 215)
        Me.lbl_credentialName.Name = "lbl_credentialName"
        Me.lbl_credentialName.Size = New System.Drawing.Size(125, 12)
        Me.lbl_credentialName.TabIndex = 18
        Me.lbl_credentialName.Text = "CredentailName"
        Me.lbl_credentialName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_education
        '
        Me.lbl_education.Location = New System.Drawing.Point(6, 242)
        Me.lbl_education.Name = "lbl_education"
        Me.lbl_education.Size = New System.Drawing.Size(125, 12)
        Me.lbl_education.TabIndex = 34
        Me.lbl_education.Text = "Education"
        Me.lbl_education.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_credentialNo
        '
        Me.lbl_credentialNo.Location = New System.Drawing.Point(260, 216)
        Me.lbl_credentialNo.Name = "lbl_credentialNo"
        Me.lbl_credentialNo.Size = New System.Drawing.Size(125, 12)
        Me.lbl_credentialNo.TabIndex = 17
        Me.lbl_credentialNo.Text = "CredentailNo"
        Me.lbl_credentialNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_NickName
        '
        Me.txt_NickName.Location = New System.Drawing.Point(134, 79)
        Me.txt_NickName.Name = "txt_NickName"
        Me.txt_NickName.Size = New System.Drawing.Size(123, 21)
        Me.txt_NickName.TabIndex = 4
        '
        'txt_FirstName
        '
        Me.txt_FirstName.Location = New System.Drawing.Point(388, 52)
        Me.txt_FirstName.Name = "txt_FirstName"
        Me.txt_FirstName.Size = New System.Drawing.Size(123, 21)
        Me.txt_FirstName.TabIndex = 3
        '
        'txt_LastName
        '
        Me.txt_LastName.Location = New System.Drawing.Point(134, 52)
        Me.txt_LastName.Name = "txt_LastName"
        Me.txt_LastName.Size = New System.Drawing.Size(123, 21)
        Me.txt_LastName.TabIndex = 2
        '
        'txt_GraduatedSchool
        '
        Me.txt_GraduatedSchool.Location = New System.Drawing.Point(134, 266)
        Me.txt_GraduatedSchool.Name = "txt_GraduatedSchool"
        Me.txt_GraduatedSchool.Size = New System.Drawing.Size(123, 21)
        Me.txt_GraduatedSchool.TabIndex = 18
        '
        'txt_CredentialNo
        '
        Me.txt_CredentialNo.Location = New System.Drawing.Point(388, 212)
        Me.txt_CredentialNo.Name = "txt_CredentialNo"
        Me.txt_CredentialNo.Size = New System.Drawing.Size(123, 21)
        Me.txt_CredentialNo.TabIndex = 15
        '
        'txt_EnglishName
        '
        Me.txt_EnglishName.Location = New System.Drawing.Point(388, 79)
        Me.txt_EnglishName.Name = "txt_EnglishName"
        Me.txt_EnglishName.Size = New System.Drawing.Size(123, 21)
        Me.txt_EnglishName.TabIndex = 5
        '
        'txt_Major
        '
        Me.txt_Major.Location = New System.Drawing.Point(388, 239)
        Me.txt_Major.Name = "txt_Major"
        Me.txt_Major.Size = New System.Drawing.Size(123, 21)
        Me.txt_Major.TabIndex = 17
        '
        'lbl_GraduationDate
        '
        Me.lbl_GraduationDate.Location = New System.Drawing.Point(260, 270)
        Me.lbl_GraduationDate.Name = "lbl_GraduationDate"
        Me.lbl_GraduationDate.Size = New System.Drawing.Size(125, 12)
        Me.lbl_GraduationDate.TabIndex = 31
        Me.lbl_GraduationDate.Text = "GraduationDate"
        Me.lbl_GraduationDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_NickName
        '
        Me.lbl_NickName.Location = New System.Drawing.Point(6, 82)
        Me.lbl_NickName.Name = "lbl_NickName"
        Me.lbl_NickName.Size = New System.Drawing.Size(125, 12)
        Me.lbl_NickName.TabIndex = 32
        Me.lbl_NickName.Text = "NickName"
        Me.lbl_NickName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Sex
        '
        Me.cbo_Sex.FormattingEnabled = True
        Me.cbo_Sex.Location = New System.Drawing.Point(388, 26)
        Me.cbo_Sex.Name = "cbo_Sex"
        Me.cbo_Sex.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Sex.TabIndex = 1
        '
        'lbl_FirstName
        '
        Me.lbl_FirstName.Location = New System.Drawing.Point(260, 55)
        Me.lbl_FirstName.Name = "lbl_FirstName"
        Me.lbl_FirstName.Size = New System.Drawing.Size(125, 12)
        Me.lbl_FirstName.TabIndex = 32
        Me.lbl_FirstName.Text = "FirstName"
        Me.lbl_FirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Major
        '
        Me.lbl_Major.Location = New System.Drawing.Point(260, 242)
        Me.lbl_Major.Name = "lbl_Major"
        Me.lbl_Major.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Major.TabIndex = 31
        Me.lbl_Major.Text = "Major"
        Me.lbl_Major.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LastName
        '
        Me.lbl_LastName.Location = New System.Drawing.Point(6, 56)
        Me.lbl_LastName.Name = "lbl_LastName"
        Me.lbl_LastName.Size = New System.Drawing.Size(125, 12)
        Me.lbl_LastName.TabIndex = 32
        Me.lbl_LastName.Text = "LastName"
        Me.lbl_LastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_BirthDay
        '
        Me.lbl_BirthDay.Location = New System.Drawing.Point(6, 163)
        Me.lbl_BirthDay.Name = "lbl_BirthDay"
        Me.lbl_BirthDay.Size = New System.Drawing.Size(125, 12)
        Me.lbl_BirthDay.TabIndex = 7
        Me.lbl_BirthDay.Text = "BirthDay"
        Me.lbl_BirthDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_GraduatedSchool
        '
        Me.lbl_GraduatedSchool.Location = New System.Drawing.Point(6, 268)
        Me.lbl_GraduatedSchool.Name = "lbl_GraduatedSchool"
        Me.lbl_GraduatedSchool.Size = New System.Drawing.Size(125, 12)
        Me.lbl_GraduatedSchool.TabIndex = 32
        Me.lbl_GraduatedSchool.Text = "GraduationSchool"
        Me.lbl_GraduatedSchool.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_sex
        '
        Me.lbl_sex.Location = New System.Drawing.Point(260, 30)
        Me.lbl_sex.Name = "lbl_sex"
        Me.lbl_sex.Size = New System.Drawing.Size(125, 12)
        Me.lbl_sex.TabIndex = 9
        Me.lbl_sex.Text = "Sex"
        Me.lbl_sex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EnglishName
        '
        Me.lbl_EnglishName.Location = New System.Drawing.Point(260, 82)
        Me.lbl_EnglishName.Name = "lbl_EnglishName"
        Me.lbl_EnglishName.Size = New System.Drawing.Size(125, 12)
        Me.lbl_EnglishName.TabIndex = 10
        Me.lbl_EnglishName.Text = "EnglishName"
        Me.lbl_EnglishName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_ContactDetail
        '
        Me.Tab_ContactDetail.Controls.Add(Me.txt_PersonalEmail)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_WorkPhone)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_PersonalEmail)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_WorkEmail)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_PersonalPhone)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_OtherContacts)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_FamilyAddress)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_workPhone)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_WorkEmail)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_OtherContacts)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_FamilyAddress)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_Postcode)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_PersonalPhone)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_FamilyPhone)
        Me.Tab_ContactDetail.Controls.Add(Me.txt_Postcode)
        Me.Tab_ContactDetail.Controls.Add(Me.lbl_FamilyPhone)
        Me.Tab_ContactDetail.Location = New System.Drawing.Point(4, 22)
        Me.Tab_ContactDetail.Name = "Tab_ContactDetail"
        Me.Tab_ContactDetail.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_ContactDetail.Size = New System.Drawing.Size(561, 346)
        Me.Tab_ContactDetail.TabIndex = 3
        Me.Tab_ContactDetail.Text = "Contacts"
        Me.Tab_ContactDetail.UseVisualStyleBackColor = True
        '
        'txt_PersonalEmail
        '
        Me.txt_PersonalEmail.Location = New System.Drawing.Point(141, 130)
        Me.txt_PersonalEmail.Name = "txt_PersonalEmail"
        Me.txt_PersonalEmail.Size = New System.Drawing.Size(371, 21)
        Me.txt_PersonalEmail.TabIndex = 4
        '
        'txt_WorkPhone
        '
        Me.txt_WorkPhone.Location = New System.Drawing.Point(141, 21)
        Me.txt_WorkPhone.Name = "txt_WorkPhone"
        Me.txt_WorkPhone.Size = New System.Drawing.Size(371, 21)
        Me.txt_WorkPhone.TabIndex = 0
        '
        'lbl_PersonalEmail
        '
        Me.lbl_PersonalEmail.Location = New System.Drawing.Point(13, 134)
        Me.lbl_PersonalEmail.Name = "lbl_PersonalEmail"
        Me.lbl_PersonalEmail.Size = New System.Drawing.Size(125, 12)
        Me.lbl_PersonalEmail.TabIndex = 0
        Me.lbl_PersonalEmail.Text = "PersonalEmail"
        Me.lbl_PersonalEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_WorkEmail
        '
        Me.lbl_WorkEmail.Location = New System.Drawing.Point(13, 107)
        Me.lbl_WorkEmail.Name = "lbl_WorkEmail"
        Me.lbl_WorkEmail.Size = New System.Drawing.Size(125, 12)
        Me.lbl_WorkEmail.TabIndex = 0
        Me.lbl_WorkEmail.Text = "WorkEmail"
        Me.lbl_WorkEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PersonalPhone
        '
        Me.txt_PersonalPhone.Location = New System.Drawing.Point(141, 49)
        Me.txt_PersonalPhone.Name = "txt_PersonalPhone"
        Me.txt_PersonalPhone.Size = New System.Drawing.Size(371, 21)
        Me.txt_PersonalPhone.TabIndex = 1
        '
        'lbl_OtherContacts
        '
        Me.lbl_OtherContacts.Location = New System.Drawing.Point(13, 247)
        Me.lbl_OtherContacts.Name = "lbl_OtherContacts"
        Me.lbl_OtherContacts.Size = New System.Drawing.Size(125, 12)
        Me.lbl_OtherContacts.TabIndex = 0
        Me.lbl_OtherContacts.Text = "OtherContacts"
        Me.lbl_OtherContacts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_FamilyAddress
        '
        Me.lbl_FamilyAddress.Location = New System.Drawing.Point(13, 190)
        Me.lbl_FamilyAddress.Name = "lbl_FamilyAddress"
        Me.lbl_FamilyAddress.Size = New System.Drawing.Size(125, 12)
        Me.lbl_FamilyAddress.TabIndex = 0
        Me.lbl_FamilyAddress.Text = "FamilyAddress"
        Me.lbl_FamilyAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_workPhone
        '
        Me.lbl_workPhone.Location = New System.Drawing.Point(13, 26)
        Me.lbl_workPhone.Name = "lbl_workPhone"
        Me.lbl_workPhone.Size = New System.Drawing.Size(125, 12)
        Me.lbl_workPhone.TabIndex = 0
        Me.lbl_workPhone.Text = "WorkPhone"
        Me.lbl_workPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_WorkEmail
        '
        Me.txt_WorkEmail.Location = New System.Drawing.Point(141, 103)
        Me.txt_WorkEmail.Name = "txt_WorkEmail"
        Me.txt_WorkEmail.Size = New System.Drawing.Size(371, 21)
        Me.txt_WorkEmail.TabIndex = 3
        '
        'txt_OtherContacts
        '
        Me.txt_OtherContacts.Location = New System.Drawing.Point(141, 213)
        Me.txt_OtherContacts.Multiline = True
        Me.txt_OtherContacts.Name = "txt_OtherContacts"
        Me.txt_OtherContacts.Size = New System.Drawing.Size(371, 84)
        Me.txt_OtherContacts.TabIndex = 7
        '
        'txt_FamilyAddress
        '
        Me.txt_FamilyAddress.Location = New System.Drawing.Point(141, 184)
        Me.txt_FamilyAddress.Multiline = True
        Me.txt_FamilyAddress.Name = "txt_FamilyAddress"
        Me.txt_FamilyAddress.Size = New System.Drawing.Size(371, 23)
        Me.txt_FamilyAddress.TabIndex = 6
        '
        'lbl_Postcode
        '
        Me.lbl_Postcode.Location = New System.Drawing.Point(13, 162)
        Me.lbl_Postcode.Name = "lbl_Postcode"
        Me.lbl_Postcode.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Postcode.TabIndex = 0
        Me.lbl_Postcode.Text = "Postcode"
        Me.lbl_Postcode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_PersonalPhone
        '
        Me.lbl_PersonalPhone.Location = New System.Drawing.Point(13, 53)
        Me.lbl_PersonalPhone.Name = "lbl_PersonalPhone"
        Me.lbl_PersonalPhone.Size = New System.Drawing.Size(125, 12)
        Me.lbl_PersonalPhone.TabIndex = 0
        Me.lbl_PersonalPhone.Text = "PersonalPhone"
        Me.lbl_PersonalPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_FamilyPhone
        '
        Me.txt_FamilyPhone.Location = New System.Drawing.Point(141, 76)
        Me.txt_FamilyPhone.Name = "txt_FamilyPhone"
        Me.txt_FamilyPhone.Size = New System.Drawing.Size(371, 21)
        Me.txt_FamilyPhone.TabIndex = 2
        '
        'txt_Postcode
        '
        Me.txt_Postcode.Location = New System.Drawing.Point(141, 157)
        Me.txt_Postcode.Name = "txt_Postcode"
        Me.txt_Postcode.Size = New System.Drawing.Size(121, 21)
        Me.txt_Postcode.TabIndex = 5
        '
        'lbl_FamilyPhone
        '
        Me.lbl_FamilyPhone.Location = New System.Drawing.Point(13, 79)
        Me.lbl_FamilyPhone.Name = "lbl_FamilyPhone"
        Me.lbl_FamilyPhone.Size = New System.Drawing.Size(125, 12)
        Me.lbl_FamilyPhone.TabIndex = 0
        Me.lbl_FamilyPhone.Text = "FamilyPhone"
        Me.lbl_FamilyPhone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_Other
        '
        Me.Tab_Other.Controls.Add(Me.cbo_NativePlace)
        Me.Tab_Other.Controls.Add(Me.txt_Hobby)
        Me.Tab_Other.Controls.Add(Me.lbl_Hobby)
        Me.Tab_Other.Controls.Add(Me.txt_SocialSecurityNo)
        Me.Tab_Other.Controls.Add(Me.lbl_SocialSecurityNo)
        Me.Tab_Other.Controls.Add(Me.cbo_PoliticalStatus)
        Me.Tab_Other.Controls.Add(Me.lbl_NativePlace)
        Me.Tab_Other.Controls.Add(Me.cbo_Nation)
        Me.Tab_Other.Controls.Add(Me.lbl_nation)
        Me.Tab_Other.Controls.Add(Me.txt_Note)
        Me.Tab_Other.Controls.Add(Me.cbo_Religion)
        Me.Tab_Other.Controls.Add(Me.lbl_political_Status)
        Me.Tab_Other.Controls.Add(Me.lbl_religion)
        Me.Tab_Other.Controls.Add(Me.lbl_Note)
        Me.Tab_Other.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Other.Name = "Tab_Other"
        Me.Tab_Other.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Other.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Other.TabIndex = 1
        Me.Tab_Other.Text = "Other"
        Me.Tab_Other.UseVisualStyleBackColor = True
        '
        'cbo_NativePlace
        '
        Me.cbo_NativePlace.DropDownHeight = 300
        Me.cbo_NativePlace.FormattingEnabled = True
        Me.cbo_NativePlace.IntegralHeight = False
        Me.cbo_NativePlace.Location = New System.Drawing.Point(135, 73)
        Me.cbo_NativePlace.Name = "cbo_NativePlace"
        Me.cbo_NativePlace.Size = New System.Drawing.Size(121, 20)
        Me.cbo_NativePlace.TabIndex = 28
        '
        'txt_Hobby
        '
        Me.txt_Hobby.Location = New System.Drawing.Point(135, 100)
        Me.txt_Hobby.Name = "txt_Hobby"
        Me.txt_Hobby.Size = New System.Drawing.Size(373, 21)
        Me.txt_Hobby.TabIndex = 5
        '
        'lbl_Hobby
        '
        Me.lbl_Hobby.Location = New System.Drawing.Point(7, 104)
        Me.lbl_Hobby.Name = "lbl_Hobby"
        Me.lbl_Hobby.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Hobby.TabIndex = 27
        Me.lbl_Hobby.Text = "Hobby"
        Me.lbl_Hobby.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SocialSecurityNo
        '
        Me.txt_SocialSecurityNo.Location = New System.Drawing.Point(135, 20)
        Me.txt_SocialSecurityNo.Name = "txt_SocialSecurityNo"
        Me.txt_SocialSecurityNo.Size = New System.Drawing.Size(121, 21)
        Me.txt_SocialSecurityNo.TabIndex = 0
        '
        'lbl_SocialSecurityNo
        '
        Me.lbl_SocialSecurityNo.Location = New System.Drawing.Point(7, 24)
        Me.lbl_SocialSecurityNo.Name = "lbl_SocialSecurityNo"
        Me.lbl_SocialSecurityNo.Size = New System.Drawing.Size(125, 12)
        Me.lbl_SocialSecurityNo.TabIndex = 27
        Me.lbl_SocialSecurityNo.Text = "SocialSecurityNo"
        Me.lbl_SocialSecurityNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_PoliticalStatus
        '
        Me.cbo_PoliticalStatus.DropDownHeight = 300
        Me.cbo_PoliticalStatus.FormattingEnabled = True
        Me.cbo_PoliticalStatus.IntegralHeight = False
        Me.cbo_PoliticalStatus.Location = New System.Drawing.Point(385, 21)
        Me.cbo_PoliticalStatus.Name = "cbo_PoliticalStatus"
        Me.cbo_PoliticalStatus.Size = New System.Drawing.Size(123, 20)
        Me.cbo_PoliticalStatus.TabIndex = 1
        '
        'lbl_NativePlace
        '
        Me.lbl_NativePlace.Location = New System.Drawing.Point(7, 76)
        Me.lbl_NativePlace.Name = "lbl_NativePlace"
        Me.lbl_NativePlace.Size = New System.Drawing.Size(125, 12)
        Me.lbl_NativePlace.TabIndex = 6
        Me.lbl_NativePlace.Text = "NativePlace"
        Me.lbl_NativePlace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Nation
        '
        Me.cbo_Nation.DropDownHeight = 300
        Me.cbo_Nation.FormattingEnabled = True
        Me.cbo_Nation.IntegralHeight = False
        Me.cbo_Nation.Location = New System.Drawing.Point(385, 47)
        Me.cbo_Nation.Name = "cbo_Nation"
        Me.cbo_Nation.Size = New System.Drawing.Size(123, 20)
        Me.cbo_Nation.TabIndex = 3
        '
        'lbl_nation
        '
        Me.lbl_nation.Location = New System.Drawing.Point(261, 51)
        Me.lbl_nation.Name = "lbl_nation"
        Me.lbl_nation.Size = New System.Drawing.Size(120, 12)
        Me.lbl_nation.TabIndex = 8
        Me.lbl_nation.Text = "Nation"
        Me.lbl_nation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(135, 127)
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(373, 192)
        Me.txt_Note.TabIndex = 6
        '
        'cbo_Religion
        '
        Me.cbo_Religion.DropDownHeight = 300
        Me.cbo_Religion.FormattingEnabled = True
        Me.cbo_Religion.IntegralHeight = False
        Me.cbo_Religion.Location = New System.Drawing.Point(135, 47)
        Me.cbo_Religion.Name = "cbo_Religion"
        Me.cbo_Religion.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Religion.TabIndex = 2
        '
        'lbl_political_Status
        '
        Me.lbl_political_Status.Location = New System.Drawing.Point(261, 25)
        Me.lbl_political_Status.Name = "lbl_political_Status"
        Me.lbl_political_Status.Size = New System.Drawing.Size(120, 12)
        Me.lbl_political_Status.TabIndex = 0
        Me.lbl_political_Status.Text = "PoliticalStatus"
        Me.lbl_political_Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_religion
        '
        Me.lbl_religion.Location = New System.Drawing.Point(7, 50)
        Me.lbl_religion.Name = "lbl_religion"
        Me.lbl_religion.Size = New System.Drawing.Size(125, 12)
        Me.lbl_religion.TabIndex = 0
        Me.lbl_religion.Text = "Religion"
        Me.lbl_religion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Note
        '
        Me.lbl_Note.Location = New System.Drawing.Point(7, 213)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(125, 12)
        Me.lbl_Note.TabIndex = 0
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Tab_Finger
        '
        Me.Tab_Finger.Controls.Add(Me.lblFPGuideDes)
        Me.Tab_Finger.Controls.Add(Me.lblFPGuide)
        Me.Tab_Finger.Controls.Add(Me.picFPGuide)
        Me.Tab_Finger.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Finger.Name = "Tab_Finger"
        Me.Tab_Finger.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Finger.TabIndex = 4
        Me.Tab_Finger.Text = "Finger"
        Me.Tab_Finger.UseVisualStyleBackColor = True
        '
        'lblFPGuide
        '
        Me.lblFPGuide.Location = New System.Drawing.Point(393, 4)
        Me.lblFPGuide.Name = "lblFPGuide"
        Me.lblFPGuide.Size = New System.Drawing.Size(163, 46)
        Me.lblFPGuide.TabIndex = 3
        Me.lblFPGuide.Text = "正确的手指按压示意图"
        Me.lblFPGuide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picFPGuide
        '
        Me.picFPGuide.Image = My.Resources.Resources.FPGuide
        Me.picFPGuide.Location = New System.Drawing.Point(396, 50)
        Me.picFPGuide.Name = "picFPGuide"
        Me.picFPGuide.Size = New System.Drawing.Size(160, 95)
        Me.picFPGuide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picFPGuide.TabIndex = 2
        Me.picFPGuide.TabStop = False
        '
        'Tab_Face
        '
        Me.Tab_Face.Controls.Add(Me.lblMsg)
        Me.Tab_Face.Controls.Add(Me.cmbTerminalListFace)
        Me.Tab_Face.Controls.Add(Me.lblTerminalList)
        Me.Tab_Face.Controls.Add(Me.btnDownloadFace)
        Me.Tab_Face.Controls.Add(Me.btnRemoveFace)
        Me.Tab_Face.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Face.Name = "Tab_Face"
        Me.Tab_Face.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Face.TabIndex = 6
        Me.Tab_Face.Text = "Face"
        Me.Tab_Face.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Location = New System.Drawing.Point(274, 173)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(17, 12)
        Me.lblMsg.TabIndex = 8
        Me.lblMsg.Text = "  "
        '
        'cmbTerminalListFace
        '
        Me.cmbTerminalListFace.DropDownHeight = 300
        Me.cmbTerminalListFace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTerminalListFace.FormattingEnabled = True
        Me.cmbTerminalListFace.IntegralHeight = False
        Me.cmbTerminalListFace.Location = New System.Drawing.Point(55, 110)
        Me.cmbTerminalListFace.Name = "cmbTerminalListFace"
        Me.cmbTerminalListFace.Size = New System.Drawing.Size(194, 20)
        Me.cmbTerminalListFace.TabIndex = 7
        '
        'lblTerminalList
        '
        Me.lblTerminalList.AutoSize = True
        Me.lblTerminalList.Location = New System.Drawing.Point(53, 94)
        Me.lblTerminalList.Name = "lblTerminalList"
        Me.lblTerminalList.Size = New System.Drawing.Size(83, 12)
        Me.lblTerminalList.TabIndex = 6
        Me.lblTerminalList.Text = "Terminal List"
        Me.lblTerminalList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDownloadFace
        '
        Me.btnDownloadFace.Location = New System.Drawing.Point(276, 106)
        Me.btnDownloadFace.Name = "btnDownloadFace"
        Me.btnDownloadFace.Size = New System.Drawing.Size(99, 26)
        Me.btnDownloadFace.TabIndex = 4
        Me.btnDownloadFace.Text = "Download"
        Me.btnDownloadFace.UseVisualStyleBackColor = True
        '
        'btnRemoveFace
        '
        Me.btnRemoveFace.Location = New System.Drawing.Point(276, 40)
        Me.btnRemoveFace.Name = "btnRemoveFace"
        Me.btnRemoveFace.Size = New System.Drawing.Size(99, 26)
        Me.btnRemoveFace.TabIndex = 5
        Me.btnRemoveFace.Text = "Remove"
        Me.btnRemoveFace.UseVisualStyleBackColor = True
        '
        'Tab_Vein
        '
        Me.Tab_Vein.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Vein.Name = "Tab_Vein"
        Me.Tab_Vein.Size = New System.Drawing.Size(561, 346)
        Me.Tab_Vein.TabIndex = 5
        Me.Tab_Vein.Text = "Vein"
        Me.Tab_Vein.UseVisualStyleBackColor = True
        '
        'btn_ReadCard
        '
        Me.btn_ReadCard.Location = New System.Drawing.Point(12, 390)
        Me.btn_ReadCard.Name = "btn_ReadCard"
        Me.btn_ReadCard.Size = New System.Drawing.Size(75, 23)
        Me.btn_ReadCard.TabIndex = 49
        Me.btn_ReadCard.Text = "Read Card"
        Me.btn_ReadCard.UseVisualStyleBackColor = True
        '
        'btn_WriteCard
        '
        Me.btn_WriteCard.Location = New System.Drawing.Point(93, 390)
        Me.btn_WriteCard.Name = "btn_WriteCard"
        Me.btn_WriteCard.Size = New System.Drawing.Size(75, 23)
        Me.btn_WriteCard.TabIndex = 49
        Me.btn_WriteCard.Text = "Write Card"
        Me.btn_WriteCard.UseVisualStyleBackColor = True
        '
        'txt_GraduatedDate
        '
        Me.txt_GraduatedDate.Location = New System.Drawing.Point(388, 266)
        Me.txt_GraduatedDate.Name = "txt_GraduatedDate"
        Me.txt_GraduatedDate.Size = New System.Drawing.Size(123, 21)
        Me.txt_GraduatedDate.TabIndex = 19
        '
        'txt_DismissionDate
        '
        Me.txt_DismissionDate.Location = New System.Drawing.Point(388, 185)
        Me.txt_DismissionDate.Name = "txt_DismissionDate"
        Me.txt_DismissionDate.Size = New System.Drawing.Size(123, 21)
        Me.txt_DismissionDate.TabIndex = 13
        '
        'txt_EntryDate
        '
        Me.txt_EntryDate.Location = New System.Drawing.Point(134, 186)
        Me.txt_EntryDate.Name = "txt_EntryDate"
        Me.txt_EntryDate.Size = New System.Drawing.Size(123, 21)
        Me.txt_EntryDate.TabIndex = 12
        '
        'txt_BirthDay
        '
        Me.txt_BirthDay.Location = New System.Drawing.Point(134, 159)
        Me.txt_BirthDay.Name = "txt_BirthDay"
        Me.txt_BirthDay.Size = New System.Drawing.Size(123, 21)
        Me.txt_BirthDay.TabIndex = 10
        '
        'lblFPGuideDes
        '
        Me.lblFPGuideDes.Location = New System.Drawing.Point(394, 158)
        Me.lblFPGuideDes.Name = "lblFPGuideDes"
        Me.lblFPGuideDes.Size = New System.Drawing.Size(163, 114)
        Me.lblFPGuideDes.TabIndex = 4
        Me.lblFPGuideDes.Text = "正确的手指按压示意图"
        '
        'frm_Person_Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(593, 421)
        Me.Controls.Add(Me.btn_WriteCard)
        Me.Controls.Add(Me.btn_ReadCard)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Person_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_Main.ResumeLayout(False)
        Me.pnl_UserID.ResumeLayout(False)
        Me.pnl_UserID.PerformLayout()
        Me.pnl_EmpID.ResumeLayout(False)
        Me.pnl_EmpID.PerformLayout()
        Me.pnl_Group.ResumeLayout(False)
        Me.pnl_Group.PerformLayout()
        CType(Me.btn_SelectPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_RemovePicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_FromCamera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Photo.ResumeLayout(False)
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Basic.ResumeLayout(False)
        Me.Tab_Basic.PerformLayout()
        Me.Tab_ContactDetail.ResumeLayout(False)
        Me.Tab_ContactDetail.PerformLayout()
        Me.Tab_Other.ResumeLayout(False)
        Me.Tab_Other.PerformLayout()
        Me.Tab_Finger.ResumeLayout(False)
        CType(Me.picFPGuide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Face.ResumeLayout(False)
        Me.Tab_Face.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
