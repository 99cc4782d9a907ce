Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnu_System = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_Terminal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_Configure = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_TimeSet = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_TimeZone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_Door = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_Group = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_Holiday = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_FunctionKey = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_FunctionKeyTrigger = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_System_MultiBagdeID = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_EventControl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_EmailAlarm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_RingBell = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_System_ConsoleCenter = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_System_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Monitor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Monitor_Image = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Monitor_Text = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Monitor_Map = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Setting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Setting_Person = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Setting_Department = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Setting_Title = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Setting_AutoRegisterUser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone_ZoneDefine = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Zone_InOutDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone_InOutCount = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Zone_CurrentInZone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone_NoRecordInZone = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone_HaveRecordInZone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Zone_StayTimeDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Zone_StayTimeSum = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Zone_Alarm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Lift = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Lift_GroupAccession = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Lift_ControlCenter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Lift_Person = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_EntryLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_CardHistory = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Report_User_FirstAndLastRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_Door_FirstAndLast = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Report_VisitorRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_GuardtouringRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_DefenseCardRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Report_AccountLogInOut = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Report_NormalRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_UnNormalRecord = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Report_ErrorLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Report_Customize = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_RuleDefine = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_ShiftDefine = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_Holiday = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_KQ_BatchShift = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_UnShiftReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_ShiftReport = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_KQ_SignCard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_AskLeave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_WorkOut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_OverWork = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_KQ_DataAnalyze = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_DetailReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_MonthReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_KQ_ClearData = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_SystemLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_LorrilorInformation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_UserRoot = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_ModifyPassword = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_RoleManagement = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_UserManagement = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_Import = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_ImportPerson = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_ImportFromOldLorrilor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_ImportFromLorrilor1_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_ImportFromLorrilor1_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_BackupAndRestore = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_BackupLorrilor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_RestoreLorrilor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_DatabaseConnection = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_EmailAlarm = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.mnu_Tool_Option = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Tool_LorrilorAdvancedSetting = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Help = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Help_Content = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Help_HostPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnu_Help_About = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Tree_menu = New System.Windows.Forms.TreeView
        Me.pnl_Control = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lbl_MainInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_CountOfProgress = New System.Windows.Forms.ToolStripStatusLabel
        Me.pro_Main = New System.Windows.Forms.ToolStripProgressBar
        Me.lbl_Total = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_ItemCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_LogonInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_DatetimeInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_ServerName = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_ServerStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.pic_LogoMenu = New System.Windows.Forms.PictureBox
        Me.pnl_Menu = New System.Windows.Forms.Panel
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.pic_LogoMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(64, 64)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_System, Me.mnu_Monitor, Me.mnu_Setting, Me.mnu_Zone, Me.mnu_Lift, Me.mnu_Report, Me.mnu_KQ, Me.mnu_Tool, Me.mnu_Help})
        Me.MenuStrip1.Location = New System.Drawing.Point(121, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(703, 55)
        Me.MenuStrip1.TabIndex = 4
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnu_System
        '
        Me.mnu_System.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_System_Terminal, Me.mnu_System_Configure, Me.mnu_System_ConsoleCenter, Me.ToolStripSeparator3, Me.mnu_System_Exit})
        Me.mnu_System.Name = "mnu_System"
        Me.mnu_System.Size = New System.Drawing.Size(53, 51)
        Me.mnu_System.Text = "System"
        '
        'mnu_System_Terminal
        '
        Me.mnu_System_Terminal.Name = "mnu_System_Terminal"
        Me.mnu_System_Terminal.Size = New System.Drawing.Size(148, 22)
        Me.mnu_System_Terminal.Text = "Terminal"
        '
        'mnu_System_Configure
        '
        Me.mnu_System_Configure.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_System_TimeSet, Me.mnu_System_TimeZone, Me.mnu_System_Door, Me.mnu_System_Group, Me.mnu_System_Holiday, Me.mnu_System_FunctionKey, Me.mnu_System_FunctionKeyTrigger, Me.ToolStripSeparator1, Me.mnu_System_MultiBagdeID, Me.mnu_System_EventControl, Me.mnu_System_EmailAlarm, Me.mnu_System_RingBell})
        Me.mnu_System_Configure.Name = "mnu_System_Configure"
        Me.mnu_System_Configure.Size = New System.Drawing.Size(148, 22)
        Me.mnu_System_Configure.Text = "DoorControl"
        '
        'mnu_System_TimeSet
        '
        Me.mnu_System_TimeSet.Name = "mnu_System_TimeSet"
        Me.mnu_System_TimeSet.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_TimeSet.Text = "TimeSet"
        '
        'mnu_System_TimeZone
        '
        Me.mnu_System_TimeZone.Name = "mnu_System_TimeZone"
        Me.mnu_System_TimeZone.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_TimeZone.Text = "TimeZone"
        '
        'mnu_System_Door
        '
        Me.mnu_System_Door.Name = "mnu_System_Door"
        Me.mnu_System_Door.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_Door.Text = "Door"
        '
        'mnu_System_Group
        '
        Me.mnu_System_Group.Name = "mnu_System_Group"
        Me.mnu_System_Group.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_Group.Text = "Group"
        '
        'mnu_System_Holiday
        '
        Me.mnu_System_Holiday.Name = "mnu_System_Holiday"
        Me.mnu_System_Holiday.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_Holiday.Text = "Holiday"
        '
        'mnu_System_FunctionKey
        '
        Me.mnu_System_FunctionKey.Name = "mnu_System_FunctionKey"
        Me.mnu_System_FunctionKey.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_FunctionKey.Text = "FunctionKey"
        '
        'mnu_System_FunctionKeyTrigger
        '
        Me.mnu_System_FunctionKeyTrigger.Name = "mnu_System_FunctionKeyTrigger"
        Me.mnu_System_FunctionKeyTrigger.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_FunctionKeyTrigger.Text = "FunctionKey Trigger"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_System_MultiBagdeID
        '
        Me.mnu_System_MultiBagdeID.Name = "mnu_System_MultiBagdeID"
        Me.mnu_System_MultiBagdeID.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_MultiBagdeID.Text = "MultiBadgeID"
        '
        'mnu_System_EventControl
        '
        Me.mnu_System_EventControl.Name = "mnu_System_EventControl"
        Me.mnu_System_EventControl.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_EventControl.Text = "EventControl"
        '
        'mnu_System_EmailAlarm
        '
        Me.mnu_System_EmailAlarm.Name = "mnu_System_EmailAlarm"
        Me.mnu_System_EmailAlarm.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_EmailAlarm.Text = "EmailAlarm"
        '
        'mnu_System_RingBell
        '
        Me.mnu_System_RingBell.Name = "mnu_System_RingBell"
        Me.mnu_System_RingBell.Size = New System.Drawing.Size(184, 22)
        Me.mnu_System_RingBell.Text = "RingBell"
        '
        'mnu_System_ConsoleCenter
        '
        Me.mnu_System_ConsoleCenter.Name = "mnu_System_ConsoleCenter"
        Me.mnu_System_ConsoleCenter.Size = New System.Drawing.Size(148, 22)
        Me.mnu_System_ConsoleCenter.Text = "ControlCenter"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(145, 6)
        '
        'mnu_System_Exit
        '
        Me.mnu_System_Exit.Name = "mnu_System_Exit"
        Me.mnu_System_Exit.Size = New System.Drawing.Size(148, 22)
        Me.mnu_System_Exit.Text = "Exit"
        '
        'mnu_Monitor
        '
        Me.mnu_Monitor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Monitor_Image, Me.mnu_Monitor_Text, Me.ToolStripSeparator2, Me.mnu_Monitor_Map})
        Me.mnu_Monitor.Name = "mnu_Monitor"
        Me.mnu_Monitor.Size = New System.Drawing.Size(59, 51)
        Me.mnu_Monitor.Text = "Monitor"
        '
        'mnu_Monitor_Image
        '
        Me.mnu_Monitor_Image.Name = "mnu_Monitor_Image"
        Me.mnu_Monitor_Image.Size = New System.Drawing.Size(142, 22)
        Me.mnu_Monitor_Image.Text = "MonitorImage"
        '
        'mnu_Monitor_Text
        '
        Me.mnu_Monitor_Text.Name = "mnu_Monitor_Text"
        Me.mnu_Monitor_Text.Size = New System.Drawing.Size(142, 22)
        Me.mnu_Monitor_Text.Text = "MonitorText"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(139, 6)
        '
        'mnu_Monitor_Map
        '
        Me.mnu_Monitor_Map.Name = "mnu_Monitor_Map"
        Me.mnu_Monitor_Map.Size = New System.Drawing.Size(142, 22)
        Me.mnu_Monitor_Map.Text = "MonitorMap"
        '
        'mnu_Setting
        '
        Me.mnu_Setting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Setting_Person, Me.mnu_Setting_Department, Me.mnu_Setting_Title, Me.ToolStripSeparator6, Me.mnu_Setting_AutoRegisterUser})
        Me.mnu_Setting.Name = "mnu_Setting"
        Me.mnu_Setting.Size = New System.Drawing.Size(59, 51)
        Me.mnu_Setting.Text = "Setting"
        '
        'mnu_Setting_Person
        '
        Me.mnu_Setting_Person.Name = "mnu_Setting_Person"
        Me.mnu_Setting_Person.Size = New System.Drawing.Size(136, 22)
        Me.mnu_Setting_Person.Text = "Person"
        '
        'mnu_Setting_Department
        '
        Me.mnu_Setting_Department.Name = "mnu_Setting_Department"
        Me.mnu_Setting_Department.Size = New System.Drawing.Size(136, 22)
        Me.mnu_Setting_Department.Text = "Department"
        '
        'mnu_Setting_Title
        '
        Me.mnu_Setting_Title.Name = "mnu_Setting_Title"
        Me.mnu_Setting_Title.Size = New System.Drawing.Size(136, 22)
        Me.mnu_Setting_Title.Text = "WorkTitle"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(133, 6)
        '
        'mnu_Setting_AutoRegisterUser
        '
        Me.mnu_Setting_AutoRegisterUser.Name = "mnu_Setting_AutoRegisterUser"
        Me.mnu_Setting_AutoRegisterUser.Size = New System.Drawing.Size(136, 22)
        Me.mnu_Setting_AutoRegisterUser.Text = "AutoRegUser"
        '
        'mnu_Zone
        '
        Me.mnu_Zone.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Zone_ZoneDefine, Me.ToolStripSeparator16, Me.mnu_Zone_InOutDetail, Me.mnu_Zone_InOutCount, Me.ToolStripSeparator19, Me.mnu_Zone_CurrentInZone, Me.mnu_Zone_NoRecordInZone, Me.mnu_Zone_HaveRecordInZone, Me.ToolStripSeparator18, Me.mnu_Zone_StayTimeDetail, Me.mnu_Zone_StayTimeSum, Me.ToolStripSeparator20, Me.mnu_Zone_Alarm})
        Me.mnu_Zone.Name = "mnu_Zone"
        Me.mnu_Zone.Size = New System.Drawing.Size(41, 51)
        Me.mnu_Zone.Text = "Zone"
        '
        'mnu_Zone_ZoneDefine
        '
        Me.mnu_Zone_ZoneDefine.Name = "mnu_Zone_ZoneDefine"
        Me.mnu_Zone_ZoneDefine.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_ZoneDefine.Text = "Zone Define"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Zone_InOutDetail
        '
        Me.mnu_Zone_InOutDetail.Name = "mnu_Zone_InOutDetail"
        Me.mnu_Zone_InOutDetail.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_InOutDetail.Text = "In Out Detail"
        '
        'mnu_Zone_InOutCount
        '
        Me.mnu_Zone_InOutCount.Name = "mnu_Zone_InOutCount"
        Me.mnu_Zone_InOutCount.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_InOutCount.Text = "In Out Sum"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Zone_CurrentInZone
        '
        Me.mnu_Zone_CurrentInZone.Name = "mnu_Zone_CurrentInZone"
        Me.mnu_Zone_CurrentInZone.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_CurrentInZone.Text = "Current In Zone"
        '
        'mnu_Zone_NoRecordInZone
        '
        Me.mnu_Zone_NoRecordInZone.Name = "mnu_Zone_NoRecordInZone"
        Me.mnu_Zone_NoRecordInZone.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_NoRecordInZone.Text = "No Record User"
        '
        'mnu_Zone_HaveRecordInZone
        '
        Me.mnu_Zone_HaveRecordInZone.Name = "mnu_Zone_HaveRecordInZone"
        Me.mnu_Zone_HaveRecordInZone.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_HaveRecordInZone.Text = "Have Record User"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Zone_StayTimeDetail
        '
        Me.mnu_Zone_StayTimeDetail.Name = "mnu_Zone_StayTimeDetail"
        Me.mnu_Zone_StayTimeDetail.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_StayTimeDetail.Text = "Stay Time Detail"
        '
        'mnu_Zone_StayTimeSum
        '
        Me.mnu_Zone_StayTimeSum.Name = "mnu_Zone_StayTimeSum"
        Me.mnu_Zone_StayTimeSum.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_StayTimeSum.Text = "Stay Time Sum"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Zone_Alarm
        '
        Me.mnu_Zone_Alarm.Name = "mnu_Zone_Alarm"
        Me.mnu_Zone_Alarm.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Zone_Alarm.Text = "Unusual Alarm"
        '
        'mnu_Lift
        '
        Me.mnu_Lift.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Lift_GroupAccession, Me.mnu_Lift_ControlCenter, Me.mnu_Lift_Person})
        Me.mnu_Lift.Name = "mnu_Lift"
        Me.mnu_Lift.Size = New System.Drawing.Size(41, 51)
        Me.mnu_Lift.Text = "Lift"
        '
        'mnu_Lift_GroupAccession
        '
        Me.mnu_Lift_GroupAccession.Name = "mnu_Lift_GroupAccession"
        Me.mnu_Lift_GroupAccession.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Lift_GroupAccession.Text = "Group Accession"
        '
        'mnu_Lift_ControlCenter
        '
        Me.mnu_Lift_ControlCenter.Name = "mnu_Lift_ControlCenter"
        Me.mnu_Lift_ControlCenter.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Lift_ControlCenter.Text = "Lift Control Center"
        '
        'mnu_Lift_Person
        '
        Me.mnu_Lift_Person.Name = "mnu_Lift_Person"
        Me.mnu_Lift_Person.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Lift_Person.Text = "Person"
        '
        'mnu_Report
        '
        Me.mnu_Report.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Report_EntryLog, Me.mnu_Report_CardHistory, Me.ToolStripSeparator21, Me.mnu_Report_User_FirstAndLastRecord, Me.mnu_Report_Door_FirstAndLast, Me.ToolStripSeparator13, Me.mnu_Report_VisitorRecord, Me.mnu_Report_GuardtouringRecord, Me.mnu_Report_DefenseCardRecord, Me.ToolStripSeparator14, Me.mnu_Report_AccountLogInOut, Me.ToolStripSeparator15, Me.mnu_Report_NormalRecord, Me.mnu_Report_UnNormalRecord, Me.ToolStripSeparator23, Me.mnu_Report_ErrorLog, Me.mnu_Report_Customize})
        Me.mnu_Report.Name = "mnu_Report"
        Me.mnu_Report.Size = New System.Drawing.Size(53, 51)
        Me.mnu_Report.Text = "Report"
        '
        'mnu_Report_EntryLog
        '
        Me.mnu_Report_EntryLog.Name = "mnu_Report_EntryLog"
        Me.mnu_Report_EntryLog.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_EntryLog.Text = "EntryLog"
        '
        'mnu_Report_CardHistory
        '
        Me.mnu_Report_CardHistory.Name = "mnu_Report_CardHistory"
        Me.mnu_Report_CardHistory.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_CardHistory.Text = "CardNoHistory"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_Report_User_FirstAndLastRecord
        '
        Me.mnu_Report_User_FirstAndLastRecord.Name = "mnu_Report_User_FirstAndLastRecord"
        Me.mnu_Report_User_FirstAndLastRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_User_FirstAndLastRecord.Text = "FirstAndLast"
        '
        'mnu_Report_Door_FirstAndLast
        '
        Me.mnu_Report_Door_FirstAndLast.Name = "mnu_Report_Door_FirstAndLast"
        Me.mnu_Report_Door_FirstAndLast.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_Door_FirstAndLast.Text = "门首末笔记录报表"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_Report_VisitorRecord
        '
        Me.mnu_Report_VisitorRecord.Name = "mnu_Report_VisitorRecord"
        Me.mnu_Report_VisitorRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_VisitorRecord.Text = "访客进出记录报表"
        '
        'mnu_Report_GuardtouringRecord
        '
        Me.mnu_Report_GuardtouringRecord.Name = "mnu_Report_GuardtouringRecord"
        Me.mnu_Report_GuardtouringRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_GuardtouringRecord.Text = "巡逻卡记录报表"
        '
        'mnu_Report_DefenseCardRecord
        '
        Me.mnu_Report_DefenseCardRecord.Name = "mnu_Report_DefenseCardRecord"
        Me.mnu_Report_DefenseCardRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_DefenseCardRecord.Text = "保全卡记录报表"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_Report_AccountLogInOut
        '
        Me.mnu_Report_AccountLogInOut.Name = "mnu_Report_AccountLogInOut"
        Me.mnu_Report_AccountLogInOut.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_AccountLogInOut.Text = "使用者登陆/登出报表"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_Report_NormalRecord
        '
        Me.mnu_Report_NormalRecord.Name = "mnu_Report_NormalRecord"
        Me.mnu_Report_NormalRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_NormalRecord.Text = "正常刷卡记录报表"
        '
        'mnu_Report_UnNormalRecord
        '
        Me.mnu_Report_UnNormalRecord.Name = "mnu_Report_UnNormalRecord"
        Me.mnu_Report_UnNormalRecord.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_UnNormalRecord.Text = "异常刷卡记录报表"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(181, 6)
        '
        'mnu_Report_ErrorLog
        '
        Me.mnu_Report_ErrorLog.Name = "mnu_Report_ErrorLog"
        Me.mnu_Report_ErrorLog.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_ErrorLog.Text = "mnu_Report_ErrorLog"
        '
        'mnu_Report_Customize
        '
        Me.mnu_Report_Customize.Name = "mnu_Report_Customize"
        Me.mnu_Report_Customize.Size = New System.Drawing.Size(184, 22)
        Me.mnu_Report_Customize.Text = "Customize Report..."
        Me.mnu_Report_Customize.Visible = False
        '
        'mnu_KQ
        '
        Me.mnu_KQ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_KQ_RuleDefine, Me.mnu_KQ_ShiftDefine, Me.mnu_KQ_Holiday, Me.ToolStripSeparator7, Me.mnu_KQ_BatchShift, Me.mnu_KQ_UnShiftReport, Me.mnu_KQ_ShiftReport, Me.ToolStripSeparator17, Me.mnu_KQ_SignCard, Me.mnu_KQ_AskLeave, Me.mnu_KQ_WorkOut, Me.mnu_KQ_OverWork, Me.ToolStripSeparator22, Me.mnu_KQ_DataAnalyze, Me.mnu_KQ_DetailReport, Me.mnu_KQ_MonthReport, Me.mnu_KQ_ClearData})
        Me.mnu_KQ.Name = "mnu_KQ"
        Me.mnu_KQ.Size = New System.Drawing.Size(29, 51)
        Me.mnu_KQ.Text = "KQ"
        '
        'mnu_KQ_RuleDefine
        '
        Me.mnu_KQ_RuleDefine.Name = "mnu_KQ_RuleDefine"
        Me.mnu_KQ_RuleDefine.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_RuleDefine.Text = "Rule Define"
        '
        'mnu_KQ_ShiftDefine
        '
        Me.mnu_KQ_ShiftDefine.Name = "mnu_KQ_ShiftDefine"
        Me.mnu_KQ_ShiftDefine.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_ShiftDefine.Text = "Shift Define"
        '
        'mnu_KQ_Holiday
        '
        Me.mnu_KQ_Holiday.Name = "mnu_KQ_Holiday"
        Me.mnu_KQ_Holiday.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_Holiday.Text = "Holiday"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(151, 6)
        '
        'mnu_KQ_BatchShift
        '
        Me.mnu_KQ_BatchShift.Name = "mnu_KQ_BatchShift"
        Me.mnu_KQ_BatchShift.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_BatchShift.Text = "Batch Shift"
        '
        'mnu_KQ_UnShiftReport
        '
        Me.mnu_KQ_UnShiftReport.Name = "mnu_KQ_UnShiftReport"
        Me.mnu_KQ_UnShiftReport.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_UnShiftReport.Text = "UnShift Report"
        '
        'mnu_KQ_ShiftReport
        '
        Me.mnu_KQ_ShiftReport.Name = "mnu_KQ_ShiftReport"
        Me.mnu_KQ_ShiftReport.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_ShiftReport.Text = "Shift Report"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(151, 6)
        '
        'mnu_KQ_SignCard
        '
        Me.mnu_KQ_SignCard.Name = "mnu_KQ_SignCard"
        Me.mnu_KQ_SignCard.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_SignCard.Text = "Sign Card"
        '
        'mnu_KQ_AskLeave
        '
        Me.mnu_KQ_AskLeave.Name = "mnu_KQ_AskLeave"
        Me.mnu_KQ_AskLeave.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_AskLeave.Text = "Ask Leave"
        '
        'mnu_KQ_WorkOut
        '
        Me.mnu_KQ_WorkOut.Name = "mnu_KQ_WorkOut"
        Me.mnu_KQ_WorkOut.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_WorkOut.Text = "Work Out"
        '
        'mnu_KQ_OverWork
        '
        Me.mnu_KQ_OverWork.Name = "mnu_KQ_OverWork"
        Me.mnu_KQ_OverWork.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_OverWork.Text = "OverWork"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(151, 6)
        '
        'mnu_KQ_DataAnalyze
        '
        Me.mnu_KQ_DataAnalyze.Name = "mnu_KQ_DataAnalyze"
        Me.mnu_KQ_DataAnalyze.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_DataAnalyze.Text = "Data Analyze"
        '
        'mnu_KQ_DetailReport
        '
        Me.mnu_KQ_DetailReport.Name = "mnu_KQ_DetailReport"
        Me.mnu_KQ_DetailReport.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_DetailReport.Text = "Detail Report"
        '
        'mnu_KQ_MonthReport
        '
        Me.mnu_KQ_MonthReport.Name = "mnu_KQ_MonthReport"
        Me.mnu_KQ_MonthReport.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_MonthReport.Text = "Month Report"
        '
        'mnu_KQ_ClearData
        '
        Me.mnu_KQ_ClearData.Name = "mnu_KQ_ClearData"
        Me.mnu_KQ_ClearData.Size = New System.Drawing.Size(154, 22)
        Me.mnu_KQ_ClearData.Text = "Clear Data"
        '
        'mnu_Tool
        '
        Me.mnu_Tool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tool_SystemLog, Me.mnu_Tool_LorrilorInformation, Me.ToolStripSeparator4, Me.mnu_Tool_UserRoot, Me.ToolStripSeparator9, Me.mnu_Tool_Import, Me.mnu_Tool_BackupAndRestore, Me.ToolStripSeparator5, Me.mnu_Tool_DatabaseConnection, Me.mnu_Tool_EmailAlarm, Me.ToolStripSeparator12, Me.mnu_Tool_Option, Me.mnu_Tool_LorrilorAdvancedSetting})
        Me.mnu_Tool.Name = "mnu_Tool"
        Me.mnu_Tool.Size = New System.Drawing.Size(41, 51)
        Me.mnu_Tool.Text = "Tool"
        '
        'mnu_Tool_SystemLog
        '
        Me.mnu_Tool_SystemLog.Name = "mnu_Tool_SystemLog"
        Me.mnu_Tool_SystemLog.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_SystemLog.Text = "SystemLog"
        '
        'mnu_Tool_LorrilorInformation
        '
        Me.mnu_Tool_LorrilorInformation.Name = "mnu_Tool_LorrilorInformation"
        Me.mnu_Tool_LorrilorInformation.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_LorrilorInformation.Text = "LorrilorInfo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(199, 6)
        '
        'mnu_Tool_UserRoot
        '
        Me.mnu_Tool_UserRoot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tool_ModifyPassword, Me.ToolStripSeparator8, Me.mnu_Tool_RoleManagement, Me.mnu_Tool_UserManagement})
        Me.mnu_Tool_UserRoot.Name = "mnu_Tool_UserRoot"
        Me.mnu_Tool_UserRoot.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_UserRoot.Text = "User"
        '
        'mnu_Tool_ModifyPassword
        '
        Me.mnu_Tool_ModifyPassword.Name = "mnu_Tool_ModifyPassword"
        Me.mnu_Tool_ModifyPassword.Size = New System.Drawing.Size(172, 22)
        Me.mnu_Tool_ModifyPassword.Text = "ModifyPassword"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(169, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'mnu_Tool_RoleManagement
        '
        Me.mnu_Tool_RoleManagement.Name = "mnu_Tool_RoleManagement"
        Me.mnu_Tool_RoleManagement.Size = New System.Drawing.Size(172, 22)
        Me.mnu_Tool_RoleManagement.Text = "RoleManagement"
        Me.mnu_Tool_RoleManagement.Visible = False
        '
        'mnu_Tool_UserManagement
        '
        Me.mnu_Tool_UserManagement.Name = "mnu_Tool_UserManagement"
        Me.mnu_Tool_UserManagement.Size = New System.Drawing.Size(172, 22)
        Me.mnu_Tool_UserManagement.Text = "AccountManagement"
        Me.mnu_Tool_UserManagement.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(199, 6)
        '
        'mnu_Tool_Import
        '
        Me.mnu_Tool_Import.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tool_ImportPerson, Me.ToolStripSeparator10, Me.mnu_Tool_ImportFromOldLorrilor})
        Me.mnu_Tool_Import.Name = "mnu_Tool_Import"
        Me.mnu_Tool_Import.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_Import.Text = "Import"
        Me.mnu_Tool_Import.Visible = False
        '
        'mnu_Tool_ImportPerson
        '
        Me.mnu_Tool_ImportPerson.Name = "mnu_Tool_ImportPerson"
        Me.mnu_Tool_ImportPerson.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Tool_ImportPerson.Text = "ImportPerson"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Tool_ImportFromOldLorrilor
        '
        Me.mnu_Tool_ImportFromOldLorrilor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tool_ImportFromLorrilor1_2, Me.mnu_Tool_ImportFromLorrilor1_1})
        Me.mnu_Tool_ImportFromOldLorrilor.Name = "mnu_Tool_ImportFromOldLorrilor"
        Me.mnu_Tool_ImportFromOldLorrilor.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Tool_ImportFromOldLorrilor.Text = "From Old Version"
        '
        'mnu_Tool_ImportFromLorrilor1_2
        '
        Me.mnu_Tool_ImportFromLorrilor1_2.Name = "mnu_Tool_ImportFromLorrilor1_2"
        Me.mnu_Tool_ImportFromLorrilor1_2.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Tool_ImportFromLorrilor1_2.Text = "From Lorrilor 1.2"
        '
        'mnu_Tool_ImportFromLorrilor1_1
        '
        Me.mnu_Tool_ImportFromLorrilor1_1.Name = "mnu_Tool_ImportFromLorrilor1_1"
        Me.mnu_Tool_ImportFromLorrilor1_1.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Tool_ImportFromLorrilor1_1.Text = "From Lorrilor 1.1"
        '
        'mnu_Tool_BackupAndRestore
        '
        Me.mnu_Tool_BackupAndRestore.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Tool_BackupLorrilor, Me.ToolStripSeparator11, Me.mnu_Tool_RestoreLorrilor})
        Me.mnu_Tool_BackupAndRestore.Name = "mnu_Tool_BackupAndRestore"
        Me.mnu_Tool_BackupAndRestore.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_BackupAndRestore.Text = "Backup And Restore"
        Me.mnu_Tool_BackupAndRestore.Visible = False
        '
        'mnu_Tool_BackupLorrilor
        '
        Me.mnu_Tool_BackupLorrilor.Name = "mnu_Tool_BackupLorrilor"
        Me.mnu_Tool_BackupLorrilor.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Tool_BackupLorrilor.Text = "Wizard - Backup"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(163, 6)
        '
        'mnu_Tool_RestoreLorrilor
        '
        Me.mnu_Tool_RestoreLorrilor.Name = "mnu_Tool_RestoreLorrilor"
        Me.mnu_Tool_RestoreLorrilor.Size = New System.Drawing.Size(166, 22)
        Me.mnu_Tool_RestoreLorrilor.Text = "Wizard - Restore"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(199, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'mnu_Tool_DatabaseConnection
        '
        Me.mnu_Tool_DatabaseConnection.Name = "mnu_Tool_DatabaseConnection"
        Me.mnu_Tool_DatabaseConnection.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_DatabaseConnection.Text = "Database Connection"
        Me.mnu_Tool_DatabaseConnection.Visible = False
        '
        'mnu_Tool_EmailAlarm
        '
        Me.mnu_Tool_EmailAlarm.Name = "mnu_Tool_EmailAlarm"
        Me.mnu_Tool_EmailAlarm.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_EmailAlarm.Text = "Email Alarm"
        Me.mnu_Tool_EmailAlarm.Visible = False
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(199, 6)
        Me.ToolStripSeparator12.Visible = False
        '
        'mnu_Tool_Option
        '
        Me.mnu_Tool_Option.Name = "mnu_Tool_Option"
        Me.mnu_Tool_Option.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_Option.Text = "Option"
        '
        'mnu_Tool_LorrilorAdvancedSetting
        '
        Me.mnu_Tool_LorrilorAdvancedSetting.Name = "mnu_Tool_LorrilorAdvancedSetting"
        Me.mnu_Tool_LorrilorAdvancedSetting.Size = New System.Drawing.Size(202, 22)
        Me.mnu_Tool_LorrilorAdvancedSetting.Text = "Lorrilor Advanced Setting"
        '
        'mnu_Help
        '
        Me.mnu_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Help_Content, Me.mnu_Help_HostPage, Me.mnu_Help_About})
        Me.mnu_Help.Name = "mnu_Help"
        Me.mnu_Help.Size = New System.Drawing.Size(41, 51)
        Me.mnu_Help.Text = "Help"
        Me.mnu_Help.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'mnu_Help_Content
        '
        Me.mnu_Help_Content.Name = "mnu_Help_Content"
        Me.mnu_Help_Content.Size = New System.Drawing.Size(118, 22)
        Me.mnu_Help_Content.Text = "内容"
        Me.mnu_Help_Content.Visible = False
        '
        'mnu_Help_HostPage
        '
        Me.mnu_Help_HostPage.Name = "mnu_Help_HostPage"
        Me.mnu_Help_HostPage.Size = New System.Drawing.Size(118, 22)
        Me.mnu_Help_HostPage.Text = "访问主页"
        Me.mnu_Help_HostPage.Visible = False
        '
        'mnu_Help_About
        '
        Me.mnu_Help_About.Name = "mnu_Help_About"
        Me.mnu_Help_About.Size = New System.Drawing.Size(118, 22)
        Me.mnu_Help_About.Text = "About"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(141, 61)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Tree_menu)
        Me.SplitContainer1.Panel1MinSize = 1
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_Control)
        Me.SplitContainer1.Size = New System.Drawing.Size(498, 359)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.TabIndex = 12
        '
        'Tree_menu
        '
        Me.Tree_menu.HideSelection = False
        Me.Tree_menu.Indent = 25
        Me.Tree_menu.ItemHeight = 18
        Me.Tree_menu.Location = New System.Drawing.Point(14, 60)
        Me.Tree_menu.Name = "Tree_menu"
        Me.Tree_menu.ShowRootLines = False
        Me.Tree_menu.Size = New System.Drawing.Size(121, 160)
        Me.Tree_menu.TabIndex = 14
        Me.Tree_menu.Visible = False
        '
        'pnl_Control
        '
        Me.pnl_Control.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnl_Control.Location = New System.Drawing.Point(63, 29)
        Me.pnl_Control.Name = "pnl_Control"
        Me.pnl_Control.Size = New System.Drawing.Size(229, 123)
        Me.pnl_Control.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_MainInfo, Me.lbl_CountOfProgress, Me.pro_Main, Me.lbl_Total, Me.lbl_ItemCount, Me.lbl_LogonInfo, Me.lbl_DatetimeInfo, Me.lbl_ServerName, Me.lbl_ServerStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 435)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(824, 22)
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lbl_MainInfo
        '
        Me.lbl_MainInfo.Name = "lbl_MainInfo"
        Me.lbl_MainInfo.Size = New System.Drawing.Size(371, 17)
        Me.lbl_MainInfo.Spring = True
        Me.lbl_MainInfo.Text = "Ready"
        Me.lbl_MainInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_CountOfProgress
        '
        Me.lbl_CountOfProgress.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.lbl_CountOfProgress.Name = "lbl_CountOfProgress"
        Me.lbl_CountOfProgress.Size = New System.Drawing.Size(35, 17)
        Me.lbl_CountOfProgress.Text = "1/100"
        Me.lbl_CountOfProgress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pro_Main
        '
        Me.pro_Main.AutoSize = False
        Me.pro_Main.Name = "pro_Main"
        Me.pro_Main.Size = New System.Drawing.Size(215, 16)
        Me.pro_Main.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pro_Main.Visible = False
        '
        'lbl_Total
        '
        Me.lbl_Total.Margin = New System.Windows.Forms.Padding(10, 3, 0, 2)
        Me.lbl_Total.Name = "lbl_Total"
        Me.lbl_Total.Size = New System.Drawing.Size(41, 17)
        Me.lbl_Total.Text = "Total:"
        '
        'lbl_ItemCount
        '
        Me.lbl_ItemCount.Margin = New System.Windows.Forms.Padding(0, 3, 30, 2)
        Me.lbl_ItemCount.Name = "lbl_ItemCount"
        Me.lbl_ItemCount.Size = New System.Drawing.Size(11, 17)
        Me.lbl_ItemCount.Text = "0"
        Me.lbl_ItemCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl_ItemCount.Visible = False
        '
        'lbl_LogonInfo
        '
        Me.lbl_LogonInfo.Margin = New System.Windows.Forms.Padding(15, 3, 0, 2)
        Me.lbl_LogonInfo.Name = "lbl_LogonInfo"
        Me.lbl_LogonInfo.Size = New System.Drawing.Size(59, 17)
        Me.lbl_LogonInfo.Text = "LogonInfo"
        Me.lbl_LogonInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_DatetimeInfo
        '
        Me.lbl_DatetimeInfo.Margin = New System.Windows.Forms.Padding(15, 3, 0, 2)
        Me.lbl_DatetimeInfo.Name = "lbl_DatetimeInfo"
        Me.lbl_DatetimeInfo.Size = New System.Drawing.Size(83, 17)
        Me.lbl_DatetimeInfo.Text = "Datetime Info"
        '
        'lbl_ServerName
        '
        Me.lbl_ServerName.Name = "lbl_ServerName"
        Me.lbl_ServerName.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lbl_ServerName.Size = New System.Drawing.Size(87, 17)
        Me.lbl_ServerName.Text = "ServerStatus"
        Me.lbl_ServerName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_ServerStatus
        '
        Me.lbl_ServerStatus.Name = "lbl_ServerStatus"
        Me.lbl_ServerStatus.Size = New System.Drawing.Size(83, 17)
        Me.lbl_ServerStatus.Text = "Not Connected"
        '
        'pic_LogoMenu
        '
        Me.pic_LogoMenu.BackColor = System.Drawing.Color.Transparent
        Me.pic_LogoMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_LogoMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.pic_LogoMenu.Location = New System.Drawing.Point(0, 0)
        Me.pic_LogoMenu.Name = "pic_LogoMenu"
        Me.pic_LogoMenu.Size = New System.Drawing.Size(121, 55)
        Me.pic_LogoMenu.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_LogoMenu.TabIndex = 15
        Me.pic_LogoMenu.TabStop = False
        '
        'pnl_Menu
        '
        Me.pnl_Menu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnl_Menu.Controls.Add(Me.MenuStrip1)
        Me.pnl_Menu.Controls.Add(Me.pic_LogoMenu)
        Me.pnl_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Menu.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Menu.Name = "pnl_Menu"
        Me.pnl_Menu.Size = New System.Drawing.Size(824, 55)
        Me.pnl_Menu.TabIndex = 16
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 457)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnl_Menu)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Lorrilor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.pic_LogoMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Menu.ResumeLayout(False)
        Me.pnl_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
