<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ControlCenter
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ControlCenter))
        Me.spl_Horizontal = New System.Windows.Forms.SplitContainer()
        Me.pnl_Terminal = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn_DateTime = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_SyncDateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GetDateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AutoSyncDateTimeSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_EntryLog = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_GetAllNonRetreivedLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_GetRecord_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GetEntryLogAmount = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ClearRecordsFromTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AutoDownloadRecordSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_RemoteControl = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_FireAlarmStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FireAlarmStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_AlarmStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ForceOpenDoor_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ForceCloseDoor_ALl = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DoorBacktoNormalStatus_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ToView = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_GetTerminalInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_GetTerminalDatetime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_SearchBF50BF20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_GetBF50BF20Status = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Elevator = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Lift_SetFirstFloor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Lift_RemoteCall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Lift_ClearSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_MoreAction = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_IPCameraConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_WebpassConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_PasswordSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_RebootTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.spl_Vertical = New System.Windows.Forms.SplitContainer()
        Me.lst_RunInfo = New System.Windows.Forms.ListView()
        Me.TimeListViewColumn = New System.Windows.Forms.ColumnHeader()
        Me.ActionListViewColumn = New System.Windows.Forms.ColumnHeader()
        Me.DetailListViewColumn = New System.Windows.Forms.ColumnHeader()
        Me.lbl_Description_RunInfo = New System.Windows.Forms.Label()
        Me.btn_Lift_SetLiftUserType = New System.Windows.Forms.ToolStripMenuItem()
        Me.spl_Horizontal.Panel1.SuspendLayout()
        Me.spl_Horizontal.Panel2.SuspendLayout()
        Me.spl_Horizontal.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.spl_Vertical.Panel2.SuspendLayout()
        Me.spl_Vertical.SuspendLayout()
        Me.SuspendLayout()
        '
        'spl_Horizontal
        '
        Me.spl_Horizontal.BackColor = System.Drawing.Color.Transparent
        Me.spl_Horizontal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_Horizontal.Location = New System.Drawing.Point(0, 0)
        Me.spl_Horizontal.Name = "spl_Horizontal"
        Me.spl_Horizontal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spl_Horizontal.Panel1
        '
        Me.spl_Horizontal.Panel1.Controls.Add(Me.pnl_Terminal)
        Me.spl_Horizontal.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'spl_Horizontal.Panel2
        '
        Me.spl_Horizontal.Panel2.Controls.Add(Me.spl_Vertical)
        Me.spl_Horizontal.Panel2MinSize = 1
        Me.spl_Horizontal.Size = New System.Drawing.Size(641, 459)
        Me.spl_Horizontal.SplitterDistance = 171
        Me.spl_Horizontal.TabIndex = 0
        '
        'pnl_Terminal
        '
        Me.pnl_Terminal.BackColor = System.Drawing.Color.White
        Me.pnl_Terminal.Location = New System.Drawing.Point(77, 66)
        Me.pnl_Terminal.Name = "pnl_Terminal"
        Me.pnl_Terminal.Size = New System.Drawing.Size(443, 56)
        Me.pnl_Terminal.TabIndex = 2
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_DateTime, Me.btn_EntryLog, Me.btn_RemoteControl, Me.btn_ToView, Me.ToolStripSeparator3, Me.btn_Elevator, Me.btn_MoreAction})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(641, 39)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_DateTime
        '
        Me.btn_DateTime.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_SyncDateTime, Me.ToolStripSeparator11, Me.btn_GetDateTime, Me.ToolStripSeparator10, Me.btn_AutoSyncDateTimeSetting})
        Me.btn_DateTime.Image = My.Resources.Resources.SyncTime
        Me.btn_DateTime.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_DateTime.Name = "btn_DateTime"
        Me.btn_DateTime.Size = New System.Drawing.Size(66, 36)
        Me.btn_DateTime.Text = "DateTime"
        Me.btn_DateTime.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_SyncDateTime
        '
        Me.btn_SyncDateTime.Name = "btn_SyncDateTime"
        Me.btn_SyncDateTime.Size = New System.Drawing.Size(172, 22)
        Me.btn_SyncDateTime.Text = "Sync Datetime"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(169, 6)
        '
        'btn_GetDateTime
        '
        Me.btn_GetDateTime.Name = "btn_GetDateTime"
        Me.btn_GetDateTime.Size = New System.Drawing.Size(172, 22)
        Me.btn_GetDateTime.Text = "Get Datetime"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(169, 6)
        Me.ToolStripSeparator10.Visible = False
        '
        'btn_AutoSyncDateTimeSetting
        '
        Me.btn_AutoSyncDateTimeSetting.Name = "btn_AutoSyncDateTimeSetting"
        Me.btn_AutoSyncDateTimeSetting.Size = New System.Drawing.Size(172, 22)
        Me.btn_AutoSyncDateTimeSetting.Text = "Auto Sync Setting"
        Me.btn_AutoSyncDateTimeSetting.Visible = False
        '
        'btn_EntryLog
        '
        Me.btn_EntryLog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_GetAllNonRetreivedLogs, Me.btn_GetRecord_All, Me.ToolStripSeparator7, Me.btn_GetEntryLogAmount, Me.ToolStripSeparator5, Me.btn_ClearRecordsFromTerminal, Me.ToolStripSeparator6, Me.btn_AutoDownloadRecordSetting})
        Me.btn_EntryLog.Image = My.Resources.Resources.EntryLog
        Me.btn_EntryLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_EntryLog.Name = "btn_EntryLog"
        Me.btn_EntryLog.Size = New System.Drawing.Size(66, 36)
        Me.btn_EntryLog.Text = "EntryLog"
        Me.btn_EntryLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_GetAllNonRetreivedLogs
        '
        Me.btn_GetAllNonRetreivedLogs.Name = "btn_GetAllNonRetreivedLogs"
        Me.btn_GetAllNonRetreivedLogs.Size = New System.Drawing.Size(238, 22)
        Me.btn_GetAllNonRetreivedLogs.Text = "GetNonRetreivedLog"
        '
        'btn_GetRecord_All
        '
        Me.btn_GetRecord_All.Name = "btn_GetRecord_All"
        Me.btn_GetRecord_All.Size = New System.Drawing.Size(238, 22)
        Me.btn_GetRecord_All.Text = "GetAllEntryLog"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(235, 6)
        '
        'btn_GetEntryLogAmount
        '
        Me.btn_GetEntryLogAmount.Name = "btn_GetEntryLogAmount"
        Me.btn_GetEntryLogAmount.Size = New System.Drawing.Size(238, 22)
        Me.btn_GetEntryLogAmount.Text = "GetEntryLogAmount"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(235, 6)
        '
        'btn_ClearRecordsFromTerminal
        '
        Me.btn_ClearRecordsFromTerminal.Name = "btn_ClearRecordsFromTerminal"
        Me.btn_ClearRecordsFromTerminal.Size = New System.Drawing.Size(238, 22)
        Me.btn_ClearRecordsFromTerminal.Text = "ClearAllEntryLogFromTerminal"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(235, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        'btn_AutoDownloadRecordSetting
        '
        Me.btn_AutoDownloadRecordSetting.Name = "btn_AutoDownloadRecordSetting"
        Me.btn_AutoDownloadRecordSetting.Size = New System.Drawing.Size(238, 22)
        Me.btn_AutoDownloadRecordSetting.Text = "AutoDownloadEntryLogSetting"
        Me.btn_AutoDownloadRecordSetting.Visible = False
        '
        'btn_RemoteControl
        '
        Me.btn_RemoteControl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_FireAlarmStart, Me.btn_FireAlarmStop, Me.btn_AlarmStop, Me.ToolStripSeparator1, Me.btn_ForceOpenDoor_All, Me.btn_ForceCloseDoor_ALl, Me.btn_DoorBacktoNormalStatus_All})
        Me.btn_RemoteControl.Image = My.Resources.Resources.RemoteControl
        Me.btn_RemoteControl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_RemoteControl.Name = "btn_RemoteControl"
        Me.btn_RemoteControl.Size = New System.Drawing.Size(96, 36)
        Me.btn_RemoteControl.Text = "RemoteControl"
        Me.btn_RemoteControl.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_FireAlarmStart
        '
        Me.btn_FireAlarmStart.Name = "btn_FireAlarmStart"
        Me.btn_FireAlarmStart.Size = New System.Drawing.Size(214, 22)
        Me.btn_FireAlarmStart.Text = "FireAlarmStart"
        '
        'btn_FireAlarmStop
        '
        Me.btn_FireAlarmStop.Name = "btn_FireAlarmStop"
        Me.btn_FireAlarmStop.Size = New System.Drawing.Size(214, 22)
        Me.btn_FireAlarmStop.Text = "FireAlarmStop"
        '
        'btn_AlarmStop
        '
        Me.btn_AlarmStop.Name = "btn_AlarmStop"
        Me.btn_AlarmStop.Size = New System.Drawing.Size(214, 22)
        Me.btn_AlarmStop.Text = "AlarmStop"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(211, 6)
        '
        'btn_ForceOpenDoor_All
        '
        Me.btn_ForceOpenDoor_All.Name = "btn_ForceOpenDoor_All"
        Me.btn_ForceOpenDoor_All.Size = New System.Drawing.Size(214, 22)
        Me.btn_ForceOpenDoor_All.Text = "ForceOpenAllDoor"
        '
        'btn_ForceCloseDoor_ALl
        '
        Me.btn_ForceCloseDoor_ALl.Name = "btn_ForceCloseDoor_ALl"
        Me.btn_ForceCloseDoor_ALl.Size = New System.Drawing.Size(214, 22)
        Me.btn_ForceCloseDoor_ALl.Text = "ForceCloseAllDoor"
        '
        'btn_DoorBacktoNormalStatus_All
        '
        Me.btn_DoorBacktoNormalStatus_All.Name = "btn_DoorBacktoNormalStatus_All"
        Me.btn_DoorBacktoNormalStatus_All.Size = New System.Drawing.Size(214, 22)
        Me.btn_DoorBacktoNormalStatus_All.Text = "AllDoorBackToNormalState"
        '
        'btn_ToView
        '
        Me.btn_ToView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_GetTerminalInfo, Me.btn_GetTerminalDatetime, Me.ToolStripSeparator4, Me.btn_SearchBF50BF20, Me.btn_GetBF50BF20Status})
        Me.btn_ToView.Image = My.Resources.Resources.view
        Me.btn_ToView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ToView.Name = "btn_ToView"
        Me.btn_ToView.Size = New System.Drawing.Size(42, 36)
        Me.btn_ToView.Text = "View"
        Me.btn_ToView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_GetTerminalInfo
        '
        Me.btn_GetTerminalInfo.Name = "btn_GetTerminalInfo"
        Me.btn_GetTerminalInfo.Size = New System.Drawing.Size(184, 22)
        Me.btn_GetTerminalInfo.Text = "TerminalInformation"
        '
        'btn_GetTerminalDatetime
        '
        Me.btn_GetTerminalDatetime.Name = "btn_GetTerminalDatetime"
        Me.btn_GetTerminalDatetime.Size = New System.Drawing.Size(184, 22)
        Me.btn_GetTerminalDatetime.Text = "GetTerminalDatetime"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(181, 6)
        '
        'btn_SearchBF50BF20
        '
        Me.btn_SearchBF50BF20.Name = "btn_SearchBF50BF20"
        Me.btn_SearchBF50BF20.Size = New System.Drawing.Size(184, 22)
        Me.btn_SearchBF50BF20.Text = "Search BF50/BF20"
        '
        'btn_GetBF50BF20Status
        '
        Me.btn_GetBF50BF20Status.Name = "btn_GetBF50BF20Status"
        Me.btn_GetBF50BF20Status.Size = New System.Drawing.Size(184, 22)
        Me.btn_GetBF50BF20Status.Text = "BF50/BF20 Status"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'btn_Elevator
        '
        Me.btn_Elevator.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Lift_SetFirstFloor, Me.btn_Lift_SetLiftUserType, Me.ToolStripSeparator9, Me.btn_Lift_RemoteCall, Me.ToolStripSeparator8, Me.btn_Lift_ClearSetting})
        Me.btn_Elevator.Image = CType(resources.GetObject("btn_Elevator.Image"), System.Drawing.Image)
        Me.btn_Elevator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Elevator.Name = "btn_Elevator"
        Me.btn_Elevator.Size = New System.Drawing.Size(42, 36)
        Me.btn_Elevator.Text = "电梯"
        Me.btn_Elevator.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Lift_SetFirstFloor
        '
        Me.btn_Lift_SetFirstFloor.Name = "btn_Lift_SetFirstFloor"
        Me.btn_Lift_SetFirstFloor.Size = New System.Drawing.Size(178, 22)
        Me.btn_Lift_SetFirstFloor.Text = "设置首层"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(175, 6)
        '
        'btn_Lift_RemoteCall
        '
        Me.btn_Lift_RemoteCall.Name = "btn_Lift_RemoteCall"
        Me.btn_Lift_RemoteCall.Size = New System.Drawing.Size(178, 22)
        Me.btn_Lift_RemoteCall.Text = "呼叫至指定楼层"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(175, 6)
        '
        'btn_Lift_ClearSetting
        '
        Me.btn_Lift_ClearSetting.Name = "btn_Lift_ClearSetting"
        Me.btn_Lift_ClearSetting.Size = New System.Drawing.Size(178, 22)
        Me.btn_Lift_ClearSetting.Text = "清除电梯设置"
        '
        'btn_MoreAction
        '
        Me.btn_MoreAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_IPCameraConfig, Me.btn_WebpassConfig, Me.btn_PasswordSetting, Me.btn_RebootTerminal})
        Me.btn_MoreAction.Image = My.Resources.Resources.MoreAction
        Me.btn_MoreAction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MoreAction.Name = "btn_MoreAction"
        Me.btn_MoreAction.Size = New System.Drawing.Size(42, 36)
        Me.btn_MoreAction.Text = "More"
        Me.btn_MoreAction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_IPCameraConfig
        '
        Me.btn_IPCameraConfig.Name = "btn_IPCameraConfig"
        Me.btn_IPCameraConfig.Size = New System.Drawing.Size(208, 22)
        Me.btn_IPCameraConfig.Text = "IP Camera Configuration"
        '
        'btn_WebpassConfig
        '
        Me.btn_WebpassConfig.Name = "btn_WebpassConfig"
        Me.btn_WebpassConfig.Size = New System.Drawing.Size(208, 22)
        Me.btn_WebpassConfig.Text = "Webpass Configuration"
        '
        'btn_PasswordSetting
        '
        Me.btn_PasswordSetting.Name = "btn_PasswordSetting"
        Me.btn_PasswordSetting.Size = New System.Drawing.Size(208, 22)
        Me.btn_PasswordSetting.Text = "Password Setting"
        '
        'btn_RebootTerminal
        '
        Me.btn_RebootTerminal.Name = "btn_RebootTerminal"
        Me.btn_RebootTerminal.Size = New System.Drawing.Size(208, 22)
        Me.btn_RebootTerminal.Text = "Reboot Terminal"
        Me.btn_RebootTerminal.Visible = False
        '
        'spl_Vertical
        '
        Me.spl_Vertical.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_Vertical.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl_Vertical.ForeColor = System.Drawing.SystemColors.ControlText
        Me.spl_Vertical.Location = New System.Drawing.Point(0, 0)
        Me.spl_Vertical.Name = "spl_Vertical"
        '
        'spl_Vertical.Panel2
        '
        Me.spl_Vertical.Panel2.Controls.Add(Me.lst_RunInfo)
        Me.spl_Vertical.Panel2.Controls.Add(Me.lbl_Description_RunInfo)
        Me.spl_Vertical.Size = New System.Drawing.Size(641, 284)
        Me.spl_Vertical.SplitterDistance = 177
        Me.spl_Vertical.TabIndex = 0
        '
        'lst_RunInfo
        '
        Me.lst_RunInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TimeListViewColumn, Me.ActionListViewColumn, Me.DetailListViewColumn})
        Me.lst_RunInfo.FullRowSelect = True
        Me.lst_RunInfo.GridLines = True
        Me.lst_RunInfo.HideSelection = False
        Me.lst_RunInfo.Location = New System.Drawing.Point(60, 56)
        Me.lst_RunInfo.Name = "lst_RunInfo"
        Me.lst_RunInfo.ShowItemToolTips = True
        Me.lst_RunInfo.Size = New System.Drawing.Size(375, 104)
        Me.lst_RunInfo.TabIndex = 0
        Me.lst_RunInfo.UseCompatibleStateImageBehavior = False
        Me.lst_RunInfo.View = System.Windows.Forms.View.Details
        '
        'TimeListViewColumn
        '
        Me.TimeListViewColumn.Text = "Time"
        '
        'ActionListViewColumn
        '
        Me.ActionListViewColumn.Text = "Command"
        Me.ActionListViewColumn.Width = 130
        '
        'DetailListViewColumn
        '
        Me.DetailListViewColumn.Text = "Detail"
        Me.DetailListViewColumn.Width = 200
        '
        'lbl_Description_RunInfo
        '
        Me.lbl_Description_RunInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Description_RunInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Description_RunInfo.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Description_RunInfo.Name = "lbl_Description_RunInfo"
        Me.lbl_Description_RunInfo.Size = New System.Drawing.Size(460, 23)
        Me.lbl_Description_RunInfo.TabIndex = 1
        Me.lbl_Description_RunInfo.Text = "Instance Info"
        Me.lbl_Description_RunInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Lift_SetLiftUserType
        '
        Me.btn_Lift_SetLiftUserType.Name = "btn_Lift_SetLiftUserType"
        Me.btn_Lift_SetLiftUserType.Size = New System.Drawing.Size(178, 22)
        Me.btn_Lift_SetLiftUserType.Text = "Set Lift User Type"
        '
        'frm_ControlCenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 459)
        Me.Controls.Add(Me.spl_Horizontal)
        Me.Name = "frm_ControlCenter"
        Me.Tag = "210"
        Me.Text = "Control Center"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.spl_Horizontal.Panel1.ResumeLayout(False)
        Me.spl_Horizontal.Panel2.ResumeLayout(False)
        Me.spl_Horizontal.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.spl_Vertical.Panel2.ResumeLayout(False)
        Me.spl_Vertical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents spl_Horizontal As System.Windows.Forms.SplitContainer
    Friend WithEvents spl_Vertical As System.Windows.Forms.SplitContainer
    Friend WithEvents lst_RunInfo As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents pnl_Terminal As System.Windows.Forms.Panel
    Friend WithEvents btn_EntryLog As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_GetRecord_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_MoreAction As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_RemoteControl As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_FireAlarmStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_FireAlarmStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_AlarmStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_ForceOpenDoor_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ForceCloseDoor_ALl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DoorBacktoNormalStatus_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_IPCameraConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_WebpassConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeListViewColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ActionListViewColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DetailListViewColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_Description_RunInfo As System.Windows.Forms.Label
    Friend WithEvents btn_ToView As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_GetTerminalDatetime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GetBF50BF20Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_SearchBF50BF20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GetEntryLogAmount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_GetAllNonRetreivedLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AutoDownloadRecordSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_GetTerminalInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ClearRecordsFromTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_PasswordSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Elevator As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Lift_SetFirstFloor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Lift_RemoteCall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Lift_ClearSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_DateTime As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_SyncDateTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GetDateTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AutoSyncDateTimeSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_RebootTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Lift_SetLiftUserType As System.Windows.Forms.ToolStripMenuItem

End Class
