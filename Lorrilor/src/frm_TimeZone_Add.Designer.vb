<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TimeZone_Add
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
        Me.grp_Basic = New System.Windows.Forms.GroupBox()
        Me.txt_Note = New System.Windows.Forms.TextBox()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.txt_TimeZoneID = New System.Windows.Forms.TextBox()
        Me.lbl_Note = New System.Windows.Forms.Label()
        Me.lbl_TimeZoneName = New System.Windows.Forms.Label()
        Me.lbl_TimeZoneID = New System.Windows.Forms.Label()
        Me.grp_Detail = New System.Windows.Forms.GroupBox()
        Me.cbo_T15 = New System.Windows.Forms.ComboBox()
        Me.cbo_T12 = New System.Windows.Forms.ComboBox()
        Me.cbo_T9 = New System.Windows.Forms.ComboBox()
        Me.cbo_T6 = New System.Windows.Forms.ComboBox()
        Me.cbo_T3 = New System.Windows.Forms.ComboBox()
        Me.cbo_T14 = New System.Windows.Forms.ComboBox()
        Me.cbo_T11 = New System.Windows.Forms.ComboBox()
        Me.cbo_T8 = New System.Windows.Forms.ComboBox()
        Me.cbo_T5 = New System.Windows.Forms.ComboBox()
        Me.cbo_T2 = New System.Windows.Forms.ComboBox()
        Me.cbo_T16 = New System.Windows.Forms.ComboBox()
        Me.cbo_T13 = New System.Windows.Forms.ComboBox()
        Me.cbo_T10 = New System.Windows.Forms.ComboBox()
        Me.cbo_T7 = New System.Windows.Forms.ComboBox()
        Me.lbl_15 = New System.Windows.Forms.Label()
        Me.cbo_T4 = New System.Windows.Forms.ComboBox()
        Me.lbl_12 = New System.Windows.Forms.Label()
        Me.cbo_T1 = New System.Windows.Forms.ComboBox()
        Me.lbl_9 = New System.Windows.Forms.Label()
        Me.lbl_16 = New System.Windows.Forms.Label()
        Me.cbo_WeekDay = New System.Windows.Forms.ComboBox()
        Me.lbl_13 = New System.Windows.Forms.Label()
        Me.lbl_6 = New System.Windows.Forms.Label()
        Me.lbl_10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_7 = New System.Windows.Forms.Label()
        Me.lbl_14 = New System.Windows.Forms.Label()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.lbl_11 = New System.Windows.Forms.Label()
        Me.lbl_4 = New System.Windows.Forms.Label()
        Me.lbl_8 = New System.Windows.Forms.Label()
        Me.lblWeek = New System.Windows.Forms.Label()
        Me.lbl_5 = New System.Windows.Forms.Label()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.grp_Basic.SuspendLayout()
        Me.grp_Detail.SuspendLayout()
        Me.SuspendLayout()
        '
        'grp_Basic
        '
        Me.grp_Basic.BackColor = System.Drawing.Color.Transparent
        Me.grp_Basic.Controls.Add(Me.txt_Note)
        Me.grp_Basic.Controls.Add(Me.txt_Name)
        Me.grp_Basic.Controls.Add(Me.txt_TimeZoneID)
        Me.grp_Basic.Controls.Add(Me.lbl_Note)
        Me.grp_Basic.Controls.Add(Me.lbl_TimeZoneName)
        Me.grp_Basic.Controls.Add(Me.lbl_TimeZoneID)
        Me.grp_Basic.Location = New System.Drawing.Point(12, 22)
        Me.grp_Basic.Name = "grp_Basic"
        Me.grp_Basic.Size = New System.Drawing.Size(739, 75)
        Me.grp_Basic.TabIndex = 0
        Me.grp_Basic.TabStop = False
        Me.grp_Basic.Text = "Basic"
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(84, 47)
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(644, 21)
        Me.txt_Note.TabIndex = 2
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(340, 16)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(178, 21)
        Me.txt_Name.TabIndex = 1
        '
        'txt_TimeZoneID
        '
        Me.txt_TimeZoneID.Location = New System.Drawing.Point(84, 17)
        Me.txt_TimeZoneID.Name = "txt_TimeZoneID"
        Me.txt_TimeZoneID.Size = New System.Drawing.Size(156, 21)
        Me.txt_TimeZoneID.TabIndex = 0
        '
        'lbl_Note
        '
        Me.lbl_Note.Location = New System.Drawing.Point(6, 50)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(75, 13)
        Me.lbl_Note.TabIndex = 0
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TimeZoneName
        '
        Me.lbl_TimeZoneName.Location = New System.Drawing.Point(237, 19)
        Me.lbl_TimeZoneName.Name = "lbl_TimeZoneName"
        Me.lbl_TimeZoneName.Size = New System.Drawing.Size(100, 13)
        Me.lbl_TimeZoneName.TabIndex = 0
        Me.lbl_TimeZoneName.Text = "TimeZoneName"
        Me.lbl_TimeZoneName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TimeZoneID
        '
        Me.lbl_TimeZoneID.Location = New System.Drawing.Point(6, 22)
        Me.lbl_TimeZoneID.Name = "lbl_TimeZoneID"
        Me.lbl_TimeZoneID.Size = New System.Drawing.Size(75, 13)
        Me.lbl_TimeZoneID.TabIndex = 0
        Me.lbl_TimeZoneID.Text = "TimeZoneID"
        Me.lbl_TimeZoneID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grp_Detail
        '
        Me.grp_Detail.BackColor = System.Drawing.Color.Transparent
        Me.grp_Detail.Controls.Add(Me.cbo_T15)
        Me.grp_Detail.Controls.Add(Me.cbo_T12)
        Me.grp_Detail.Controls.Add(Me.cbo_T9)
        Me.grp_Detail.Controls.Add(Me.cbo_T6)
        Me.grp_Detail.Controls.Add(Me.cbo_T3)
        Me.grp_Detail.Controls.Add(Me.cbo_T14)
        Me.grp_Detail.Controls.Add(Me.cbo_T11)
        Me.grp_Detail.Controls.Add(Me.cbo_T8)
        Me.grp_Detail.Controls.Add(Me.cbo_T5)
        Me.grp_Detail.Controls.Add(Me.cbo_T2)
        Me.grp_Detail.Controls.Add(Me.cbo_T16)
        Me.grp_Detail.Controls.Add(Me.cbo_T13)
        Me.grp_Detail.Controls.Add(Me.cbo_T10)
        Me.grp_Detail.Controls.Add(Me.cbo_T7)
        Me.grp_Detail.Controls.Add(Me.lbl_15)
        Me.grp_Detail.Controls.Add(Me.cbo_T4)
        Me.grp_Detail.Controls.Add(Me.lbl_12)
        Me.grp_Detail.Controls.Add(Me.cbo_T1)
        Me.grp_Detail.Controls.Add(Me.lbl_9)
        Me.grp_Detail.Controls.Add(Me.lbl_16)
        Me.grp_Detail.Controls.Add(Me.cbo_WeekDay)
        Me.grp_Detail.Controls.Add(Me.lbl_13)
        Me.grp_Detail.Controls.Add(Me.lbl_6)
        Me.grp_Detail.Controls.Add(Me.lbl_10)
        Me.grp_Detail.Controls.Add(Me.Label7)
        Me.grp_Detail.Controls.Add(Me.lbl_7)
        Me.grp_Detail.Controls.Add(Me.lbl_14)
        Me.grp_Detail.Controls.Add(Me.lbl_3)
        Me.grp_Detail.Controls.Add(Me.lbl_11)
        Me.grp_Detail.Controls.Add(Me.lbl_4)
        Me.grp_Detail.Controls.Add(Me.lbl_8)
        Me.grp_Detail.Controls.Add(Me.lblWeek)
        Me.grp_Detail.Controls.Add(Me.lbl_5)
        Me.grp_Detail.Controls.Add(Me.lbl_1)
        Me.grp_Detail.Controls.Add(Me.lbl_2)
        Me.grp_Detail.Location = New System.Drawing.Point(12, 103)
        Me.grp_Detail.Name = "grp_Detail"
        Me.grp_Detail.Size = New System.Drawing.Size(739, 226)
        Me.grp_Detail.TabIndex = 1
        Me.grp_Detail.TabStop = False
        Me.grp_Detail.Text = "Detail"
        '
        'cbo_T15
        '
        Me.cbo_T15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T15.FormattingEnabled = True
        Me.cbo_T15.Location = New System.Drawing.Point(551, 163)
        Me.cbo_T15.Name = "cbo_T15"
        Me.cbo_T15.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T15.TabIndex = 15
        '
        'cbo_T12
        '
        Me.cbo_T12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T12.FormattingEnabled = True
        Me.cbo_T12.Location = New System.Drawing.Point(551, 137)
        Me.cbo_T12.Name = "cbo_T12"
        Me.cbo_T12.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T12.TabIndex = 12
        '
        'cbo_T9
        '
        Me.cbo_T9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T9.FormattingEnabled = True
        Me.cbo_T9.Location = New System.Drawing.Point(551, 111)
        Me.cbo_T9.Name = "cbo_T9"
        Me.cbo_T9.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T9.TabIndex = 9
        '
        'cbo_T6
        '
        Me.cbo_T6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T6.FormattingEnabled = True
        Me.cbo_T6.Location = New System.Drawing.Point(551, 85)
        Me.cbo_T6.Name = "cbo_T6"
        Me.cbo_T6.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T6.TabIndex = 6
        '
        'cbo_T3
        '
        Me.cbo_T3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T3.FormattingEnabled = True
        Me.cbo_T3.Location = New System.Drawing.Point(551, 59)
        Me.cbo_T3.Name = "cbo_T3"
        Me.cbo_T3.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T3.TabIndex = 3
        '
        'cbo_T14
        '
        Me.cbo_T14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T14.FormattingEnabled = True
        Me.cbo_T14.Location = New System.Drawing.Point(309, 163)
        Me.cbo_T14.Name = "cbo_T14"
        Me.cbo_T14.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T14.TabIndex = 14
        '
        'cbo_T11
        '
        Me.cbo_T11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T11.FormattingEnabled = True
        Me.cbo_T11.Location = New System.Drawing.Point(309, 137)
        Me.cbo_T11.Name = "cbo_T11"
        Me.cbo_T11.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T11.TabIndex = 11
        '
        'cbo_T8
        '
        Me.cbo_T8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T8.FormattingEnabled = True
        Me.cbo_T8.Location = New System.Drawing.Point(309, 111)
        Me.cbo_T8.Name = "cbo_T8"
        Me.cbo_T8.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T8.TabIndex = 8
        '
        'cbo_T5
        '
        Me.cbo_T5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T5.FormattingEnabled = True
        Me.cbo_T5.Location = New System.Drawing.Point(309, 85)
        Me.cbo_T5.Name = "cbo_T5"
        Me.cbo_T5.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T5.TabIndex = 5
        '
        'cbo_T2
        '
        Me.cbo_T2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T2.FormattingEnabled = True
        Me.cbo_T2.Location = New System.Drawing.Point(309, 59)
        Me.cbo_T2.Name = "cbo_T2"
        Me.cbo_T2.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T2.TabIndex = 2
        '
        'cbo_T16
        '
        Me.cbo_T16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T16.FormattingEnabled = True
        Me.cbo_T16.Location = New System.Drawing.Point(62, 189)
        Me.cbo_T16.Name = "cbo_T16"
        Me.cbo_T16.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T16.TabIndex = 16
        '
        'cbo_T13
        '
        Me.cbo_T13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T13.FormattingEnabled = True
        Me.cbo_T13.Location = New System.Drawing.Point(62, 163)
        Me.cbo_T13.Name = "cbo_T13"
        Me.cbo_T13.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T13.TabIndex = 13
        '
        'cbo_T10
        '
        Me.cbo_T10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T10.FormattingEnabled = True
        Me.cbo_T10.Location = New System.Drawing.Point(62, 137)
        Me.cbo_T10.Name = "cbo_T10"
        Me.cbo_T10.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T10.TabIndex = 10
        '
        'cbo_T7
        '
        Me.cbo_T7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T7.FormattingEnabled = True
        Me.cbo_T7.Location = New System.Drawing.Point(62, 111)
        Me.cbo_T7.Name = "cbo_T7"
        Me.cbo_T7.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T7.TabIndex = 7
        '
        'lbl_15
        '
        Me.lbl_15.Location = New System.Drawing.Point(489, 167)
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Size = New System.Drawing.Size(60, 12)
        Me.lbl_15.TabIndex = 0
        Me.lbl_15.Text = "时段15"
        Me.lbl_15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_T4
        '
        Me.cbo_T4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T4.FormattingEnabled = True
        Me.cbo_T4.Location = New System.Drawing.Point(62, 85)
        Me.cbo_T4.Name = "cbo_T4"
        Me.cbo_T4.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T4.TabIndex = 4
        '
        'lbl_12
        '
        Me.lbl_12.Location = New System.Drawing.Point(489, 141)
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Size = New System.Drawing.Size(60, 12)
        Me.lbl_12.TabIndex = 0
        Me.lbl_12.Text = "时段12"
        Me.lbl_12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_T1
        '
        Me.cbo_T1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_T1.FormattingEnabled = True
        Me.cbo_T1.Location = New System.Drawing.Point(62, 59)
        Me.cbo_T1.Name = "cbo_T1"
        Me.cbo_T1.Size = New System.Drawing.Size(178, 20)
        Me.cbo_T1.TabIndex = 1
        '
        'lbl_9
        '
        Me.lbl_9.Location = New System.Drawing.Point(489, 115)
        Me.lbl_9.Name = "lbl_9"
        Me.lbl_9.Size = New System.Drawing.Size(60, 12)
        Me.lbl_9.TabIndex = 0
        Me.lbl_9.Text = "时段9"
        Me.lbl_9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_16
        '
        Me.lbl_16.Location = New System.Drawing.Point(-1, 193)
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Size = New System.Drawing.Size(60, 12)
        Me.lbl_16.TabIndex = 0
        Me.lbl_16.Text = "时段16"
        Me.lbl_16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_WeekDay
        '
        Me.cbo_WeekDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_WeekDay.FormattingEnabled = True
        Me.cbo_WeekDay.Location = New System.Drawing.Point(62, 23)
        Me.cbo_WeekDay.Name = "cbo_WeekDay"
        Me.cbo_WeekDay.Size = New System.Drawing.Size(178, 20)
        Me.cbo_WeekDay.TabIndex = 0
        '
        'lbl_13
        '
        Me.lbl_13.Location = New System.Drawing.Point(-1, 167)
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Size = New System.Drawing.Size(60, 12)
        Me.lbl_13.TabIndex = 0
        Me.lbl_13.Text = "时段13"
        Me.lbl_13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_6
        '
        Me.lbl_6.Location = New System.Drawing.Point(489, 89)
        Me.lbl_6.Name = "lbl_6"
        Me.lbl_6.Size = New System.Drawing.Size(60, 12)
        Me.lbl_6.TabIndex = 0
        Me.lbl_6.Text = "时段6"
        Me.lbl_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_10
        '
        Me.lbl_10.Location = New System.Drawing.Point(-1, 141)
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Size = New System.Drawing.Size(60, 12)
        Me.lbl_10.TabIndex = 0
        Me.lbl_10.Text = "时段10"
        Me.lbl_10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(762, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 12)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "时段4"
        '
        'lbl_7
        '
        Me.lbl_7.Location = New System.Drawing.Point(-1, 115)
        Me.lbl_7.Name = "lbl_7"
        Me.lbl_7.Size = New System.Drawing.Size(60, 12)
        Me.lbl_7.TabIndex = 0
        Me.lbl_7.Text = "时段7"
        Me.lbl_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_14
        '
        Me.lbl_14.Location = New System.Drawing.Point(245, 167)
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Size = New System.Drawing.Size(60, 12)
        Me.lbl_14.TabIndex = 0
        Me.lbl_14.Text = "时段14"
        Me.lbl_14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_3
        '
        Me.lbl_3.Location = New System.Drawing.Point(489, 63)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(60, 12)
        Me.lbl_3.TabIndex = 0
        Me.lbl_3.Text = "时段3"
        Me.lbl_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_11
        '
        Me.lbl_11.Location = New System.Drawing.Point(245, 141)
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Size = New System.Drawing.Size(60, 12)
        Me.lbl_11.TabIndex = 0
        Me.lbl_11.Text = "时段11"
        Me.lbl_11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_4
        '
        Me.lbl_4.Location = New System.Drawing.Point(-1, 89)
        Me.lbl_4.Name = "lbl_4"
        Me.lbl_4.Size = New System.Drawing.Size(60, 12)
        Me.lbl_4.TabIndex = 0
        Me.lbl_4.Text = "时段4"
        Me.lbl_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_8
        '
        Me.lbl_8.Location = New System.Drawing.Point(245, 115)
        Me.lbl_8.Name = "lbl_8"
        Me.lbl_8.Size = New System.Drawing.Size(60, 12)
        Me.lbl_8.TabIndex = 0
        Me.lbl_8.Text = "时段8"
        Me.lbl_8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWeek
        '
        Me.lblWeek.Location = New System.Drawing.Point(-1, 28)
        Me.lblWeek.Name = "lblWeek"
        Me.lblWeek.Size = New System.Drawing.Size(60, 12)
        Me.lblWeek.TabIndex = 0
        Me.lblWeek.Text = "Week"
        Me.lblWeek.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_5
        '
        Me.lbl_5.Location = New System.Drawing.Point(245, 89)
        Me.lbl_5.Name = "lbl_5"
        Me.lbl_5.Size = New System.Drawing.Size(60, 12)
        Me.lbl_5.TabIndex = 0
        Me.lbl_5.Text = "时段5"
        Me.lbl_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_1
        '
        Me.lbl_1.Location = New System.Drawing.Point(-1, 63)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(60, 12)
        Me.lbl_1.TabIndex = 0
        Me.lbl_1.Text = "时段1"
        Me.lbl_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_2
        '
        Me.lbl_2.Location = New System.Drawing.Point(245, 63)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(60, 12)
        Me.lbl_2.TabIndex = 0
        Me.lbl_2.Text = "时段2"
        Me.lbl_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label22.Location = New System.Drawing.Point(8, 344)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(750, 1)
        Me.Label22.TabIndex = 7
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(412, 355)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(87, 23)
        Me.btn_Cancel.TabIndex = 12
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(317, 355)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(87, 23)
        Me.btn_OK.TabIndex = 11
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'frm_TimeZone_Add
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(763, 389)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.grp_Detail)
        Me.Controls.Add(Me.grp_Basic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_TimeZone_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add"
        Me.grp_Basic.ResumeLayout(False)
        Me.grp_Basic.PerformLayout()
        Me.grp_Detail.ResumeLayout(False)
        Me.grp_Detail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grp_Basic As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents lbl_TimeZoneName As System.Windows.Forms.Label
    Friend WithEvents lbl_TimeZoneID As System.Windows.Forms.Label
    Friend WithEvents grp_Detail As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents txt_TimeZoneID As System.Windows.Forms.TextBox
    Friend WithEvents cbo_T1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_WeekDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblWeek As System.Windows.Forms.Label
    Friend WithEvents cbo_T15 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T12 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T9 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T6 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T14 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T11 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T8 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T5 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T16 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T13 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T10 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_T7 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_15 As System.Windows.Forms.Label
    Friend WithEvents cbo_T4 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_12 As System.Windows.Forms.Label
    Friend WithEvents lbl_9 As System.Windows.Forms.Label
    Friend WithEvents lbl_16 As System.Windows.Forms.Label
    Friend WithEvents lbl_13 As System.Windows.Forms.Label
    Friend WithEvents lbl_6 As System.Windows.Forms.Label
    Friend WithEvents lbl_10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_7 As System.Windows.Forms.Label
    Friend WithEvents lbl_14 As System.Windows.Forms.Label
    Friend WithEvents lbl_11 As System.Windows.Forms.Label
    Friend WithEvents lbl_4 As System.Windows.Forms.Label
    Friend WithEvents lbl_8 As System.Windows.Forms.Label
    Friend WithEvents lbl_5 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
End Class
