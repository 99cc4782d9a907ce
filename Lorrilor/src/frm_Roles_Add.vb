' Provides a dialog for creating or editing a role and the per-module permissions it grants.
' AddNode builds a three-level tree: menu groups, modules named by numeric IDs, and action nodes
' named "1", "2" and "4". In modify mode FillNodeAccession ticks boxes from the stored
' permissions. btn_OK_Click sums the checked action names, plus 8 and 16 for the Print and Export
' boxes, into one value per module and saves the role through DBStore. The form's last size is
' kept in a shared field so the next instance opens at that size.
Imports Pub

Public Class frm_Roles_Add
    ''' <summary>
    ''' Raised after a role is added so listeners can reload; not raised after a modify, which
    ''' closes the dialog with DialogResult.OK instead.
    ''' </summary>
    Public Event OnRefreshEvent()
    ''' <summary>
    ''' Callers set this before showing the form, because Load reads it to pick the title, lock the
    ''' role ID and load existing permissions.
    ''' </summary>
    Public IsAdd As Boolean = True 'True表示添加，否则为修改
    ''' <summary>
    ''' Shared by every instance of the form. It stays equal to New Size until some instance has
    ''' closed, so the first form opens at its designer size.
    ''' </summary>
    Private Shared mySize As New Size

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Tree_Role.Dock = DockStyle.Fill

        ' Restores the size saved by the most recent FormClosing of any instance.
        If mySize <> New Size Then Me.Size = mySize
        SetLang()
        Formator.FormatForm(Me)
        Formator.SetCommonBackColor(Me.Tree_Role)
    End Sub

    Private Sub frm_Roles_Add_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mySize = Me.Size
    End Sub

    Private Sub frm_Roles_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The tree must be built before FillNodeAccession runs, because that method only ticks
        ' nodes that already exist.
        AddNode()
        If IsAdd Then
            Me.Text = Lang.GetString("Form_Button_Add")
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")
            ' The role ID is the key used to load and update the role, so it cannot be edited in
            ' modify mode.
            Me.txt_RoleID.Enabled = False
            Me.FillNodeAccession()
        End If
    End Sub

    Public Sub FillNodeAccession()
        ' Lets the form repaint before the database query blocks the UI thread.
        Application.DoEvents()
        Try
            ' Requires txt_RoleID to be filled by the caller. An empty or non-numeric ID makes
            ' CInt throw, and the Catch below reports it.
            Dim dtPacc As DataTable = DBStore.LoadRolesAccessionByRoleID(CInt(Me.txt_RoleID.Text))
            For Each NF As TreeNode In Tree_Role.Nodes
                For Each Node1 As TreeNode In NF.Nodes
                    Dim row As DataRow
                    For Each row In dtPacc.Rows
                        ' Compares the row's ModuleID with the module node's numeric name, so for
                        ' example the row for module 201 matches the node named "201".
                        If row.Item("ModuleID") = Node1.Name Then
                            Dim Myaccession As DBData.RoleEntity.AccessionType = CInt(row.Item("Accession"))
                            Dim TempAcc As LorrilorAccession = LorrilorAccession.GetInstance(CInt(row.Item("Accession")))
                            If TempAcc.Read = True Then
                                Node1.Nodes.Item("1").Checked = True
                            End If
                            If TempAcc.WriteDatabase = True Then
                                Node1.Nodes.Item("2").Checked = True
                            End If
                            If TempAcc.OperateTerminal = True Then
                                ' Only modules under the system, monitor and setting groups have a
                                ' "4" child, so the key is checked before use.
                                If Node1.Nodes.ContainsKey("4") Then
                                    Node1.Nodes.Item("4").Checked = True
                                End If
                            End If
                            ' Print and Export are form-wide boxes, so a stored flag on any single
                            ' module turns the box on.
                            If TempAcc.Print = True Then Me.chk_Print.Checked = True
                            If TempAcc.Export = True Then Me.chk_Export.Checked = True
                            ' Only the first row matching a module is applied.
                            Exit For
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frm_Roles_Add_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Example: a form 500 wide gives a note box 380 wide, unless that is narrower than the
        ' name box.
        Me.txt_Note.Width = Me.Width - 120
        If Me.txt_Note.Width < Me.txt_Name.Width Then Me.txt_Note.Width = Me.txt_Name.Width
        ' Centres the two buttons with an 8-pixel gap. With a form 500 wide and buttons 75 wide,
        ' OK sits at (500-150-8)/2 = 171 and Cancel at 171+75+8 = 254.
        Me.btn_OK.Left = (Me.Width - Me.btn_OK.Width * 2 - 8) / 2
        Me.btn_Cancel.Left = Me.btn_OK.Left + Me.btn_OK.Width + 8
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Each failed check exits before any database work. The Verify helper is given bounds 1
        ' and 65535 for the role ID.
        If Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Me.txt_RoleID, 1, 65535) = False Then
            Exit Sub
        End If
        If Verify.IsNotEmptyInTextBox(Me.txt_Name) = False Then
            Exit Sub
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Dim role As New DBData.RoleEntity
            role.RoleID = CInt(Me.txt_RoleID.Text.Trim)
            role.RoleName = Me.txt_Name.Text.Trim
            role.Note = Me.txt_Note.Text.Trim
            If IsAdd Then
                ' The duplicate ID check runs only in add mode. Exit Sub inside Try still runs
                ' Finally, so the cursor is reset.
                If DBStore.IsExistRoleID(role.RoleID) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Me.txt_RoleID.Focus()
                    Me.txt_RoleID.SelectAll()
                    Exit Sub
                End If
            End If
            For Each NM As System.Windows.Forms.TreeNode In Tree_Role.Nodes
                ' Each second-level node is a module. Its Name is the ModuleID, so every module
                ' node name must be numeric for CInt.
                For Each nd As System.Windows.Forms.TreeNode In NM.Nodes
                    Dim AccessionR As New DBData.RoleEntity.RoleAccession
                    AccessionR.ModuleID = CInt(nd.Name)
                    AccessionR.Accession = 0
                    For Each ChildNode As System.Windows.Forms.TreeNode In nd.Nodes
                        If ChildNode.Checked Then
                            ' The checked action node names are summed. For example, View ("1")
                            ' plus ModifyData ("2") gives 3 for that module.
                            AccessionR.Accession += CInt(ChildNode.Name)
                        End If
                    Next
                    ' The Print and Export boxes add 8 and 16 to every module. With View and Print
                    ' checked the value is 1+8 = 9, and if either box is checked no module sums to
                    ' zero.
                    If Me.chk_Print.Checked Then AccessionR.Accession += 8
                    If Me.chk_Export.Checked Then AccessionR.Accession += 16
                    ' Modules with no rights are left out of AccessionList rather than stored as
                    ' 0.
                    If AccessionR.Accession <> 0 Then
                        role.AccessionList.Add(AccessionR)
                    End If
                Next
            Next
            If IsAdd Then
                DBStore.AddRole(role)
                ' After an add the form stays open and is emptied so another role can be entered.
                ' The event then lets the owner refresh its list.
                ClearAll()
                RaiseEvent OnRefreshEvent()
            Else
                DBStore.UpdateRole(role)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub ClearAll()
        Me.txt_RoleID.Text = String.Empty
        Me.txt_Name.Text = String.Empty
        Me.txt_Note.Text = String.Empty
        For Each nm As System.Windows.Forms.TreeNode In Me.Tree_Role.Nodes
            ' Only the group nodes are set directly. Clearing the module and action boxes below
            ' them depends on Tree_Role_AfterCheck passing the change down.
            nm.Checked = False
        Next
        Me.txt_RoleID.Focus()
    End Sub

    ''' <summary>
    ''' Builds the permission tree from fixed module IDs. It has no guard against repeats, so a
    ''' second call would add a duplicate set of nodes. Sibling order here only sets display order.
    ''' </summary>
    Public Sub AddNode()
        '设置
        Dim temp As New TreeNode
        temp.Name = "system"
        temp.Text = Lang.GetString("Form_Main_Menu_System")
        temp.Nodes.Add("201", Lang.GetString("Form_Terminal_Title"))
        temp.Nodes.Add("202", Lang.GetString("Form_TimeSet_Title"))
        temp.Nodes.Add("203", Lang.GetString("Form_TimeZone_Title"))
        temp.Nodes.Add("204", Lang.GetString("Form_Door_Title"))
        temp.Nodes.Add("205", Lang.GetString("Form_Group_Title"))
        temp.Nodes.Add("206", Lang.GetString("Form_Holiday_Title"))
        temp.Nodes.Add("207", Lang.GetString("Form_MultiBadgeID_Title"))
        temp.Nodes.Add("208", Lang.GetString("Form_EventControl_Title"))
        temp.Nodes.Add("209", Lang.GetString("Form_EmailAlarm_Title"))
        temp.Nodes.Add("210", Lang.GetString("Form_ControlCenter_Title"))
        Tree_Role.Nodes.Add(temp)
        '监视
        temp = New TreeNode
        temp.Name = "monitor"
        temp.Text = Lang.GetString("Form_Main_Menu_Monitor")
        temp.Nodes.Add("301", Lang.GetString("Form_MonitorImage_Title"))
        temp.Nodes.Add("302", Lang.GetString("Form_MonitorText_Title"))
        temp.Nodes.Add("303", Lang.GetString("Form_MonitorMap_Title"))
        Tree_Role.Nodes.Add(temp)
        '人事
        temp = New TreeNode
        temp.Name = "setting"
        temp.Text = Lang.GetString("Form_Main_Menu_Setting")
        temp.Nodes.Add("101", Lang.GetString("Form_Person_Title"))
        temp.Nodes.Add("102", Lang.GetString("Form_Department_Title"))
        temp.Nodes.Add("103", Lang.GetString("Form_WorkTitle_Title"))
        temp.Nodes.Add("104", Lang.GetString("Form_AutoRegUser_Title"))
        Tree_Role.Nodes.Add(temp)
        '报表
        temp = New TreeNode
        temp.Name = "report"
        temp.Text = Lang.GetString("Form_Main_Menu_Report")
        temp.Nodes.Add("401", Lang.GetString("Form_ReportEntrylog_Title"))
        temp.Nodes.Add("402", Lang.GetString("Form_ReportFirstAndLast_Title"))
        temp.Nodes.Add("403", Lang.GetString("Form_ReportCardHistory_Title"))
        temp.Nodes.Add("404", Lang.GetString("Form_ReportDoorFirstAndLast_Title"))
        temp.Nodes.Add("405", Lang.GetString("Form_ReportVisitorLog_Title"))
        temp.Nodes.Add("406", Lang.GetString("Form_ReportGuardtouringLog_Title"))
        temp.Nodes.Add("407", Lang.GetString("Form_ReportDefenseCardLog_Title"))
        temp.Nodes.Add("408", Lang.GetString("Form_ReportNormalEntryLog_Title"))
        temp.Nodes.Add("409", Lang.GetString("Form_ReportUnNormalEntryLog_Title"))
        temp.Nodes.Add("410", Lang.GetString("Form_ReportAccountLogInAndOut_Title"))
        Tree_Role.Nodes.Add(temp)
        ' The zone group is offered only when the main form's zone menu is visible, so hidden
        ' features cannot be granted.
        If frmMain.mnu_Zone.Visible Then
            '区域
            temp = New TreeNode
            temp.Name = "zone"
            temp.Text = Lang.GetString("Form_Main_Menu_Zone")
            temp.Nodes.Add("601", Lang.GetString("Form_Zone_ZoneDefine_Title"))
            temp.Nodes.Add("602", Lang.GetString("Form_Zone_Option_Title"))
            temp.Nodes.Add("603", Lang.GetString("Form_Zone_Report_Title_EntryExitDetail"))
            temp.Nodes.Add("604", Lang.GetString("Form_Zone_Report_Title_InOutSum"))
            temp.Nodes.Add("605", Lang.GetString("Form_Zone_Report_Title_CurrentInZone"))
            temp.Nodes.Add("606", Lang.GetString("Form_Zone_Report_Title_NoRecordUser"))
            temp.Nodes.Add("610", Lang.GetString("Form_Zone_Report_Title_HaveRecordUser"))
            temp.Nodes.Add("607", Lang.GetString("Form_Zone_Report_Title_StayTimeDetail"))
            temp.Nodes.Add("608", Lang.GetString("Form_Zone_Report_Title_StayTimeSum"))
            temp.Nodes.Add("609", Lang.GetString("Form_Zone_Report_Title_AlarmReport"))
            Tree_Role.Nodes.Add(temp)
        End If

        '工具
        temp = New TreeNode
        temp.Name = "tool"
        temp.Text = Lang.GetString("Form_Main_Menu_Tool")
        temp.Nodes.Add("501", Lang.GetString("Form_SystemLog_Title"))
        temp.Nodes.Add("502", Lang.GetString("Form_LorrilorInfo_Title"))
        temp.Nodes.Add("503", Lang.GetString("Form_User_ModifyPassword_Title"))
        temp.Nodes.Add("504", Lang.GetString("Form_User_Role_Title"))
        temp.Nodes.Add("505", Lang.GetString("Form_User_Users_Title"))
        temp.Nodes.Add("506", Lang.GetString("Form_ImportPerson_Title"))
        temp.Nodes.Add("508", Lang.GetString("Form_ImportLorrilor1_2_Title"))
        temp.Nodes.Add("507", Lang.GetString("Form_Database_Title"))
        temp.Nodes.Add("509", Lang.GetString("Form_LorrilorBackup_Title"))
        temp.Nodes.Add("510", Lang.GetString("Form_LorrilorRestore_Title"))
        temp.Nodes.Add("511", Lang.GetString("Form_EmailAlarmSetting_Title"))
        temp.Nodes.Add("520", Lang.GetString("Form_Option_Title"))
        temp.Nodes.Add("519", Lang.GetString("Form_LorrilorAdvanced_Title"))
        Tree_Role.Nodes.Add(temp)
        ' Runs after all groups exist, so every module in every group gets View ("1") and
        ' ModifyData ("2"). Those names double as the bit values summed on save.
        For Each PF As System.Windows.Forms.TreeNode In Tree_Role.Nodes
            For Each nd As System.Windows.Forms.TreeNode In PF.Nodes
                Dim node1 As New TreeNode
                node1.Name = "1"
                node1.Text = Lang.GetString("Form_User_Role_Action_View")
                nd.Nodes.Add(node1)
                Dim node2 As New TreeNode
                node2.Name = "2"
                node2.Text = Lang.GetString("Form_User_Role_Action_ModifyData")
                nd.Nodes.Add(node2)
                ' Report, tool and zone modules get no OperateTerminal node. All other groups get
                ' "4".
                Select Case PF.Name
                    Case "report", "tool"
                    Case "zone"
                    Case Else
                        Dim node4 As New TreeNode
                        node4.Name = "4"
                        node4.Text = Lang.GetString("Form_User_Role_Action_OperateTerminal")
                        nd.Nodes.Add(node4)
                End Select
            Next
        Next
        Me.Tree_Role.ExpandAll()
        ' Selects the first group so the tree opens with a visible selection.
        Me.Tree_Role.SelectedNode = Me.Tree_Role.Nodes.Item(0)
    End Sub

    Private Sub Tree_Role_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree_Role.AfterCheck
        For Each nd As System.Windows.Forms.TreeNode In e.Node.Nodes
            ' Setting a child's Checked raises AfterCheck for that child in turn, so checking a
            ' group node also ticks all its modules and their actions. Changes flow downward only;
            ' ticking an action never updates its parent.
            nd.Checked = e.Node.Checked
        Next
    End Sub

    ''' <summary>
    ''' Runs from the constructor, so labels are translated before Load. The window title is set
    ''' later in Load because it depends on IsAdd.
    ''' </summary>
    Public Sub SetLang()
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
        Me.lbl_RoleID.Text = Lang.GetString("Form_User_Role_Label_RoleID")
        Me.lbl_RoleName.Text = Lang.GetString("Form_User_Role_Label_RoleName")
        Me.lbl_Note.Text = Lang.GetString("Form_User_Role_Label_Note")
        Me.chk_Export.Text = Lang.GetString("Form_Button_Export")
        Me.chk_Print.Text = Lang.GetString("Form_Button_Print")
    End Sub
End Class
