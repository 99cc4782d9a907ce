' Lets a caller pick which data categories to import, then runs those imports on a background
' thread while a grid shows each one's progress. Setting an Is* property to True adds a row to a
' table bound to the grid. The row holds an ID key, a localized label and a "not started" note.
' DoWrite starts a worker that walks the rows in the order they were added and calls the importer
' method matching each ID. Note updates are passed back to the UI thread. When the work ends,
' DoRaise fires the shared completion event on the UI thread and reloads terminals if terminals
' were selected.
Imports Pub
''' <summary>
''' DoWrite->asyn->DoRaised!
''' </summary>
''' <remarks></remarks>
Public Class WriteToDatabaseOfImportFromLorrilorControl

    ''' <summary>
    ''' The event is Shared, so a handler receives completions from every instance of this control,
    ''' not just one.
    ''' </summary>
    Public Shared Event OnWriteCompleteEvent()
    ''' <summary>
    ''' Columns are ID (the dispatch key DoWriteAsync switches on), Item (the shown label) and Note
    ''' (the status text). Rows come only from the property setters.
    ''' </summary>
    Dim myTable As New DataTable
    ''' <summary>
    ''' Of these flags, only _IsTerminal is read outside its own getter, in DoRaise.
    ''' </summary>
    Private _IsTerminal As Boolean = False
    Private _IsTimeSetTimeZoneDoorGroup As Boolean = False
    Private _IsPerson As Boolean = False
    Private _IsDepartment As Boolean = False
    Private _IsWorkTitle As Boolean = False
    Private _IsHoliday As Boolean = False
    Private _IsMap As Boolean = False
    Private _IsCardHistory As Boolean = False
    Public Sub New()
        InitializeComponent()
        DataGridView1.Dock = DockStyle.Fill
        ini()
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
    End Sub
    Public Sub ini()
        Dim cols As String() = {"ID", "Item", "Note"}
        For Each x As String In cols
            Dim c As New DataColumn
            c.ColumnName = x
            c.DataType = GetType(String)
            myTable.Columns.Add(c)
        Next
        ' With auto-generation off, the grid shows only the columns it already defines. SetLang
        ' looks those columns up by the names Item and Note.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = myTable
    End Sub
    Dim myThread As Threading.Thread = Nothing
    ''' <summary>
    ''' An empty table signals completion at once, without starting a thread. Otherwise any earlier
    ''' worker is aborted and joined first, so each instance runs at most one import at a time.
    ''' </summary>
    Public Sub DoWrite()
        If myTable.Rows.Count <= 0 Then
            DoRaise()
            Return
        End If
        DoDispose()
        Try
            ' DoWriteAsync takes an Object so it fits ParameterizedThreadStart. Start is called
            ' with no argument, so obj is Nothing.
            myThread = New Threading.Thread(AddressOf DoWriteAsync)
            myThread.IsBackground = True
            myThread.Start()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Rows are handled in the order the setters added them: setting
    ''' IsPerson and then IsTerminal imports persons first. An ID that matches no case runs no
    ''' import, but its note still moves from importing to finished.
    ''' </summary>
    Public Sub DoWriteAsync(ByVal obj As Object)
        Try
            DortavoDefine.SetCurrentCulture()
            Dim MyImporter As New DBStoreImportLorrilor1_2
            For Each row As DataRow In myTable.Rows
                SetNote(row, Lang.GetString("Form_ImportLorrilor1_2_Tip_Importing"))
                Select Case row("ID")
                    Case "IsTerminal"
                        MyImporter.ImportTerminal()
                    Case "IsHoliday"
                        MyImporter.ImportHoliday()
                    Case "IsDepartment"
                        MyImporter.ImportDepartment()
                    Case "IsWorkTitle"
                        MyImporter.ImportWorkTitle()
                    Case "IsPerson"
                        MyImporter.ImportPerson()
                    Case "IsCardHistory"
                        MyImporter.ImportCardHisotry()
                    Case "IsTimeSetTimeZoneDoorGroup"
                        MyImporter.ImportTimeSetTimeZoneDoorGroup()
                    Case "IsMap"
                        MyImporter.ImportMap()
                End Select
                SetNote(row, Lang.GetString("Form_ImportLorrilor1_2_Tip_Finished"))
            Next
            ' DoRaise needs a window handle to post to the UI thread. If the control has no
            ' handle, completion is skipped.
            If Me.IsHandleCreated Then
                DoRaise()
            End If
        Catch threadex As System.Threading.ThreadAbortException
            Return
        Catch ex As Exception
            ' Any other error stops the loop. Later rows keep their "not started" note, and the
            ' completion event is not raised.
            MyBox.Show(ex.ToString)
        End Try
    End Sub
    Private Delegate Sub SetNoteHandler(ByVal row As DataRow, ByVal text As String)
    Private Sub SetNote(ByVal row As DataRow, ByVal text As String)
        ' The table is bound to the grid, so its rows are changed on the UI thread.
        If Me.InvokeRequired Then
            ' BeginInvoke queues the call and returns at once, so the worker does not wait for the
            ' grid. The queued call runs on the UI thread, where InvokeRequired is False and the
            ' note is written.
            Me.BeginInvoke(New SetNoteHandler(AddressOf SetNote), row, text)
            Return
        End If
        row("Note") = text
    End Sub
    ''' <summary>
    ''' Can be called from either thread. On the worker it posts DoRaiseInvoke to the UI thread. On
    ''' the UI thread it raises the event directly. Either way, terminals are reloaded after the
    ''' handlers run.
    ''' </summary>
    Private Sub DoRaise()

        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf Me.DoRaiseInvoke))
            Return
        End If
        RaiseEvent OnWriteCompleteEvent()
        If _IsTerminal Then
            Terminal.LoadTerminalFromDB()
        End If
    End Sub
    ''' <summary>
    ''' Has the EventHandler signature so it can be the BeginInvoke target. It repeats DoRaise's
    ''' UI-thread branch, so a change to one must be made in both.
    ''' </summary>
    Public Sub DoRaiseInvoke(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent OnWriteCompleteEvent()
        If _IsTerminal Then
            Terminal.LoadTerminalFromDB()
        End If
    End Sub
    ''' <summary>
    ''' Abort sends ThreadAbortException into the worker, and Join waits for the worker to finish
    ''' before the reference is cleared. Any exception from stopping the thread is swallowed.
    ''' </summary>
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

    ''' <summary>
    ''' Each setter works the same way. Every True assignment appends a new row, so setting True
    ''' twice lists the item twice and imports it twice. Setting False clears only the flag and does
    ''' not remove a row already added.
    ''' </summary>
    Public Property IsTerminal() As Boolean
        Get
            Return _IsTerminal
        End Get
        Set(ByVal Value As Boolean)
            _IsTerminal = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsTerminal"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_Terminal")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsTimeSetTimeZoneDoorGroup() As Boolean
        Get
            Return _IsTimeSetTimeZoneDoorGroup
        End Get
        Set(ByVal Value As Boolean)
            _IsTimeSetTimeZoneDoorGroup = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsTimeSetTimeZoneDoorGroup"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_TimeSet_TimeZone_Door_Group")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsPerson() As Boolean
        Get
            Return _IsPerson
        End Get
        Set(ByVal Value As Boolean)
            _IsPerson = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsPerson"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_Person")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsDepartment() As Boolean
        Get
            Return _IsDepartment
        End Get
        Set(ByVal Value As Boolean)
            _IsDepartment = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsDepartment"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_Department")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsWorkTitle() As Boolean
        Get
            Return _IsWorkTitle
        End Get
        Set(ByVal Value As Boolean)
            _IsWorkTitle = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsWorkTitle"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_WorkTitle")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsHoliday() As Boolean
        Get
            Return _IsHoliday
        End Get
        Set(ByVal Value As Boolean)
            _IsHoliday = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsHoliday"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_Holiday")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsMap() As Boolean
        Get
            Return _IsMap
        End Get
        Set(ByVal Value As Boolean)
            _IsMap = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsMap"
                row("Item") = Lang.GetString("Form_ImportLorrilor1_2_Data_Map")
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    Public Property IsCardHistory() As Boolean
        Get
            Return _IsCardHistory
        End Get
        Set(ByVal Value As Boolean)
            _IsCardHistory = Value
            If Value Then
                Dim row As DataRow = myTable.NewRow
                row("ID") = "IsCardHistory"
                ' Unlike the other items, this label is fixed text rather than a localized string.
                row("Item") = "CardHistory"
                row("Note") = Lang.GetString("Form_ImportLorrilor1_2_Tip_NotStart")
                myTable.Rows.Add(row)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the same localized text whatever items are selected.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_Database_Control_Description_ReadyToImport")
        End Get
    End Property
    ''' <summary>
    ''' Only the headers change; rows already added keep the labels and notes they were given.
    ''' </summary>
    Public Sub SetLang()
        DataGridView1.Columns("Item").HeaderText = Lang.GetString("Form_ImportLorrilor1_2_Item_DataList")
        DataGridView1.Columns("Note").HeaderText = Lang.GetString("Form_ImportLorrilor1_2_Item_Note")
    End Sub
End Class
