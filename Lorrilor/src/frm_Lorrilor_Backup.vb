' A step-by-step backup wizard: each step is a user control docked alone in the middle panel, and
' the _Step field records which step is showing. The Next, Previous and Cancel handlers branch on
' _Step to decide which control to read or clean up and which step to show next. The Add* methods
' each build a fresh step control, refill it from the form's Is* flags, swap it in and set _Step.
' A whole-database backup completes synchronously, while an item backup completes when the item
' control raises its write-complete event. Both paths end in HandleWriteComplete.
Public Partial Class frm_Lorrilor_Backup
    Implements Pub.IForm

    ''' <summary>
    ''' These flags hold the user's choices between steps: Next copies them out of a step control,
    ''' and the Add* methods copy them back in, so going Previous shows the earlier selections.
    ''' </summary>
    Dim IsWholeDatabase As Boolean = False
    Dim IsTerminal As Boolean = False
    Dim IsTimeSetZoneDoorGroup As Boolean = False
    Dim IsPerson As Boolean = False
    Dim IsDepartment As Boolean = False
    Dim IsWorkTitle As Boolean = False
    Dim IsHoliday As Boolean = False

    Public Enum CurrentStep
        BackupType = 0
        SelectDataItems = 1
        ReadyToBackup = 2
        Finished = 3
    End Enum

    ''' <summary>
    ''' Only the Add* methods and HandleWriteComplete change this value, and every button handler
    ''' branches on it.
    ''' </summary>
    Dim _Step As CurrentStep = CurrentStep.BackupType

    Public Sub New()
        '调用窗体设计函数
        InitializeComponent()
        '加载语言
        SetLang()
        '设置窗体样式
        Globals.Formator.FormatForm(Me)
        '设置按钮样式
        For Each ctr As Control In Me.pnl_Bottom.Controls
            ' Only Button children of the bottom panel get button styling.
            If TypeOf ctr Is Button Then
                Globals.Formator.FormatButton(CType(ctr, Button))
            End If
        Next
    End Sub

    Private Sub frm_Lorrilor_Backup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The event is reached through the control's type rather than an instance, so this
        ' subscription would outlive the form if it were not removed on close.
        RemoveHandler BackupLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf Me.HandleWriteComplete
    End Sub

    Private Sub frm_Lorrilor_Backup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddBackupTypeControl()
        ' Removing before adding keeps a single subscription, so the handler cannot fire twice for
        ' one write.
        RemoveHandler BackupLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf Me.HandleWriteComplete
        AddHandler BackupLorrilorDataItemControl.OnWriteCompleteEvent, AddressOf Me.HandleWriteComplete
    End Sub

    Public Sub AddControl(ByVal ctr As Control)
        ' The controls are copied to an array so they can still be disposed after Clear detaches
        ' them. An empty panel gives a zero-length array (Count - 1 = -1), and the loop does
        ' nothing.
        Dim oldControls(Me.pnl_Middle.Controls.Count - 1) As Control
        Me.pnl_Middle.Controls.CopyTo(oldControls, 0)
        Me.pnl_Middle.Controls.Clear()
        For Each old As Control In oldControls
            ' Item-backup controls get their own DoDispose call before the normal Dispose.
            If TypeOf old Is BackupLorrilorDataItemControl Then DirectCast(old, BackupLorrilorDataItemControl).DoDispose()
            old.Dispose()
        Next
        ctr.Dock = DockStyle.Fill
        Me.pnl_Middle.Controls.Add(ctr)
    End Sub

#Region "按钮事件"

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            Select Case _Step
                Case CurrentStep.BackupType
                    ' Index 0 is valid because AddControl always leaves exactly one control in the
                    ' panel. If the control's type does not match _Step, the cast throws and the
                    ' Catch below reports it.
                    Dim ctr As LorrilorBackupTypeControl = Me.pnl_Middle.Controls(0)
                    Me.IsWholeDatabase = ctr.IsWholeDatabase
                    ' A whole-database backup skips item selection and goes straight to the
                    ' ReadyToBackup step.
                    If Me.IsWholeDatabase Then
                        AddBackupDatabaseControl()
                    Else
                        AddSelectLorrilorDataItemControl()
                    End If
                    Me.btn_Previous.Enabled = True
                Case CurrentStep.SelectDataItems
                    Dim ctr As SelectLorrilorItemToBackupControl = Me.pnl_Middle.Controls(0)
                    Me.IsTerminal = ctr.IsTerminal
                    Me.IsPerson = ctr.IsPerson
                    Me.IsTimeSetZoneDoorGroup = ctr.IsTimeSetZoneGroupDoor
                    Me.IsDepartment = ctr.IsDepartment
                    Me.IsWorkTitle = ctr.IsWorkTitle
                    Me.IsHoliday = ctr.IsHoliday
                    addBackupDataItemControl()
                Case CurrentStep.ReadyToBackup
                    If Me.IsWholeDatabase Then
                        Dim ctr As BackupLorrilorDatabaseControl = Me.pnl_Middle.Controls(0)

                        btn_Previous.Enabled = False
                        btn_Next.Enabled = False
                        btn_Cancel.Enabled = False
                        ' DoBackup runs synchronously, so finishing directly afterwards is
                        ' correct. If it throws, the Catch re-enables only Cancel.
                        ctr.DoBackup()
                        Me.HandleWriteComplete()
                    Else
                        Me.btn_Previous.Enabled = False
                        Me.btn_Next.Enabled = False
                        Dim ctr As BackupLorrilorDataItemControl = Me.pnl_Middle.Controls(0)
                        ' Completion arrives later through OnWriteCompleteEvent. Cancel stays
                        ' enabled so the user can stop and close.
                        ctr.DoWrite()
                    End If
                Case CurrentStep.Finished
                    ' On the finish page, Next reuses the Cancel path to close the form.
                    Me.btn_Cancel_Click(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ' Cancel is re-enabled so the user can leave after a failure, because the backup
            ' branches disabled it.
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            btn_Cancel.Enabled = True
        End Try
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Try
            Select Case _Step
                Case CurrentStep.SelectDataItems
                    AddBackupTypeControl()
                Case CurrentStep.ReadyToBackup
                    ' Going back returns to whichever step led here: the type page for a
                    ' whole-database backup, otherwise item selection.
                    If Me.IsWholeDatabase Then
                        AddBackupTypeControl()
                    Else
                        AddSelectLorrilorDataItemControl()
                    End If
            End Select
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Select Case _Step
                Case CurrentStep.ReadyToBackup
                    ' Only the item-backup control needs DoDispose. Any error is swallowed, and
                    ' the Finally always closes the form.
                    If Me.IsWholeDatabase = False Then
                        Dim ctr As BackupLorrilorDataItemControl = Me.pnl_Middle.Controls(0)
                        ctr.DoDispose()
                    End If
            End Select
        Catch ex As Exception
        Finally
            Me.Close()
        End Try
    End Sub

#End Region

    Public Sub AddBackupTypeControl()
        Dim ctr As New LorrilorBackupTypeControl
        AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
        ' The previously chosen type is set after the control is added, so a return to this step
        ' shows the earlier choice.
        ctr.IsWholeDatabase = Me.IsWholeDatabase
        Me._Step = CurrentStep.BackupType
        Me.btn_Previous.Enabled = False
    End Sub

    Public Sub AddSelectLorrilorDataItemControl()
        Dim ctr As New SelectLorrilorItemToBackupControl
        ctr.IsHoliday = Me.IsHoliday
        ctr.IsDepartment = Me.IsDepartment
        ctr.IsWorkTitle = Me.IsWorkTitle
        ctr.IsPerson = Me.IsPerson
        ctr.IsTerminal = Me.IsTerminal
        ctr.IsTimeSetZoneGroupDoor = Me.IsTimeSetZoneDoorGroup
        AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
        Me._Step = CurrentStep.SelectDataItems
        Me.btn_Previous.Enabled = True
    End Sub

    Public Sub addBackupDataItemControl()
        Dim ctr As New BackupLorrilorDataItemControl

        ctr.IsHoliday = Me.IsHoliday
        ctr.IsDepartment = Me.IsDepartment
        ctr.IsWorkTitle = Me.IsWorkTitle
        ctr.IsPerson = Me.IsPerson
        ctr.IsTerminal = Me.IsTerminal
        ' This control names the door-group flag IsTimeSetTimeZoneDoorGroup, unlike the selection
        ' control.
        ctr.IsTimeSetTimeZoneDoorGroup = Me.IsTimeSetZoneDoorGroup
        AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
        Me._Step = CurrentStep.ReadyToBackup
    End Sub

    Public Sub AddBackupDatabaseControl()
        Dim ctr As New BackupLorrilorDatabaseControl
        AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
        Me._Step = CurrentStep.ReadyToBackup
        Me.btn_Previous.Enabled = True
    End Sub

    ''' <summary>
    ''' This is called directly after a database backup and as the event handler after an item
    ''' write. Setting Finished makes the next Next click close the form.
    ''' </summary>
    Public Sub HandleWriteComplete()
        lbl_Caption.Text = Pub.Lang.GetString("Form_LorrilorBackup_Step_Finished")

        Me.Cursor = Cursors.Default
        Me.btn_Next.Text = Pub.Lang.GetString("Form_Button_Finish")
        Me.btn_Next.Enabled = True
        Me.btn_Previous.Enabled = False
        Me.btn_Cancel.Enabled = False
        Me._Step = CurrentStep.Finished
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_LorrilorBackup_Title")

        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btn_Next.Text = Pub.Lang.GetString("Form_Button_StepNext")
        Me.btn_Previous.Text = Pub.Lang.GetString("Form_Button_StepPrevious")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled. Without write rights only step
        ' navigation is disabled, which leaves Cancel usable.
        If Smc.Read = False Then
            Me.Enabled = False
            Exit Sub
        End If
        If Smc.WriteDatabase = False Then
            Me.btn_Next.Enabled = False
            Me.btn_Previous.Enabled = False
        End If
        If Smc.OperateTerminal = False Then
        End If
        If Smc.Print = False Then
        End If
        If Smc.Export = False Then
        End If
    End Sub

End Class
