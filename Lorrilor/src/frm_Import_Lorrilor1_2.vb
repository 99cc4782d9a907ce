' Runs a step-by-step wizard that imports selected Lorrilor data into the application's database.
' Each Next click reads the user's choices from the one step control in the middle panel into this
' form's fields (and the connection settings into Lorrilor.DatabaseApp), shows the next step's
' control, then advances _Step. Previous rebuilds the earlier control from those stored fields.
' The write step starts the import with DoWrite, and HandleWriteComplete, attached to the shared
' OnWriteCompleteEvent on load and detached on closing, moves the wizard to Finished so the next
' click closes it.
Imports Lorrilor.LorrilorDefine
Imports Pub
Imports Pub.Consts

Public Class frm_Import_Lorrilor1_2
    Implements Pub.IForm
    ''' <summary>
    ''' Step values run 1 to 6 with no gaps, because the Next and Previous handlers move between
    ''' steps by adding or subtracting 1 from _Step.
    ''' </summary>
    Enum CurrentStep
        SelectDataType = 1
        GetConnectionDetail = 2
        SelectImportItems = 3
        ReadyToImport = 4
        WriteToDatabase = 5
        Finished = 6
    End Enum
    Enum LorrilorVersionType
        Lorrilor1_1 = 1
        Lorrilor1_2 = 2
    End Enum
    ''' <summary>
    ''' This field is Shared, so each new form overwrites it, and every open instance then uses the
    ''' value from the most recent constructor for its title and log messages.
    ''' </summary>
    Friend Shared LorrilorType As LorrilorVersionType = LorrilorVersionType.Lorrilor1_2 'Default is Lorrilor 1.2
    ''' <summary>
    ''' Passed to SelectDataTypeControl so the data-type step opens with the current choice already
    ''' selected.
    ''' </summary>
    Private DBType As DataType = DataType.MSSQLExpress
    Private FileName As String = String.Empty
    Private Account As String = String.Empty
    Private Password As String = String.Empty
    Private ServerName As String = String.Empty
    Private DatabaseName As String = String.Empty
    Private IsNTIntegrated As Boolean = True
    Private IsTerminal As Boolean = False
    ''' <summary>
    ''' These flags record which item groups to import. They are filled from the item-selection step
    ''' and copied into both the selection control (when going back) and the write control.
    ''' </summary>
    Private IsTimeSetZoneDoorGroup As Boolean = False
    Private IsPerson As Boolean = False
    Private IsDepartment As Boolean = False
    Private IsWorkTitle As Boolean = False
    Private IsHoliday As Boolean = False
    Private IsMap As Boolean = False
    Private IsCardHistory As Boolean = False
    ''' <summary>
    ''' Only btn_Next_Click, btn_Previous_Click and HandleWriteComplete change the step.
    ''' </summary>
    Private _Step As CurrentStep = CurrentStep.SelectDataType

    ''' <summary>
    ''' LorrilorType must be set before SetLang, because SetLang picks the window title from the
    ''' version.
    ''' </summary>
    Public Sub New(ByVal LorrilorVersion As LorrilorVersionType)
        Me.InitializeComponent()
        LorrilorType = LorrilorVersion
        Me.pnl_Middle.Dock = DockStyle.Fill
        Me.SetLang()

        Formator.FormatForm(Me)
        ' Only the Button controls in the bottom panel get button formatting; any other control
        ' there is skipped.
        For Each ctl As Control In Me.pnl_Bottom.Controls
            If TypeOf ctl Is Button Then
                Formator.FormatButton(CType(ctl, Button))
            End If
        Next
    End Sub

    Private Sub frm_Import_Lorrilor1_2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaching is needed because the event is Shared; otherwise it would keep a reference to
        ' this closed form and still call into it.
        RemoveHandler WriteToDatabaseOfImportFromLorrilorControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
    End Sub

    Private Sub frm_Import_Lorrilor1_2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.AddSelectDatabaseTypeControl()
        ' Removing the handler before adding it stops a second Load from attaching it twice.
        ' Removing a handler that is not attached does nothing.
        RemoveHandler WriteToDatabaseOfImportFromLorrilorControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
        AddHandler WriteToDatabaseOfImportFromLorrilorControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
    End Sub

#Region "IForm Members"

    ''' <summary>
    ''' Keeps exactly one step control in the middle panel. The other handlers depend on this,
    ''' because they read the current step through Controls.Item(0).
    ''' </summary>
    Public Sub AddControl(ByVal ctr As System.Windows.Forms.Control)
        ' The controls are copied out before Clear so they can still be disposed afterwards. With
        ' an empty panel, the bound is -1, which gives a zero-length array.
        Dim oldControls(Me.pnl_Middle.Controls.Count - 1) As Control
        Me.pnl_Middle.Controls.CopyTo(oldControls, 0)
        Me.pnl_Middle.Controls.Clear()
        For Each old As Control In oldControls
            ' The write control gets its own DoDispose cleanup before the normal Dispose.
            If TypeOf old Is WriteToDatabaseOfImportFromLorrilorControl Then DirectCast(old, WriteToDatabaseOfImportFromLorrilorControl).DoDispose()
            old.Dispose()
        Next
        ctr.Dock = DockStyle.Fill
        Me.pnl_Middle.Controls.Add(ctr)
    End Sub

    ''' <summary>
    ''' Each case collects values from the control now shown and adds the next one, and then the
    ''' shared code below advances _Step. A cast that does not match the shown control raises an
    ''' exception, which is reported in the message box at the end.
    ''' </summary>
    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            Select Case Me._Step
                Case CurrentStep.SelectDataType
                    Dim SelectDataTypeControl As SelectDataTypeControl = CType(Me.pnl_Middle.Controls.Item(0), SelectDataTypeControl)
                    Me.DBType = SelectDataTypeControl.DBType
                    Me.AddSelectConnectionControl()
                    Lorrilor.DatabaseApp.DBType = Me.DBType
                Case CurrentStep.GetConnectionDetail
                    ' Only MSSQLServer reads server and login details. Every other data type is
                    ' treated as a local file and reads just the file name.
                    Select Case Me.DBType
                        Case DataType.MSSQLServer
                            Dim SelectMSSQLServerDetailControl As SelectMSSQLServerDetailControl = CType(Me.pnl_Middle.Controls.Item(0), SelectMSSQLServerDetailControl)
                            Me.DatabaseName = SelectMSSQLServerDetailControl.DatabaseName
                            Me.ServerName = SelectMSSQLServerDetailControl.ServerName
                            Me.IsNTIntegrated = SelectMSSQLServerDetailControl.IsNTIntegrated
                            Me.Account = SelectMSSQLServerDetailControl.Account
                            Me.Password = SelectMSSQLServerDetailControl.Password

                            'Set App's DB Variable 
                            Lorrilor.DatabaseApp.DatabaseName = SelectMSSQLServerDetailControl.DatabaseName
                            Lorrilor.DatabaseApp.ServerName = SelectMSSQLServerDetailControl.ServerName
                            Lorrilor.DatabaseApp.IsNTIntegrated = SelectMSSQLServerDetailControl.IsNTIntegrated
                            Lorrilor.DatabaseApp.Account = SelectMSSQLServerDetailControl.Account
                            Lorrilor.DatabaseApp.Password = SelectMSSQLServerDetailControl.Password
                        Case Else
                            Dim SelectVistaFileControl As SelectLocalFilenameControl = CType(Me.pnl_Middle.Controls.Item(0), SelectLocalFilenameControl)
                            Me.FileName = SelectVistaFileControl.FileName

                            Lorrilor.DatabaseApp.FileName = SelectVistaFileControl.FileName
                    End Select
                    Me.AddSelectImportItemControl()
                Case CurrentStep.SelectImportItems
                    Dim SelectLorrilorItemToImportControl As SelectLorrilorItemToImportControl = CType(Me.pnl_Middle.Controls.Item(0), SelectLorrilorItemToImportControl)
                    Me.IsTerminal = SelectLorrilorItemToImportControl.IsTerminal
                    Me.IsTimeSetZoneDoorGroup = SelectLorrilorItemToImportControl.IsTimeSetZoneGroupDoor
                    Me.IsPerson = SelectLorrilorItemToImportControl.IsPerson
                    Me.IsDepartment = SelectLorrilorItemToImportControl.IsDepartment
                    Me.IsWorkTitle = SelectLorrilorItemToImportControl.IsWorkTitle
                    Me.IsHoliday = SelectLorrilorItemToImportControl.IsHoliday
                    Me.IsMap = SelectLorrilorItemToImportControl.IsMap
                    Me.IsCardHistory = SelectLorrilorItemToImportControl.IsCardHistory
                    Me.AddWritetoDatabaseControl()
                ' At this step the hosted control is the write control added by the previous case.
                ' Next is disabled until HandleWriteComplete turns it back on, which stops a
                ' second DoWrite.
                Case CurrentStep.ReadyToImport
                    Me.lbl_Caption.Text = Lang.GetString("Form_Database_Control_Description_DataImporting")
                    Me.Cursor = Cursors.WaitCursor

                    Me.btn_Next.Enabled = False
                    Select Case LorrilorType
                        Case LorrilorVersionType.Lorrilor1_1
                            MyFunc.WriteLog("Import Data", "Import from Lorrilor1.1 started.")
                        Case LorrilorVersionType.Lorrilor1_2
                            MyFunc.WriteLog("Import Data", "Import from Lorrilor1.2 started.")
                    End Select
                    Dim ctr As WriteToDatabaseOfImportFromLorrilorControl = CType(Me.pnl_Middle.Controls.Item(0), WriteToDatabaseOfImportFromLorrilorControl)
                    ctr.DoWrite()
                ' Reached after HandleWriteComplete sets Finished, when the Next button reads
                ' Finish.
                Case Is >= CurrentStep.Finished
                    Me.Close()
                ' Only WriteToDatabase reaches this branch. Clicking Next during the write does
                ' nothing and leaves _Step unchanged.
                Case Else
                    Return
            End Select

            ' Example: Next at ReadyToImport (4) starts the write and moves to WriteToDatabase
            ' (5), so the block below disables Previous.
            Me._Step += 1

            Select Case Me._Step
                Case CurrentStep.SelectDataType, CurrentStep.WriteToDatabase, Is >= CurrentStep.Finished
                    Me.btn_Previous.Enabled = False
                Case Else
                    Me.btn_Previous.Enabled = True
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the earlier step's control from the stored fields and then steps back by one.
    ''' Values edited on the page being left are not saved.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Select Case Me._Step
            ' Returning here, before the decrement, keeps _Step from going below SelectDataType.
            Case CurrentStep.SelectDataType
                Return
            Case CurrentStep.GetConnectionDetail
                Me.AddSelectDatabaseTypeControl()
            Case CurrentStep.SelectImportItems
                Me.AddSelectConnectionControl()
            Case CurrentStep.ReadyToImport
                Me.AddSelectImportItemControl()
            ' This case subtracts twice in total, going from 5 to 3, and shows the item-selection
            ' control. ReadyToImport is skipped.
            Case CurrentStep.WriteToDatabase
                Me._Step -= 1
                Me.AddSelectImportItemControl()
        End Select
        Me._Step -= 1
    End Sub
    ''' <summary>
    ''' Runs when the write control raises OnWriteCompleteEvent. Only Next stays enabled, now
    ''' labelled Finish, and at Finished it closes the form.
    ''' </summary>
    Public Sub HandleWriteComplete()
        Me.lbl_Caption.Text = Pub.Lang.GetString("Form_Database_Control_Description_Finished")
        Me.Cursor = Cursors.Default
        Me.btn_Next.Text = Lang.GetString("Form_Button_Finish")

        Me.btn_Next.Enabled = True
        Me.btn_Previous.Enabled = False
        Me.btn_Cancel.Enabled = False
        Me._Step = CurrentStep.Finished

        Select Case LorrilorType
            Case LorrilorVersionType.Lorrilor1_1
                MyFunc.WriteLog("Import Data", "Import from Lorrilor1.1 completed")
            Case LorrilorVersionType.Lorrilor1_2
                MyFunc.WriteLog("Import Data", "Import from Lorrilor1.2 completed")
        End Select
    End Sub

    Public Sub AddSelectDatabaseTypeControl()
        Dim SelectDataTypeControl As New SelectDataTypeControl(Me.DBType)
        ' Access and Excel cannot be chosen in this wizard.
        SelectDataTypeControl.rad_Access.Enabled = False
        SelectDataTypeControl.rad_Excel.Enabled = False

        Me.AddControl(SelectDataTypeControl)
        Me.btn_Previous.Enabled = False
        Me.lbl_Caption.Text = SelectDataTypeControl.Description
    End Sub

    ''' <summary>
    ''' Access, MSSQLExpress and Excel use a file picker, while MSSQLServer uses server details.
    ''' Both have the table-name input disabled. Any other DBType leaves the panel unchanged.
    ''' </summary>
    Public Sub AddSelectConnectionControl()
        Select Case Me.DBType
            Case DataType.Access, DataType.MSSQLExpress, DataType.Excel
                Dim SelectVistaFileControl As New SelectLocalFilenameControl(Me.DBType)
                SelectVistaFileControl.lbl_TableName.Enabled = False
                SelectVistaFileControl.txt_TableName.Enabled = False
                SelectVistaFileControl.FileName = Me.FileName

                Me.AddControl(SelectVistaFileControl)

                Me.lbl_Caption.Text = SelectVistaFileControl.Description
            Case DataType.MSSQLServer
                Dim SelectMSSQLServerDetailControl As New SelectMSSQLServerDetailControl
                SelectMSSQLServerDetailControl.txt_TableName.Enabled = False
                SelectMSSQLServerDetailControl.lbl_TableName.Enabled = False
                SelectMSSQLServerDetailControl.ServerName = Me.ServerName
                SelectMSSQLServerDetailControl.DatabaseName = Me.DatabaseName
                SelectMSSQLServerDetailControl.IsNTIntegrated = Me.IsNTIntegrated
                SelectMSSQLServerDetailControl.Account = Me.Account
                SelectMSSQLServerDetailControl.Password = Me.Password

                Me.AddControl(SelectMSSQLServerDetailControl)

                Me.lbl_Caption.Text = SelectMSSQLServerDetailControl.Description
        End Select
    End Sub

    ''' <summary>
    ''' Pre-filling the control from the stored flags keeps the earlier choices when the user
    ''' returns to this step.
    ''' </summary>
    Public Sub AddSelectImportItemControl()
        Dim ctr As New SelectLorrilorItemToImportControl
        ctr.IsTerminal = Me.IsTerminal
        ctr.IsTimeSetZoneGroupDoor = Me.IsTimeSetZoneDoorGroup
        ctr.IsHoliday = Me.IsHoliday
        ctr.IsPerson = Me.IsPerson
        ctr.IsDepartment = Me.IsDepartment
        ctr.IsWorkTitle = Me.IsWorkTitle
        ctr.IsMap = Me.IsMap
        ctr.IsCardHistory = Me.IsCardHistory

        Me.AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
    End Sub

    ''' <summary>
    ''' Passes the chosen item groups to the control that carries out the import when DoWrite is
    ''' called.
    ''' </summary>
    Public Sub AddWritetoDatabaseControl()
        Dim ctr As New WriteToDatabaseOfImportFromLorrilorControl
        ctr.IsTerminal = Me.IsTerminal
        ctr.IsTimeSetTimeZoneDoorGroup = Me.IsTimeSetZoneDoorGroup
        ctr.IsHoliday = Me.IsHoliday
        ctr.IsPerson = Me.IsPerson
        ctr.IsDepartment = Me.IsDepartment
        ctr.IsWorkTitle = Me.IsWorkTitle
        ctr.IsMap = Me.IsMap
        ctr.IsCardHistory = Me.IsCardHistory

        Me.AddControl(ctr)
        Me.lbl_Caption.Text = ctr.Description
    End Sub

    ''' <summary>
    ''' While a write is in progress (WriteToDatabase), the write control is cleaned up with
    ''' DoDispose first. The Finally block closes the form in every case, including when an
    ''' exception is caught and ignored.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Dim ctr As WriteToDatabaseOfImportFromLorrilorControl
            Select Case Me._Step
                Case CurrentStep.WriteToDatabase
                    ctr = CType(Me.pnl_Middle.Controls.Item(0), WriteToDatabaseOfImportFromLorrilorControl)
                    ctr.DoDispose()
                Case Else
            End Select
            Return
        Catch ex As Exception

        Finally
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The title depends on the shared LorrilorType, and the button captions come from the language
    ''' resources.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Select Case LorrilorType
            Case LorrilorVersionType.Lorrilor1_1
                Me.Text = Lang.GetString("Form_ImportLorrilor1_1_Title")
            Case LorrilorVersionType.Lorrilor1_2
                Me.Text = Lang.GetString("Form_ImportLorrilor1_2_Title")
        End Select

        Me.btn_Previous.Text = Lang.GetString("Form_Button_StepPrevious")
        Me.btn_Next.Text = Lang.GetString("Form_Button_StepNext")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    ''' <summary>
    ''' Without Read permission, the whole form is disabled. Without WriteDatabase, both navigation
    ''' buttons are disabled, so the wizard cannot move forward or back.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            If Not Smc.WriteDatabase Then
                Me.btn_Next.Enabled = False
                Me.btn_Previous.Enabled = False
            End If

            If Not Smc.OperateTerminal Then
            End If

            If Not Smc.[Print] Then
            End If

            If Not Smc.Export Then
            End If
        End If
    End Sub

#End Region

End Class
