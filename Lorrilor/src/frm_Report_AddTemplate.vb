' Runs a two-step wizard for a report template: a title step, then a query-filter step. Each step
' is a new user control that fills the middle panel. _Step holds the current position, and the
' Next and Previous handlers move it by one, swapping the panel content through AddControl. The
' name and note are copied into form fields before the title control is discarded, so going back
' rebuilds the title step with them. HandleWriteComplete puts the form into the Finished state.
Imports Pub

Public Class frm_Report_AddTemplate
    Implements Pub.IForm

    Private DBType As LorrilorDefine.DataType = LorrilorDefine.DataType.MSSQLExpress
    Private FileName As String = String.Empty
    Private Account As String = String.Empty
    Private Password As String = String.Empty
    Private ServerName As String = String.Empty
    Private DatabaseName As String = String.Empty
    Private IsNTIntegrated As Boolean = True
    Private IsTerminal As Boolean = False
    Private IsTimeSetZoneDoorGroup As Boolean = False
    Private IsPerson As Boolean = False
    Private IsDepartment As Boolean = False
    Private IsWorkTitle As Boolean = False
    Private IsHoliday As Boolean = False
    Private IsMap As Boolean = False
    Private IsCardHistory As Boolean = False

    ''' <summary>
    ''' These hold the trimmed title-step values, because the title control is disposed when the
    ''' wizard leaves that step.
    ''' </summary>
    Private ReportName As String = String.Empty
    Private ReportNote As String = String.Empty

    ''' <summary>
    ''' The enum values are 0, 1 and 2, so stepping by CInt plus or minus one moves between
    ''' neighbouring steps.
    ''' </summary>
    Private _Step As CurrentStep = CurrentStep.SetTitle
    Private actType As ActionType = ActionType.Add

    Public Enum CurrentStep
        SetTitle
        SetQueryFilter
        Finished
    End Enum

    Public Enum ActionType
        Add
        Modify
    End Enum


    Public Sub New(ByVal T As ActionType)
        InitializeComponent()
        actType = T
        ' The language texts are set before Formator runs, and only Button controls in the bottom
        ' panel get button formatting.
        pnl_Middle.Dock = DockStyle.Fill
        SetLang()
        Formator.FormatForm(Me)
        For Each C As Control In pnl_Bottom.Controls
            If TypeOf (C) Is Button Then
                Formator.FormatButton(C)
            End If
        Next
    End Sub

    Private Sub frm_Report_AddTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaches HandleWriteComplete from the write-complete event so the closed form stops
        ' receiving it.
        RemoveHandler WriteToDatabaseOfImportFromLorrilorControl.OnWriteCompleteEvent, AddressOf HandleWriteComplete
    End Sub

    Private Sub frm_Report_AddTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddTitleControl()
    End Sub

    Public Sub AddControl(ByVal ctr As Control)
        ' The controls are copied into an array first, because the disposal loop runs after Clear
        ' has emptied the collection. When the panel is empty, the bounds are (-1), which gives a
        ' zero-length array.
        Dim oldControls(pnl_Middle.Controls.Count - 1) As Control
        pnl_Middle.Controls.CopyTo(oldControls, 0)
        pnl_Middle.Controls.Clear()
        For Each oldCtr As Control In oldControls
            ' The incoming control is skipped so that re-adding the current control does not
            ' destroy it.
            If oldCtr IsNot ctr Then oldCtr.Dispose()
        Next
        ctr.Dock = DockStyle.Fill
        pnl_Middle.Controls.Add(ctr)

    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            Select Case _Step
                Case CurrentStep.SetTitle
                    ' This relies on AddControl leaving exactly one control in the panel.
                    Dim setTitleCtr As SetReportTemplateTitleControl = pnl_Middle.Controls(0)

                    ReportName = setTitleCtr.txt_Name.Text.Trim
                    ReportNote = setTitleCtr.txt_Note.Text.Trim
                    AddQueryFilterControl()
                Case CurrentStep.SetQueryFilter
                Case Else
                    Return
            End Select
            ' For example, SetTitle (0) becomes SetQueryFilter (1), and SetQueryFilter (1) becomes
            ' Finished (2).
            _Step = CInt(_Step) + 1
            Select Case _Step
                Case CurrentStep.SetTitle
                    btn_Previous.Enabled = False
                Case Else
                    btn_Previous.Enabled = True

            End Select


        Catch ex As Exception
            ' Any failure while advancing is shown as a message box, and _Step keeps its old
            ' value.
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Select Case _Step
            Case CurrentStep.SetTitle
                Return
            Case CurrentStep.SetQueryFilter
                ' This rebuilds a fresh title control prefilled with the saved name and note.
                AddTitleControl()
        End Select

        _Step = CInt(_Step) - 1
        Select Case _Step
            Case CurrentStep.SetTitle
        End Select

    End Sub
    ''' <summary>
    ''' Switches the wizard to its final state: only Finish stays enabled, and _Step becomes
    ''' Finished.
    ''' </summary>
    Public Sub HandleWriteComplete()
        lbl_Caption.Text = Lang.GetString("Form_Database_Control_Description_Finished")
        Cursor = Cursors.Default
        btn_Next.Text = Lang.GetString("Form_Button_Finish")
        btn_Next.Enabled = True
        btn_Previous.Enabled = False
        btn_Cancel.Enabled = False
        _Step = CurrentStep.Finished
    End Sub
    Public Sub AddTitleControl()
        Dim setTitleCtr As New SetReportTemplateTitleControl
        setTitleCtr.txt_Name.Text = ReportName
        setTitleCtr.txt_Note.Text = ReportNote
        AddControl(setTitleCtr)
        btn_Previous.Enabled = False
        lbl_Caption.Text = "设置报表标题"
    End Sub
    Public Sub AddQueryFilterControl()

        Dim ctr As New SetReportTemplateQueryFilterControl
        AddControl(ctr)
        lbl_Caption.Text = "设置筛选条件"
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Try

        Catch ex As Exception

        Finally
            ' Close is in Finally, so the form closes in every case.
            Me.Close()
        End Try

    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        btn_Previous.Text = Lang.GetString("Form_Button_StepPrevious")
        btn_Next.Text = Lang.GetString("Form_Button_StepNext")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights, the whole form is disabled. Without write rights, only step
        ' navigation is blocked.
        If Not Smc.Read Then
            Enabled = False
            Return
        End If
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
End Class
