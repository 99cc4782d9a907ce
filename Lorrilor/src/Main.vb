' Sets the main form's menu and status-bar captions from language lookups, and opens attendance
' views from menu handlers. It also holds helpers that other code calls. One helper issues new
' user IDs from the data store. FuncInst fills a register/modify request with door and time-zone
' access, using group accession rows it loads once and then keeps. TaldaLiaHelper maps a time zone
' and terminal back to a group ID through two queries, and MyFunc offers byte-to-integer
' conversion, trimmed logging and status-bar forwarding. MyFunc also saves and loads export column
' layouts in the XML config file, and Globals exposes the shared data store, formatter, message
' box and title.
Imports TaldaLia.Request
Imports TaldaLia.Related
Imports TaldaLia.Response
Imports TaldaLia.DbRecord
Imports System.IO
Imports System.Data.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Delegate Sub MessageHandler(ByVal Message As String)

#Region "Member Define"

    ''' <summary>
    ''' Selects which part of the main status bar a value goes to when passed through
    ''' MyFunc.SetStatusBarOfMainForm. Values 0 to 6 are grouped as system-defined and 10 to 13 as
    ''' user-defined, leaving 7 to 9 unused, so new members need numbers that do not clash with
    ''' either group.
    ''' </summary>
    Enum StatusItemType As Integer
        '//////////////////////////////////////////////////////////////////////////
        'System Defined Control
        '//////////////////////////////////////////////////////////////////////////
        MainInfo = 0
        ItemCount = 1
        MinValue = 2
        MaxValue = 3
        CurrentValue = 4
        ProgressVisible = 5
        ItemCountVisible = 6
        '//////////////////////////////////////////////////////////////////////////
        'User Defined Control
        '//////////////////////////////////////////////////////////////////////////
        MainInfoOfReady = 10
        MainInfoOfLoading = 11
        MainInfoOfDeleting = 12
        MainInfoOfUpdating = 13
    End Enum

#End Region

#Region "Language Setting"

    ''' <summary>
    ''' Every caption is looked up by resource key, so running this again rereads all the texts.
    ''' Top-level menus get "(&amp;X)" appended, and Windows Forms reads the letter after the
    ''' ampersand as the Alt access key, so the Help menu opens with Alt+H.
    ''' </summary>
    Sub SetLang()
        Me.Text = ApplicationTitle
        '//////////////////////////////////////////////////////////////////////////
        'Menu Part
        '//////////////////////////////////////////////////////////////////////////
        'Menu
        mnu_Help.Text = Pub.lang.GetString("Form_Main_Menu_Help") & "(&H)"
        mnu_System.Text = Pub.lang.GetString("Form_Main_Menu_System") & "(&S)"
        mnu_Monitor.Text = Pub.lang.GetString("Form_Main_Menu_Monitor") & "(&M)"
        mnu_Setting.Text = Pub.lang.GetString("Form_Main_Menu_Setting") & "(&C)"
        mnu_Report.Text = Pub.lang.GetString("Form_Main_Menu_Report") & "(&R)"
        mnu_Tool.Text = Pub.lang.GetString("Form_Main_Menu_Tool") & "(&T)"
        mnu_Zone.Text = Pub.lang.GetString("Form_Main_Menu_Zone") & "(&Z)"
        mnu_Lift.Text = Pub.lang.GetString("Form_Elevator_Title") & "(&L)"
        ' system
        mnu_System_Terminal.Text = Pub.lang.GetString("Form_Terminal_Title")
        mnu_System_Configure.Text = Pub.lang.GetString("Form_Main_Item_DoorRelated")
        mnu_System_ConsoleCenter.Text = Pub.lang.GetString("Form_ControlCenter_Title")
        mnu_System_Exit.Text = Pub.lang.GetString("Form_Main_Item_Exit")
        mnu_System_TimeSet.Text = Pub.lang.GetString("Form_TimeSet_Title")
        mnu_System_TimeZone.Text = Pub.lang.GetString("Form_TimeZone_Title")
        mnu_System_Group.Text = Pub.lang.GetString("Form_Group_Title")
        mnu_System_Holiday.Text = Pub.lang.GetString("Form_Holiday_Title")
        mnu_System_Door.Text = Pub.lang.GetString("Form_Door_Title")
        mnu_System_FunctionKey.Text = Pub.lang.GetString("Form_FunctionKey_Title")
        mnu_System_FunctionKeyTrigger.Text = Pub.lang.GetString("Form_FunctionKeyTrigger_Title")
        mnu_System_MultiBagdeID.Text = Pub.lang.GetString("Form_MultiBadgeID_Title")
        mnu_System_EventControl.Text = Pub.lang.GetString("Form_EventControl_Title")
        mnu_System_EmailAlarm.Text = Pub.lang.GetString("Form_EmailAlarm_Title")
        mnu_System_RingBell.Text = Pub.lang.GetString("Form_Ring_Title")


        'monitor
        mnu_Monitor_Image.Text = Pub.lang.GetString("Form_MonitorImage_Title")
        mnu_Monitor_Text.Text = Pub.lang.GetString("Form_MonitorText_Title")
        mnu_Monitor_Map.Text = Pub.lang.GetString("Form_MonitorMap_Title")
        ' setting
        mnu_Setting_Person.Text = Pub.lang.GetString("Form_Person_Title")
        mnu_Setting_Department.Text = Pub.lang.GetString("Form_Department_Title")
        mnu_Setting_Title.Text = Pub.lang.GetString("Form_WorkTitle_Title")
        mnu_Setting_AutoRegisterUser.Text = Pub.lang.GetString("Form_AutoRegUser_Title")
        'tool
        mnu_Tool_SystemLog.Text = Pub.lang.GetString("Form_SystemLog_Title")
        mnu_Tool_LorrilorInformation.Text = Pub.lang.GetString("Form_LorrilorInfo_Title")
        mnu_Tool_UserRoot.Text = Pub.lang.GetString("Form_Main_Item_Account")
        mnu_Tool_Import.Text = Pub.lang.GetString("Form_Main_Item_Import")
        mnu_Tool_ImportFromOldLorrilor.Text = Pub.lang.GetString("Form_Main_Item_Import_FromOldVersion")
        mnu_Tool_ImportFromLorrilor1_2.Text = Pub.lang.GetString("Form_ImportLorrilor1_2_Title")
        mnu_Tool_ImportFromLorrilor1_1.Text = Pub.lang.GetString("Form_ImportLorrilor1_1_Title")
        mnu_Tool_BackupAndRestore.Text = Pub.lang.GetString("Form_Main_Item_BackupAndRestore")
        mnu_Tool_BackupLorrilor.Text = Pub.lang.GetString("Form_LorrilorBackup_Title")
        mnu_Tool_RestoreLorrilor.Text = Pub.lang.GetString("Form_LorrilorRestore_Title")
        mnu_Tool_EmailAlarm.Text = Pub.lang.GetString("Form_EmailAlarmSetting_Title")
        mnu_Tool_DatabaseConnection.Text = Pub.lang.GetString("Form_Database_Title")
        mnu_Tool_Option.Text = Pub.lang.GetString("Form_Option_Title")
        mnu_Tool_LorrilorAdvancedSetting.Text = Pub.lang.GetString("Form_LorrilorAdvanced_Title")
        mnu_Tool_ImportPerson.Text = Pub.lang.GetString("Form_ImportPerson_Title")
        mnu_Tool_ModifyPassword.Text = Pub.lang.GetString("Form_User_ModifyPassword_Title")
        mnu_Tool_UserManagement.Text = Pub.lang.GetString("Form_User_Users_Title")
        mnu_Tool_RoleManagement.Text = Pub.lang.GetString("Form_User_Role_Title")

        'lift
        mnu_Lift_GroupAccession.Text = Pub.lang.GetString("Form_Elevator_Group_Title")
        mnu_Lift_ControlCenter.Text = Pub.lang.GetString("Form_Elevator_ControlCenter_Title")
        'report
        mnu_Report_EntryLog.Text = Pub.lang.GetString("Form_ReportEntrylog_Title")
        mnu_Report_CardHistory.Text = Pub.lang.GetString("Form_ReportCardHistory_Title")
        mnu_Report_User_FirstAndLastRecord.Text = Pub.lang.GetString("Form_ReportFirstAndLast_Title")
        mnu_Report_Door_FirstAndLast.Text = Pub.lang.GetString("Form_ReportDoorFirstAndLast_Title")
        mnu_Report_VisitorRecord.Text = Pub.lang.GetString("Form_ReportVisitorLog_Title")
        mnu_Report_GuardtouringRecord.Text = Pub.lang.GetString("Form_ReportGuardtouringLog_Title")
        mnu_Report_DefenseCardRecord.Text = Pub.lang.GetString("Form_ReportDefenseCardLog_Title")
        mnu_Report_AccountLogInOut.Text = Pub.lang.GetString("Form_ReportAccountLogInAndOut_Title")
        mnu_Report_UnNormalRecord.Text = Pub.lang.GetString("Form_ReportUnNormalEntryLog_Title")
        mnu_Report_NormalRecord.Text = Pub.lang.GetString("Form_ReportNormalEntryLog_Title")
        mnu_Report_ErrorLog.Text = Pub.lang.GetString("Form_ReportErrorLog_Title")
        'help
        mnu_Help_About.Text = Pub.lang.GetString("Form_About_Title")
        ' Zone
        mnu_Zone_ZoneDefine.Text = Pub.lang.GetString("Form_Zone_ZoneDefine_Title")
        mnu_Zone_CurrentInZone.Text = Pub.lang.GetString("Form_Zone_Report_Title_CurrentInZone")
        mnu_Zone_InOutCount.Text = Pub.lang.GetString("Form_Zone_Report_Title_InOutSum")
        mnu_Zone_InOutDetail.Text = Pub.lang.GetString("Form_Zone_Report_Title_EntryExitDetail")
        mnu_Zone_NoRecordInZone.Text = Pub.lang.GetString("Form_Zone_Report_Title_NoRecordUser")
        mnu_Zone_HaveRecordInZone.Text = Pub.lang.GetString("Form_Zone_Report_Title_HaveRecordUser")
        mnu_Zone_StayTimeDetail.Text = Pub.lang.GetString("Form_Zone_Report_Title_StayTimeDetail")
        mnu_Zone_StayTimeSum.Text = Pub.lang.GetString("Form_Zone_Report_Title_StayTimeSum")
        mnu_Zone_Alarm.Text = Pub.lang.GetString("Form_Zone_Report_Title_AlarmReport")

        ' The KQ menu group takes its captions from ezClock.cls_Lang instead of Pub.lang, so these
        ' keys belong to that lookup and not to the form's own language table.
        mnu_KQ.Text = ezClock.cls_Lang.GetString("KQ")
        mnu_KQ_RuleDefine.Text = ezClock.cls_Lang.GetString("KQ_Rule_Define")
        mnu_KQ_ShiftDefine.Text = ezClock.cls_Lang.GetString("KQ_SHIFT_Configure")
        mnu_KQ_Holiday.Text = ezClock.cls_Lang.GetString("KQ_Holiday_Setting")
        mnu_KQ_BatchShift.Text = ezClock.cls_Lang.GetString("KQ_SHIFT_Batch")
        mnu_KQ_UnShiftReport.Text = ezClock.cls_Lang.GetString("KQ_QueryUnSHIFT")
        mnu_KQ_ShiftReport.Text = ezClock.cls_Lang.GetString("KQ_QuerySHIFT")

        mnu_KQ_SignCard.Text = ezClock.cls_Lang.GetString("KQ_SignCard_Request")
        mnu_KQ_AskLeave.Text = ezClock.cls_Lang.GetString("KQ_Leave_Request")
        mnu_KQ_WorkOut.Text = ezClock.cls_Lang.GetString("KQ_Workout_Request")
        mnu_KQ_OverWork.Text = ezClock.cls_Lang.GetString("KQ_Overtime_Request")
        mnu_KQ_DataAnalyze.Text = ezClock.cls_Lang.GetString("Report_Statistic")
        mnu_KQ_DetailReport.Text = ezClock.cls_Lang.GetString("Report_Detail_Report")
        mnu_KQ_MonthReport.Text = ezClock.cls_Lang.GetString("Report_Month_Report")
        mnu_KQ_ClearData.Text = ezClock.cls_Lang.GetString("Tool_Clear_Data")
        '//////////////////////////////////////////////////////////////////////////
        'Status Bar
        '//////////////////////////////////////////////////////////////////////////
        lbl_Total.Text = Pub.lang.GetString("Form_Main_Label_Total")
        ' The colon is added in code and not taken from the resource, so the resource text should
        ' not carry one of its own.
        lbl_ServerName.Text = Pub.lang.GetString("Form_Main_Label_ServerStatus") & ":"
    End Sub
#End Region

#Region "Attendance"
    ''' <summary>
    ''' These attendance handlers have the standard sender/EventArgs signature so they can serve as
    ''' Click handlers. Each one builds a new view instance and hands it to AttachControl, so every
    ''' click shows a freshly built list or report.
    ''' </summary>
    Friend Sub mnu_Attendance_MeetingSetting(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Basic.MeetingList())
    End Sub

    Friend Sub mnu_Attendance_MachineSetting(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Basic.MachineList())
    End Sub

    Friend Sub mnu_Attendance_GroupSetting(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Basic.GroupList())
    End Sub

    Friend Sub mnu_Attendance_GroupPerson(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Basic.GroupPersonList())
    End Sub

    Friend Sub mnu_Attendance_MeetingGroup(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Basic.MeetingGroupList())
    End Sub
    Friend Sub mnu_Attendance_CardSum(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Report.CreditCardStatistics)
    End Sub
    Friend Sub mnu_Attendance_SignAnalyze(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This entry opens a dialog through PopDialog instead of attaching a view. Tag is set to
        ' Nothing before it is shown, so the dialog receives no preset value through Tag.
        Dim dlg As New Attendance.Report.KqcalculateEdit
        dlg.Tag = Nothing
        PopDialog(dlg)

    End Sub

    Friend Sub mnu_Attendance_MeetingContentSum(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Report.SessionStatistics)
    End Sub
    Friend Sub mnu_Attendance_PersonMeetingSum(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.AttachControl(New Attendance.Report.PersonalStatistics)
    End Sub

    Friend Sub mnu_Attendance_MeetingSum(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.AttachControl(New Attendance.Report.ProjectStastics)

    End Sub
#End Region

End Class

''' <summary>
''' Wraps the data store's user ID lookup. The lookup returns -1 as a sentinel for "none left", and
''' that sentinel becomes an exception here, so callers get either a usable ID or an error and never
''' the sentinel itself.
''' </summary>
Public Class DBFunc
    ''' <summary>
    ''' Generate UserID
    ''' </summary>
    Public Shared Function GenerateUserID() As Long

        ' DBStore is the module-level MSSQLDBStore from Globals. Any value other than -1,
        ' including 0, is returned unchanged.
        Dim tmpID As Long = DBStore.LoadUserIDStatusAvailable()

        If tmpID = -1 Then
            Throw New Exception("No available UserID to be assigned! " & _
                                vbCrLf & "Please check the number of On-Work persons.")
        Else
            Return tmpID
        End If

    End Function

End Class

''' <summary>
''' Fills the door and time-zone fields of a register/modify user request from the groups the
''' request carries. The accessible doors per group are cached on the instance after the first call.
''' </summary>
Public Class FuncInst
    ''' <summary>
    ''' Maps a group ID to its accessible doors (terminal, door index, time zone). It is filled
    ''' once, on the first call that gets past the full-access check, and never refreshed, so
    ''' accession changes made later are not seen by this instance.
    ''' </summary>
    Private _DoorDic As Dictionary(Of Integer, List(Of DoorAcc))
    Structure DoorAcc
        Public TerminalID As Integer
        Public DoorIndex As Integer
        Public TimeZoneID As Integer
    End Structure

    Sub SetDoorAccession(ByVal Terminalid As Integer, ByRef Re As TaldaLia.Request.RegisterModifyUserDataRequest)
        ' Nothing in Re is changed unless Settings.GroupCanceled is True.
        If Not TaldaLia.Settings.GroupCanceled Then Exit Sub
        ' Any group slot equal to 1 grants full access: all eight doors open with time zone 1, and
        ' no group lookup is done. For example, Group02 = 1 gives Door1 to Door8 = True and
        ' TimeZone1 to TimeZone8 = 1, even if the other slots hold other groups.
        If (Re.Group01 = 1 OrElse Re.Group02 = 1 OrElse Re.Group03 = 1 OrElse Re.Group04 = 1) Then
            With Re
                .Door1 = True
                .Door2 = True
                .Door3 = True
                .Door4 = True
                .Door5 = True
                .Door6 = True
                .Door7 = True
                .Door8 = True
                .TimeZone1 = 1
                .TimeZone2 = 1
                .TimeZone3 = 1
                .TimeZone4 = 1
                .TimeZone5 = 1
                .TimeZone6 = 1
                .TimeZone7 = 1
                .TimeZone8 = 1
            End With
            Exit Sub
        End If

        If IsNothing(_DoorDic) Then
            _DoorDic = New Dictionary(Of Integer, List(Of DoorAcc))
            ' DoorAcc is a structure, so Add stores a copy of it, and reusing this one variable
            ' for every row does not make the list entries share values.
            Dim DoorInfo As DoorAcc
            Dim GroupID As Integer
            ' Only rows with Accessible = 1 are loaded, joined to Door to get the terminal and
            ' door index. Several rows of one group are appended to the same list.
            Using dt As DataTable = Pub.DBCommon.GetDatatable("select g.GroupID,g.Accessible,g.TimeZoneID,Door.TerminalID,Door.DoorIndex from GroupAccession g inner join Door on G.DoorID=Door.DoorID where g.Accessible = 1")
                For Each dr As DataRow In dt.Rows

                    GroupID = CInt(dr("GroupID"))
                    If Not _DoorDic.ContainsKey(GroupID) Then _DoorDic.Add(GroupID, New List(Of DoorAcc))

                    DoorInfo.TerminalID = CInt(dr("TerminalID"))
                    DoorInfo.DoorIndex = CInt(dr("DoorIndex"))
                    DoorInfo.TimeZoneID = CInt(dr("TimeZoneID"))

                    _DoorDic(GroupID).Add(DoorInfo)
                Next
            End Using
        End If

        Dim g As Integer
        ' The four group slots are checked in order, and a slot of 0 is empty. A group with no
        ' accessible rows is skipped. Doors that no group grants keep whatever values Re already
        ' had, because nothing here clears them.
        For e As Integer = 1 To 4
            g = 0
            Select Case e
                Case 1
                    g = Re.Group01
                Case 2
                    g = Re.Group02
                Case 3
                    g = Re.Group03
                Case 4
                    g = Re.Group04
            End Select
            If g = 0 Then Continue For

            If Not _DoorDic.ContainsKey(g) Then Continue For
            For Each d As DoorAcc In _DoorDic.Item(g)
                ' Only doors on the terminal given by Re.TerminalID are applied, and doors of the
                ' same group on other terminals are ignored.
                If d.TerminalID <> Re.TerminalID Then Continue For
                With Re
                    ' Door index 1 to 8 maps to the matching DoorN and TimeZoneN fields, and other
                    ' indices change nothing. When two groups grant the same door, the later slot
                    ' wins. For example, if Group01 gives door 3 time zone 5 and Group03 gives
                    ' door 3 time zone 7, the result is TimeZone3 = 7.
                    Select Case d.DoorIndex
                        Case 1
                            .Door1 = True
                            .TimeZone1 = d.TimeZoneID
                        Case 2
                            .Door2 = True
                            .TimeZone2 = d.TimeZoneID
                        Case 3
                            .Door3 = True
                            .TimeZone3 = d.TimeZoneID
                        Case 4
                            .Door4 = True
                            .TimeZone4 = d.TimeZoneID
                        Case 5
                            .Door5 = True
                            .TimeZone5 = d.TimeZoneID
                        Case 6
                            .Door6 = True
                            .TimeZone6 = d.TimeZoneID
                        Case 7
                            .Door7 = True
                            .TimeZone7 = d.TimeZoneID
                        Case 8
                            .Door8 = True
                            .TimeZone8 = d.TimeZoneID
                    End Select
                End With

            Next
        Next

    End Sub


End Class

Public Class TaldaLiaHelper
    Implements TaldaLia.iFunction

    ''' <summary>
    ''' Time zones 0 and 1 are returned as group IDs unchanged. For any other time zone, the door
    ''' with index 1 on the terminal is found first, then a group whose accession row on that door
    ''' uses the time zone. For example, time zone 5 on terminal 3 finds that terminal's first door,
    ''' then a GroupAccession row with that door and time zone 5. The result is 0 when either query
    ''' finds no row.
    ''' </summary>
    Function GetGroupIDByTimeZoneID(ByVal TimezoneID As Integer, ByVal TerminalID As Integer) As Integer Implements TaldaLia.iFunction.GetGroupIDByTimeZoneID
        Select Case TimezoneID
            Case 0, 1
                Return TimezoneID
            Case Else
                Dim cn As DbConnection = Pub.DBFactory.CreateConnection()
                Dim cm As DbCommand = cn.CreateCommand()
                cn.Open()
                Try
                    '//////////////////////////////////////////////////////////////////////////
                    'First: Get First Door By TimeID : Select 
                    '//////////////////////////////////////////////////////////////////////////
                    cm.CommandText = "select top 1 DoorID from Door where TerminalID=" & TerminalID & " AND DoorIndex=1"
                    ' ExecuteScalar gives Nothing when no row matches, and that case returns 0.
                    Dim DoorID As Object = cm.ExecuteScalar()
                    If IsNothing(DoorID) Then Return 0
                    Dim Door As Integer = CInt(DoorID)
                    cm.CommandText = "select top 1 GroupID from GroupAccession where DoorID=" & Door & " AND TimeZoneID=" & TimezoneID
                    Dim G As Object = cm.ExecuteScalar()
                    If Not IsNothing(G) Then
                        Return CInt(G)
                    Else
                        Return 0
                    End If
                Catch ex As Exception
                    Throw ex
                Finally
                    ' Finally runs on every path, including the early Returns, so the connection
                    ' is closed whether a value is found, none is found or a query throws.
                    cn.Close()
                    cn = Nothing
                End Try
        End Select
    End Function
End Class


Public Class MyFunc
    ''' <summary>
    ''' Reads Length bytes from srcB at startIndex as a big-endian number. When Length is below 4,
    ''' the bytes are right-aligned in a 4-byte buffer, so the high bytes are zero. For example,
    ''' {&amp;H01, &amp;H02} with Length 2 gives {0,0,1,2}, which is 258. When Length is above 4,
    ''' only the last four bytes decide the result, and Length 0 gives 0.
    ''' </summary>
    Public Shared Function GetInt32FromBytes(ByVal srcB As Byte(), ByVal startIndex As Integer, ByVal Length As Integer) As Integer
        Dim tmp(Length - 1) As Byte
        If Length < 4 Then
            ReDim tmp(3)
        End If

        ' The offset tmp.Length - Length places the source bytes at the end of the buffer. With
        ' Length 2 in a 4-byte buffer, tmp(2) and tmp(3) take srcB(startIndex) and srcB(startIndex
        ' + 1).
        For i As Integer = tmp.Length - Length To tmp.Length - 1
            tmp(i) = srcB(startIndex + i - (tmp.Length - Length))
        Next

        ' BitConverter reads in the machine's byte order, so the buffer is reversed on
        ' little-endian machines to keep the big-endian reading.
        If BitConverter.IsLittleEndian Then Array.Reverse(tmp)
        Return BitConverter.ToInt32(tmp, 0)
    End Function

    Public Shared Sub WriteLog(ByVal Action As String, ByVal Detail As String)
        ' Details longer than 500 characters are cut to 490 and end with " ...", so 494 characters
        ' are logged. Detail must not be Nothing, because its Length is read first.
        If Detail.Length > 500 Then
            Detail = Detail.Substring(0, 490)
            Detail &= " ..."
        End If
        Pub.Func.WriteLog(Action, Detail)
    End Sub

    ''' <summary>
    ''' Both status-bar helpers only forward to Pub.LorrilorStatusBar, so shared code can update the
    ''' main form without holding a reference to it.
    ''' </summary>
    Public Shared Sub SetStatusBarOfMainForm(ByVal Value As String, ByVal ItemType As frmMain.StatusItemType)
        Pub.LorrilorStatusBar.SetStatusBarOfMainForm(Value, ItemType)

    End Sub

    Public Shared Sub SetValueChanged(ByVal value As Integer, ByVal srcObject As Object)
        Pub.LorrilorStatusBar.SetValueChanged(value, srcObject)
    End Sub

#Region "Export Log"
    ''' <summary>
    ''' Saves and loads export column layouts under a node of the config file. The file path is read
    ''' once, when the helper is built.
    ''' </summary>
    Public Class LogExportFormatHelper
        Dim strConfigFilePath As String
        Public Sub New()
            strConfigFilePath = Pub.Func.ConfigFilePath
        End Sub
        '//////////////////////////////////////////////////////////////////////////
        'Write
        '//////////////////////////////////////////////////////////////////////////
#Region "Write"
        ''' <summary>
        ''' Makes sure the file and the parent node exist, clears that node, and then writes one
        ''' colN element per list item, with six child values each. An empty ParentNode targets the
        ''' root "lists" node. The method returns True, or rethrows on any failure.
        ''' </summary>
        Public Function WriteExportElement(ByVal lst As Generic.List(Of ExportElement), Optional ByVal ParentNode As String = "EntryLogExport/txt/Column") As Boolean

            If Not IO.File.Exists(strConfigFilePath) Then
                Pub.Func.CreateConfigFile()
            End If
            If Not String.IsNullOrEmpty(ParentNode) Then
                Pub.Func.CreateParentNode(ParentNode)
            End If
            Dim doc As New System.Xml.XmlDocument
            Dim lstNode As System.Xml.XmlElement
            Try
                doc.Load(strConfigFilePath)
                '//////////////////////////////////////////////////////////////////////////
                'Get Parent Node and Remove all children nodes
                '//////////////////////////////////////////////////////////////////////////
                If String.IsNullOrEmpty(ParentNode) Then
                    lstNode = DirectCast(doc.SelectSingleNode("lists"), System.Xml.XmlElement)
                Else
                    lstNode = DirectCast(doc.SelectSingleNode("lists/" & ParentNode), System.Xml.XmlElement)
                End If
                ' RemoveAll drops both the children and the attributes of the node. Because the
                ' cleared node is saved before any column is added, a failure partway through
                ' leaves the file holding only the columns already written.
                lstNode.RemoveAll()
                doc.Save(strConfigFilePath)
                For i As Integer = 0 To lst.Count - 1
                    Dim exp As ExportElement = lst(i)
                    ' Element names follow the list position, so two items are written as col0 and
                    ' col1. The reader ignores these names and takes the children in document
                    ' order.
                    Dim e As System.Xml.XmlElement = doc.CreateElement("col" & i)
                    Dim t As System.Xml.XmlElement
                    t = doc.CreateElement("Type")
                    ' The enum is stored as its number, which ReadExportElement maps back only for
                    ' "0" and "1".
                    t.InnerText = CInt(exp.Type)
                    e.AppendChild(t)

                    ' The tag is spelled "FeildName" here and in the reader, so both must change
                    ' together.
                    t = doc.CreateElement("FeildName")
                    t.InnerText = exp.FeildName
                    e.AppendChild(t)

                    t = doc.CreateElement("Digit")
                    t.InnerText = exp.Digit
                    e.AppendChild(t)

                    t = doc.CreateElement("Value")
                    t.InnerText = exp.Value
                    e.AppendChild(t)

                    t = doc.CreateElement("Length")
                    t.InnerText = exp.Length
                    e.AppendChild(t)

                    t = doc.CreateElement("Title")
                    t.InnerText = exp.Title
                    e.AppendChild(t)

                    lstNode.AppendChild(e)
                    doc.Save(strConfigFilePath)
                Next

            Catch ex As Exception
                Throw ex
            End Try
            Return True
        End Function

#End Region

        '//////////////////////////////////////////////////////////////////////////
        'Read
        '//////////////////////////////////////////////////////////////////////////
#Region "Read"
        ''' <summary>
        ''' Returns an empty list when the file or the node is missing. Each child element becomes
        ''' one ExportElement, and child tags that are not recognised are ignored. A Type text other
        ''' than "0" or "1" leaves the default type. Digit and Length go through CInt, so text that
        ''' is not numeric throws and the exception is rethrown.
        ''' </summary>
        Public Function ReadExportElement(Optional ByVal ParentNode As String = "EntryLogExport/txt/Column") As Generic.List(Of ExportElement)
            Dim ret As New Generic.List(Of ExportElement)
            If Not IO.File.Exists(strConfigFilePath) Then
                Return ret
            End If
            Dim doc As New System.Xml.XmlDocument
            Dim lstNode As System.Xml.XmlElement
            Try
                doc.Load(strConfigFilePath)
                '//////////////////////////////////////////////////////////////////////////
                'Get Parent Node
                '//////////////////////////////////////////////////////////////////////////
                If String.IsNullOrEmpty(ParentNode) Then
                    lstNode = DirectCast(doc.SelectSingleNode("lists"), System.Xml.XmlElement)
                Else
                    lstNode = DirectCast(doc.SelectSingleNode("lists/" & ParentNode), System.Xml.XmlElement)
                End If
                If IsNothing(lstNode) Then Return ret
                Dim tmpElement As System.Xml.XmlElement
                Dim tmpFild As ExportElement
                For Each tmpElement In lstNode.ChildNodes
                    tmpFild = New ExportElement
                    Dim cn As System.Xml.XmlElement
                    For Each cn In tmpElement.ChildNodes
                        Select Case cn.Name

                            Case "Type"
                                Select Case cn.InnerText
                                    Case "0"
                                        tmpFild.Type = ExportElement.ElementType.Symbol
                                    Case "1"
                                        tmpFild.Type = ExportElement.ElementType.Feild
                                End Select
                            Case "Digit"
                                tmpFild.Digit = CInt(cn.InnerText)
                            Case "FeildName"
                                tmpFild.FeildName = cn.InnerText
                            Case "Value"
                                tmpFild.Value = cn.InnerText
                            Case "Length"
                                tmpFild.Length = CInt(cn.InnerText)
                            Case "Title"
                                tmpFild.Title = cn.InnerText
                        End Select
                    Next
                    ' A symbol column with no value and a positive length is filled with that many
                    ' spaces, so Length 3 gives "   ".
                    If tmpFild.Type = ExportElement.ElementType.Symbol Then
                        If tmpFild.Value = "" AndAlso tmpFild.Length > 0 Then
                            tmpFild.Value = tmpFild.Value.PadLeft(tmpFild.Length, " ")
                        End If
                    End If
                    ret.Add(tmpFild)
                Next
            Catch ex As Exception
                Throw ex
            End Try
            Return ret
        End Function

        ''' <summary>
        ''' To handle the text file
        ''' </summary>
        Public Function Get_ColumnHeaderVisible_txt() As Boolean
            ' Only the exact text "0" hides the column header, and any other node value shows it.
            Dim ret As String = Pub.Func.GetNodeValue("EntryLogExport/txt/ColumnHeaderVisible")
            If ret = "0" Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' To handle the excel file
        ''' </summary>
        Public Function Get_ColumnHeaderVisible_Excel() As Boolean
            ' This follows the same rule for the Excel setting: only "0" turns the header off.
            Dim ret As String = Pub.Func.GetNodeValue("EntryLogExport/Excel/ColumnHeaderVisible")
            If ret = "0" Then
                Return False
            Else
                Return True
            End If
        End Function


#End Region
    End Class
#End Region
End Class


''' <summary>
''' Gives shared access to the data store and to the formatter, message box and title kept in Pub.
''' DBStore is created once, as an MSSQLDBStore, when the module is first used.
''' </summary>
Module Globals
    Public DBStore As iDBStore = New MSSQLDBStore
    Public ReadOnly Property Formator() As Pub.iFormatter
        Get
            Return Pub.Format.LorrilorFormator.Formator
        End Get
    End Property
    Public ReadOnly Property MyBox() As Custom.MyMessageBox
        Get
            Return Pub.PubDefine.MyMessageBox
        End Get
    End Property
    Public ReadOnly Property ApplicationTitle() As String
        Get
            Return Pub.PubDefine.ApplicationTitle
        End Get
    End Property

End Module
