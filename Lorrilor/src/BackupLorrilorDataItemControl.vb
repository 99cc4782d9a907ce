''' <summary>
''' Lists the chosen data categories in a grid and backs each one up on a background thread. Setting
''' a category property to True appends a row with its ID key and a not-started note, so rows must
''' exist before DoWrite runs. DoWrite aborts any earlier thread through DoDispose, then
''' DoWriteAsync walks the rows, calls the DBStoreBackupLorrilor method matching each ID and updates
''' its Note before and after through SetNote, which marshals to the UI thread. DoRaise raises the
''' shared OnWriteCompleteEvent on the UI thread, also at once for an empty table, and reloads
''' terminals if that category was chosen.
''' </summary>
Public Class BackupLorrilorDataItemControl

    Private myTable As New DataTable
    Private _IsTerminal As Boolean = False
    Private _IsTimeSetTimeZoneDoorGroup As Boolean = False
    Private _IsPerson As Boolean = False
    Private _IsDepartment As Boolean = False
    Private _IsWorkTitle As Boolean = False
    Private _IsHoliday As Boolean = False
    Public Shared Event OnWriteCompleteEvent()
    Dim myThread As Threading.Thread = Nothing

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DataGridView1.Dock = DockStyle.Fill
        ini()
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
    End Sub
    Public Sub ini()
        Dim fieldlist() As String = {"ID", "Item", "Note"}
        For Each fld As String In fieldlist
            Dim acol As New DataColumn
            acol.ColumnName = fld
            acol.DataType = GetType(String)
            myTable.Columns.Add(acol)
        Next
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = myTable

    End Sub
    Public Sub DoWrite()
        If myTable.Rows.Count <= 0 Then
            DoRaise()
            Exit Sub
        End If

        DoDispose()
        Try
            myThread = New Threading.Thread(AddressOf DoWriteAsync)
            myThread.IsBackground = True
            myThread.Start()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub DoWriteAsync(ByVal obj As Object)
        Try
            Pub.DortavoDefine.SetCurrentCulture()
            Dim DBStore As New DBStoreBackupLorrilor
            For Each row As DataRow In myTable.Rows
                SetNote(row, Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_Backuping"))
                Select Case row("ID")
                    Case "IsTerminal"
                        DBStore.BackupTerminal()
                    Case "IsHoliday"
                        DBStore.BackupHoliday()
                    Case "IsDepartment"
                        DBStore.BackupDepartment()
                    Case "IsWorkTitle"
                        DBStore.BackupWorkTitle()
                    Case "IsPerson"
                        DBStore.BackupPerson()
                    Case "IsTimeSetTimeZoneDoorGroup"
                        DBStore.BackupTimesetTimezoneDoorGroup()
                    Case Else

                End Select
                SetNote(row, Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_Finished"))
            Next
            MyFunc.WriteLog("Backup Lorrilor Data", "Success.")
            If Me.IsHandleCreated Then
                DoRaise()
            End If
        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            MyBox.Show(ex.ToString)
        End Try
    End Sub
    Private Delegate Sub SetNoteDelegate(ByVal row As DataRow, ByVal text As String)
    Private Sub SetNote(ByVal row As DataRow, ByVal text As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetNoteDelegate(AddressOf SetNote), row, text)
        Else
            row("Note") = text
        End If
    End Sub
    Private Sub DoRaise()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf DoRaiseInvoke), Nothing, EventArgs.Empty)
        Else
            RaiseEvent OnWriteCompleteEvent()
            If _IsTerminal Then
                Terminal.LoadTerminalFromDB()
            End If
        End If
    End Sub
    Public Sub DoRaiseInvoke(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent OnWriteCompleteEvent()
        If _IsTerminal Then
            Terminal.LoadTerminalFromDB()
        End If
    End Sub

    Public Sub DoDispose()
        Try
            If Not IsNothing(myThread) Then
                myThread.Abort()
                myThread.Join()
                myThread = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Property IsTerminal() As Boolean
        Set(ByVal value As Boolean)
            _IsTerminal = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsTerminal"
                row("Item") = Pub.Lang.GetString("Form_Terminal_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
        Get
            Return _IsTerminal
        End Get
    End Property
    Public Property IsTimeSetTimeZoneDoorGroup() As Boolean
        Set(ByVal value As Boolean)
            _IsTimeSetTimeZoneDoorGroup = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsTimeSetTimeZoneDoorGroup"
                row("Item") = Pub.Lang.GetString("Form_TimeSet_Title") & "," & _
                                Pub.Lang.GetString("Form_TimeZone_Title") & "," & _
                                Pub.Lang.GetString("Form_Door_Title") & "," & _
                                Pub.Lang.GetString("Form_Group_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
        Get
            Return _IsTimeSetTimeZoneDoorGroup
        End Get
    End Property
    Public Property IsPerson() As Boolean
        Set(ByVal value As Boolean)
            _IsPerson = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsPerson"
                row("Item") = Pub.Lang.GetString("Form_Person_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
        Get
            Return _IsPerson
        End Get
    End Property
    Public Property IsDepartment() As Boolean
        Set(ByVal value As Boolean)
            _IsDepartment = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsDepartment"
                row("Item") = Pub.Lang.GetString("Form_Department_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
        Get
            Return _IsDepartment
        End Get
    End Property
    Public Property IsWorkTitle() As Boolean
        Set(ByVal value As Boolean)
            _IsWorkTitle = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsWorkTitle"
                row("Item") = Pub.Lang.GetString("Form_WorkTitle_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If

        End Set
        Get
            Return _IsWorkTitle
        End Get
    End Property
    Public Property IsHoliday() As Boolean
        Set(ByVal value As Boolean)
            _IsHoliday = value
            If value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsHoliday"
                row("Item") = Pub.Lang.GetString("Form_Holiday_Title")
                row("Note") = Pub.Lang.GetString("Form_LorrilorBackup_Execute_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
        Get
            Return _IsHoliday
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_LorrilorBackup_Step_Ready")
        End Get
    End Property
    Public Sub SetLang()
        DataGridView1.Columns("Item").HeaderText = Pub.Lang.GetString("Form_ImportLorrilor1_2_Item_DataList")
        DataGridView1.Columns("Note").HeaderText = Pub.Lang.GetString("Form_ImportLorrilor1_2_Item_Note")
    End Sub
End Class
