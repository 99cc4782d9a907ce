' A dialog that reads the alarm trigger level and the per-event alarm settings from the first
' reachable terminal, lets the user edit them in a grid, and writes them to every reachable
' terminal in the list. Loading runs a chain of asynchronous requests. The Load handler asks for
' the trigger level, HandleEntity passes each reply to the UI thread, InvokeDisplay then asks for
' all alarm levels, and InvokeDisplayDetail fills the grid and enables the write button. Two
' hidden combo boxes are laid over the current grid cell to edit the level and on/off columns. The
' DataTable myTable holds the per-event values that btn_Write reads back.
Imports TaldaLia
Imports Pub
Public Class frm_EventControl_Config
    ''' <summary>
    ''' Channel of the terminal looked up most recently. The read chain relies on it still holding
    ''' the first terminal's channel set in the Load handler, while btn_Write overwrites it for each
    ''' terminal.
    ''' </summary>
    Private _ChannelID As String = String.Empty
    Private myTable As New DataTable
    Private WithEvents cbo_Level As New ComboBox
    Private WithEvents cbo_YesNo As New ComboBox
    ''' <summary>
    ''' This is the caller's own list object, so the removals in the Load handler also change the
    ''' caller's list. After pruning, index 0 is the terminal whose settings are read.
    ''' </summary>
    Private TidList As List(Of Int32) = Nothing

    ''' <summary>
    ''' Only stores the list and lays out and localizes the form. The grid contents and the terminal
    ''' requests wait for the Load event.
    ''' </summary>
    Public Sub New(ByVal TerminalIDList As List(Of Int32))
        InitializeComponent()
        TidList = TerminalIDList
        pnl_Top.Dock = DockStyle.Top
        pnl_Bottom.Dock = DockStyle.Bottom
        DataGridView1.Dock = DockStyle.Fill

        Formator.FormatForm(Me)
        Formator.FormatDatagridview(DataGridView1)

        For Each ctl As Control In pnl_Bottom.Controls

            If TypeOf ctl Is Button Then
                Formator.FormatButton(CType(ctl, Button))

            End If
        Next
        SetLang()
    End Sub
    Private Sub frm_EventControl_Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub
    Private Sub frm_EventControl_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()
        Me.Show()

        ' The loop walks backwards so that RemoveAt does not shift entries not yet visited. It
        ' removes every terminal that has no channel. btn_Write skips any terminal whose channel
        ' is empty.
        For I As Int32 = TidList.Count - 1 To 0 Step -1

            _ChannelID = Terminal.GetChannelID(TidList(I))

            If String.IsNullOrEmpty(_ChannelID) Then
                TidList.RemoveAt(I)

            End If
        Next
        ' With no terminal left, the form stays open with writing disabled and no request is sent.
        If TidList.Count = 0 Then
            btn_Write.Enabled = False
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Writing stays disabled until InvokeDisplayDetail has filled the grid from a completed
        ' reply. Until then every row is blank, and btn_Write would turn those blanks into zeros.
        btn_Write.Enabled = False
        _ChannelID = Terminal.GetChannelID(TidList(0))
        ' First step of the read chain. Only the first remaining terminal is queried, and its
        ' values are shown as the starting point for all terminals that will be written.
        Dim paramRequest As New Request.GetSystemParameterRequest(TidList(0), Request.ConfigureSystemParameterRequest.ParameterType.AlarmTriggerLevel)
        Dim ea As New Service.ExecuteArgz(_ChannelID, paramRequest)
        Dim c As New ExecuteOneCommand(ea)
        AddHandler c.OnExecuteArgzArrival, AddressOf HandleEntity
        c.Send()
    End Sub

    Public Sub ini()
        Application.DoEvents()
        Try
            cbo_Level.Name = "cbo_Level"
            cbo_Level.Visible = False
            DataGridView1.Controls.Add(cbo_Level)
            cbo_Level.DropDownStyle = ComboBoxStyle.DropDownList
            ' Level choices run from 0 to 5 and are stored as integers. A cell value such as "3"
            ' still matches item 3 by its text when CurrentCellChanged sets the combo's Text.
            For I As Int32 = 0 To 5
                cbo_Level.Items.Add(I)
            Next

            cbo_YesNo.Visible = False
            DataGridView1.Controls.Add(cbo_YesNo)
            cbo_YesNo.DropDownStyle = ComboBoxStyle.DropDownList
            ' Item order matters: index 0 is the disabled text and index 1 the enabled text.
            ' InvokeDisplayDetail and btn_Write both convert between these positions and the
            ' numeric alarm and camera flags.
            cbo_YesNo.Items.Add(Lang.GetString("Form_EventControl_Disabled"))
            cbo_YesNo.Items.Add(Lang.GetString("Form_EventControl_Enabled"))

            ' All six columns hold text. btn_Write parses the numbers back with CInt, and
            ' InvokeDisplayDetail compares EventID to numbers by loose equality.
            Dim Column As New DataColumn
            Column.ColumnName = "EventID"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "EventName"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "EventLevel"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Alarm"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "IPCamera"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "LastTime"
            Column.DataType = GetType(System.String)
            myTable.Columns.Add(Column)

            ' Builds fourteen rows with event IDs 0 to 13. LastTime is never set here, so it holds
            ' DBNull until a reply or the user fills it, which is why btn_Write checks for DBNull.
            For I As Int32 = 0 To 13

                Dim row As DataRow = myTable.NewRow()
                row("EventID") = I
                row("EventName") = GetEventName(I)
                row("EventLevel") = ""
                row("Alarm") = ""
                row("IPCamera") = ""
                myTable.Rows.Add(row)
            Next
            DataGridView1.DataSource = myTable
        Catch ex As Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Callback for every request this form sends. It may run off the UI thread, so it only sorts
    ''' replies by command type and hands them to the display methods. Replies of other command
    ''' types, and replies without a callback entity, are ignored.
    ''' </summary>
    Public Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try

            Select Case Ea.CommandType
                Case Define.CommandType.GetSystemParameter
                    If Not IsNothing(Ea.CallbackEntity) Then

                        ' BeginInvoke runs the update on the form's thread. The ExecuteArgz goes
                        ' in as sender, with EventArgs.Empty as e, which is
                        ' how InvokeDisplay receives the ExecuteArgz.
                        Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplay), New Object() {Ea, EventArgs.Empty})
                    End If

                Case Define.CommandType.GetAllAlarmLevel
                    If Not IsNothing(Ea.CallbackEntity) Then
                        Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplayDetail), New Object() {Ea, EventArgs.Empty})
                    End If

            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Second step of the read chain. It shows the trigger level, then asks the same terminal, on
    ''' the channel still held in _ChannelID, for all alarm levels. If the reply is not completed,
    ''' the chain stops here and writing stays disabled.
    ''' </summary>
    Public Sub InvokeDisplay(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Ea As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
        Dim paramEntity As TaldaLia.Entity.GetSystemParameterEntity = CType(Ea.CallbackEntity, TaldaLia.Entity.GetSystemParameterEntity)
        If IsNothing(paramEntity) Then
            Return
        End If

        If Ea.IsCompleted Then
            Me.cbo_AlarmLevel.Text = paramEntity.AlarmTriggerLevel


            Dim levelRequest As New Request.CommonRequest(TidList(0), Define.CommandType.GetAllAlarmLevel)
            Dim ea1 As New Service.ExecuteArgz(_ChannelID, levelRequest)

            Dim c As New ExecuteOneCommand(ea1)
            AddHandler c.OnExecuteArgzArrival, AddressOf HandleEntity
            c.Send()

        End If
    End Sub

    Public Sub InvokeDisplayDetail(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Ea As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
        Dim levelEntity As TaldaLia.Entity.GetAllAlarmLevelEntity = CType(Ea.CallbackEntity, TaldaLia.Entity.GetAllAlarmLevelEntity)
        If IsNothing(levelEntity) Then
            Return
        End If

        If Ea.IsCompleted Then
            ' Each returned entry updates the row whose EventID equals its Index; for example, the
            ' string "7" equals the number 7 under loose comparison. Entries with no matching row
            ' are skipped, and rows with no entry keep their blank values.
            For J As Int32 = 0 To levelEntity.ValueList.Count - 1
                For Each itm As DataRow In myTable.Rows
                    If itm.Item("EventID") = levelEntity.ValueList(J).Index Then

                        itm.Item("EventLevel") = levelEntity.ValueList(J).Level
                        ' The numeric flag picks a combo item by position, so 0 shows the disabled
                        ' text and 1 the enabled text.
                        itm.Item("Alarm") = cbo_YesNo.Items(CInt(levelEntity.ValueList(J).Alarm))
                        itm.Item("LastTime") = levelEntity.ValueList(J).LatchedTime
                        itm.Item("IPCamera") = cbo_YesNo.Items(CInt(levelEntity.ValueList(J).IPCamera))
                        Exit For
                    End If
                Next
            Next
            ' Only a completed detail reply turns writing on.
            btn_Write.Enabled = True
        Else
            MyBox.Show(Ea.ErrorMessage, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
    End Sub
    Private Sub pnl_Bottom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_Bottom.Resize
        ' Places the two buttons side by side with a 10-pixel gap. For example, with a panel width
        ' of 400 and buttons 80 wide, Write goes to (400 - 160) / 2 - 10 = 110 and Cancel to 110 +
        ' 80 + 10 = 200.
        btn_Write.Left = CInt((pnl_Bottom.Width - btn_Write.Width * 2) / 2 - 10)
        btn_Cancel.Left = btn_Write.Left + btn_Write.Width + 10
    End Sub
    Public Function GetEventName(ByVal EventID As Int32) As String
        Return LorrilorDefine.GetDortavoEventName(EventID)
    End Function

#Region "设置报警状态"
    ''' <summary>
    ''' Copies the chosen level into the cell it covers, hides itself, and returns focus to the
    ''' grid. The -1 guard skips changes that leave no item selected.
    ''' </summary>
    Private Sub cbo_Level_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_Level.SelectedIndexChanged
        If cbo_Level.SelectedIndex = -1 Then
            Return
        End If
        If DataGridView1.SelectedCells.Count = 0 Then Return
        DataGridView1.CurrentCell.Value = cbo_Level.SelectedItem.ToString
        cbo_Level.Visible = False
        DataGridView1.Focus()

    End Sub

    Private Sub cbo_YesNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_YesNo.SelectedIndexChanged
        If cbo_YesNo.SelectedIndex = -1 Then
            Return
        End If

        If DataGridView1.CurrentCell Is Nothing Then
            Return

        End If
        DataGridView1.CurrentCell.Value = cbo_YesNo.SelectedItem.ToString
        cbo_YesNo.Visible = False
        DataGridView1.Focus()

    End Sub
#End Region

    ''' <summary>
    ''' Moves the matching editor combo over the new current cell, using the cell's on-screen
    ''' rectangle, and hides the other combo. At most one editor is visible at a time.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        If IsNothing(DataGridView1.CurrentCell) Then Return
        If DataGridView1.CurrentCell.RowIndex = -1 Then Return

        Select Case DataGridView1.CurrentCell.ColumnIndex
            Case EventLevel.Index
                cbo_YesNo.Visible = False
                Dim rect As Rectangle = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex, False)
                cbo_Level.Left = rect.Left
                cbo_Level.Top = rect.Top
                cbo_Level.Width = rect.Width
                cbo_Level.Height = rect.Height
                ' Visible is set after Text on purpose. A matching Text can select an item and
                ' raise SelectedIndexChanged, whose handler hides the combo.
                cbo_Level.Text = DataGridView1.CurrentCell.Value
                cbo_Level.Visible = True

            Case Alarm.Index, IPCamera.Index
                cbo_Level.Visible = False
                Dim rect As Rectangle = DataGridView1.GetCellDisplayRectangle(DataGridView1.CurrentCell.ColumnIndex, DataGridView1.CurrentCell.RowIndex, False)
                cbo_YesNo.Left = rect.Left
                cbo_YesNo.Top = rect.Top
                cbo_YesNo.Width = rect.Width
                cbo_YesNo.Height = rect.Height
                cbo_YesNo.Text = DataGridView1.CurrentCell.Value
                cbo_YesNo.Visible = True

            ' Name and LastTime cells get no overlay. LastTime is edited directly in the grid and
            ' checked in CellValueChanged.
            Case Else
                cbo_YesNo.Visible = False
                cbo_Level.Visible = False

        End Select
    End Sub
    ''' <summary>
    ''' For each terminal that has a channel, sends the trigger level at once and queues one
    ''' SetAlarmLevel request built from all fourteen rows. The queued requests then run through
    ''' Executor's form.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
            Dim ll As New List(Of Service.ExecuteArgz)
            For Each terminalid As Int32 In TidList
                ' Channels are looked up again at write time, and terminals without one are
                ' skipped.
                _ChannelID = Terminal.GetChannelID(terminalid)

                If String.IsNullOrEmpty(_ChannelID) Then
                    Continue For
                End If
                Dim levelList As New List(Of Request.SetAlarmLevelRequest.AlarmLevel)
                For Each row As DataRow In myTable.Rows
                    Dim l As New Request.SetAlarmLevelRequest.AlarmLevel
                    l.Index = CType(row.Item("EventID"), Request.SetAlarmLevelRequest.AlarmIndexType)


                    ' A blank or DBNull LastTime becomes 0. Otherwise CUShort limits it to 0 to
                    ' 65535, the same range CellValueChanged warns about.
                    If row.Item("LastTime") Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(row.Item("LastTime"))) Then
                        l.LatchedTime = 0
                    Else
                        l.LatchedTime = CUShort(CInt(row.Item("LastTime")))
                    End If

                    If String.IsNullOrEmpty(CStr(row.Item("EventLevel"))) Then
                        l.Level = 0
                    Else
                        l.Level = CUShort(CInt(row.Item("EventLevel")))
                    End If

                    If String.IsNullOrEmpty(CStr(row.Item("Alarm"))) Then
                        l.Alarm = 0
                    Else
                        ' The flag is the position of the combo text that matches; for example,
                        ' the enabled text gives 1.
                        For I As Int32 = 0 To cbo_YesNo.Items.Count - 1
                            If cbo_YesNo.Items(I) = row.Item("Alarm") Then
                                l.Alarm = CType(I, Request.SetAlarmLevelRequest.IsActive)

                            End If

                        Next
                    End If
                    If String.IsNullOrEmpty(CStr(row.Item("IPCamera"))) Then
                        l.IPCamera = 0
                    Else
                        For I As Int32 = 0 To cbo_YesNo.Items.Count - 1
                            If cbo_YesNo.Items(I) = row.Item("IPCamera") Then
                                l.IPCamera = CType(I, Request.SetAlarmLevelRequest.IsActive)

                            End If

                        Next

                    End If
                    levelList.Add(l)

                Next
                ' The trigger level goes out immediately as its own command for each terminal, and
                ' its reply comes back through HandleEntity. The alarm levels are only collected
                ' in ll.
                Dim r2 As New Request.ConfigureSystemParameterRequest(terminalid, Request.ConfigureSystemParameterRequest.ParameterType.AlarmTriggerLevel)
                r2.Value = cbo_AlarmLevel.SelectedItem.ToString
                Dim Ea2 As New Service.ExecuteArgz(_ChannelID, r2)

                Dim c2 As New ExecuteOneCommand(Ea2)
                AddHandler c2.OnExecuteArgzArrival, AddressOf HandleEntity
                c2.Send()

                Dim r As New Request.SetAlarmLevelRequest(terminalid, levelList)

                Dim Ea As New Service.ExecuteArgz(_ChannelID, r)
                ll.Add(Ea)
            Next
            ' The collected requests for all terminals go to Executor's form, which is shown
            ' modally. This dialog closes once that form returns.
            Dim fm As Form = Executor.CreateForm(ll, Nothing, String.Empty)
            fm.ShowDialog()

            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        ' The overlay combos are placed by pixel rectangle, so resizing a column or scrolling
        ' would leave them over the wrong cell. Both handlers hide them instead.
        cbo_YesNo.Visible = False
        cbo_Level.Visible = False

    End Sub

    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        cbo_YesNo.Visible = False
        cbo_Level.Visible = False

    End Sub
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Only LastTime is checked, because the other editable columns are filled from fixed combo
        ' items.
        If e.ColumnIndex <> LastTime.Index Then Return

        Try
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) Then

                ' Setting "0" raises CellValueChanged again. On that second pass the value is
                ' numeric 0 and passes.
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "0"
            ElseIf Not IsNumeric(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                MyBox.Show(lbl_Tip.Text, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            Else
                Dim i As Integer = CInt(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

                ' An out-of-range value only triggers a warning and stays in the cell.
                If i < 0 OrElse i > 65535 Then
                    MyBox.Show(lbl_Tip.Text, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As OverflowException
            ' CInt overflows for numbers beyond Integer range, such as 99999999999, and these get
            ' the same warning. Any other error is ignored.
            MyBox.Show(lbl_Tip.Text, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch

        End Try


    End Sub
    ''' <summary>
    ''' Applies localized texts to the form, labels, column headers and buttons. lbl_Tip's text also
    ''' serves as the LastTime warning message.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Button_Configure")
        lbl_TriggerLevel.Text = Lang.GetString("Form_EventControl_TrggerLevel")
        lbl_Tip.Text = Lang.GetString("Form_EventControl_Tip")
        EventName.HeaderText = Lang.GetString("Form_EventControl_EventName")
        EventLevel.HeaderText = Lang.GetString("Form_EventControl_EventLevel")
        LastTime.HeaderText = Lang.GetString("Form_EventControl_TimeLast")
        Alarm.HeaderText = Lang.GetString("Form_EventControl_Alarm")
        IPCamera.HeaderText = Lang.GetString("Form_EventControl_IPCamera")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Lang.GetString("Form_Button_OK")
    End Sub

End Class
