<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDetailControl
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_Group04 = New System.Windows.Forms.Label
        Me.lbl_Group02 = New System.Windows.Forms.Label
        Me.cbo_Group04 = New System.Windows.Forms.ComboBox
        Me.txt_UserID = New System.Windows.Forms.TextBox
        Me.lbl_ExpireTo = New System.Windows.Forms.Label
        Me.lbl_Group03 = New System.Windows.Forms.Label
        Me.cbo_Group03 = New System.Windows.Forms.ComboBox
        Me.dtp_ExpireTo = New System.Windows.Forms.DateTimePicker
        Me.lbl_PersonalPassword = New System.Windows.Forms.Label
        Me.txt_PersonalPassword = New System.Windows.Forms.TextBox
        Me.cbo_Group01 = New System.Windows.Forms.ComboBox
        Me.lbl_Group01 = New System.Windows.Forms.Label
        Me.txt_CardNo = New System.Windows.Forms.TextBox
        Me.lbl_CardNo = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.lbl_Name = New System.Windows.Forms.Label
        Me.dtp_ExpireFrom = New System.Windows.Forms.DateTimePicker
        Me.cbo_BypassTimeZoneLevel = New System.Windows.Forms.ComboBox
        Me.lbl_BypassTimeZoneLevel = New System.Windows.Forms.Label
        Me.cbo_UserType = New System.Windows.Forms.ComboBox
        Me.lbl_UserType = New System.Windows.Forms.Label
        Me.lbl_ExpireFrom = New System.Windows.Forms.Label
        Me.chk_CheckExpire = New System.Windows.Forms.CheckBox
        Me.lbl_IsEnabled = New System.Windows.Forms.Label
        Me.chk_UserEnabled = New System.Windows.Forms.CheckBox
        Me.lbl_CheckExpire = New System.Windows.Forms.Label
        Me.cbo_Group02 = New System.Windows.Forms.ComboBox
        Me.lbl_UserID = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lbl_Description = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Group04, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Group02, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_Group04, 1, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_UserID, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_ExpireTo, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Group03, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_Group03, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.dtp_ExpireTo, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_PersonalPassword, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_PersonalPassword, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_Group01, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Group01, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_CardNo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_CardNo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Name, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Name, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dtp_ExpireFrom, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_BypassTimeZoneLevel, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_BypassTimeZoneLevel, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_UserType, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_UserType, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_ExpireFrom, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chk_CheckExpire, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_IsEnabled, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chk_UserEnabled, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_CheckExpire, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_Group02, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_UserID, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 35)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 14
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(332, 400)
        Me.TableLayoutPanel1.TabIndex = 54
        '
        'lbl_Group04
        '
        Me.lbl_Group04.AutoSize = True
        Me.lbl_Group04.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Group04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Group04.Location = New System.Drawing.Point(3, 370)
        Me.lbl_Group04.Name = "lbl_Group04"
        Me.lbl_Group04.Size = New System.Drawing.Size(160, 30)
        Me.lbl_Group04.TabIndex = 47
        Me.lbl_Group04.Text = "Group4"
        Me.lbl_Group04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Group02
        '
        Me.lbl_Group02.AutoSize = True
        Me.lbl_Group02.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Group02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Group02.Location = New System.Drawing.Point(3, 310)
        Me.lbl_Group02.Name = "lbl_Group02"
        Me.lbl_Group02.Size = New System.Drawing.Size(160, 30)
        Me.lbl_Group02.TabIndex = 46
        Me.lbl_Group02.Text = "Group2"
        Me.lbl_Group02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Group04
        '
        Me.cbo_Group04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_Group04.DropDownHeight = 300
        Me.cbo_Group04.FormattingEnabled = True
        Me.cbo_Group04.IntegralHeight = False
        Me.cbo_Group04.Location = New System.Drawing.Point(169, 373)
        Me.cbo_Group04.Name = "cbo_Group04"
        Me.cbo_Group04.Size = New System.Drawing.Size(160, 20)
        Me.cbo_Group04.TabIndex = 45
        '
        'txt_UserID
        '
        Me.txt_UserID.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txt_UserID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_UserID.Location = New System.Drawing.Point(169, 3)
        Me.txt_UserID.Name = "txt_UserID"
        Me.txt_UserID.ReadOnly = True
        Me.txt_UserID.Size = New System.Drawing.Size(160, 21)
        Me.txt_UserID.TabIndex = 56
        '
        'lbl_ExpireTo
        '
        Me.lbl_ExpireTo.AutoSize = True
        Me.lbl_ExpireTo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ExpireTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ExpireTo.Location = New System.Drawing.Point(3, 220)
        Me.lbl_ExpireTo.Name = "lbl_ExpireTo"
        Me.lbl_ExpireTo.Size = New System.Drawing.Size(160, 30)
        Me.lbl_ExpireTo.TabIndex = 49
        Me.lbl_ExpireTo.Text = "ExpireTo"
        Me.lbl_ExpireTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Group03
        '
        Me.lbl_Group03.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Group03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Group03.Location = New System.Drawing.Point(3, 340)
        Me.lbl_Group03.Name = "lbl_Group03"
        Me.lbl_Group03.Size = New System.Drawing.Size(160, 30)
        Me.lbl_Group03.TabIndex = 28
        Me.lbl_Group03.Text = "Group3"
        Me.lbl_Group03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Group03
        '
        Me.cbo_Group03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_Group03.DropDownHeight = 300
        Me.cbo_Group03.FormattingEnabled = True
        Me.cbo_Group03.IntegralHeight = False
        Me.cbo_Group03.Location = New System.Drawing.Point(169, 343)
        Me.cbo_Group03.Name = "cbo_Group03"
        Me.cbo_Group03.Size = New System.Drawing.Size(160, 20)
        Me.cbo_Group03.TabIndex = 44
        '
        'dtp_ExpireTo
        '
        Me.dtp_ExpireTo.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_ExpireTo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtp_ExpireTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_ExpireTo.Location = New System.Drawing.Point(169, 223)
        Me.dtp_ExpireTo.Name = "dtp_ExpireTo"
        Me.dtp_ExpireTo.ShowUpDown = True
        Me.dtp_ExpireTo.Size = New System.Drawing.Size(160, 21)
        Me.dtp_ExpireTo.TabIndex = 50
        '
        'lbl_PersonalPassword
        '
        Me.lbl_PersonalPassword.BackColor = System.Drawing.Color.Transparent
        Me.lbl_PersonalPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_PersonalPassword.Location = New System.Drawing.Point(3, 250)
        Me.lbl_PersonalPassword.Name = "lbl_PersonalPassword"
        Me.lbl_PersonalPassword.Size = New System.Drawing.Size(160, 30)
        Me.lbl_PersonalPassword.TabIndex = 31
        Me.lbl_PersonalPassword.Text = "PersonalPassword"
        Me.lbl_PersonalPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PersonalPassword
        '
        Me.txt_PersonalPassword.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txt_PersonalPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_PersonalPassword.Location = New System.Drawing.Point(169, 253)
        Me.txt_PersonalPassword.MaxLength = 8
        Me.txt_PersonalPassword.Name = "txt_PersonalPassword"
        Me.txt_PersonalPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_PersonalPassword.ReadOnly = True
        Me.txt_PersonalPassword.Size = New System.Drawing.Size(160, 21)
        Me.txt_PersonalPassword.TabIndex = 40
        '
        'cbo_Group01
        '
        Me.cbo_Group01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_Group01.DropDownHeight = 300
        Me.cbo_Group01.FormattingEnabled = True
        Me.cbo_Group01.IntegralHeight = False
        Me.cbo_Group01.Location = New System.Drawing.Point(169, 283)
        Me.cbo_Group01.Name = "cbo_Group01"
        Me.cbo_Group01.Size = New System.Drawing.Size(160, 20)
        Me.cbo_Group01.TabIndex = 42
        '
        'lbl_Group01
        '
        Me.lbl_Group01.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Group01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Group01.Location = New System.Drawing.Point(3, 280)
        Me.lbl_Group01.Name = "lbl_Group01"
        Me.lbl_Group01.Size = New System.Drawing.Size(160, 30)
        Me.lbl_Group01.TabIndex = 27
        Me.lbl_Group01.Text = "Group1"
        Me.lbl_Group01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_CardNo
        '
        Me.txt_CardNo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txt_CardNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_CardNo.Location = New System.Drawing.Point(169, 33)
        Me.txt_CardNo.Name = "txt_CardNo"
        Me.txt_CardNo.ReadOnly = True
        Me.txt_CardNo.Size = New System.Drawing.Size(160, 21)
        Me.txt_CardNo.TabIndex = 29
        '
        'lbl_CardNo
        '
        Me.lbl_CardNo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_CardNo.Location = New System.Drawing.Point(3, 30)
        Me.lbl_CardNo.Name = "lbl_CardNo"
        Me.lbl_CardNo.Size = New System.Drawing.Size(160, 30)
        Me.lbl_CardNo.TabIndex = 21
        Me.lbl_CardNo.Text = "CardNo"
        Me.lbl_CardNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txt_Name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Name.Location = New System.Drawing.Point(169, 63)
        Me.txt_Name.MaxLength = 15
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.ReadOnly = True
        Me.txt_Name.Size = New System.Drawing.Size(160, 21)
        Me.txt_Name.TabIndex = 33
        '
        'lbl_Name
        '
        Me.lbl_Name.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Name.Location = New System.Drawing.Point(3, 60)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(160, 30)
        Me.lbl_Name.TabIndex = 20
        Me.lbl_Name.Text = "Name"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_ExpireFrom
        '
        Me.dtp_ExpireFrom.CustomFormat = "yyyy-MM-dd HH:mm"
        Me.dtp_ExpireFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtp_ExpireFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_ExpireFrom.Location = New System.Drawing.Point(169, 193)
        Me.dtp_ExpireFrom.Name = "dtp_ExpireFrom"
        Me.dtp_ExpireFrom.ShowUpDown = True
        Me.dtp_ExpireFrom.Size = New System.Drawing.Size(160, 21)
        Me.dtp_ExpireFrom.TabIndex = 39
        '
        'cbo_BypassTimeZoneLevel
        '
        Me.cbo_BypassTimeZoneLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_BypassTimeZoneLevel.DropDownHeight = 300
        Me.cbo_BypassTimeZoneLevel.FormattingEnabled = True
        Me.cbo_BypassTimeZoneLevel.IntegralHeight = False
        Me.cbo_BypassTimeZoneLevel.Location = New System.Drawing.Point(169, 123)
        Me.cbo_BypassTimeZoneLevel.Name = "cbo_BypassTimeZoneLevel"
        Me.cbo_BypassTimeZoneLevel.Size = New System.Drawing.Size(160, 20)
        Me.cbo_BypassTimeZoneLevel.TabIndex = 36
        '
        'lbl_BypassTimeZoneLevel
        '
        Me.lbl_BypassTimeZoneLevel.BackColor = System.Drawing.Color.Transparent
        Me.lbl_BypassTimeZoneLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_BypassTimeZoneLevel.Location = New System.Drawing.Point(3, 120)
        Me.lbl_BypassTimeZoneLevel.Name = "lbl_BypassTimeZoneLevel"
        Me.lbl_BypassTimeZoneLevel.Size = New System.Drawing.Size(160, 30)
        Me.lbl_BypassTimeZoneLevel.TabIndex = 32
        Me.lbl_BypassTimeZoneLevel.Text = "BypassTimeZoneLevel"
        Me.lbl_BypassTimeZoneLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_UserType
        '
        Me.cbo_UserType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_UserType.DropDownHeight = 300
        Me.cbo_UserType.FormattingEnabled = True
        Me.cbo_UserType.IntegralHeight = False
        Me.cbo_UserType.Location = New System.Drawing.Point(169, 93)
        Me.cbo_UserType.Name = "cbo_UserType"
        Me.cbo_UserType.Size = New System.Drawing.Size(160, 20)
        Me.cbo_UserType.TabIndex = 35
        '
        'lbl_UserType
        '
        Me.lbl_UserType.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UserType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_UserType.Location = New System.Drawing.Point(3, 90)
        Me.lbl_UserType.Name = "lbl_UserType"
        Me.lbl_UserType.Size = New System.Drawing.Size(160, 30)
        Me.lbl_UserType.TabIndex = 30
        Me.lbl_UserType.Text = "UserType"
        Me.lbl_UserType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ExpireFrom
        '
        Me.lbl_ExpireFrom.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ExpireFrom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ExpireFrom.Location = New System.Drawing.Point(3, 190)
        Me.lbl_ExpireFrom.Name = "lbl_ExpireFrom"
        Me.lbl_ExpireFrom.Size = New System.Drawing.Size(160, 30)
        Me.lbl_ExpireFrom.TabIndex = 25
        Me.lbl_ExpireFrom.Text = "ExpireFrom"
        Me.lbl_ExpireFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_CheckExpire
        '
        Me.chk_CheckExpire.AutoSize = True
        Me.chk_CheckExpire.Location = New System.Drawing.Point(169, 173)
        Me.chk_CheckExpire.Name = "chk_CheckExpire"
        Me.chk_CheckExpire.Size = New System.Drawing.Size(15, 14)
        Me.chk_CheckExpire.TabIndex = 38
        Me.chk_CheckExpire.UseVisualStyleBackColor = True
        '
        'lbl_IsEnabled
        '
        Me.lbl_IsEnabled.BackColor = System.Drawing.Color.Transparent
        Me.lbl_IsEnabled.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_IsEnabled.Location = New System.Drawing.Point(3, 150)
        Me.lbl_IsEnabled.Name = "lbl_IsEnabled"
        Me.lbl_IsEnabled.Size = New System.Drawing.Size(160, 20)
        Me.lbl_IsEnabled.TabIndex = 24
        Me.lbl_IsEnabled.Text = "IsEnabled"
        Me.lbl_IsEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_UserEnabled
        '
        Me.chk_UserEnabled.AutoSize = True
        Me.chk_UserEnabled.Location = New System.Drawing.Point(169, 153)
        Me.chk_UserEnabled.Name = "chk_UserEnabled"
        Me.chk_UserEnabled.Size = New System.Drawing.Size(15, 14)
        Me.chk_UserEnabled.TabIndex = 37
        Me.chk_UserEnabled.UseVisualStyleBackColor = True
        '
        'lbl_CheckExpire
        '
        Me.lbl_CheckExpire.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CheckExpire.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_CheckExpire.Location = New System.Drawing.Point(3, 170)
        Me.lbl_CheckExpire.Name = "lbl_CheckExpire"
        Me.lbl_CheckExpire.Size = New System.Drawing.Size(160, 20)
        Me.lbl_CheckExpire.TabIndex = 26
        Me.lbl_CheckExpire.Text = "CheckExpire"
        Me.lbl_CheckExpire.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Group02
        '
        Me.cbo_Group02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbo_Group02.DropDownHeight = 300
        Me.cbo_Group02.FormattingEnabled = True
        Me.cbo_Group02.IntegralHeight = False
        Me.cbo_Group02.Location = New System.Drawing.Point(169, 313)
        Me.cbo_Group02.Name = "cbo_Group02"
        Me.cbo_Group02.Size = New System.Drawing.Size(160, 20)
        Me.cbo_Group02.TabIndex = 43
        '
        'lbl_UserID
        '
        Me.lbl_UserID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_UserID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_UserID.Location = New System.Drawing.Point(3, 0)
        Me.lbl_UserID.Name = "lbl_UserID"
        Me.lbl_UserID.Size = New System.Drawing.Size(160, 30)
        Me.lbl_UserID.TabIndex = 56
        Me.lbl_UserID.Text = "UserID"
        Me.lbl_UserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(0, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(332, 1)
        Me.Label6.TabIndex = 55
        '
        'lbl_Description
        '
        Me.lbl_Description.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Description.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Description.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Description.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(332, 34)
        Me.lbl_Description.TabIndex = 53
        Me.lbl_Description.Text = "Person Detail"
        Me.lbl_Description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserDetailControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_Description)
        Me.Name = "UserDetailControl"
        Me.Size = New System.Drawing.Size(332, 450)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Group04 As System.Windows.Forms.Label
    Friend WithEvents lbl_Group02 As System.Windows.Forms.Label
    Friend WithEvents cbo_Group04 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ExpireTo As System.Windows.Forms.Label
    Friend WithEvents lbl_Group03 As System.Windows.Forms.Label
    Friend WithEvents cbo_Group03 As System.Windows.Forms.ComboBox
    Friend WithEvents dtp_ExpireTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_PersonalPassword As System.Windows.Forms.Label
    Friend WithEvents txt_PersonalPassword As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Group01 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Group01 As System.Windows.Forms.Label
    Friend WithEvents txt_CardNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CardNo As System.Windows.Forms.Label
    Public WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents dtp_ExpireFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbo_BypassTimeZoneLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_BypassTimeZoneLevel As System.Windows.Forms.Label
    Friend WithEvents cbo_UserType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_UserType As System.Windows.Forms.Label
    Friend WithEvents lbl_ExpireFrom As System.Windows.Forms.Label
    Friend WithEvents chk_CheckExpire As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_IsEnabled As System.Windows.Forms.Label
    Friend WithEvents chk_UserEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_CheckExpire As System.Windows.Forms.Label
    Friend WithEvents cbo_Group02 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents lbl_UserID As System.Windows.Forms.Label
    Friend WithEvents txt_UserID As System.Windows.Forms.TextBox

End Class
