Imports Pub
Imports Custom

''' <summary>
''' The icon layout of the left bar: one group a module, with the same entries, labels and targets
''' as the tree in MainInitialize.vb. PanelParentControl stacks the group added last uppermost, so
''' each builder adds its groups in the reverse of the tree order.
''' </summary>
Partial Public Class MainInitialize

#Region "门禁图标"
    Private Sub icon_iniLeftBar_DoorAccession(ByVal pnlParent As PanelParentControl)
        Dim grp_report As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Main_Menu_Report"))
        grp_report.AddIcon(Lang.GetString("Form_ReportEntrylog_Title"), My.Resources.Resources.EntryLog, AddressOf frm.mnu_Report_EntryLog_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportCardHistory_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_CardHistory_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportFirstAndLast_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_FirstAndLastRecord_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportDoorFirstAndLast_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_Door_FirstAndLast_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportVisitorLog_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_VisitorRecord_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportGuardtouringLog_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_GuardtouringRecord_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportDefenseCardLog_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_DefenseCardRecord_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportAccountLogInAndOut_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_AccountLogInOut_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportNormalEntryLog_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_NormalRecord_Click)
        grp_report.AddIcon(Lang.GetString("Form_ReportUnNormalEntryLog_Title"), My.Resources.Resources.view, AddressOf frm.mnu_Report_UnNormalRecord_Click)

        Dim grp_setting As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Main_Menu_Setting"))
        grp_setting.AddIcon(Lang.GetString("Form_Person_Title"), My.Resources.Resources.AddChild, AddressOf frm.mnu_Setting_Person_Click)
        grp_setting.AddIcon(Lang.GetString("Form_Department_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_Setting_Department_Click)
        grp_setting.AddIcon(Lang.GetString("Form_WorkTitle_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_Setting_Title_Click)
        grp_setting.AddIcon(Lang.GetString("Form_AutoRegUser_Title"), My.Resources.Resources.upload, AddressOf frm.mnu_Setting_AutoRegisterUser_Click)

        Dim grp_system As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Main_Menu_System"))
        grp_system.AddIcon(Lang.GetString("Form_Terminal_Title"), My.Resources.Resources.RemoteControl, AddressOf frm.mnu_System_Terminal_Click)
        grp_system.AddIcon(Lang.GetString("Form_TimeSet_Title"), My.Resources.Resources.SyncTime, AddressOf frm.mnu_System_TimeSet_Click)
        grp_system.AddIcon(Lang.GetString("Form_TimeZone_Title"), My.Resources.Resources.SyncTime, AddressOf frm.mnu_System_TimeZone_Click)
        grp_system.AddIcon(Lang.GetString("Form_Door_Title"), My.Resources.Resources.EntryPoint, AddressOf frm.mnu_System_Door_Click)
        grp_system.AddIcon(Lang.GetString("Form_Group_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_Group_Click)
        grp_system.AddIcon(Lang.GetString("Form_Holiday_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_Holiday_Click)
        grp_system.AddIcon(Lang.GetString("Form_FunctionKey_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_FunctionKey_Click)
        grp_system.AddIcon(Lang.GetString("Form_FunctionKeyTrigger_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_FunctionKeyTrigger_Click)
        grp_system.AddIcon(Lang.GetString("Form_MultiBadgeID_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_MultiBagdeID_Click)
        grp_system.AddIcon(Lang.GetString("Form_EventControl_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_EventControl_Click)
        grp_system.AddIcon(Lang.GetString("Form_EmailAlarm_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_EmailAlarm_Click)
        grp_system.AddIcon(Lang.GetString("Form_Ring_Title"), My.Resources.Resources.tool, AddressOf frm.mnu_System_RingBell_Click)
        grp_system.AddIcon(Lang.GetString("Form_ControlCenter_Title"), My.Resources.Resources.Execute, AddressOf frm.mnu_System_ConsoleCenter_Click)
    End Sub
#End Region

#Region "电梯图标"
    Private Sub icon_iniLeftBar_Lift(ByVal pnlParent As PanelParentControl)
        Dim grp_lift As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Elevator_Title"))
        grp_lift.AddIcon(frm.mnu_Lift_ControlCenter.Text, My.Resources.Resources.Execute, AddressOf frm.mnu_Lift_ControlCenter_Click)
        grp_lift.AddIcon(frm.mnu_Lift_GroupAccession.Text, My.Resources.Resources.tool, AddressOf frm.mnu_Lift_GroupAccession_Click)
    End Sub
#End Region

#Region "监控图标"
    Private Sub icon_iniLeftBar_Monitor(ByVal pnlParent As PanelParentControl)
        Dim grp_monitor As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Main_Menu_Monitor"))
        grp_monitor.AddIcon(Lang.GetString("Form_MonitorImage_Title"), My.Resources.Resources.Camera, AddressOf frm.mnu_Monitor_Image_Click)
        grp_monitor.AddIcon(Lang.GetString("Form_MonitorText_Title"), My.Resources.Resources.ShowDetail, AddressOf frm.mnu_Monitor_Text_Click)
        grp_monitor.AddIcon(Lang.GetString("Form_MonitorMap_Title"), My.Resources.Resources.viewImage, AddressOf frm.mnu_Monitor_Map_Click)
    End Sub
#End Region

#Region "区域巡更图标"
    Private Sub icon_iniLeftBar_Zone(ByVal pnlParent As PanelParentControl)
        Dim grp_zone As PanelChildControl = pnlParent.AddItem(Lang.GetString("Form_Main_Menu_Zone"))
        grp_zone.AddIcon(frm.mnu_Zone_ZoneDefine.Text, My.Resources.Resources.tool, AddressOf frm.mnu_Zone_ZoneDefine_Click)
        grp_zone.AddIcon(frm.mnu_Zone_InOutDetail.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_InOutDetail_Click)
        grp_zone.AddIcon(frm.mnu_Zone_InOutCount.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_InOutCount_Click)
        grp_zone.AddIcon(frm.mnu_Zone_CurrentInZone.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_CurrentInZone_Click)
        grp_zone.AddIcon(frm.mnu_Zone_HaveRecordInZone.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_HaveRecordInZone_Click)
        grp_zone.AddIcon(frm.mnu_Zone_NoRecordInZone.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_NoRecordInZone_Click)
        grp_zone.AddIcon(frm.mnu_Zone_StayTimeSum.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_StayTimeSum_Click)
        grp_zone.AddIcon(frm.mnu_Zone_StayTimeDetail.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_StayTimeDetail_Click)
        grp_zone.AddIcon(frm.mnu_Zone_Alarm.Text, My.Resources.Resources.view, AddressOf frm.mnu_Zone_Alarm_Click)
    End Sub
#End Region

#Region "考勤图标"
    Private Sub icon_iniLeftBar_TimeAttendance(ByVal pnlParent As PanelParentControl)
        Dim grp_kq As PanelChildControl = pnlParent.AddItem(frm.mnu_KQ.Text)
        grp_kq.AddIcon(frm.mnu_KQ_RuleDefine.Text, My.Resources.Resources.tool, AddressOf frm.mnu_KQ_RuleDefine_Click)
        grp_kq.AddIcon(frm.mnu_KQ_ShiftDefine.Text, My.Resources.Resources.tool, AddressOf frm.mnu_KQ_ShiftDefine_Click)
        grp_kq.AddIcon(frm.mnu_KQ_Holiday.Text, My.Resources.Resources.tool, AddressOf frm.mnu_KQ_Holiday_Click)
        grp_kq.AddIcon(frm.mnu_KQ_BatchShift.Text, My.Resources.Resources.tool, AddressOf frm.mnu_KQ_BatchShift_Click)
        grp_kq.AddIcon(frm.mnu_KQ_ShiftReport.Text, My.Resources.Resources.view, AddressOf frm.mnu_KQ_ShiftReport_Click)
        grp_kq.AddIcon(frm.mnu_KQ_UnShiftReport.Text, My.Resources.Resources.view, AddressOf frm.mnu_KQ_UnShiftReport_Click)
        grp_kq.AddIcon(frm.mnu_KQ_AskLeave.Text, My.Resources.Resources.edit, AddressOf frm.mnu_KQ_AskLeave_Click)
        grp_kq.AddIcon(frm.mnu_KQ_SignCard.Text, My.Resources.Resources.edit, AddressOf frm.mnu_KQ_SignCard_Click)
        grp_kq.AddIcon(frm.mnu_KQ_WorkOut.Text, My.Resources.Resources.edit, AddressOf frm.mnu_KQ_WorkOut_Click)
        grp_kq.AddIcon(frm.mnu_KQ_OverWork.Text, My.Resources.Resources.edit, AddressOf frm.mnu_KQ_OverWork_Click)
        grp_kq.AddIcon(frm.mnu_KQ_DataAnalyze.Text, My.Resources.Resources.Execute, AddressOf frm.mnu_KQ_DataAnalyze_Click)
        grp_kq.AddIcon(frm.mnu_KQ_DetailReport.Text, My.Resources.Resources.view, AddressOf frm.mnu_KQ_DetailReport_Click)
        grp_kq.AddIcon(frm.mnu_KQ_MonthReport.Text, My.Resources.Resources.view, AddressOf frm.mnu_KQ_MonthReport_Click)
    End Sub
#End Region

End Class
