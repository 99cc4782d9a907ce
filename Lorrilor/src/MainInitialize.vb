' Builds the main form's left navigation bar, or hides it, depending on a configuration option.
' The bar is either a tree of menu entries or an icon panel. iniLeftBar must run first, because it
' stores the form in the frm field that every other method here reads. In tree mode each builder
' adds one top-level node for an enabled module, plus child nodes whose Name is a key. The click
' handler maps that same key back to one of the form's menu click handlers, so a key must be
' spelled identically in both places. Labels come from Lang resource strings or from the texts of
' the form's existing menu items.
Imports Pub
Imports Defpub
Imports Custom

Partial Public Class MainInitialize

    ''' <summary>
    ''' Set only by iniLeftBar. The tree builders and the node click handler dereference it, so they
    ''' depend on iniLeftBar having run.
    ''' </summary>
    Dim frm As frmMain = Nothing


    ''' <summary>
    ''' Chooses the left bar layout from the "Option/IsDisplayLeftBar" setting. "0" hides the panel,
    ''' "2" builds the tree, and any other value, including an empty or missing one, builds the icon
    ''' panel. Only modules that the module list reports as enabled get a branch or icon.
    ''' </summary>
    Public Sub iniLeftBar(ByVal MainForm As frmMain)
        frm = MainForm
        Dim md As Entity.ModuleList = Para.GetModuleList()

        Dim style As String = Func.GetNodeValue("Option/IsDisplayLeftBar")

        ' Collapsing Panel1 hides the whole left side of the split container, so no navigation
        ' control is built in this case.
        If style = "0" Then
            frm.SplitContainer1.Panel1Collapsed = True
        ElseIf style = "2" Then
            ' Clearing first means a rebuild does not leave duplicate branches. The builders look
            ' up parents by name, and a lookup by name finds the first match, so duplicates would
            ' make that lookup ambiguous.
            frm.Tree_menu.Nodes.Clear()
            ' The tree is built in this order: door access, monitor, lift, zone, time attendance.
            ' For example, with only door access and lift enabled, the top level ends up as
            ' system, setting, report, lift.
            If md.IsDoorAccession Then
                Me.tree_IniLeftBar_DoorAccession()
            End If
            If md.IsMonitor Then
                Me.tree_IniLeftBar_Monitor()
            End If
            If md.IsLift Then
                Me.tree_IniLeftBar_Lift()
            End If
            If md.IsZone Then
                Me.tree_IniLeftBar_Zone()
            End If
            If md.IsTimeAttendance Then
                Me.tree_IniLeftBar_TimeAttendance()
            End If

            frm.Tree_menu.Visible = True
            frm.Tree_menu.ExpandAll()

            ' An empty tree is possible when no module is enabled. Nodes(0) would throw in that
            ' case, so scrolling to the first node only happens when at least one exists.
            If frm.Tree_menu.Nodes.Count > 0 Then
                frm.Tree_menu.Nodes(0).EnsureVisible()
            End If
            frm.Tree_menu.Dock = DockStyle.Fill
            ' Clicks on the tree are routed through Tree_menu_NodeMouseClick, which dispatches on
            ' the clicked node's Name.
            AddHandler frm.Tree_menu.NodeMouseClick, AddressOf Tree_menu_NodeMouseClick
        Else
            Dim iconSizeOption As String = Func.GetNodeValue("Option/LeftBar_Icon_SizeType")


            ' Maps "0" to Icon24 and "1" to Icon32. Any other value, including an unset option,
            ' falls back to Icon24.
            Dim iconSize As Custom.Define.IconSizeType
            If iconSizeOption = "0" Then
                iconSize = Custom.Define.IconSizeType.Icon24
            ElseIf iconSizeOption = "1" Then
                iconSize = Custom.Define.IconSizeType.Icon32
            Else
                iconSize = Custom.Define.IconSizeType.Icon24
            End If

            ' Every icon builder below adds its items to this one panel, which is created with the
            ' BlueBar resource image and the chosen icon size.
            Dim pnlParent As PanelParentControl = New PanelParentControl(My.Resources.BlueBar, iconSize)

            ' The icon panel is filled in the reverse order of the tree: time attendance, lift,
            ' zone, monitor, door access. The last item added is therefore the one focused and
            ' collapsed below.
            If md.IsTimeAttendance Then
                Me.icon_iniLeftBar_TimeAttendance(pnlParent)
            End If
            If md.IsLift Then
                Me.icon_iniLeftBar_Lift(pnlParent)
            End If
            If md.IsZone Then
                Me.icon_iniLeftBar_Zone(pnlParent)
            End If
            If md.IsMonitor Then
                Me.icon_iniLeftBar_Monitor(pnlParent)
            End If
            If md.IsDoorAccession Then
                Me.icon_iniLeftBar_DoorAccession(pnlParent)
            End If

            frm.SplitContainer1.Panel1.Controls.Add(pnlParent)
            ' BringToFront puts the new panel on top of any controls already in Panel1, so it is
            ' the one displayed.
            pnlParent.BringToFront()
            ' Items(Count - 1) is the most recently added item. With Count = 5 this is index 4;
            ' with Count = 0 the index would be -1.
            pnlParent.Items(pnlParent.Count - 1).Focus()
            pnlParent.Items(pnlParent.Count - 1).Collapsed = True
            ' Makes sure the left panel is visible in icon mode, even if the tree or hidden layout
            ' collapsed it earlier.
            frm.SplitContainer1.Panel1Collapsed = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the tree's back color through the shared formatter, then opens the form for the
    ''' clicked node. It does this by calling the main form's matching menu click handler with the
    ''' same sender and event arguments. Branch nodes such as "system", "report", "lift", "zone" or
    ''' "kq" match no case, so clicking them only resets the color.
    ''' </summary>
    Private Sub Tree_menu_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Globals.Formator.SetCommonBackColor(frm.Tree_menu)

        ' The case labels are the node Name keys assigned by the tree builders below. Renaming a
        ' key in a builder without changing it here makes that node do nothing when clicked.
        Select Case e.Node.Name
            Case "Terminal"
                frm.mnu_System_Terminal_Click(sender, e)
            Case "TimeSet"
                frm.mnu_System_TimeSet_Click(sender, e)
            Case "TimeZone"
                frm.mnu_System_TimeZone_Click(sender, e)
            Case "Door"
                frm.mnu_System_Door_Click(sender, e)
            Case "Group"
                frm.mnu_System_Group_Click(sender, e)
            Case "Holiday"
                frm.mnu_System_Holiday_Click(sender, e)
            Case "FunctionKey"
                frm.mnu_System_FunctionKey_Click(sender, e)
            Case "FunctionKeyTrigger"
                frm.mnu_System_FunctionKeyTrigger_Click(sender, e)
            ' The node key is "MultibadgeID" while the handler is mnu_System_MultiBagdeID_Click.
            ' Both names are used exactly as written.
            Case "MultibadgeID"
                frm.mnu_System_MultiBagdeID_Click(sender, e)
            Case "EventControl"
                frm.mnu_System_EventControl_Click(sender, e)
            Case "AlarmEmail"
                frm.mnu_System_EmailAlarm_Click(sender, e)
            Case "ControlCenter"
                frm.mnu_System_ConsoleCenter_Click(sender, e)
            Case "RingBell"
                frm.mnu_System_RingBell_Click(sender, e)
            Case "MonitorImage"
                frm.mnu_Monitor_Image_Click(sender, e)
            Case "MonitorText"
                frm.mnu_Monitor_Text_Click(sender, e)
            Case "MonitorMap"
                frm.mnu_Monitor_Map_Click(sender, e)
            Case "ReportEntrylog"
                frm.mnu_Report_EntryLog_Click(sender, e)
            Case "ReportCardHistory"
                frm.mnu_Report_CardHistory_Click(sender, e)
            Case "ReportFirstAndLastRecord"
                frm.mnu_Report_FirstAndLastRecord_Click(sender, e)
            Case "ReportDoorFirstAndLast"
                frm.mnu_Report_Door_FirstAndLast_Click(sender, e)
            Case "ReportVisitorLog"
                frm.mnu_Report_VisitorRecord_Click(sender, e)
            Case "ReportGuardtouringLog"
                frm.mnu_Report_GuardtouringRecord_Click(sender, e)
            Case "ReportDefenseCardLog"
                frm.mnu_Report_DefenseCardRecord_Click(sender, e)
            Case "ReportAccountLogInAndOut"
                frm.mnu_Report_AccountLogInOut_Click(sender, e)
            Case "ReportNormalEntryLog"
                frm.mnu_Report_NormalRecord_Click(sender, e)
            Case "ReportUnNormalEntryLog"
                frm.mnu_Report_UnNormalRecord_Click(sender, e)
            Case "Person"
                frm.mnu_Setting_Person_Click(sender, e)
            Case "Department"
                frm.mnu_Setting_Department_Click(sender, e)
            Case "AutoRegisterUser"
                frm.mnu_Setting_AutoRegisterUser_Click(sender, e)
            Case "Title"
                frm.mnu_Setting_Title_Click(sender, e)
            Case "LiftGroupAccession"
                frm.mnu_Lift_GroupAccession_Click(sender, e)
            Case "LiftControlCenter"
                frm.mnu_Lift_ControlCenter_Click(sender, e)
            Case "ZoneDefine"
                frm.mnu_Zone_ZoneDefine_Click(sender, e)
            Case "ZoneOption"
                frm.mnu_Zone_Option_Click(sender, e)
            Case "ZoneInOutDetail"
                frm.mnu_Zone_InOutDetail_Click(sender, e)
            Case "ZoneInOutCount"
                frm.mnu_Zone_InOutCount_Click(sender, e)
            Case "ZoneCurrentIn"
                frm.mnu_Zone_CurrentInZone_Click(sender, e)
            Case "ZoneHaveRecord"
                frm.mnu_Zone_HaveRecordInZone_Click(sender, e)
            Case "ZoneNoRecord"
                frm.mnu_Zone_NoRecordInZone_Click(sender, e)
            Case "ZoneStayTimeSum"
                frm.mnu_Zone_StayTimeSum_Click(sender, e)
            Case "ZoneStayTimeDetail"
                frm.mnu_Zone_StayTimeDetail_Click(sender, e)
            Case "ZoneAlarm"
                frm.mnu_Zone_Alarm_Click(sender, e)
            Case "KQRuleDefine"
                frm.mnu_KQ_RuleDefine_Click(sender, e)
            Case "KQShiftDefine"
                frm.mnu_KQ_ShiftDefine_Click(sender, e)
            Case "KQHoliday"
                frm.mnu_KQ_Holiday_Click(sender, e)
            Case "KQBatchShift"
                frm.mnu_KQ_BatchShift_Click(sender, e)
            Case "KQShiftReport"
                frm.mnu_KQ_ShiftReport_Click(sender, e)
            Case "KQUnShiftReport"
                frm.mnu_KQ_UnShiftReport_Click(sender, e)
            Case "KQAskLeave"
                frm.mnu_KQ_AskLeave_Click(sender, e)
            Case "KQSignCard"
                frm.mnu_KQ_SignCard_Click(sender, e)
            Case "KQWorkOut"
                frm.mnu_KQ_WorkOut_Click(sender, e)
            Case "KQOverWork"
                frm.mnu_KQ_OverWork_Click(sender, e)
            Case "KQDataAnalyze"
                frm.mnu_KQ_DataAnalyze_Click(sender, e)
            Case "KQDetailReport"
                frm.mnu_KQ_DetailReport_Click(sender, e)
            Case "KQMonthReport"
                frm.mnu_KQ_MonthReport_Click(sender, e)
        End Select
    End Sub

#Region "门禁目录树"
    ''' <summary>
    ''' Adds three top-level nodes (system, setting, report) and then fills each one with child
    ''' nodes. One dictionary, reused and cleared between groups, maps each node key to its
    ''' localized label.
    ''' </summary>
    Private Sub tree_IniLeftBar_DoorAccession()
        Dim dict As New Dictionary(Of String, String)

        dict.Add("system", Lang.GetString("Form_Main_Menu_System"))
        dict.Add("setting", Lang.GetString("Form_Main_Menu_Setting"))
        dict.Add("report", Lang.GetString("Form_Main_Menu_Report"))

        ' Each key becomes the node's Name, which is what the later Nodes("system") style lookups
        ' and the click handler's Select Case match on. The value becomes the visible text.
        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes.Add(node)
        Next


        ' Clearing the dictionary lets the next group reuse it. Dictionary.Add throws on a
        ' duplicate key, so each key may appear only once within a group.
        dict.Clear()
        dict.Add("Terminal", Lang.GetString("Form_Terminal_Title"))
        dict.Add("TimeSet", Lang.GetString("Form_TimeSet_Title"))
        dict.Add("TimeZone", Lang.GetString("Form_TimeZone_Title"))
        dict.Add("Door", Lang.GetString("Form_Door_Title"))
        dict.Add("Group", Lang.GetString("Form_Group_Title"))
        dict.Add("Holiday", Lang.GetString("Form_Holiday_Title"))
        dict.Add("FunctionKey", Lang.GetString("Form_FunctionKey_Title"))
        dict.Add("FunctionKeyTrigger", Lang.GetString("Form_FunctionKeyTrigger_Title"))
        dict.Add("MultibadgeID", Lang.GetString("Form_MultiBadgeID_Title"))
        dict.Add("EventControl", Lang.GetString("Form_EventControl_Title"))
        dict.Add("AlarmEmail", Lang.GetString("Form_EmailAlarm_Title"))
        dict.Add("RingBell", Lang.GetString("Form_Ring_Title"))
        dict.Add("ControlCenter", Lang.GetString("Form_ControlCenter_Title"))

        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            ' Nodes("system") finds the parent by Name. That parent must already exist from the
            ' first loop, or the lookup returns Nothing and Add fails.
            frm.Tree_menu.Nodes("system").Nodes.Add(node)
        Next


        dict.Clear()
        dict.Add("ReportEntrylog", Lang.GetString("Form_ReportEntrylog_Title"))
        dict.Add("ReportCardHistory", Lang.GetString("Form_ReportCardHistory_Title"))
        dict.Add("ReportFirstAndLastRecord", Lang.GetString("Form_ReportFirstAndLast_Title"))
        dict.Add("ReportDoorFirstAndLast", Lang.GetString("Form_ReportDoorFirstAndLast_Title"))
        dict.Add("ReportVisitorLog", Lang.GetString("Form_ReportVisitorLog_Title"))
        dict.Add("ReportGuardtouringLog", Lang.GetString("Form_ReportGuardtouringLog_Title"))
        dict.Add("ReportDefenseCardLog", Lang.GetString("Form_ReportDefenseCardLog_Title"))
        dict.Add("ReportAccountLogInAndOut", Lang.GetString("Form_ReportAccountLogInAndOut_Title"))
        dict.Add("ReportNormalEntryLog", Lang.GetString("Form_ReportNormalEntryLog_Title"))
        dict.Add("ReportUnNormalEntryLog", Lang.GetString("Form_ReportUnNormalEntryLog_Title"))

        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("report").Nodes.Add(node)
        Next

        ' The setting children are added last, even though the setting node sits second among the
        ' top-level nodes. Child order within each branch follows the order of the Add calls.
        dict.Clear()
        dict.Add("Person", Lang.GetString("Form_Person_Title"))
        dict.Add("Department", Lang.GetString("Form_Department_Title"))
        dict.Add("Title", Lang.GetString("Form_WorkTitle_Title"))
        dict.Add("AutoRegisterUser", Lang.GetString("Form_AutoRegUser_Title"))
        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("setting").Nodes.Add(node)
        Next
    End Sub

#End Region


#Region "电梯目录树"
    ''' <summary>
    ''' The Nodes.Add(key, text) overload creates the parent with Name "lift" in a single call,
    ''' instead of building a TreeNode by hand.
    ''' </summary>
    Private Sub tree_IniLeftBar_Lift()
        frm.Tree_menu.Nodes.Add("lift", Lang.GetString("Form_Elevator_Title"))

        Dim dict As New Dictionary(Of String, String)

        dict.Clear()
        ' The child labels reuse the main form's existing menu item texts, so the tree shows the
        ' same wording as the main menu.
        dict.Add("LiftControlCenter", frm.mnu_Lift_ControlCenter.Text)
        dict.Add("LiftGroupAccession", frm.mnu_Lift_GroupAccession.Text)

        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("lift").Nodes.Add(node)
        Next
    End Sub

#End Region


#Region "监控目录树"
    ''' <summary>
    ''' Creates the "monitor" branch with three children. Each child key matches a Monitor case in
    ''' the click handler.
    ''' </summary>
    Private Sub tree_IniLeftBar_Monitor()
        frm.Tree_menu.Nodes.Add("monitor", Lang.GetString("Form_Main_Menu_Monitor"))

        Dim dict As New Dictionary(Of String, String)

        dict.Add("MonitorImage", Lang.GetString("Form_MonitorImage_Title"))
        dict.Add("MonitorText", Lang.GetString("Form_MonitorText_Title"))
        dict.Add("MonitorMap", Lang.GetString("Form_MonitorMap_Title"))

        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("monitor").Nodes.Add(node)
        Next
    End Sub

#End Region


#Region "区域巡更目录树"
    ''' <summary>
    ''' Creates the "zone" branch. The child labels are copied from the zone menu items on the main
    ''' form, and the keys match the Zone cases in the click handler.
    ''' </summary>
    Private Sub tree_IniLeftBar_Zone()
        frm.Tree_menu.Nodes.Add("zone", Lang.GetString("Form_Main_Menu_Zone"))

        Dim dict As New Dictionary(Of String, String)

        dict.Add("ZoneDefine", frm.mnu_Zone_ZoneDefine.Text)
        dict.Add("ZoneInOutDetail", frm.mnu_Zone_InOutDetail.Text)
        dict.Add("ZoneInOutCount", frm.mnu_Zone_InOutCount.Text)
        dict.Add("ZoneCurrentIn", frm.mnu_Zone_CurrentInZone.Text)
        dict.Add("ZoneHaveRecord", frm.mnu_Zone_HaveRecordInZone.Text)
        dict.Add("ZoneNoRecord", frm.mnu_Zone_NoRecordInZone.Text)
        dict.Add("ZoneStayTimeSum", frm.mnu_Zone_StayTimeSum.Text)
        dict.Add("ZoneStayTimeDetail", frm.mnu_Zone_StayTimeDetail.Text)
        dict.Add("ZoneAlarm", frm.mnu_Zone_Alarm.Text)

        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("zone").Nodes.Add(node)
        Next
    End Sub

#End Region


#Region "考勤目录树"
    ''' <summary>
    ''' The "kq" parent takes its label from the mnu_KQ menu text. Each child key starts with "KQ",
    ''' matching the time-attendance cases in the click handler.
    ''' </summary>
    Private Sub tree_IniLeftBar_TimeAttendance()
        frm.Tree_menu.Nodes.Add("kq", frm.mnu_KQ.Text)

        Dim dict As New Dictionary(Of String, String)

        dict.Add("KQRuleDefine", frm.mnu_KQ_RuleDefine.Text)
        dict.Add("KQShiftDefine", frm.mnu_KQ_ShiftDefine.Text)
        dict.Add("KQHoliday", frm.mnu_KQ_Holiday.Text)
        dict.Add("KQBatchShift", frm.mnu_KQ_BatchShift.Text)
        dict.Add("KQShiftReport", frm.mnu_KQ_ShiftReport.Text)
        dict.Add("KQUnShiftReport", frm.mnu_KQ_UnShiftReport.Text)
        dict.Add("KQAskLeave", frm.mnu_KQ_AskLeave.Text)
        dict.Add("KQSignCard", frm.mnu_KQ_SignCard.Text)
        dict.Add("KQWorkOut", frm.mnu_KQ_WorkOut.Text)
        dict.Add("KQOverWork", frm.mnu_KQ_OverWork.Text)
        dict.Add("KQDataAnalyze", frm.mnu_KQ_DataAnalyze.Text)
        dict.Add("KQDetailReport", frm.mnu_KQ_DetailReport.Text)
        dict.Add("KQMonthReport", frm.mnu_KQ_MonthReport.Text)

        ' The nodes are added to the "kq" parent created at the top of this method, looked up by
        ' its Name.
        For Each kvp As KeyValuePair(Of String, String) In dict
            Dim node As New TreeNode
            node.Name = kvp.Key
            node.Text = kvp.Value
            frm.Tree_menu.Nodes("kq").Nodes.Add(node)
        Next
    End Sub

#End Region


End Class
