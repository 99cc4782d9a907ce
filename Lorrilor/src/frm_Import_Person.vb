' A step-by-step wizard for importing person records: pick a source type, enter file or SQL Server
' connection details, map columns, verify, write, then finish. The Next and Previous handlers move
' the _Step value one stage at a time. Each stage swaps a single control into pnl_Middle.
' Connection settings live in form fields between stages. The SetValue overloads copy those fields
' into each newly built control and into the shared DB object before it is used. The write stage
' completes asynchronously through WriteToPersonControl.OnWriteCompletedEvent, which re-enables
' Next.
Imports Pub

Public Class frm_Import_Person
    Implements Pub.IForm
    ''' <summary>
    ''' The numeric order is the wizard order. Next and Previous move exactly one stage per click,
    ''' and only SelectDataType leaves Previous disabled.
    ''' </summary>
    Enum CurrentStep
        SelectDataType = 1
        GetConnectionDetail = 2
        SetColumns = 3
        VerifyData = 4
        ReadyToImport = 5
        WriteToDatabase = 6
        Finished = 7
    End Enum

    ''' <summary>
    ''' These settings survive stage changes so that controls rebuilt by Next or Previous can be
    ''' refilled through SetValue. IsNTIntegrated starts True until the SQL Server stage is read.
    ''' </summary>
    Private DBType As LorrilorDefine.DataType = LorrilorDefine.DataType.Excel
    Private FileName As String = String.Empty
    Private Account As String = String.Empty
    Private Password As String = String.Empty
    Private TableName As String = String.Empty
    Private ServerName As String = String.Empty
    Private DatabaseName As String = String.Empty
    Private IsNTIntegrated As Boolean = True

    ''' <summary>
    ''' Taken from the column-mapping control when leaving SetColumns. It is handed to the verify
    ''' and write controls and pushed back into the mapping control when returning to that stage.
    ''' </summary>
    Private BangDingTable As DataTable
    ''' <summary>
    ''' These are saved from the write-completed event so that Previous from Finished can redisplay
    ''' the write results without writing again.
    ''' </summary>
    Private EmployeeColumn As String = String.Empty
    Private WriteDetailTable As DataTable

    ''' <summary>
    ''' One instance is reused across every stage. Its settings are overwritten by SetValue(DB)
    ''' before each control that takes it is built, so the Excel type given here only holds until
    ''' then.
    ''' </summary>
    Private DB As DBStoreImportPerson = New DBStoreImportPerson(LorrilorDefine.DataType.Excel)
    Private _Step As CurrentStep = CurrentStep.SelectDataType


    Public Sub New()

        ' 此調用是設計器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        pnl_Middle.Dock = DockStyle.Fill
        ' The event is reached through the type name rather than an instance. Removing before
        ' adding keeps at most one subscription of this handler, and the Disposed handler removes
        ' it again.
        RemoveHandler WriteToPersonControl.OnWriteCompletedEvent, AddressOf HandleWriteCompleted
        AddHandler WriteToPersonControl.OnWriteCompletedEvent, AddressOf HandleWriteCompleted

        Me.SetLang()
        Formator.FormatForm(Me)
        ' Only buttons in the bottom panel get button formatting; other controls there are left as
        ' FormatForm styled them.
        For Each ctr As Control In Me.pnl_Bottom.Controls
            If TypeOf ctr Is Button Then
                Formator.FormatButton(ctr)
            End If
        Next
    End Sub

    Private Sub frm_Person_Import_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler WriteToPersonControl.OnWriteCompletedEvent, AddressOf HandleWriteCompleted
    End Sub

    Private Sub frm_Person_Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctr As SelectDataTypeControl = New SelectDataTypeControl
        AddControl(ctr)
        lbl_Caption.Text = ctr.Description
    End Sub

    ''' <summary>
    ''' Clearing first keeps exactly one control in the panel, which is why the Next handler can
    ''' cast Controls(0) to the current stage's control type.
    ''' </summary>
    Public Sub AddControl(ByVal ctr As Control)
        Me.pnl_Middle.Controls.Clear()
        ctr.Dock = DockStyle.Fill
        Me.pnl_Middle.Controls.Add(ctr)
    End Sub

    ''' <summary>
    ''' Raised when the write control finishes. It re-enables Next, which was disabled just before
    ''' Write() was called.
    ''' </summary>
    Public Sub HandleWriteCompleted(ByVal DetailTable As DataTable, ByVal Eid As String)
        Me.EmployeeColumn = Eid
        Me.WriteDetailTable = DetailTable
        Me.btn_Next.Enabled = True
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        Try
            ' Each stage reads its results from Controls(0) and builds the next stage's control.
            ' If anything throws before _Step is reassigned, the message box shows the error and
            ' the wizard stays on the same stage.
            Select Case _Step
                Case CurrentStep.SelectDataType
                    Dim ctr As SelectDataTypeControl = Me.pnl_Middle.Controls(0)
                    Me.DBType = ctr.DBType
                    Select Case Me.DBType
                        Case LorrilorDefine.DataType.Excel, LorrilorDefine.DataType.Access, LorrilorDefine.DataType.MSSQLExpress
                            Dim ctrFN As SelectLocalFilenameControl = New SelectLocalFilenameControl(Me.DBType)
                            Me.SetValue(ctrFN)
                            Me.AddControl(ctrFN)
                            lbl_Caption.Text = ctrFN.Description
                        Case LorrilorDefine.DataType.MSSQLServer
                            Dim CtrSQLDetail As SelectMSSQLServerDetailControl = New SelectMSSQLServerDetailControl
                            Me.SetValue(CtrSQLDetail)
                            Me.AddControl(CtrSQLDetail)
                            lbl_Caption.Text = CtrSQLDetail.Description
                    End Select
                    _Step = CurrentStep.GetConnectionDetail

                ' Only the fields matching the chosen type are read back. Fields from another type
                ' keep whatever values they held, and they still reach DB.
                Case CurrentStep.GetConnectionDetail
                    'Kiểm tra mục chọn file?
                    Select Case DBType
                        Case LorrilorDefine.DataType.MSSQLServer
                            Dim sqlControl As SelectMSSQLServerDetailControl = Me.pnl_Middle.Controls(0)

                            Me.ServerName = sqlControl.ServerName
                            Me.DatabaseName = sqlControl.DatabaseName
                            Me.TableName = sqlControl.TableName
                            Me.IsNTIntegrated = sqlControl.IsNTIntegrated
                            Me.Account = sqlControl.Account
                            Me.Password = sqlControl.Password
                        Case LorrilorDefine.DataType.MSSQLExpress, LorrilorDefine.DataType.Access, LorrilorDefine.DataType.Excel
                            Dim ctrFN As SelectLocalFilenameControl = Me.pnl_Middle.Controls(0)
                            FileName = ctrFN.FileName
                            TableName = ctrFN.TableName
                            Password = ctrFN.Password
                    End Select
                    ' DB must carry the current settings before the column-mapping control is
                    ' constructed with it.
                    Me.SetValue(DB)
                    Dim ctr2 As SelectColumnToPersonControl = New SelectColumnToPersonControl(DB)
                    Me.SetValue(ctr2)
                    Me.AddControl(ctr2)
                    _Step = CurrentStep.SetColumns
                    lbl_Caption.Text = ctr2.Description

                Case CurrentStep.SetColumns
                    Dim ctr As SelectColumnToPersonControl = Me.pnl_Middle.Controls(0)
                    Me.BangDingTable = ctr.BangDingTable

                    ' DB is refreshed again so verification uses the latest settings, even if the
                    ' user went back and changed them.
                    Me.SetValue(DB)
                    Dim vCtr As VerifyDataToPersonControl = New VerifyDataToPersonControl(Me.BangDingTable, DB)
                    Me.AddControl(vCtr)
                    lbl_Caption.Text = vCtr.Description

                    _Step = CurrentStep.VerifyData

                Case CurrentStep.VerifyData
                    ' This stage shows only a label, so no stage control exists here. The
                    ' ReadyToImport branch below therefore builds its own control instead of
                    ' reading Controls(0).
                    Dim lbl As Label = New Label

                    lbl.Location = New Point(20, 20)
                    lbl.AutoSize = True
                    lbl.Text = Lang.GetString("Form_ImportPerson_Label_ClickNextToWrite")

                    pnl_Middle.Controls.Clear()
                    pnl_Middle.Controls.Add(lbl)
                    lbl_Caption.Text = Lang.GetString("Form_Database_Control_Description_ReadyToImport")

                    _Step = CurrentStep.ReadyToImport

                Case CurrentStep.ReadyToImport
                    Dim WriteCtr As WriteToPersonControl = New WriteToPersonControl(BangDingTable, DB)
                    AddControl(WriteCtr)
                    lbl_Caption.Text = WriteCtr.Description

                    _Step = CurrentStep.WriteToDatabase

                    ' Next stays disabled until HandleWriteCompleted fires, so the user cannot
                    ' advance past a write that is still running.
                    Me.btn_Next.Enabled = False
                    WriteCtr.Write()

                ' Reached only after the write-completed event re-enabled Next. Cancel is disabled
                ' here, so the only ways out are Finish or Previous.
                Case CurrentStep.WriteToDatabase
                    btn_Next.Enabled = True
                    btn_Next.Text = Lang.GetString("Form_ImportPerson_Button_Finish")
                    btn_Cancel.Enabled = False

                    Dim lbl As Label = New Label

                    lbl.Location = New Point(20, 20)
                    lbl.AutoSize = True
                    lbl.Text = Lang.GetString("Form_ImportPerson_Label_WriteFinished")

                    pnl_Middle.Controls.Clear()
                    pnl_Middle.Controls.Add(lbl)
                    lbl_Caption.Text = Lang.GetString("Form_Database_Control_Description_Finished")

                    _Step = CurrentStep.Finished

                Case CurrentStep.Finished
                    pnl_Middle.Controls.Clear()
                    ' Finish is the only path that sets DialogResult to OK. Cancel closes the form
                    ' without setting it.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()

            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
        ' This runs after the Try block, so the Previous button state is recomputed even when a
        ' stage threw.
        If _Step = CurrentStep.SelectDataType Then
            btn_Previous.Enabled = False
        Else
            btn_Previous.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Stepping back rebuilds the earlier stage from the saved fields and reads nothing from the
    ''' current control. For example, going back from SetColumns drops unsaved mapping edits,
    ''' because BangDingTable is only captured by Next.
    ''' </summary>
    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        Select Case _Step
            Case CurrentStep.SelectDataType

            Case CurrentStep.GetConnectionDetail
                ' The saved DBType is passed in so the earlier choice appears preselected.
                Dim ctr As SelectDataTypeControl = New SelectDataTypeControl(DBType)
                Me.AddControl(ctr)
                _Step = CurrentStep.SelectDataType
                lbl_Caption.Text = ctr.Description
            Case CurrentStep.SetColumns
                Select Case DBType
                    Case LorrilorDefine.DataType.Excel, LorrilorDefine.DataType.Access, LorrilorDefine.DataType.MSSQLExpress
                        Dim ctrFN As SelectLocalFilenameControl = New SelectLocalFilenameControl(DBType)
                        Me.SetValue(ctrFN)
                        Me.AddControl(ctrFN)
                        Me.lbl_Caption.Text = ctrFN.Description
                    Case LorrilorDefine.DataType.MSSQLServer
                        Dim SqlDetail As SelectMSSQLServerDetailControl = New SelectMSSQLServerDetailControl
                        Me.SetValue(SqlDetail)
                        Me.AddControl(SqlDetail)
                        Me.lbl_Caption.Text = SqlDetail.Description
                End Select

                _Step = CurrentStep.GetConnectionDetail
            Case CurrentStep.VerifyData
                SetValue(DB)
                Dim ctr2 As SelectColumnToPersonControl = New SelectColumnToPersonControl(DB)
                SetValue(ctr2)
                Me.AddControl(ctr2)
                Me.lbl_Caption.Text = ctr2.Description
                _Step = CurrentStep.SetColumns
            Case CurrentStep.ReadyToImport

                Dim vCtr As VerifyDataToPersonControl = New VerifyDataToPersonControl(Me.BangDingTable, DB)
                Me.AddControl(vCtr)
                lbl_Caption.Text = vCtr.Description
                _Step = CurrentStep.VerifyData
            Case CurrentStep.WriteToDatabase
                Dim lbl As Label = New Label

                lbl.Location = New Point(20, 20)
                lbl.AutoSize = True
                lbl.Text = Lang.GetString("Form_ImportPerson_Label_ClickNextToWrite")

                pnl_Middle.Controls.Clear()
                pnl_Middle.Controls.Add(lbl)
                lbl_Caption.Text = Lang.GetString("Form_Database_Control_Description_ReadyToImport")
                _Step = CurrentStep.ReadyToImport
                btn_Next.Enabled = True

            ' The write control is rebuilt from the stored employee column and detail table, so
            ' the results are shown again without calling Write().
            Case CurrentStep.Finished

                _Step = CurrentStep.WriteToDatabase
                Dim ctrWrite As WriteToPersonControl = New WriteToPersonControl
                ctrWrite.EmployeeIDColumn = EmployeeColumn
                ctrWrite.DataSource = WriteDetailTable
                AddControl(ctrWrite)
                lbl_Caption.Text = ctrWrite.Description
                _Step = CurrentStep.WriteToDatabase
                ' This restores the Next caption that was changed to Finish on the way forward.
                btn_Next.Text = Lang.GetString("Form_Button_StepNext")
                btn_Cancel.Enabled = True
        End Select
        If _Step = CurrentStep.SelectDataType Then
            btn_Previous.Enabled = False
        Else
            btn_Previous.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' The overload is chosen by the argument's static type. On the first visit to the mapping
    ''' stage BangDingTable is Nothing, so the control keeps its own default mapping.
    ''' </summary>
    Public Sub SetValue(ByVal ctr As SelectColumnToPersonControl)
        If Not IsNothing(BangDingTable) Then
            ctr.BangDingTable = BangDingTable
        End If
    End Sub

    Public Sub SetValue(ByVal ctr As SelectMSSQLServerDetailControl)
        ctr.IsNTIntegrated = Me.IsNTIntegrated
        ctr.Account = Me.Account
        ctr.Password = Me.Password
        ctr.ServerName = Me.ServerName
        ctr.TableName = Me.TableName
        ctr.DatabaseName = Me.DatabaseName
    End Sub

    ''' <summary>
    ''' Only the file-related settings are copied, because this control covers the Excel, Access and
    ''' MSSQLExpress sources.
    ''' </summary>
    Public Sub SetValue(ByVal ctr As SelectLocalFilenameControl)
        ctr.FileName = FileName
        ctr.Password = Password
        ctr.TableName = Me.TableName
    End Sub

    ''' <summary>
    ''' Every setting is copied regardless of DBType, so DB also receives values left over from a
    ''' previously chosen source type.
    ''' </summary>
    Public Sub SetValue(ByVal cls As DBStoreImportPerson)
        cls.DBType = DBType
        cls.FileName = FileName
        cls.Account = Account
        cls.Password = Password
        cls.ServerName = ServerName
        cls.TableName = TableName
        cls.DatabaseName = DatabaseName
        cls.IsNTIntegrated = IsNTIntegrated
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            Me.pnl_Middle.Controls.Clear()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

#Region "Implement INterface"

    ''' <summary>
    ''' Called from the constructor before FormatForm, so the captions are set before formatting is
    ''' applied.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_ImportPerson_Title")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_Next.Text = Lang.GetString("Form_Button_StepNext")
        btn_Previous.Text = Lang.GetString("Form_Button_StepPrevious")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled. Without WriteDatabase both navigation buttons are
    ''' disabled, so the wizard cannot leave its first stage. The OperateTerminal, Print and Export
    ''' checks leave the form unchanged.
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

            If Not Smc.Print Then
            End If

            If Not Smc.Export Then
            End If
        End If
    End Sub

#End Region

End Class
