Imports System.Collections.Generic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Door_EntrySettingBF670W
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
        Me.nup_AntiPassBackOutLevel = New System.Windows.Forms.NumericUpDown
        Me.nup_DoorOpenDelayTime = New System.Windows.Forms.NumericUpDown
        Me.nup_LockReleaseTime = New System.Windows.Forms.NumericUpDown
        Me.nup_AntiPassBackINLevel = New System.Windows.Forms.NumericUpDown
        Me.lbl_DoorCloseDelayTime = New System.Windows.Forms.Label
        Me.lbl_Password_TZ = New System.Windows.Forms.Label
        Me.lbl_ExitButton_TZ = New System.Windows.Forms.Label
        Me.lbl_MultiCard_TZ = New System.Windows.Forms.Label
        Me.lbl_DoorSensorMode = New System.Windows.Forms.Label
        Me.lbl_CardAndPersonalPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_LockRelease_TZ = New System.Windows.Forms.Label
        Me.lbl_MultiCardAndPersonalPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_EntryLogRecordable = New System.Windows.Forms.Label
        Me.lbl_AdminPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_CardOrPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_DoorOpenDelayTime = New System.Windows.Forms.Label
        Me.lbl_DoorOpenDelayTime_Unit = New System.Windows.Forms.Label
        Me.lbl_DoorCloseDelayTime_Unit = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level_Out = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level_In = New System.Windows.Forms.Label
        Me.lbl_AntiPassBack_Level = New System.Windows.Forms.Label
        Me.lbl_CardAndAdminPassword_TZ = New System.Windows.Forms.Label
        Me.lbl_Card_TZ = New System.Windows.Forms.Label
        Me.lbl_FirstCardIn_TZ = New System.Windows.Forms.Label
        Me.cbo_AccessLogRecord = New System.Windows.Forms.ComboBox
        Me.cbo_ExitButtonTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_AdminPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardOnlyTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_DoorSensorMode = New System.Windows.Forms.ComboBox
        Me.cbo_LockReleaseTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardAndAdminPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CommonPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardOrCommonPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex = New System.Windows.Forms.ComboBox
        Me.btn_Write = New System.Windows.Forms.Button
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeTimeZoneIndex_Type = New System.Windows.Forms.ComboBox
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded = New System.Windows.Forms.ComboBox
        Me.lbl_LockRelease_TZ_FirstCard = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_DoorRelayEnergied = New System.Windows.Forms.Label
        Me.cbo_DoorRelayEnergied = New System.Windows.Forms.ComboBox
        Me.cbo_CardOnlyTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_CommonPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out = New System.Windows.Forms.ComboBox
        Me.cbo_AdminPasswordTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out = New System.Windows.Forms.ComboBox
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out = New System.Windows.Forms.ComboBox
        Me.lbl_Out = New System.Windows.Forms.Label
        Me.lbl_In = New System.Windows.Forms.Label
        Me.lbl_DoorCloseDelayTime_Unit_Out = New System.Windows.Forms.Label
        Me.lbl_DoorOpenDelayTime_Unit_Out = New System.Windows.Forms.Label
        Me.nup_LockReleaseTime_Out = New System.Windows.Forms.NumericUpDown
        Me.nup_DoorOpenDelayTime_Out = New System.Windows.Forms.NumericUpDown
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbo_DualInterlockingChecking = New System.Windows.Forms.ComboBox
        Me.lbl_DualInterLock = New System.Windows.Forms.Label
        CType(Me.nup_AntiPassBackOutLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_DoorOpenDelayTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_LockReleaseTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_AntiPassBackINLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_LockReleaseTime_Out, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_DoorOpenDelayTime_Out, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'nup_AntiPassBackOutLevel
        '
        Me.nup_AntiPassBackOutLevel.Location = New System.Drawing.Point(410, 374)
        Me.nup_AntiPassBackOutLevel.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nup_AntiPassBackOutLevel.Name = "nup_AntiPassBackOutLevel"
        Me.nup_AntiPassBackOutLevel.Size = New System.Drawing.Size(70, 21)
        Me.nup_AntiPassBackOutLevel.TabIndex = 28
        '
        'nup_DoorOpenDelayTime
        '
        Me.nup_DoorOpenDelayTime.Location = New System.Drawing.Point(233, 295)
        Me.nup_DoorOpenDelayTime.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_DoorOpenDelayTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_DoorOpenDelayTime.Name = "nup_DoorOpenDelayTime"
        Me.nup_DoorOpenDelayTime.Size = New System.Drawing.Size(121, 21)
        Me.nup_DoorOpenDelayTime.TabIndex = 23
        Me.nup_DoorOpenDelayTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nup_LockReleaseTime
        '
        Me.nup_LockReleaseTime.Location = New System.Drawing.Point(233, 268)
        Me.nup_LockReleaseTime.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_LockReleaseTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_LockReleaseTime.Name = "nup_LockReleaseTime"
        Me.nup_LockReleaseTime.Size = New System.Drawing.Size(121, 21)
        Me.nup_LockReleaseTime.TabIndex = 22
        Me.nup_LockReleaseTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nup_AntiPassBackINLevel
        '
        Me.nup_AntiPassBackINLevel.Location = New System.Drawing.Point(288, 374)
        Me.nup_AntiPassBackINLevel.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nup_AntiPassBackINLevel.Name = "nup_AntiPassBackINLevel"
        Me.nup_AntiPassBackINLevel.Size = New System.Drawing.Size(66, 21)
        Me.nup_AntiPassBackINLevel.TabIndex = 27
        '
        'lbl_DoorCloseDelayTime
        '
        Me.lbl_DoorCloseDelayTime.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorCloseDelayTime.Location = New System.Drawing.Point(4, 272)
        Me.lbl_DoorCloseDelayTime.Name = "lbl_DoorCloseDelayTime"
        Me.lbl_DoorCloseDelayTime.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DoorCloseDelayTime.TabIndex = 1
        Me.lbl_DoorCloseDelayTime.Text = "关门延迟时间"
        Me.lbl_DoorCloseDelayTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Password_TZ
        '
        Me.lbl_Password_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Password_TZ.Location = New System.Drawing.Point(4, 192)
        Me.lbl_Password_TZ.Name = "lbl_Password_TZ"
        Me.lbl_Password_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_Password_TZ.TabIndex = 1
        Me.lbl_Password_TZ.Text = "密码时区"
        Me.lbl_Password_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ExitButton_TZ
        '
        Me.lbl_ExitButton_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ExitButton_TZ.Location = New System.Drawing.Point(4, 352)
        Me.lbl_ExitButton_TZ.Name = "lbl_ExitButton_TZ"
        Me.lbl_ExitButton_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_ExitButton_TZ.TabIndex = 1
        Me.lbl_ExitButton_TZ.Text = "开门按钮时区"
        Me.lbl_ExitButton_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_MultiCard_TZ
        '
        Me.lbl_MultiCard_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MultiCard_TZ.Location = New System.Drawing.Point(4, 89)
        Me.lbl_MultiCard_TZ.Name = "lbl_MultiCard_TZ"
        Me.lbl_MultiCard_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_MultiCard_TZ.TabIndex = 1
        Me.lbl_MultiCard_TZ.Text = "多卡时区"
        Me.lbl_MultiCard_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorSensorMode
        '
        Me.lbl_DoorSensorMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorSensorMode.Location = New System.Drawing.Point(4, 456)
        Me.lbl_DoorSensorMode.Name = "lbl_DoorSensorMode"
        Me.lbl_DoorSensorMode.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DoorSensorMode.TabIndex = 1
        Me.lbl_DoorSensorMode.Text = "门磁检测方式"
        Me.lbl_DoorSensorMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CardAndPersonalPassword_TZ
        '
        Me.lbl_CardAndPersonalPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardAndPersonalPassword_TZ.Location = New System.Drawing.Point(4, 162)
        Me.lbl_CardAndPersonalPassword_TZ.Name = "lbl_CardAndPersonalPassword_TZ"
        Me.lbl_CardAndPersonalPassword_TZ.Size = New System.Drawing.Size(220, 26)
        Me.lbl_CardAndPersonalPassword_TZ.TabIndex = 1
        Me.lbl_CardAndPersonalPassword_TZ.Text = "卡片及个人密码时区"
        Me.lbl_CardAndPersonalPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_LockRelease_TZ
        '
        Me.lbl_LockRelease_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LockRelease_TZ.Location = New System.Drawing.Point(4, 326)
        Me.lbl_LockRelease_TZ.Name = "lbl_LockRelease_TZ"
        Me.lbl_LockRelease_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_LockRelease_TZ.TabIndex = 1
        Me.lbl_LockRelease_TZ.Text = "无上锁时区"
        Me.lbl_LockRelease_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_MultiCardAndPersonalPassword_TZ
        '
        Me.lbl_MultiCardAndPersonalPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_MultiCardAndPersonalPassword_TZ.Location = New System.Drawing.Point(4, 64)
        Me.lbl_MultiCardAndPersonalPassword_TZ.Name = "lbl_MultiCardAndPersonalPassword_TZ"
        Me.lbl_MultiCardAndPersonalPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_MultiCardAndPersonalPassword_TZ.TabIndex = 1
        Me.lbl_MultiCardAndPersonalPassword_TZ.Text = "多卡及个人密码时区"
        Me.lbl_MultiCardAndPersonalPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EntryLogRecordable
        '
        Me.lbl_EntryLogRecordable.BackColor = System.Drawing.Color.Transparent
        Me.lbl_EntryLogRecordable.Location = New System.Drawing.Point(4, 430)
        Me.lbl_EntryLogRecordable.Name = "lbl_EntryLogRecordable"
        Me.lbl_EntryLogRecordable.Size = New System.Drawing.Size(220, 12)
        Me.lbl_EntryLogRecordable.TabIndex = 1
        Me.lbl_EntryLogRecordable.Text = "进出纪录"
        Me.lbl_EntryLogRecordable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_AdminPassword_TZ
        '
        Me.lbl_AdminPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AdminPassword_TZ.Location = New System.Drawing.Point(4, 140)
        Me.lbl_AdminPassword_TZ.Name = "lbl_AdminPassword_TZ"
        Me.lbl_AdminPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_AdminPassword_TZ.TabIndex = 1
        Me.lbl_AdminPassword_TZ.Text = "管理者密码时区"
        Me.lbl_AdminPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CardOrPassword_TZ
        '
        Me.lbl_CardOrPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardOrPassword_TZ.Location = New System.Drawing.Point(4, 246)
        Me.lbl_CardOrPassword_TZ.Name = "lbl_CardOrPassword_TZ"
        Me.lbl_CardOrPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_CardOrPassword_TZ.TabIndex = 1
        Me.lbl_CardOrPassword_TZ.Text = "卡片或密码时区"
        Me.lbl_CardOrPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorOpenDelayTime
        '
        Me.lbl_DoorOpenDelayTime.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorOpenDelayTime.Location = New System.Drawing.Point(4, 300)
        Me.lbl_DoorOpenDelayTime.Name = "lbl_DoorOpenDelayTime"
        Me.lbl_DoorOpenDelayTime.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DoorOpenDelayTime.TabIndex = 1
        Me.lbl_DoorOpenDelayTime.Text = "开门延迟时间"
        Me.lbl_DoorOpenDelayTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorOpenDelayTime_Unit
        '
        Me.lbl_DoorOpenDelayTime_Unit.AutoSize = True
        Me.lbl_DoorOpenDelayTime_Unit.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorOpenDelayTime_Unit.Location = New System.Drawing.Point(360, 300)
        Me.lbl_DoorOpenDelayTime_Unit.Name = "lbl_DoorOpenDelayTime_Unit"
        Me.lbl_DoorOpenDelayTime_Unit.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorOpenDelayTime_Unit.TabIndex = 1
        Me.lbl_DoorOpenDelayTime_Unit.Text = "秒"
        '
        'lbl_DoorCloseDelayTime_Unit
        '
        Me.lbl_DoorCloseDelayTime_Unit.AutoSize = True
        Me.lbl_DoorCloseDelayTime_Unit.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorCloseDelayTime_Unit.Location = New System.Drawing.Point(360, 272)
        Me.lbl_DoorCloseDelayTime_Unit.Name = "lbl_DoorCloseDelayTime_Unit"
        Me.lbl_DoorCloseDelayTime_Unit.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorCloseDelayTime_Unit.TabIndex = 1
        Me.lbl_DoorCloseDelayTime_Unit.Text = "秒"
        '
        'lbl_AntiPassBack_Level_Out
        '
        Me.lbl_AntiPassBack_Level_Out.AutoSize = True
        Me.lbl_AntiPassBack_Level_Out.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Level_Out.Location = New System.Drawing.Point(387, 379)
        Me.lbl_AntiPassBack_Level_Out.Name = "lbl_AntiPassBack_Level_Out"
        Me.lbl_AntiPassBack_Level_Out.Size = New System.Drawing.Size(17, 12)
        Me.lbl_AntiPassBack_Level_Out.TabIndex = 1
        Me.lbl_AntiPassBack_Level_Out.Text = "出"
        '
        'lbl_AntiPassBack_Level_In
        '
        Me.lbl_AntiPassBack_Level_In.AutoSize = True
        Me.lbl_AntiPassBack_Level_In.Location = New System.Drawing.Point(263, 379)
        Me.lbl_AntiPassBack_Level_In.Name = "lbl_AntiPassBack_Level_In"
        Me.lbl_AntiPassBack_Level_In.Size = New System.Drawing.Size(17, 12)
        Me.lbl_AntiPassBack_Level_In.TabIndex = 1
        Me.lbl_AntiPassBack_Level_In.Text = "进"
        '
        'lbl_AntiPassBack_Level
        '
        Me.lbl_AntiPassBack_Level.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AntiPassBack_Level.Location = New System.Drawing.Point(4, 378)
        Me.lbl_AntiPassBack_Level.Name = "lbl_AntiPassBack_Level"
        Me.lbl_AntiPassBack_Level.Size = New System.Drawing.Size(220, 12)
        Me.lbl_AntiPassBack_Level.TabIndex = 1
        Me.lbl_AntiPassBack_Level.Text = "反潜回等级"
        Me.lbl_AntiPassBack_Level.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_CardAndAdminPassword_TZ
        '
        Me.lbl_CardAndAdminPassword_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CardAndAdminPassword_TZ.Location = New System.Drawing.Point(4, 114)
        Me.lbl_CardAndAdminPassword_TZ.Name = "lbl_CardAndAdminPassword_TZ"
        Me.lbl_CardAndAdminPassword_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_CardAndAdminPassword_TZ.TabIndex = 1
        Me.lbl_CardAndAdminPassword_TZ.Text = "卡片及管理者密码时区"
        Me.lbl_CardAndAdminPassword_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Card_TZ
        '
        Me.lbl_Card_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Card_TZ.Location = New System.Drawing.Point(4, 218)
        Me.lbl_Card_TZ.Name = "lbl_Card_TZ"
        Me.lbl_Card_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_Card_TZ.TabIndex = 1
        Me.lbl_Card_TZ.Text = "卡片时区"
        Me.lbl_Card_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_FirstCardIn_TZ
        '
        Me.lbl_FirstCardIn_TZ.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FirstCardIn_TZ.Location = New System.Drawing.Point(4, 38)
        Me.lbl_FirstCardIn_TZ.Name = "lbl_FirstCardIn_TZ"
        Me.lbl_FirstCardIn_TZ.Size = New System.Drawing.Size(220, 12)
        Me.lbl_FirstCardIn_TZ.TabIndex = 1
        Me.lbl_FirstCardIn_TZ.Text = "首卡开门时区"
        Me.lbl_FirstCardIn_TZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_AccessLogRecord
        '
        Me.cbo_AccessLogRecord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AccessLogRecord.FormattingEnabled = True
        Me.cbo_AccessLogRecord.Location = New System.Drawing.Point(233, 427)
        Me.cbo_AccessLogRecord.Name = "cbo_AccessLogRecord"
        Me.cbo_AccessLogRecord.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AccessLogRecord.TabIndex = 29
        '
        'cbo_ExitButtonTimeZoneIndex
        '
        Me.cbo_ExitButtonTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_ExitButtonTimeZoneIndex.FormattingEnabled = True
        Me.cbo_ExitButtonTimeZoneIndex.Location = New System.Drawing.Point(233, 348)
        Me.cbo_ExitButtonTimeZoneIndex.Name = "cbo_ExitButtonTimeZoneIndex"
        Me.cbo_ExitButtonTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_ExitButtonTimeZoneIndex.TabIndex = 26
        '
        'cbo_AdminPasswordTimeZoneIndex
        '
        Me.cbo_AdminPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AdminPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_AdminPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 138)
        Me.cbo_AdminPasswordTimeZoneIndex.Name = "cbo_AdminPasswordTimeZoneIndex"
        Me.cbo_AdminPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AdminPasswordTimeZoneIndex.TabIndex = 12
        '
        'cbo_CardOnlyTimeZoneIndex
        '
        Me.cbo_CardOnlyTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOnlyTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardOnlyTimeZoneIndex.Location = New System.Drawing.Point(233, 216)
        Me.cbo_CardOnlyTimeZoneIndex.Name = "cbo_CardOnlyTimeZoneIndex"
        Me.cbo_CardOnlyTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOnlyTimeZoneIndex.TabIndex = 18
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 60)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex.TabIndex = 2
        '
        'cbo_DoorSensorMode
        '
        Me.cbo_DoorSensorMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorSensorMode.FormattingEnabled = True
        Me.cbo_DoorSensorMode.Location = New System.Drawing.Point(233, 453)
        Me.cbo_DoorSensorMode.Name = "cbo_DoorSensorMode"
        Me.cbo_DoorSensorMode.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DoorSensorMode.TabIndex = 30
        '
        'cbo_LockReleaseTimeZoneIndex
        '
        Me.cbo_LockReleaseTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_LockReleaseTimeZoneIndex.FormattingEnabled = True
        Me.cbo_LockReleaseTimeZoneIndex.Location = New System.Drawing.Point(233, 322)
        Me.cbo_LockReleaseTimeZoneIndex.Name = "cbo_LockReleaseTimeZoneIndex"
        Me.cbo_LockReleaseTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_LockReleaseTimeZoneIndex.TabIndex = 24
        '
        'cbo_CardAndAdminPasswordTimeZoneIndex
        '
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 112)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Name = "cbo_CardAndAdminPasswordTimeZoneIndex"
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex.TabIndex = 10
        '
        'cbo_CommonPasswordTimeZoneIndex
        '
        Me.cbo_CommonPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CommonPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CommonPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 190)
        Me.cbo_CommonPasswordTimeZoneIndex.Name = "cbo_CommonPasswordTimeZoneIndex"
        Me.cbo_CommonPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CommonPasswordTimeZoneIndex.TabIndex = 16
        '
        'cbo_CardOrCommonPasswordTimeZoneIndex
        '
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 242)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Name = "cbo_CardOrCommonPasswordTimeZoneIndex"
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex.TabIndex = 20
        '
        'cbo_MultipleBadgeTimeZoneIndex
        '
        Me.cbo_MultipleBadgeTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex.Location = New System.Drawing.Point(233, 86)
        Me.cbo_MultipleBadgeTimeZoneIndex.Name = "cbo_MultipleBadgeTimeZoneIndex"
        Me.cbo_MultipleBadgeTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex.TabIndex = 6
        '
        'cbo_CardAndPersonalPasswordTimeZoneIndex
        '
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.FormattingEnabled = True
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Location = New System.Drawing.Point(233, 164)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Name = "cbo_CardAndPersonalPasswordTimeZoneIndex"
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex.TabIndex = 14
        '
        'cbo_FirstSpecifiedCardINTimeZoneIndex
        '
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.FormattingEnabled = True
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Location = New System.Drawing.Point(233, 34)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Name = "cbo_FirstSpecifiedCardINTimeZoneIndex"
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.Size = New System.Drawing.Size(121, 20)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex.TabIndex = 0
        '
        'btn_Write
        '
        Me.btn_Write.Location = New System.Drawing.Point(267, 524)
        Me.btn_Write.Name = "btn_Write"
        Me.btn_Write.Size = New System.Drawing.Size(87, 23)
        Me.btn_Write.TabIndex = 32
        Me.btn_Write.Text = "OK"
        Me.btn_Write.UseVisualStyleBackColor = True
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Location = New System.Drawing.Point(362, 61)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.Size = New System.Drawing.Size(84, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type.TabIndex = 3
        '
        'cbo_MultipleBadgeTimeZoneIndex_Type
        '
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Location = New System.Drawing.Point(362, 87)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Name = "cbo_MultipleBadgeTimeZoneIndex_Type"
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.Size = New System.Drawing.Size(84, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type.TabIndex = 7
        '
        'cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded
        '
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.FormattingEnabled = True
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Location = New System.Drawing.Point(410, 322)
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Name = "cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded"
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.Size = New System.Drawing.Size(70, 20)
        Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded.TabIndex = 25
        '
        'lbl_LockRelease_TZ_FirstCard
        '
        Me.lbl_LockRelease_TZ_FirstCard.AutoSize = True
        Me.lbl_LockRelease_TZ_FirstCard.BackColor = System.Drawing.Color.Transparent
        Me.lbl_LockRelease_TZ_FirstCard.Location = New System.Drawing.Point(375, 326)
        Me.lbl_LockRelease_TZ_FirstCard.Name = "lbl_LockRelease_TZ_FirstCard"
        Me.lbl_LockRelease_TZ_FirstCard.Size = New System.Drawing.Size(29, 12)
        Me.lbl_LockRelease_TZ_FirstCard.TabIndex = 1
        Me.lbl_LockRelease_TZ_FirstCard.Text = "首卡"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label25.Location = New System.Drawing.Point(2, 513)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(700, 1)
        Me.Label25.TabIndex = 1
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(360, 524)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(87, 23)
        Me.btn_Cancel.TabIndex = 33
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_DoorRelayEnergied
        '
        Me.lbl_DoorRelayEnergied.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorRelayEnergied.Location = New System.Drawing.Point(4, 481)
        Me.lbl_DoorRelayEnergied.Name = "lbl_DoorRelayEnergied"
        Me.lbl_DoorRelayEnergied.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DoorRelayEnergied.TabIndex = 5
        Me.lbl_DoorRelayEnergied.Text = "Door Relay Energied"
        Me.lbl_DoorRelayEnergied.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_DoorRelayEnergied
        '
        Me.cbo_DoorRelayEnergied.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DoorRelayEnergied.FormattingEnabled = True
        Me.cbo_DoorRelayEnergied.Location = New System.Drawing.Point(233, 479)
        Me.cbo_DoorRelayEnergied.Name = "cbo_DoorRelayEnergied"
        Me.cbo_DoorRelayEnergied.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DoorRelayEnergied.TabIndex = 31
        '
        'cbo_CardOnlyTimeZoneIndex_Out
        '
        Me.cbo_CardOnlyTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOnlyTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_CardOnlyTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 215)
        Me.cbo_CardOnlyTimeZoneIndex_Out.Name = "cbo_CardOnlyTimeZoneIndex_Out"
        Me.cbo_CardOnlyTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOnlyTimeZoneIndex_Out.TabIndex = 19
        '
        'cbo_CommonPasswordTimeZoneIndex_Out
        '
        Me.cbo_CommonPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CommonPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_CommonPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 190)
        Me.cbo_CommonPasswordTimeZoneIndex_Out.Name = "cbo_CommonPasswordTimeZoneIndex_Out"
        Me.cbo_CommonPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CommonPasswordTimeZoneIndex_Out.TabIndex = 17
        '
        'cbo_MultipleBadgeTimeZoneIndex_Out
        '
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 86)
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.Name = "cbo_MultipleBadgeTimeZoneIndex_Out"
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex_Out.TabIndex = 8
        '
        'cbo_CardOrCommonPasswordTimeZoneIndex_Out
        '
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 242)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.Name = "cbo_CardOrCommonPasswordTimeZoneIndex_Out"
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out.TabIndex = 21
        '
        'cbo_CardAndAdminPasswordTimeZoneIndex_Out
        '
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 112)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.Name = "cbo_CardAndAdminPasswordTimeZoneIndex_Out"
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out.TabIndex = 11
        '
        'cbo_CardAndPersonalPasswordTimeZoneIndex_Out
        '
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 164)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.Name = "cbo_CardAndPersonalPasswordTimeZoneIndex_Out"
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out.TabIndex = 15
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 60)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out.TabIndex = 4
        '
        'cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out
        '
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.FormattingEnabled = True
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Location = New System.Drawing.Point(608, 61)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Name = "cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out"
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.Size = New System.Drawing.Size(84, 20)
        Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out.TabIndex = 5
        '
        'cbo_AdminPasswordTimeZoneIndex_Out
        '
        Me.cbo_AdminPasswordTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_AdminPasswordTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_AdminPasswordTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 138)
        Me.cbo_AdminPasswordTimeZoneIndex_Out.Name = "cbo_AdminPasswordTimeZoneIndex_Out"
        Me.cbo_AdminPasswordTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_AdminPasswordTimeZoneIndex_Out.TabIndex = 13
        '
        'cbo_MultipleBadgeTimeZoneIndex_Type_Out
        '
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.FormattingEnabled = True
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.Location = New System.Drawing.Point(608, 87)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.Name = "cbo_MultipleBadgeTimeZoneIndex_Type_Out"
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.Size = New System.Drawing.Size(84, 20)
        Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out.TabIndex = 9
        '
        'cbo_FirstSpecifiedCardINTimeZoneIndex_Out
        '
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.FormattingEnabled = True
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.Location = New System.Drawing.Point(479, 34)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.Name = "cbo_FirstSpecifiedCardINTimeZoneIndex_Out"
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.Size = New System.Drawing.Size(121, 20)
        Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out.TabIndex = 1
        '
        'lbl_Out
        '
        Me.lbl_Out.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Out.Location = New System.Drawing.Point(500, 19)
        Me.lbl_Out.Name = "lbl_Out"
        Me.lbl_Out.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Out.TabIndex = 7
        Me.lbl_Out.Text = "出"
        Me.lbl_Out.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_In
        '
        Me.lbl_In.BackColor = System.Drawing.Color.Transparent
        Me.lbl_In.Location = New System.Drawing.Point(254, 19)
        Me.lbl_In.Name = "lbl_In"
        Me.lbl_In.Size = New System.Drawing.Size(100, 12)
        Me.lbl_In.TabIndex = 7
        Me.lbl_In.Text = "进"
        Me.lbl_In.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DoorCloseDelayTime_Unit_Out
        '
        Me.lbl_DoorCloseDelayTime_Unit_Out.AutoSize = True
        Me.lbl_DoorCloseDelayTime_Unit_Out.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorCloseDelayTime_Unit_Out.Location = New System.Drawing.Point(127, 4)
        Me.lbl_DoorCloseDelayTime_Unit_Out.Name = "lbl_DoorCloseDelayTime_Unit_Out"
        Me.lbl_DoorCloseDelayTime_Unit_Out.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorCloseDelayTime_Unit_Out.TabIndex = 1
        Me.lbl_DoorCloseDelayTime_Unit_Out.Text = "秒"
        '
        'lbl_DoorOpenDelayTime_Unit_Out
        '
        Me.lbl_DoorOpenDelayTime_Unit_Out.AutoSize = True
        Me.lbl_DoorOpenDelayTime_Unit_Out.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DoorOpenDelayTime_Unit_Out.Location = New System.Drawing.Point(127, 27)
        Me.lbl_DoorOpenDelayTime_Unit_Out.Name = "lbl_DoorOpenDelayTime_Unit_Out"
        Me.lbl_DoorOpenDelayTime_Unit_Out.Size = New System.Drawing.Size(17, 12)
        Me.lbl_DoorOpenDelayTime_Unit_Out.TabIndex = 1
        Me.lbl_DoorOpenDelayTime_Unit_Out.Text = "秒"
        '
        'nup_LockReleaseTime_Out
        '
        Me.nup_LockReleaseTime_Out.Location = New System.Drawing.Point(0, 0)
        Me.nup_LockReleaseTime_Out.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_LockReleaseTime_Out.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_LockReleaseTime_Out.Name = "nup_LockReleaseTime_Out"
        Me.nup_LockReleaseTime_Out.Size = New System.Drawing.Size(121, 21)
        Me.nup_LockReleaseTime_Out.TabIndex = 0
        Me.nup_LockReleaseTime_Out.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nup_DoorOpenDelayTime_Out
        '
        Me.nup_DoorOpenDelayTime_Out.Location = New System.Drawing.Point(0, 27)
        Me.nup_DoorOpenDelayTime_Out.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nup_DoorOpenDelayTime_Out.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_DoorOpenDelayTime_Out.Name = "nup_DoorOpenDelayTime_Out"
        Me.nup_DoorOpenDelayTime_Out.Size = New System.Drawing.Size(121, 21)
        Me.nup_DoorOpenDelayTime_Out.TabIndex = 1
        Me.nup_DoorOpenDelayTime_Out.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.nup_LockReleaseTime_Out)
        Me.Panel1.Controls.Add(Me.lbl_DoorCloseDelayTime_Unit_Out)
        Me.Panel1.Controls.Add(Me.lbl_DoorOpenDelayTime_Unit_Out)
        Me.Panel1.Controls.Add(Me.nup_DoorOpenDelayTime_Out)
        Me.Panel1.Location = New System.Drawing.Point(479, 268)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(206, 53)
        Me.Panel1.TabIndex = 8
        Me.Panel1.Visible = False
        '
        'cbo_DualInterlockingChecking
        '
        Me.cbo_DualInterlockingChecking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DualInterlockingChecking.FormattingEnabled = True
        Me.cbo_DualInterlockingChecking.Location = New System.Drawing.Point(233, 401)
        Me.cbo_DualInterlockingChecking.Name = "cbo_DualInterlockingChecking"
        Me.cbo_DualInterlockingChecking.Size = New System.Drawing.Size(121, 20)
        Me.cbo_DualInterlockingChecking.TabIndex = 34
        '
        'lbl_DualInterLock
        '
        Me.lbl_DualInterLock.BackColor = System.Drawing.Color.Transparent
        Me.lbl_DualInterLock.Location = New System.Drawing.Point(4, 403)
        Me.lbl_DualInterLock.Name = "lbl_DualInterLock"
        Me.lbl_DualInterLock.Size = New System.Drawing.Size(220, 12)
        Me.lbl_DualInterLock.TabIndex = 35
        Me.lbl_DualInterLock.Text = "多门互锁"
        Me.lbl_DualInterLock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Door_EntrySettingBF670W
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(705, 555)
        Me.Controls.Add(Me.cbo_DualInterlockingChecking)
        Me.Controls.Add(Me.lbl_DualInterLock)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_In)
        Me.Controls.Add(Me.lbl_Out)
        Me.Controls.Add(Me.cbo_DoorRelayEnergied)
        Me.Controls.Add(Me.lbl_DoorRelayEnergied)
        Me.Controls.Add(Me.cbo_FirstSpecifiedCardINTimeZoneIndex_Out)
        Me.Controls.Add(Me.cbo_FirstSpecifiedCardINTimeZoneIndex)
        Me.Controls.Add(Me.lbl_CardAndAdminPassword_TZ)
        Me.Controls.Add(Me.lbl_FirstCardIn_TZ)
        Me.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex_Type_Out)
        Me.Controls.Add(Me.lbl_AdminPassword_TZ)
        Me.Controls.Add(Me.cbo_AdminPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex_Type)
        Me.Controls.Add(Me.cbo_AdminPasswordTimeZoneIndex)
        Me.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out)
        Me.Controls.Add(Me.cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded)
        Me.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.lbl_MultiCardAndPersonalPassword_TZ)
        Me.Controls.Add(Me.btn_Write)
        Me.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.nup_AntiPassBackOutLevel)
        Me.Controls.Add(Me.cbo_CardAndPersonalPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex)
        Me.Controls.Add(Me.cbo_CardAndAdminPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.cbo_CardAndPersonalPasswordTimeZoneIndex)
        Me.Controls.Add(Me.cbo_CardAndAdminPasswordTimeZoneIndex)
        Me.Controls.Add(Me.nup_DoorOpenDelayTime)
        Me.Controls.Add(Me.lbl_MultiCard_TZ)
        Me.Controls.Add(Me.cbo_CardOrCommonPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.nup_LockReleaseTime)
        Me.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex_Out)
        Me.Controls.Add(Me.cbo_CardOrCommonPasswordTimeZoneIndex)
        Me.Controls.Add(Me.cbo_MultipleBadgeTimeZoneIndex)
        Me.Controls.Add(Me.nup_AntiPassBackINLevel)
        Me.Controls.Add(Me.lbl_DoorCloseDelayTime)
        Me.Controls.Add(Me.cbo_CommonPasswordTimeZoneIndex_Out)
        Me.Controls.Add(Me.lbl_Password_TZ)
        Me.Controls.Add(Me.cbo_CommonPasswordTimeZoneIndex)
        Me.Controls.Add(Me.lbl_ExitButton_TZ)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.lbl_DoorSensorMode)
        Me.Controls.Add(Me.cbo_LockReleaseTimeZoneIndex)
        Me.Controls.Add(Me.cbo_DoorSensorMode)
        Me.Controls.Add(Me.lbl_CardAndPersonalPassword_TZ)
        Me.Controls.Add(Me.cbo_CardOnlyTimeZoneIndex_Out)
        Me.Controls.Add(Me.lbl_LockRelease_TZ)
        Me.Controls.Add(Me.cbo_CardOnlyTimeZoneIndex)
        Me.Controls.Add(Me.lbl_EntryLogRecordable)
        Me.Controls.Add(Me.cbo_ExitButtonTimeZoneIndex)
        Me.Controls.Add(Me.cbo_AccessLogRecord)
        Me.Controls.Add(Me.lbl_CardOrPassword_TZ)
        Me.Controls.Add(Me.lbl_Card_TZ)
        Me.Controls.Add(Me.lbl_DoorOpenDelayTime)
        Me.Controls.Add(Me.lbl_AntiPassBack_Level)
        Me.Controls.Add(Me.lbl_DoorOpenDelayTime_Unit)
        Me.Controls.Add(Me.lbl_AntiPassBack_Level_In)
        Me.Controls.Add(Me.lbl_DoorCloseDelayTime_Unit)
        Me.Controls.Add(Me.lbl_AntiPassBack_Level_Out)
        Me.Controls.Add(Me.lbl_LockRelease_TZ_FirstCard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Door_EntrySettingBF670W"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cofigure"
        CType(Me.nup_AntiPassBackOutLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_DoorOpenDelayTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_LockReleaseTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_AntiPassBackINLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_LockReleaseTime_Out, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_DoorOpenDelayTime_Out, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbo_AccessLogRecord As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_ExitButtonTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_AdminPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardOnlyTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_LockReleaseTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardAndAdminPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CommonPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardOrCommonPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardAndPersonalPasswordTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_FirstSpecifiedCardINTimeZoneIndex As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_DoorSensorMode As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DoorCloseDelayTime As System.Windows.Forms.Label
    Friend WithEvents lbl_Password_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_ExitButton_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_MultiCard_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorSensorMode As System.Windows.Forms.Label
    Friend WithEvents lbl_CardAndPersonalPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_LockRelease_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_MultiCardAndPersonalPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_EntryLogRecordable As System.Windows.Forms.Label
    Friend WithEvents lbl_AdminPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_CardOrPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorOpenDelayTime As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Level As System.Windows.Forms.Label
    Friend WithEvents lbl_CardAndAdminPassword_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_Card_TZ As System.Windows.Forms.Label
    Friend WithEvents lbl_FirstCardIn_TZ As System.Windows.Forms.Label
    Friend WithEvents nup_AntiPassBackOutLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents nup_AntiPassBackINLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_AntiPassBack_Level_Out As System.Windows.Forms.Label
    Friend WithEvents lbl_AntiPassBack_Level_In As System.Windows.Forms.Label
    Friend WithEvents nup_DoorOpenDelayTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nup_LockReleaseTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_DoorOpenDelayTime_Unit As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorCloseDelayTime_Unit As System.Windows.Forms.Label
    Friend WithEvents btn_Write As System.Windows.Forms.Button
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex_Type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_LockReleaseTimeZoneIndex_AfterFirstCardNeeded As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_LockRelease_TZ_FirstCard As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_DoorRelayEnergied As System.Windows.Forms.Label
    Friend WithEvents cbo_DoorRelayEnergied As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardOnlyTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CommonPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardOrCommonPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardAndAdminPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CardAndPersonalPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeAndPersonalPasswordTimeZoneIndex_Type_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_AdminPasswordTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_MultipleBadgeTimeZoneIndex_Type_Out As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_FirstSpecifiedCardINTimeZoneIndex_Out As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Out As System.Windows.Forms.Label
    Friend WithEvents lbl_In As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorCloseDelayTime_Unit_Out As System.Windows.Forms.Label
    Friend WithEvents lbl_DoorOpenDelayTime_Unit_Out As System.Windows.Forms.Label
    Friend WithEvents nup_LockReleaseTime_Out As System.Windows.Forms.NumericUpDown
    Friend WithEvents nup_DoorOpenDelayTime_Out As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbo_DualInterlockingChecking As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DualInterLock As System.Windows.Forms.Label
End Class
