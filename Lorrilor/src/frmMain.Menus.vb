' Routes the main window's menu commands to feature forms and keeps the status bar in step with
' them. Most menu handlers build a new form and pass it to one of two methods. AttachControl
' empties pnl_Control and embeds the form there as a borderless child that fills the panel.
' PopDialog shows the form modally and disposes it afterwards. Both paths first check access for
' users who are not administrators, using the form's Tag as a numeric key for
' Para.GetLorrilorAccession, and call IForm.SetRight when the form implements it. SetStatusbarInfo
' is the one entry point for status bar text, counts and the progress bar, and two VisibleChanged
' handlers keep companion labels shown or hidden with the controls they belong to.
Imports Pub
Imports Pub.ConstValue
Imports System.Threading
Imports System.Runtime.InteropServices
Imports ZoneApp
Imports System.Resources
Imports System.Configuration
Imports Lorrilor.DBData

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates the one status bar element selected by ItemType, converting Value implicitly to the
    ''' target property's type. The progress bounds and position take a number, the Show_ cases take
    ''' a Boolean such as "True", and the Info_ presets ignore Value. For example, with Minimum 0
    ''' and Maximum 100, passing "40" as Pro_Value moves the bar and sets the counter label to
    ''' "40/100".
    ''' </summary>
    Public Sub SetStatusbarInfo(ByVal Value As String, ByVal ItemType As Pub.LorrilorStatusBar.StatusItemType)
        ' A call made from a thread other than the UI thread returns here without being
        ' marshalled, so that update is dropped; callers on worker threads have to invoke onto the
        ' form themselves.
        If Me.InvokeRequired Then
            Return
        End If

        ' Any exception is swallowed, which leaves that element and its counter label unchanged.
        ' Examples are a non-numeric Value for a progress case, or a Pro_Value outside
        ' Minimum..Maximum, which ProgressBar rejects with ArgumentOutOfRangeException.
        Try
            Select Case ItemType
                Case LorrilorStatusBar.StatusItemType.Info
                    Me.lbl_MainInfo.Text = Value

                Case LorrilorStatusBar.StatusItemType.Count
                    Me.lbl_ItemCount.Text = Value

                Case LorrilorStatusBar.StatusItemType.Pro_Min
                    ' The Min and Max cases rebuild the counter as Minimum/Maximum, for example
                    ' "0/100" after Pro_Max "100" with Minimum 0, so the current position is not
                    ' shown until the next Pro_Value call.
                    Me.pro_Main.Minimum = Value
                    Me.lbl_CountOfProgress.Text = pro_Main.Minimum & "/" & pro_Main.Maximum

                Case LorrilorStatusBar.StatusItemType.Pro_Max
                    Me.pro_Main.Maximum = Value
                    Me.lbl_CountOfProgress.Text = pro_Main.Minimum & "/" & pro_Main.Maximum

                Case LorrilorStatusBar.StatusItemType.Pro_Value
                    Me.pro_Main.Value = Value
                    ' The label uses the Value string exactly as passed, not the bar's stored
                    ' value, followed by the current Maximum.
                    Me.lbl_CountOfProgress.Text = Value & "/" & pro_Main.Maximum

                Case LorrilorStatusBar.StatusItemType.Show_Pro
                    ' Toggling the bar raises pro_Main_VisibleChanged, so the counter label
                    ' follows it without a separate call.
                    Me.pro_Main.Visible = Value

                Case LorrilorStatusBar.StatusItemType.Show_Count
                    ' Showing or hiding the count raises lbl_ItemCount_VisibleChanged, which also
                    ' resets the count text to "0".
                    Me.lbl_ItemCount.Visible = Value

                Case LorrilorStatusBar.StatusItemType.Info_Ready
                    ' The Info_ presets load localized text from Pub.Lang by resource key instead
                    ' of using Value.
                    Me.lbl_MainInfo.Text = Pub.Lang.GetString("Form_Main_Tip_Ready")
                Case LorrilorStatusBar.StatusItemType.Info_Loading
                    Me.lbl_MainInfo.Text = Pub.Lang.GetString("Form_Main_Tip_Loading")
                Case LorrilorStatusBar.StatusItemType.Info_Deleting
                    Me.lbl_MainInfo.Text = Pub.Lang.GetString("Form_Main_Tip_Deleting")
                Case LorrilorStatusBar.StatusItemType.Info_Updating
                    Me.lbl_MainInfo.Text = Pub.Lang.GetString("Form_Main_Tip_Updating")
            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the numeric progress counter visible exactly when the progress bar is, whichever code
    ''' changes the bar.
    ''' </summary>
    Private Sub pro_Main_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pro_Main.VisibleChanged
        Me.lbl_CountOfProgress.Visible = Me.pro_Main.Visible
    End Sub

    ''' <summary>
    ''' Shows lbl_Total together with the item count. It resets the count to "0" on every visibility
    ''' change, whether the label is shown or hidden, so a newly hosted form starts from zero
    ''' instead of keeping the previous form's count.
    ''' </summary>
    Private Sub lbl_ItemCount_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_ItemCount.VisibleChanged
        Me.lbl_Total.Visible = Me.lbl_ItemCount.Visible
        Me.lbl_ItemCount.Text = "0"
    End Sub

    ''' <summary>
    ''' Replaces the form hosted in pnl_Control with ctr, and the order of steps matters. The count
    ''' and progress displays are hidden first, then the old forms are closed, disposed and removed,
    ''' and only after that is the access check run. A denied user therefore ends with an empty
    ''' panel, and the Ready text is not set. On success ctr becomes a borderless, non-top-level
    ''' child that is added, shown and docked, and the window title is updated. Exceptions are
    ''' written to the log under MainForm.AttachControl and are not shown to the user.
    ''' </summary>
    Public Sub AttachControl(ByVal ctr As Form)
        Try
            ' Hiding these raises the VisibleChanged handlers, which hide the progress counter and
            ' the total label and reset the count to "0".
            Me.lbl_ItemCount.Visible = False
            Me.pro_Main.Visible = False
            ' Each hosted form is closed first so its own closing logic runs before it is disposed
            ' below.
            For Each frm As Form In pnl_Control.Controls
                frm.Close()
            Next

            If pnl_Control.Controls.Count > 0 Then
                For Each c As Control In pnl_Control.Controls
                    c.Dispose()
                Next
            End If
            ' Clear empties the collection so that ctr will be the only child once it is added.
            pnl_Control.Controls.Clear()

            ' Administrators skip the check entirely. For other users the check runs only when
            ' ctr.Tag is set, so a form without a Tag is attached unchecked. The caller has to set
            ' Tag before this call, and it has to parse with CInt; for example, "1101" gives 1101.
            If Para.LogonUser.UserType <> DBData.UserEntity.LogonUserType.Administrator Then
                If Not IsNothing(ctr.Tag) Then
                    ' The parsed Tag is the key passed to Para.GetLorrilorAccession, and the
                    ' returned accession's Read flag decides whether the form may open.
                    Dim Accession As LorrilorAccession = Para.GetLorrilorAccession(CInt(ctr.Tag.ToString()))
                    ' Without Read access the reason goes to the status bar and to a message box
                    ' titled with the form's caption, and ctr is never attached.
                    If Not Accession.Read Then
                        Me.lbl_MainInfo.Text = Lang.GetString("Message_NoRight_ToAccess")
                        MyBox.Show(Me.lbl_MainInfo.Text, ctr.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    ' Forms that implement IForm receive the accession through SetRight before
                    ' they are shown; other forms get no rights object.
                    If TypeOf (ctr) Is IForm Then
                        Dim Iparent As IForm = CType(ctr, IForm)
                        Iparent.SetRight(Accession)
                    End If
                End If
            End If


            ' The Ready text is only reached after a passed or skipped check, so it replaces any
            ' earlier denial message.
            Me.lbl_MainInfo.Text = Lang.GetString("Form_Main_Tip_Ready")
            ' Sizing to the panel first lets the form lay out at its final size; Dock Fill below
            ' keeps it matched when the main window resizes.
            ctr.Size = pnl_Control.Size
            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls collection, because WinForms throws otherwise.
            ctr.TopLevel = False
            ctr.WindowState = FormWindowState.Normal
            ctr.FormBorderStyle = FormBorderStyle.None
            pnl_Control.Controls.Add(ctr)
            ctr.Visible = True
            ctr.Dock = DockStyle.Fill
            ' With ctr.Text "Door", the title becomes ApplicationTitle followed by " - Door".
            Me.Text = ApplicationTitle & " - " & ctr.Text
        Catch ex As Exception
            ' Errors here are only logged, so a failed attach leaves the panel in whatever state
            ' it had reached without telling the user.
            MyFunc.WriteLog("MainForm.AttachControl", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows frm as a modal dialog after the same access check that AttachControl uses, and takes
    ''' ownership of frm. Every path ends with frm disposed, whether the user is denied, the check
    ''' fails or the dialog completes, so callers must not touch frm afterwards. Unlike
    ''' AttachControl, it leaves the form hosted in pnl_Control and the window title unchanged.
    ''' </summary>
    Public Sub PopDialog(ByVal frm As Form)
        Try
            If Para.LogonUser.UserType <> DBData.UserEntity.LogonUserType.Administrator Then
                If Not IsNothing(frm.Tag) Then
                    Dim Accession As LorrilorAccession = Para.GetLorrilorAccession(CInt(frm.Tag.ToString()))
                    If Not Accession.Read Then
                        Me.lbl_MainInfo.Text = Lang.GetString("Message_NoRight_ToAccess")
                        MyBox.Show(Me.lbl_MainInfo.Text, frm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        frm.Dispose()
                        Exit Sub
                    End If
                    If TypeOf (frm) Is IForm Then
                        Dim iParent As IForm = CType(frm, IForm)
                        iParent.SetRight(Accession)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure during the check, such as a Tag that CInt cannot parse, is treated as a
            ' denial, but only the status text is set and no message box appears.
            Me.lbl_MainInfo.Text = Lang.GetString("Message_NoRight_ToAccess")
            frm.Dispose()
            Exit Sub
        End Try

        Try
            ' ShowInTaskbar False keeps the dialog from adding its own taskbar button next to the
            ' main window.
            frm.ShowInTaskbar = False
            frm.ShowDialog()
        Catch ex As Exception
            ' Errors raised while the dialog runs are shown in a message box, and Finally still
            ' disposes frm.
            MyBox.Show(ex.Message)
        Finally
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here whether the dialog ended normally or threw.
            frm.Dispose()
        End Try
    End Sub

# Region " System >> "
    ''' <summary>
    ''' Each click builds a fresh form instance, and AttachControl disposes whatever was hosted
    ''' before, so reopening an item starts from a new form rather than the previous one's state.
    ''' </summary>
    Friend Sub mnu_System_Terminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_Terminal.Click
        Dim frm As New frm_terminal
        AttachControl(frm)
    End Sub

    Friend Sub mnu_System_TimeSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_TimeSet.Click
        Dim frm As New frm_TimeSet
        AttachControl(frm)
    End Sub

    Friend Sub mnu_System_ConsoleCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_ConsoleCenter.Click
        ' frm_ControlCenter is built with False here and with True in the Lift menu, so the same
        ' class serves both menus.
        Dim frm As New frm_ControlCenter(False)
        AttachControl(frm)
    End Sub


    Friend Sub mnu_System_Holiday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_Holiday.Click
        Dim frm As New frm_Holiday
        AttachControl(frm)
    End Sub

    Friend Sub mnu_System_TimeZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_TimeZone.Click
        Dim frm As New frm_TimeZone
        AttachControl(frm)
    End Sub

    Friend Sub mnu_System_Door_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_Door.Click
        Dim frm As New frm_Door
        AttachControl(frm)
    End Sub


    Friend Sub mnu_System_Group_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_Group.Click
        ' As with the control center, frm_Group takes False here and True under Lift.
        Dim frm As New frm_Group(False)
        AttachControl(frm)
    End Sub

    Friend Sub mnu_System_FunctionKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_FunctionKey.Click
        AttachControl(New frm_FunctionKey)
    End Sub

    Friend Sub mnu_System_FunctionKeyTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_FunctionKeyTrigger.Click
        AttachControl(New frm_FunctionKeyTrigger)
    End Sub

    Friend Sub mnu_System_MultiBagdeID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_MultiBagdeID.Click
        AttachControl(New frm_MultiBagdeID)
    End Sub

    Friend Sub mnu_System_EventControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_EventControl.Click
        AttachControl(New frm_EventControl())
    End Sub

    Friend Sub mnu_System_EmailAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_EmailAlarm.Click
        AttachControl(New frm_TerminalEmailAlarm)
    End Sub

    Friend Sub mnu_System_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_Exit.Click
        Me.Close()
    End Sub
    Friend Sub mnu_System_RingBell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_System_RingBell.Click
        AttachControl(New frm_RingBell())
    End Sub
# End Region

#Region "Monitor >>"
    ''' <summary>
    ''' Image, Map and Text monitors are embedded like other views, while Terminal and IxsaTra below
    ''' open as separate windows.
    ''' </summary>
    Friend Sub mnu_Monitor_Image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Monitor_Image.Click
        Dim frm As New frm_Monitor_Image
        AttachControl(frm)
    End Sub

    Friend Sub mnu_Monitor_Map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Monitor_Map.Click
        AttachControl(New frm_Monitor_Map())
    End Sub

    Friend Sub mnu_Monitor_Text_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Monitor_Text.Click
        AttachControl(New frm_Monitor_Text)
    End Sub

    ''' <summary>
    ''' These two handlers use My.Forms default instances shown modelessly, so repeated calls reuse
    ''' the open instance instead of creating a new one, and they bypass the access check in
    ''' AttachControl and PopDialog.
    ''' </summary>
    Friend Sub mnu_Monitor_Terminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.frm_Monitor_Terminal.Show()
    End Sub

    Friend Sub mnu_Monitor_IxsaTra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.CustomizeForm_IxsaTra_Monitor.Show()
    End Sub

#End Region

#Region "Setting >>"
    ''' <summary>
    ''' Setting items embed their forms through AttachControl and carry no Tag, so
    ''' non-administrators are not checked for them.
    ''' </summary>
    Friend Sub mnu_Setting_Person_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Setting_Person.Click
        Dim frm As New frm_PersonGroup
        AttachControl(frm)
    End Sub

    Friend Sub mnu_Setting_Department_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Setting_Department.Click
        AttachControl(New frm_Department)
    End Sub

    Friend Sub mnu_Setting_AutoRegisterUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Setting_AutoRegisterUser.Click
        AttachControl(New frm_AutoRegisterUser)
    End Sub

    Friend Sub mnu_Setting_Title_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Setting_Title.Click
        AttachControl(New frm_Title)
    End Sub
#End Region

#Region "Lift >>"
    ''' <summary>
    ''' Passing True selects the Lift variant of frm_Group; the System menu builds the same class
    ''' with False.
    ''' </summary>
    Friend Sub mnu_Lift_GroupAccession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Lift_GroupAccession.Click
        Dim frm As New frm_Group(True)
        AttachControl(frm)
    End Sub

    Friend Sub mnu_Lift_ControlCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Lift_ControlCenter.Click
        AttachControl(New frm_ControlCenter(True))
    End Sub

    Friend Sub mnu_Lift_Person_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Lift_Person.Click
        AttachControl(New frm_PersonLift)
    End Sub
#End Region

#Region "Tool >>"
    ''' <summary>
    ''' Tool items split by form kind: the system log, role and user screens are embedded, while
    ''' connection, option, information, password, import, backup, restore and alarm forms go
    ''' through PopDialog and are disposed when closed.
    ''' </summary>
    Private Sub mnu_Tool_SystemLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_SystemLog.Click
        Dim otherF As New frm_SystemLog()
        AttachControl(otherF)
    End Sub

    Private Sub mnu_Tool_DatabaseConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_DatabaseConnection.Click
        Dim dbConnect As New frm_DatabaseConnection()
        PopDialog(dbConnect)
    End Sub

    Private Sub mnu_Tool_Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_Option.Click
        'Show the option form
        Dim optionF As New frm_Option()
        PopDialog(optionF)
    End Sub

    Private Sub btn_SystemInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_LorrilorInformation.Click
        Dim dlg As New frm_SystemInformation()
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_RoleManagement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_RoleManagement.Click
        AttachControl(New frm_Roles)
    End Sub

    Private Sub mnu_Tool_UserManagement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_UserManagement.Click
        AttachControl(New frm_Users)
    End Sub

    Private Sub mnu_Tool_ModifyPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_ModifyPassword.Click
        Dim dlg As New frm_ModifyPassword()
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_ImportPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_ImportPerson.Click
        Dim dlg As New frm_Import_Person()
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_ImportFromLorrilor1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_ImportFromLorrilor1_2.Click
        ' One import form serves both Lorrilor1_2 and Lorrilor1_1; only the version type passed differs.
        Dim dlg As New frm_Import_Lorrilor1_2(frm_Import_Lorrilor1_2.LorrilorVersionType.Lorrilor1_2)
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_ImportFromLorrilor1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_ImportFromLorrilor1_1.Click
        Dim dlg As New frm_Import_Lorrilor1_2(frm_Import_Lorrilor1_2.LorrilorVersionType.Lorrilor1_1)
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_Backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_BackupLorrilor.Click
        Dim dlg As New frm_Lorrilor_Backup
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_RestoreLorrilor.Click
        Dim dlg As New frm_Lorrilor_Restore()
        PopDialog(dlg)
    End Sub

    Private Sub mnu_Tool_LorrilorAdvancedSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_LorrilorAdvancedSetting.Click
        PopDialog(New frm_LorrilorAdvancedSetting)
    End Sub

    Private Sub mnu_Tool_EmailAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Tool_EmailAlarm.Click
        PopDialog(New frm_LorrilorEmailAlarm)
    End Sub

#End Region

#Region "Report >> "

    Friend Sub mnu_Report_EntryLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_EntryLog.Click
        AttachControl(New frm_ReportEntryLog())
    End Sub

    Friend Sub mnu_Report_CardHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_CardHistory.Click
        AttachControl(New frm_ReportCardHistory())
    End Sub

    Friend Sub mnu_Report_FirstAndLastRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_User_FirstAndLastRecord.Click
        AttachControl(New frm_Report_User_FirstAndLastRecord())
    End Sub

    ''' <summary>
    ''' Customize is the only Report item shown modally through PopDialog; every other Report
    ''' handler embeds its form.
    ''' </summary>
    Private Sub mnu_Report_Customize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_Customize.Click
        PopDialog(New frm_Report_Customize)
    End Sub

    Friend Sub mnu_Report_VisitorRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_VisitorRecord.Click
        AttachControl(New frm_Report_VisitorLog())
    End Sub

    Friend Sub mnu_Report_Door_FirstAndLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_Door_FirstAndLast.Click
        AttachControl(New frm_Report_Door_FirstAndLastRecord())
    End Sub

    Friend Sub mnu_Report_GuardtouringRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_GuardtouringRecord.Click
        AttachControl(New frm_Report_GuardtouringLog())
    End Sub

    Friend Sub mnu_Report_DefenseCardRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_DefenseCardRecord.Click
        AttachControl(New frm_Report_DefenseCardLog())
    End Sub

    Friend Sub mnu_Report_AccountLogInOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_AccountLogInOut.Click
        AttachControl(New frm_SystemLog_LogInAndOut())
    End Sub

    Friend Sub mnu_Report_UnNormalRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_UnNormalRecord.Click
        AttachControl(New frm_Report_UnNormalLog())
    End Sub

    Friend Sub mnu_Report_NormalRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_NormalRecord.Click
        AttachControl(New frm_Report_NormalLog())
    End Sub

    Friend Sub mnu_Report_ErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Report_ErrorLog.Click
        AttachControl(New frm_Report_ErrorLog())
    End Sub

#End Region

#Region "Zone >> "
    ''' <summary>
    ''' Zone forms come from the imported ZoneApp namespace and follow the same split between
    ''' embedded views and modal dialogs.
    ''' </summary>
    Friend Sub mnu_Zone_ZoneDefine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_ZoneDefine.Click
        AttachControl(New ZoneApp.frm_ZoneDefine())
    End Sub

    Friend Sub mnu_Zone_Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopDialog(New ZoneApp.frm_ZoneOption())
    End Sub

    Friend Sub mnu_Zone_InOutDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_InOutDetail.Click
        AttachControl(New ZoneApp.frm_ReportInOutDetail())
    End Sub

    Friend Sub mnu_Zone_InOutCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_InOutCount.Click
        AttachControl(New ZoneApp.frm_ReportInOutCount())
    End Sub

    Friend Sub mnu_Zone_CurrentInZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_CurrentInZone.Click
        AttachControl(New ZoneApp.frm_ReportCurrentInZone())
    End Sub

    Friend Sub mnu_Zone_NoRecordInZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_NoRecordInZone.Click
        AttachControl(New ZoneApp.frm_ReportNoRecordInZone())
    End Sub

    Friend Sub mnu_Zone_HaveRecordInZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_HaveRecordInZone.Click
        AttachControl(New ZoneApp.frm_ReportHaveRecordInZone())
    End Sub

    Friend Sub mnu_Zone_Alarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_Alarm.Click
        AttachControl(New ZoneApp.frm_ReportAlarm())
    End Sub

    Friend Sub mnu_Zone_StayTimeDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_StayTimeDetail.Click
        AttachControl(New ZoneApp.frm_ReportStayTimeDetail())
    End Sub

    Friend Sub mnu_Zone_StayTimeSum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Zone_StayTimeSum.Click
        AttachControl(New ZoneApp.frm_ReportStayTimeSum())
    End Sub

#End Region

#Region "Help >>"
    ''' <summary>
    ''' About is shown modally and disposed directly, without PopDialog, so no access check applies.
    ''' </summary>
    Private Sub btn_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Help_About.Click
        Dim about As New frm_About()
        about.ShowDialog()
        about.Dispose()
    End Sub

    ''' <summary>
    ''' Process.Start with a web address opens it in the default browser, and any failure, such as
    ''' no registered handler, is shown in a message box instead of propagating.
    ''' </summary>
    Private Sub mnu_Help_HostPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Help_HostPage.Click
        Try
            Process.Start("http://www.vendor-home.example/")
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "考勤里面的子工具"
    '规则
    Friend Sub mnu_KQ_RuleDefine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_RuleDefine.Click
        ' Formator.FormatForm is applied to the rule form before PopDialog runs; no other handler
        ' here does this.
        Dim frm As New ezClock.frm_kq_ruleDefine
        Formator.FormatForm(frm)
        PopDialog(frm)
    End Sub

    '班次
    Friend Sub mnu_KQ_ShiftDefine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_ShiftDefine.Click
        ' In the attendance tools, the shift definition, query, sign-card, leave, work-out,
        ' overwork, detail and month report handlers embed their forms. The rule, holiday, batch
        ' shift, analysis and clear-data handlers use modal dialogs.
        AttachControl(New ezClock.frm_kq_banbie)
    End Sub

    '节假日
    Friend Sub mnu_KQ_Holiday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_Holiday.Click
        PopDialog(New ezClock.frm_kq_HolidaySetting)
    End Sub

    Friend Sub mnu_KQ_BatchShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_BatchShift.Click
        PopDialog(New ezClock.frm_kq_paiban)
    End Sub

    Friend Sub mnu_KQ_UnShiftReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_UnShiftReport.Click
        AttachControl(New ezClock.frm_kq_unPaibanQuery)
    End Sub

    Friend Sub mnu_KQ_ShiftReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_ShiftReport.Click
        AttachControl(New ezClock.frm_kq_paibanQuery)
    End Sub

    Friend Sub mnu_KQ_SignCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_SignCard.Click
        AttachControl(New ezClock.frm_kq_signCard)
    End Sub

    Friend Sub mnu_KQ_AskLeave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_AskLeave.Click
        AttachControl(New ezClock.frm_kq_Leave)
    End Sub

    Friend Sub mnu_KQ_WorkOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_WorkOut.Click
        AttachControl(New ezClock.frm_kq_WorkOut)
    End Sub

    Friend Sub mnu_KQ_OverWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_OverWork.Click
        AttachControl(New ezClock.frm_kq_Overwork)
    End Sub

    Friend Sub mnu_KQ_DataAnalyze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_DataAnalyze.Click
        PopDialog(New ezClock.frm_report_KQ_analyze)
    End Sub

    Friend Sub mnu_KQ_DetailReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_DetailReport.Click
        AttachControl(New ezClock.frm_report_KQ_detail)
    End Sub

    Friend Sub mnu_KQ_MonthReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_MonthReport.Click
        AttachControl(New ezClock.frm_report_KQ_month)
    End Sub

    Friend Sub mnu_KQ_ClearData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_KQ_ClearData.Click
        PopDialog(New ezClock.frm_tool_ClearData)
    End Sub

#End Region

#Region "Consume >> "

    ''' <summary>
    ''' Consume handlers set Tag to a fixed code before hosting the form, because AttachControl and
    ''' PopDialog read Tag at the start to look up access for non-administrators. Each handler uses
    ''' a distinct code.
    ''' </summary>
    Friend Sub mnu_Consume_TerminalList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.MachineList
        ctr.Tag = "1101"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_DiningType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.FrequencyEdit
        ctr.Tag = "1102"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_InitizeCard(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Card initialisation, recharge, reversal, logout, status and lookup forms run as modal
        ' dialogs, while the machine list, frequency, name list and statistics screens are
        ' embedded.
        Dim dlg As New Consume.Card.InitialEdit
        dlg.Tag = "1103"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_ReChargeCard(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.RechargeEdit
        dlg.Tag = "1104"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_ReChargeReversal(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.RechargeReversal
        dlg.Tag = "1107"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_LogOutCard(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.LogoutEdit
        dlg.Tag = "1108"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_CardStatusManagement(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.Card.CardStatusEdit
        dlg.Tag = "1106"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_ViewCard(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.Card.SearchCardEdit
        dlg.Tag = "1105"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_NameList(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.NameList
        ctr.Tag = "1109"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_SyncLogData(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New Consume.FreSynchroDataEdit()
        dlg.Tag = "1110"
        PopDialog(dlg)
    End Sub

    Friend Sub mnu_Consume_ReChargeSumReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.Statistics.RechargeStatistics
        ctr.Tag = "1114"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_ReChargeDetailReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.RechargeStatisticsDetail
        ctr.Tag = "1113"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_CountSumReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.Statistics.FreStatistics
        ctr.Tag = "1112"
        AttachControl(ctr)
    End Sub

    Friend Sub mnu_Consume_TerminalDetailReport(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctr As New Consume.Statistics.FreStatisticsDetail
        ctr.Tag = "1111"
        AttachControl(ctr)
    End Sub

#End Region

#Region "WConsume >> "

    ''' <summary>
    ''' Opens the WConsume main window modally at the main form's size. It sets Tag but calls
    ''' ShowDialog itself rather than PopDialog, so the accession check is not run here, and it
    ''' disposes the window after it closes.
    ''' </summary>
    Friend Sub mnu_WConsume_EnterGeneralMng(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlgMain As New WConsume.FrmMain
        dlgMain.Tag = "1130"
        dlgMain.Size = Me.Size
        dlgMain.ShowInTaskbar = False
        dlgMain.ShowDialog()
        dlgMain.Dispose()
    End Sub

#End Region

End Class
