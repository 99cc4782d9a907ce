' A wizard dialog that walks the user through restoring backed-up data: choose a whole-database or
' an itemized restore, pick data items and a file, confirm, then reach a finished step. Each step
' swaps one user control into pnl_Middle, and btn_Next copies that control's choices into the
' form's flags before building the next control. The _Step field records which step is showing and
' drives the Next, Previous and Cancel handlers. Completion arrives either through the shared
' OnWriteCompleteEvent of RestoreLorrilorDataItemControl or through a direct call to
' HandleWriteComplete after a database restore.
Imports Pub
Imports ThirdAPI
Public Class frm_Lorrilor_Restore
    Implements Pub.IForm
    ''' <summary>
    ''' The user's choices, copied out of each step's control when Next is pressed. They outlive
    ''' that control's disposal, so later steps and Previous can reuse them.
    ''' </summary>
    Private IsWholeDatabase As Boolean = False
    Private IsTerminal As Boolean = False
    Private IsTimeSetZoneDoorGroup As Boolean = False
    Private IsPerson As Boolean = False
    Private IsDepartment As Boolean = False
    Private IsWorkTitle As Boolean = False
    Private IsHoliday As Boolean = False

    ''' <summary>
    ''' Only the Add... methods and HandleWriteComplete change _Step. The button handlers read it
    ''' but never assign it.
    ''' </summary>
    Private _Step As CurrentStep = CurrentStep.BackupType
    Public Enum CurrentStep
        BackupType
        SelectDataItem
        ReadyToRestore
        Finished
    End Enum

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        Formator.FormatForm(Me)
        For Each ctr As Control In pnl_Bottom.Controls
            If TypeOf ctr Is Button Then
                Formator.FormatButton(DirectCast(ctr, Button))
            End If
        Next

    End Sub
    ''' <summary>
    ''' The event is shared, so without this detach the closed form would stay referenced by it and
    ''' react to later writes.
    ''' </summary>
    Private Sub frm_Lorrilor_Restore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        RemoveHandler RestoreLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
    End Sub

    Private Sub frm_Lorrilor_Restore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddBackupTypeControl()
        ' Removing before adding keeps the handler attached once even if Load runs again.
        ' RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler RestoreLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
        AddHandler RestoreLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
    End Sub
    ''' <summary>
    ''' The panel is emptied into an array first, because disposing controls while enumerating the
    ''' live collection would change it under the loop. Afterwards pnl_Middle holds exactly one
    ''' control, which is why the handlers read Controls(0).
    ''' </summary>
    Public Sub AddControl(ByVal ctr As Control)
        ' With an empty panel the upper bound is -1, which gives an empty array, so the first call
        ' works.
        Dim oldControls(pnl_Middle.Controls.Count - 1) As Control
        pnl_Middle.Controls.CopyTo(oldControls, 0)
        pnl_Middle.Controls.Clear()
        For Each old As Control In oldControls
            If TypeOf old Is RestoreLorrilorDataItemControl Then DirectCast(old, RestoreLorrilorDataItemControl).DoDispose()
            old.Dispose()
        Next
        ctr.Dock = DockStyle.Fill
        pnl_Middle.Controls.Add(ctr)
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            Select Case _Step
                Case CurrentStep.BackupType
                    ' If the panel holds a different control type, CType throws, and the Catch
                    ' below shows the message.
                    Dim tmp As LorrilorBackupTypeControl = CType(pnl_Middle.Controls(0), LorrilorBackupTypeControl)
                    IsWholeDatabase = tmp.IsWholeDatabase
                    If IsWholeDatabase Then
                        AddRestoreWholeDatabaseControl()
                    Else
                        AddSelectDataItemControl()
                    End If
                Case CurrentStep.SelectDataItem
                    Dim tmp As SelectItemToRestoreControl = CType(pnl_Middle.Controls(0), SelectItemToRestoreControl)
                    IsTerminal = tmp.IsTerminal
                    IsPerson = tmp.IsPerson
                    IsTimeSetZoneDoorGroup = tmp.IsTimeSetZoneDoorGroup
                    IsDepartment = tmp.IsDepartment
                    IsWorkTitle = tmp.IsWorkTitle
                    IsHoliday = tmp.IsHoliday

                    addRestoreDataItemControl(tmp.selectedFile)
                Case CurrentStep.ReadyToRestore
                    ' If the user answers No, the handler returns and the step stays unchanged.
                    If MyBox.Show(Lang.GetString("Form_LorrilorRestore_Message_OverWrite_Warning"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
                    If Not IsWholeDatabase Then
                        Dim tmp As RestoreLorrilorDataItemControl = CType(pnl_Middle.Controls(0), RestoreLorrilorDataItemControl)
                        btn_Previous.Enabled = False
                        btn_Next.Enabled = False

                        tmp.DoWrite()
                    Else
                        Dim ctr1 As RestoreLorrilorDatabaseControl = CType(pnl_Middle.Controls(0), RestoreLorrilorDatabaseControl)
                        ' On a single-line If, both statements after Then run only when nothing is
                        ' selected.
                        If Not ctr1.IsSelected Then MyBox.Show(Lang.GetString("Form_LorrilorRestore_Message_SelectOneFile")) : Exit Sub
                        btn_Previous.Enabled = False
                        btn_Next.Enabled = False
                        ' For Access, Cancel is locked. Except for SQL Express (whose restore
                        ' restarts the program), the finished step is entered as soon as
                        ' DoRestore returns.
                        If DBFactory.DBType = DBFactory.DatabaseType.Access Then btn_Cancel.Enabled = False
                        ctr1.DoRestore()
                        ' If DoRestore throws, this call is skipped, and the Catch re-enables only
                        ' Cancel so the dialog can still be closed.
                        If DBFactory.DBType <> DBFactory.DatabaseType.SQLExpress Then HandleWriteComplete()
                    End If

                Case CurrentStep.Finished

                    ' On the finished step Next acts as Finish. The Cancel handler does nothing
                    ' but close here, because _Step is Finished.
                    btn_Cancel_Click(Nothing, Nothing)
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
            btn_Cancel.Enabled = True
        End Try
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Try
            ' Enum arithmetic selects the previous step. From ReadyToRestore (2) the result is
            ' SelectDataItem (1), but a whole-database restore skipped that step, so it goes back
            ' to the backup-type step. From BackupType the result is -1, and from Finished it is
            ' ReadyToRestore; neither matches a case.
            Select Case _Step - 1
                Case CurrentStep.BackupType
                    AddBackupTypeControl()
                Case CurrentStep.SelectDataItem
                    If Not IsWholeDatabase Then
                        AddSelectDataItemControl()
                    Else
                        AddBackupTypeControl()
                    End If
            End Select
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            ' For an itemized restore the data-item control is released with DoDispose before
            ' closing. Finally closes the form even if the cast fails.
            Select Case _Step
                Case CurrentStep.ReadyToRestore
                    If Not IsWholeDatabase Then
                        Dim tmp As RestoreLorrilorDataItemControl = CType(pnl_Middle.Controls(0), RestoreLorrilorDataItemControl)
                        tmp.DoDispose()
                    End If
                Case Else

            End Select
        Catch ex As Exception

        Finally
            Me.Close()
        End Try

    End Sub

    Public Sub AddBackupTypeControl()
        Dim tmp As New LorrilorBackupTypeControl
        AddControl(tmp)
        lbl_Caption.Text = tmp.Description
        ' Shows the earlier choice again when the user returns with Previous.
        tmp.IsWholeDatabase = IsWholeDatabase
        _Step = CurrentStep.BackupType
        btn_Previous.Enabled = False
    End Sub
    Public Sub AddSelectDataItemControl()
        Dim tmp As New SelectItemToRestoreControl
        AddControl(tmp)
        lbl_Caption.Text = tmp.Description
        _Step = CurrentStep.SelectDataItem
        btn_Previous.Enabled = True
    End Sub

    ''' <summary>
    ''' Previous is not touched here, so it keeps the enabled state set by the select-item step.
    ''' </summary>
    Public Sub addRestoreDataItemControl(ByVal FileName As String)
        Dim tmp As New RestoreLorrilorDataItemControl(FileName)
        tmp.IsHoliday = IsHoliday
        tmp.IsDepartment = IsDepartment
        tmp.IsWorkTitle = IsWorkTitle
        tmp.IsPerson = IsPerson
        tmp.IsTerminal = IsTerminal
        tmp.IsTimeSetTimeZoneDoorGroup = IsTimeSetZoneDoorGroup
        AddControl(tmp)
        lbl_Caption.Text = tmp.Description

        _Step = CurrentStep.ReadyToRestore

    End Sub
    Public Sub AddRestoreWholeDatabaseControl()
        Dim tmp As New RestoreLorrilorDatabaseControl
        AddControl(tmp)
        _Step = CurrentStep.ReadyToRestore
        lbl_Caption.Text = tmp.Description
        btn_Previous.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs from the shared event or is called directly after a database restore. It leaves Next,
    ''' relabelled Finish, as the only enabled button.
    ''' </summary>
    Public Sub HandleWriteComplete()
        lbl_Caption.Text = Lang.GetString("Form_LorrilorRestore_Step_Finished")
        Me.Cursor = Cursors.Default
        btn_Next.Text = Lang.GetString("Form_Button_Finish")
        btn_Next.Enabled = True
        btn_Previous.Enabled = False
        btn_Cancel.Enabled = False
        _Step = CurrentStep.Finished
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled. Without write rights Next and Previous
        ' are disabled, so no step can be advanced.
        If Not Smc.Read Then Me.Enabled = False : Exit Sub
        If Not Smc.WriteDatabase Then
            btn_Next.Enabled = False
            btn_Previous.Enabled = False
        End If
        If Not Smc.OperateTerminal Then

        End If
        If Not Smc.Print Then

        End If
        If Not Smc.Export Then

        End If
    End Sub

    ''' <summary>
    ''' Called from the constructor before Formator runs, so the formatting applies to the localized
    ''' texts.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_LorrilorRestore_Title")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_Next.Text = Lang.GetString("Form_Button_StepNext")
        btn_Previous.Text = Lang.GetString("Form_Button_StepPrevious")
    End Sub

End Class
