' Shows a list of data groups to restore from a backup file and runs the restore on a background
' thread. Setting an Is... property to True adds one row to myTable, so rows run in the order the
' properties were set. DoWrite starts DoWriteAsync, which calls the matching
' DBStoreRestoreLorrilor method for each row and posts each row's status back to the UI thread
' through SetNote. When the run ends, DoRaise raises the shared OnWriteCompleteEvent on the UI
' thread and reloads terminals if terminals were chosen.
Imports System.Threading
Imports Pub
Public Class RestoreLorrilorDataItemControl

    ''' <summary>
    ''' Holds one row per chosen group. The ID text must match a Case label in DoWriteAsync, and
    ''' Note holds the status text shown for that row.
    ''' </summary>
    Private myTable As New DataTable
    Private _IsTerminal As Boolean = False
    Private _IsTimeSetTimeZoneDoorGroup As Boolean = False
    Private _IsPerson As Boolean = False
    Private _IsDepartment As Boolean = False
    Private _IsWorkTitle As Boolean = False
    Private _IsHoliday As Boolean = False

    Private myThread As Thread = Nothing
    Private _FileName As String = String.Empty

    Public Sub New(ByVal FileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataGridView1.Dock = DockStyle.Fill
        ' ini has to run before setlang. SetLang looks up the grid columns "Item" and "Note" by
        ' name, and the lookup fails if those columns are missing.
        ini()
        setlang()
        _FileName = FileName
        lbl_FileDes.Text = Lang.GetString("Form_LorrilorRestore_Label_FromFile") + FileName

        Formator.FormatDatagridview(Me.DataGridView1)
    End Sub

    Public Sub ini()
        Dim strColumn As String() = {"ID", "Item", "Note"}
        For Each str As String In strColumn
            Dim myColumn As New DataColumn
            myColumn.ColumnName = str
            myColumn.DataType = GetType(String)
            myTable.Columns.Add(myColumn)
        Next
        ' With auto-generation off, the grid shows only the columns it already has, so the table's
        ' ID column stays hidden unless the grid has a column for it.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = myTable
    End Sub

    Public Sub DoWrite()

        ' With nothing chosen, completion is raised at once and no thread starts, so listeners
        ' still get their event.
        If myTable.Rows.Count <= 0 Then
            DoRaise()
            Return
        End If

        ' Stops any earlier run before myThread is replaced by a new one.
        DoDispose()

        Try
            ' Start() is called without an argument, so DoWriteAsync receives Nothing in obj.
            myThread = New Thread(AddressOf DoWriteAsync)
            myThread.IsBackground = True
            myThread.Start()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub DoWriteAsync(ByVal obj As Object)
        Try
            DortavoDefine.SetCurrentCulture()
            Dim db As New DBStoreRestoreLorrilor(_FileName)

            For Each dr As DataRow In myTable.Rows
                SetNote(dr, Lang.GetString("Form_LorrilorRestore_Execute_Tip_Restoring"))
                ' The ID picks the restore call. For example, a row with ID "IsHoliday" runs
                ' RestoreHoliday. An ID not listed here makes no call, but its row still shows
                ' Restoring and then Finished.
                Select Case dr("ID")
                    Case "IsTerminal"
                        db.RestoreTerminal()
                    Case "IsHoliday"
                        db.RestoreHoliday()
                    Case "IsDepartment"
                        db.RestoreDepartment()
                    Case "IsWorkTitle"
                        db.RestoreWorkTitle()
                    Case "IsPerson"
                        db.RestorePerson()
                    Case "IsTimeSetTimeZoneDoorGroup"
                        db.RestoreTimesetTimezoneDoorGroup()

                End Select
                SetNote(dr, Lang.GetString("Form_LorrilorRestore_Execute_Tip_Finished"))
            Next

            ' Reached only if every row finished without an exception. An exception ends the loop,
            ' leaves later rows at NotStart and raises no completion event.
            MyFunc.WriteLog("Restore Lorrilor Data", "Success.")

            ' BeginInvoke inside DoRaise needs a window handle. If the control has no handle, for
            ' example after it was closed, completion is not raised.
            If Me.IsHandleCreated Then
                DoRaise()
            End If

        Catch ex As ThreadAbortException
            '调用线程的Abort()强制其终止时，由于abort只是加了标记，所以并不能真正的结束线程
            '只有线程调用sleep函数或者线程在Try-Catch-Finally语句中经过Finally子句块或线程未执行完退出(Return ,End,Exit all 等)
            '才真正抛出线程异常（异常号:Thread was being aborted.）终止，如果在finally块中执行了sleep()函数使线程处于waitsleepjoin状态，
            '终止线程终结将关闭线程并抛出异常,当异常抛出相当于sleep被打断，同时调用线程的Join()方法能阻塞调用它的线程，直到本线程完成操作
            'resetabort()可以取消停止线程的请求,但只适用于标记线程并未真正终止的情况。该方法需要安全权限（在线程中调用）。
        Catch ex As Exception
            ' The message box is shown from the worker thread, and no completion event follows.
            MyBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Has the same signature as SetNote so that SetNote can post itself to the UI thread.
    ''' </summary>
    Private Delegate Sub SetNoteDelegate(ByVal dr As DataRow, ByVal note As String)

    ''' <summary>
    ''' Updates a bound row on the UI thread; posted calls keep their order.
    ''' </summary>
    Private Sub SetNote(ByVal dr As DataRow, ByVal note As String)
        ' BeginInvoke does not wait, so the worker goes on to the restore call while the note
        ' update is still queued.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetNoteDelegate(AddressOf SetNote), dr, note)
        Else
            dr("Note") = note
        End If
    End Sub

    ''' <summary>
    ''' The event is Shared, so a handler added through any instance hears completion from every
    ''' instance.
    ''' </summary>
    Public Shared Event OnWriteCompleteEvent()

    ''' <summary>
    ''' Called from the UI thread by DoWrite when the table is empty, and from the worker after a
    ''' successful run. The worker path is sent through DoRaiseInvoke.
    ''' </summary>
    Private Sub DoRaise()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf DoRaiseInvoke))
        Else
            RaiseEvent OnWriteCompleteEvent()
            If _IsTerminal Then
                ' Refreshes the in-memory terminal list only when terminals were part of the
                ' restore.
                Terminal.LoadTerminalFromDB()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches the EventHandler signature so it can be posted with BeginInvoke. It repeats the
    ''' UI-thread branch of DoRaise.
    ''' </summary>
    Public Sub DoRaiseInvoke(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent OnWriteCompleteEvent()
        If _IsTerminal Then
            Terminal.LoadTerminalFromDB()
        End If
    End Sub
    Public Sub DoDispose()
        Try
            If Not IsNothing(myThread) Then
                ' Join blocks the caller until the worker has ended. The abort surfaces in
                ' DoWriteAsync as ThreadAbortException, and any error here is ignored.
                myThread.Abort()
                myThread.Join()
                myThread = Nothing
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Each time this is set to True, another row is appended, so setting it twice restores
    ''' terminals twice. Setting it to False clears the flag but leaves an existing row in place.
    ''' </summary>
    Public Property IsTerminal() As Boolean
        Get
            Return _IsTerminal
        End Get
        Set(ByVal value As Boolean)
            _IsTerminal = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsTerminal"
                dr("Item") = Lang.GetString("Form_Terminal_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)
            End If
        End Set
    End Property

    Public Property IsTimeSetTimeZoneDoorGroup() As Boolean
        Get
            Return _IsTimeSetTimeZoneDoorGroup
        End Get
        Set(ByVal value As Boolean)
            _IsTimeSetTimeZoneDoorGroup = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsTimeSetTimeZoneDoorGroup"
                ' One row covers four groups, which RestoreTimesetTimezoneDoorGroup restores in a
                ' single call.
                dr("Item") = Lang.GetString("Form_TimeSet_Title") & "," & _
                             Lang.GetString("Form_TimeZone_Title") & "," & _
                             Lang.GetString("Form_Door_Title") & "," & _
                             Lang.GetString("Form_Group_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)
            End If
        End Set
    End Property
    Public Property IsPerson() As Boolean
        Get
            Return _IsPerson
        End Get
        Set(ByVal value As Boolean)
            _IsPerson = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsPerson"
                dr("Item") = Lang.GetString("Form_Person_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)
            End If
        End Set
    End Property

    Public Property IsDepartment() As Boolean
        Get
            Return _IsDepartment
        End Get
        Set(ByVal value As Boolean)
            _IsDepartment = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsDepartment"
                dr("Item") = Lang.GetString("Form_Department_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)

            End If
        End Set
    End Property

    Public Property IsWorkTitle() As Boolean
        Get
            Return _IsWorkTitle
        End Get
        Set(ByVal value As Boolean)
            _IsWorkTitle = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsWorkTitle"
                dr("Item") = Lang.GetString("Form_WorkTitle_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)
            End If

        End Set
    End Property

    Public Property IsHoliday() As Boolean
        Get
            Return _IsHoliday
        End Get
        Set(ByVal value As Boolean)
            _IsHoliday = value
            If value Then
                Dim dr As DataRow = myTable.NewRow
                dr("ID") = "IsHoliday"
                dr("Item") = Lang.GetString("Form_Holiday_Title")
                dr("Note") = Lang.GetString("Form_LorrilorRestore_Execute_Tip_NotStart")
                myTable.Rows.Add(dr)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A fixed localized text giving the step's readiness. It does not depend on which rows are
    ''' chosen.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_LorrilorRestore_Step_Ready")
        End Get
    End Property

    ''' <summary>
    ''' Sets only the visible header captions. Column names stay the same, so the table binding is
    ''' not affected.
    ''' </summary>
    Public Sub SetLang()
        DataGridView1.Columns("Item").HeaderText = Lang.GetString("Form_ImportLorrilor1_2_Item_DataList")
        DataGridView1.Columns("Note").HeaderText = Lang.GetString("Form_ImportLorrilor1_2_Item_Note")
    End Sub

  
End Class
