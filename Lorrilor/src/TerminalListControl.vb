' Shows the terminal list in a grid and keeps it current as Terminal raises refresh, connect and
' disconnect events. Load binds the grid and subscribes four handlers. Each handler re-posts
' itself onto the UI thread with BeginInvoke and edits the rows of the bound DataTable in place.
' It then recounts the online rows for the main form's status bar. Handlers are removed when the
' handle is missing or the parent goes away, so a detached control stops receiving Terminal's
' events.
Imports TaldaLia.Entity
Imports TaldaLia.Define
Imports System.Windows.Forms.DataGridViewRow

Public Class TerminalListControl

    ''' <summary>
    ''' Localised status text, read once for the type; strOffLine is written into a row when its
    ''' channel disconnects.
    ''' </summary>
    Private Shared strOffLine As String = Pub.Lang.GetString("Form_Terminal_Status_OffLine")
    Private Shared strOnLine As String = Pub.Lang.GetString("Form_Terminal_Status_OnLine")
    Public Event OnSelectionChangedEvent(ByVal Datagridviewrow As DataGridViewRow)
    Public Event CellDoubleClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Sub New()
        InitializeComponent()
        Formator.FormatDatagridview(dgv1)
    End Sub

    ''' <summary>
    ''' Chooses which rows ReBindTerminal shows; the setter does not rebind, so a new value takes
    ''' effect only on the next bind.
    ''' </summary>
    Private _Filter As LorrilorDefine.TerminalDisplayType = LorrilorDefine.TerminalDisplayType.None
    Public WriteOnly Property Filter() As LorrilorDefine.TerminalDisplayType
        Set(ByVal value As LorrilorDefine.TerminalDisplayType)
            _Filter = value
        End Set
    End Property

    Private Sub TerminalListControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In the designer the control skips binding and event subscription.
        If Me.DesignMode = True Then Return

        SetLang()
        ' Columns come from the designer and are matched to table fields, so auto-generation is
        ' turned off before the first bind.
        dgv1.AutoGenerateColumns = False
        ReBindTerminal(sender, e)

        ' Removing the handlers first means a repeated Load does not add each handler twice, which
        ' would apply every update twice.
        UnRegister()
        AddHandler Terminal.OnRefreshEvent, AddressOf OnRefresh
        AddHandler Terminal.OnNewTerminalConnected, AddressOf OnNewConnected
        AddHandler Terminal.OnDisconnected, AddressOf OnDisconnected
        AddHandler Terminal.OnOldTerminalConnected, AddressOf OnOldConnected
    End Sub

    Private Sub UnRegister()
        RemoveHandler Terminal.OnRefreshEvent, AddressOf OnRefresh
        RemoveHandler Terminal.OnNewTerminalConnected, AddressOf OnNewConnected
        RemoveHandler Terminal.OnDisconnected, AddressOf OnDisconnected
        RemoveHandler Terminal.OnOldTerminalConnected, AddressOf OnOldConnected
    End Sub

    Public Sub ReBind(ByVal En As TaldaLia.IEntity)
        ' BeginInvoke needs a window handle, so without one the refresh is dropped. Posting it
        ' lets OnRefresh come from any thread. En is not used.
        If Not Me.IsHandleCreated Then Return
        Me.BeginInvoke(New EventHandler(AddressOf ReBindTerminal), New Object() {"", EventArgs.Empty})
    End Sub

    Public Sub ReBindTerminal(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Clearing the source first makes the grid rebuild even when the same table object is
            ' assigned again.
            dgv1.DataSource = Nothing
            Select Case _Filter
                Case LorrilorDefine.TerminalDisplayType.None
                    ' With None the grid is bound to Terminal.TerminalTable itself, so the
                    ' handlers' row edits change that same table.
                    dgv1.DataSource = Terminal.TerminalTable
                Case LorrilorDefine.TerminalDisplayType.TimeTable
                    ' Rows whose ModelName lacks "S3" are removed from the table returned by
                    ' Terminal.Copy. The loop walks backwards so RemoveAt does not shift indexes
                    ' still to be visited. For example, ModelName values "S3", "X1" and "S3-A"
                    ' leave the first and third rows.
                    Dim dt As DataTable = Terminal.Copy
                    For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                        Dim row As DataRow = dt.Rows(i)
                        If row("ModelName").ToString.Contains("S3") = False Then
                            dt.Rows.RemoveAt(i)
                        End If
                    Next
                    dgv1.DataSource = dt
            End Select
            ReCount(sender, e)
        Catch ex As Exception
            MyFunc.WriteLog("TerminalListControl.ReBindTerminal", ex.Message)
        End Try
    End Sub

    Private Delegate Sub TerminalHandler(ByVal En As TerminalEntity)
    ''' <summary>
    ''' Adds a row for a newly connected terminal with the table's fields. Department is left empty
    ''' and TerminalType holds DeviceType as an integer. Off the UI thread it re-posts itself with
    ''' the same argument, so the Else branch always runs on the UI thread.
    ''' </summary>
    Private Sub OnNewConnected(ByVal Ter As TerminalEntity)
        ' Once the handle is gone the control unsubscribes, so Terminal stops calling into it.
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If

        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TerminalHandler(AddressOf OnNewConnected), New Object() {Ter})
            Else
                Dim dt As DataTable = dgv1.DataSource
                ' Before the first bind there is no table, so the event is ignored.
                If IsNothing(dt) Then Return

                Dim dr As DataRow = dt.NewRow
                dr.Item("ChannelID") = Ter.ChannelID
                dr.Item("Status") = Ter.Status
                dr.Item("TerminalID") = Ter.TerminalID
                dr.Item("Name") = Ter.Name
                dr.Item("Protocol") = Ter.ProtocolType.ToString
                dr.Item("IPAddress") = Ter.IPAddress
                dr.Item("MacAddress") = Ter.MacAddress
                dr.Item("SerialNo") = Ter.SerialNo
                dr.Item("ModelName") = Ter.ModelName
                dr.Item("FirmwareVersion") = Ter.FirmwareVersion
                dr.Item("Note") = Ter.Note
                dr.Item("ModelID") = Ter.ModelID
                dr.Item("FPSize") = Ter.FPSize
                dr.Item("TerminalType") = CInt(Ter.DeviceType)
                dr.Item("Port") = Ter.Port
                dr.Item("Department") = String.Empty
                dt.Rows.Add(dr)
                ReCount(Nothing, Nothing)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the row of a reconnecting terminal, matched by TerminalID compared as text. Only the
    ''' first match changes, and nothing is added when none matches. Name, Note and Department keep
    ''' their values.
    ''' </summary>
    Private Sub OnOldConnected(ByVal Ter As TerminalEntity)
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If

        Try
            ' Rows of the bound table are changed only on the UI thread, as in OnNewConnected.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New TerminalHandler(AddressOf OnOldConnected), New Object() {Ter})
                Return
            End If
            Dim dt As DataTable = dgv1.DataSource
            If IsNothing(dt) Then Return

            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow = dt.Rows(i)
                If dr("TerminalID").ToString = Ter.TerminalID.ToString Then
                    dr.Item("ChannelID") = Ter.ChannelID.ToString
                    dr.Item("Status") = Ter.Status
                    dr.Item("Protocol") = Ter.ProtocolType.ToString
                    dr.Item("MacAddress") = Ter.MacAddress
                    ' Address, serial number and port change only for TypeOfDevice.Undefined.
                    If Ter.DeviceType = TypeOfDevice.Undefined Then
                        dr.Item("IPAddress") = Ter.IPAddress
                        dr.Item("SerialNo") = Ter.SerialNo
                        dr.Item("Port") = Ter.Port
                    End If
                    dr.Item("ModelName") = Ter.ModelName
                    dr.Item("FirmwareVersion") = Ter.FirmwareVersion
                    dr.Item("ModelID") = Ter.ModelID
                    dr.Item("FPSize") = Ter.FPSize

                    Exit For
                End If
            Next

            ' The count is posted as a later UI message instead of being computed inside this
            ' handler.
            Me.BeginInvoke(New EventHandler(AddressOf ReCount), New Object() {"", EventArgs.Empty})
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub ChannelHandler(ByVal ChannelID As String)
    ''' <summary>
    ''' Marks a channel's row offline by clearing its ChannelID and setting the offline text.
    ''' ReCount treats an empty ChannelID as offline, so this lowers the online count. The search
    ''' runs from the last row and stops at the first match.
    ''' </summary>
    Private Sub OnDisconnected(ByVal ChannelID As String)
        If Not Me.IsHandleCreated Then
            UnRegister()
            Return
        End If

        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New ChannelHandler(AddressOf OnDisconnected), New Object() {ChannelID})
                Return
            End If
            Dim dt As DataTable = dgv1.DataSource
            If IsNothing(dt) Then Return

            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                ' The cell value is compared to the string with Visual Basic's loose equality.
                If dt.Rows(i).Item("ChannelID") = ChannelID Then
                    dt.Rows(i).Item("ChannelID") = String.Empty
                    dt.Rows(i).Item("Status") = strOffLine
                    Exit For
                End If
            Next
            Me.BeginInvoke(New EventHandler(AddressOf ReCount), New Object() {"", EventArgs.Empty})
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A refresh from Terminal becomes a full rebind posted to the UI thread.
    ''' </summary>
    Private Sub OnRefresh()
        ReBind(Nothing)
    End Sub

    ''' <summary>
    ''' A row counts as online when its ChannelID cell is neither null nor empty. The total and
    ''' online counts then go to the main form's status bar. For example, five rows with two
    ''' channels give "5, " followed by the online text, ":  " and 2. The first call makes the count
    ''' item visible.
    ''' </summary>
    Public Sub ReCount(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim OnLineCount As Integer = 0
        For i As Integer = 0 To dgv1.RowCount - 1
            If Not String.IsNullOrEmpty(dgv1.Rows(i).Cells("ChannelIDColumn").Value) Then OnLineCount += 1
        Next
        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        MyFunc.SetStatusBarOfMainForm(dgv1.RowCount & ", " & Pub.Lang.GetString("Form_Terminal_Status_OnLine") & ":  " & OnLineCount, frmMain.StatusItemType.ItemCount)
    End Sub

    ''' <summary>
    ''' Reloads Terminal from the database, then rebinds directly rather than through BeginInvoke,
    ''' so callers must be on the UI thread.
    ''' </summary>
    Public Sub DoRefresh()
        Terminal.LoadTerminalFromDB()
        ReBindTerminal(Nothing, Nothing)
    End Sub

    Private Sub dgv1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv1.DoubleClick
        RaiseEvent CellDoubleClickEvent(sender, e)
    End Sub

    ''' <summary>
    ''' Only the first selected row is reported, and only when at least one row is selected.
    ''' </summary>
    Private Sub dgv1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv1.SelectionChanged
        Try
            If dgv1.SelectedRows.Count > 0 Then
                RaiseEvent OnSelectionChangedEvent(dgv1.SelectedRows(0))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the grid from showing its default error
    ''' dialog for a cell value it cannot display.
    ''' </summary>
    Private Sub dgv1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv1.DataError

    End Sub

    ''' <summary>
    ''' Unsubscribes when the control is removed from its parent or the parent is disposed, so
    ''' Terminal's events no longer reach it.
    ''' </summary>
    Private Sub TerminalListControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If IsNothing(Me.Parent) OrElse Me.Parent.IsDisposed Then
            UnRegister()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the model type from the row's TerminalID cell.
    ''' </summary>
    Public ReadOnly Property ModelType(ByVal row As DataGridViewRow) As LorrilorDefine.ModelType
        Get
            Return Terminal.GetModelType(row.Cells("TerminalIDColumn").Value)
        End Get
    End Property

    ''' <summary>
    ''' Indexes the first selected row, so callers must make sure a row is selected.
    ''' </summary>
    Public ReadOnly Property CurrentRow() As DataGridViewRow
        Get
            Return dgv1.SelectedRows(0)
        End Get
    End Property

    Public ReadOnly Property SelectedRows() As DataGridViewSelectedRowCollection
        Get
            Return dgv1.SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Sets every column header from the language resource; Load calls it before the first bind.
    ''' </summary>
    Public Sub SetLang()
        Me.StatusColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_Status")
        Me.TerminalIDColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_TerminalID")
        Me.NameColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_TerminalName")
        Me.IPColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_IPAddress")
        Me.MacColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_MacAddress")
        Me.SerialNoColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_SerialNo")
        Me.ModelNameColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_ModelName")
        Me.FirmvareVersionColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_FirmwareVersion")
        Me.NoteColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_Note")
        Me.IsTA.HeaderText = Pub.Lang.GetString("Form_Door_For_TimeAttendance")
        Me.PortColumn.HeaderText = Pub.Lang.GetString("Form_Label_Port")
        Me.Department.HeaderText = Pub.Lang.GetString("Form_TerminalGroup")
    End Sub

End Class
