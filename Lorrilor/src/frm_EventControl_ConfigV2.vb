' Edits, for one or more terminals, which alarm outputs (three relays, an IP camera and e-mail)
' react to each event type, and how long each output stays latched. On load the form builds a
' 16-row table for the grid, drops terminals without a channel and asks the first remaining
' terminal for its current settings. The reply arrives asynchronously, is passed to the UI thread
' and is copied into the table. Row 0 holds the latched times, edited through a digit-only TextBox
' laid over the grid; row 1 is a painted caption band; rows 2 to 15 hold one flag per event and
' output. Writing turns each output column into one set request per terminal and runs them all in
' an executor dialog.
Imports TaldaLia.Request
Imports TaldaLia.Define
Imports TaldaLia.Entity
Imports TaldaLia.Service

Public Class frm_EventControl_ConfigV2
    ''' <summary>
    ''' Scratch holder for the channel of whichever terminal is being handled. It is reassigned
    ''' before every use, and an empty value means the terminal has no connection.
    ''' </summary>
    Private _ChannelID As String = String.Empty
    ''' <summary>
    ''' Backing table of the grid. Columns 0 and 1 are the event ID and name; columns 2 to 6 are the
    ''' five outputs in the order Relay1, Relay2, Relay3, IPCamera, EmailAlarm, which is the index
    ''' order both InvokeDisplayDetail and btn_Write_Click rely on.
    ''' </summary>
    Private myTable As New DataTable
    ''' <summary>
    ''' Overlay editor for the latched-time cells of row 0. It is declared WithEvents so the
    ''' KeyPress and TextChanged handlers below are wired to it.
    ''' </summary>
    Private WithEvents txt_Lasttime As New TextBox
    ''' <summary>
    ''' Holds the caller's list itself rather than a copy, so the filtering in the Load handler and
    ''' the write loop work on the same terminals.
    ''' </summary>
    Dim TidList As List(Of Integer) = Nothing

    ''' <summary>
    ''' The terminal list is only stored here; it is filtered and used once the form loads.
    ''' </summary>
    Public Sub New(ByVal TerminalIDList As List(Of Integer))

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        TidList = TerminalIDList
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom

        Formator.FormatForm(Me)
        Formator.FormatDatagridview(Me.DataGridView1)
        For Each ctl As Control In Me.pnl_Bottom.Controls
            If TypeOf (ctl) Is Button Then
                Formator.FormatButton(ctl)
            End If

        Next
        ' With AutoGenerateColumns off, binding myTable adds no columns of its own, so the grid
        ' shows only the columns it already has.
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.Dock = DockStyle.Fill
        ' Runs after the controls exist, since it sets the captions of the buttons and grid
        ' columns.
        SetLang()
    End Sub

    Private Sub frm_EventControl_Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ini must run first, because the reply handler writes into rows 0 to 15 of myTable and
        ' those rows only exist once ini has filled it.
        ini()
        ' Shows the form before the channel check, so the not-connected message box appears over
        ' it.
        Me.Show()
        ' Walks TidList from the end, removing every terminal that has no channel. Going
        ' backwards keeps RemoveAt from shifting indexes not yet visited. TidList is the caller's
        ' list, so the removals also show up there.
        For i As Integer = TidList.Count - 1 To 0 Step -1
            _ChannelID = Terminal.GetChannelID(TidList(i))
            If String.IsNullOrEmpty(_ChannelID) Then
                TidList.RemoveAt(i)
            End If
        Next
        ' When no connected terminal is left, Write stays disabled and the grid keeps the False
        ' defaults from ini.
        If TidList.Count = 0 Then
            Me.btn_Write.Enabled = False
            MyBox.Show(Pub.Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Write stays off until a reply has filled the grid, so the defaults cannot be written
            ' before the current settings arrive.
            Me.btn_Write.Enabled = False
            ' Only the first connected terminal is read. Its settings are shown and, on Write,
            ' sent to every terminal in the list.
            _ChannelID = Terminal.GetChannelID(TidList(0))
            Dim req As TaldaLia.Request.CommonRequest = New CommonRequest(TidList(0), TaldaLia.Define.CommandType.GetAllAlarmLevelV2)
            Dim Earg As New ExecuteArgz(_ChannelID, req)
            Dim eoc As New ExecuteOneCommand(Earg)
            ' The handler is attached before Send so that a fast reply is not missed.
            AddHandler eoc.OnExecuteArgzArrival, AddressOf HandleEntity
            eoc.Send()

        End If
    End Sub

    ''' <summary>
    ''' Builds seven string columns and 16 rows, then binds them. The row index is EventID + 2:
    ''' EventID -2 gives row 0 (the latched-time label), -1 gives row 1 (the event-name caption),
    ''' and 0 to 13 give rows 2 to 15, named by GetEventName. Every output cell starts as False;
    ''' because the columns hold strings, the stored value is the text of that Boolean.
    ''' </summary>
    Public Sub ini()
        Try
            ''添加 text '
            Me.txt_Lasttime.Name = "txt_Lasttime" '添加控件名称 '
            ' Five characters cover every UShort value up to 65535, but a five-digit entry above
            ' that still fails the conversion in btn_Write_Click.
            Me.txt_Lasttime.MaxLength = 5
            Me.txt_Lasttime.Visible = False
            Me.txt_Lasttime.Multiline = True
            ' Adding the box to the grid's Controls makes its Location relative to the grid,
            ' matching the rectangles returned by GetCellDisplayRectangle.
            Me.DataGridView1.Controls.Add(Me.txt_Lasttime)

            Dim column1 As DataColumn = New DataColumn()
            column1.ColumnName = "EventID"
            column1.DataType = GetType(String)
            myTable.Columns.Add(column1)

            Dim column2 As DataColumn = New DataColumn()
            column2.ColumnName = "EventName"
            column2.DataType = GetType(String)
            myTable.Columns.Add(column2)

            Dim column3 As DataColumn = New DataColumn()
            column3.ColumnName = "Relay1"
            column3.DataType = GetType(String)
            myTable.Columns.Add(column3)

            Dim column4 As DataColumn = New DataColumn()
            column4.ColumnName = "Relay2"
            column4.DataType = GetType(String)
            myTable.Columns.Add(column4)

            Dim column5 As DataColumn = New DataColumn()
            column5.ColumnName = "Relay3"
            column5.DataType = GetType(String)
            myTable.Columns.Add(column5)

            Dim column6 As DataColumn = New DataColumn()
            column6.ColumnName = "IPCamera"
            column6.DataType = GetType(String)
            myTable.Columns.Add(column6)

            Dim column7 As DataColumn = New DataColumn()
            column7.ColumnName = "EmailAlarm"
            column7.DataType = GetType(String)
            myTable.Columns.Add(column7)

            For i As Integer = -2 To 13
                Dim row As DataRow = myTable.NewRow
                row.Item("EventID") = i
                Select Case i + 2
                    Case 0
                        row.Item("EventName") = Pub.Lang.GetString("Form_EventControl_TimeLast")
                    Case 1
                        row.Item("EventName") = Pub.Lang.GetString("Form_EventControl_EventName")
                    Case Else
                        row.Item("EventName") = Me.GetEventName(i)
                End Select
                row.Item("Relay1") = False
                row.Item("Relay2") = False
                row.Item("Relay3") = False
                row.Item("IPCamera") = False
                row.Item("EmailAlarm") = False
                myTable.Rows.Add(row)
            Next

            Me.DataGridView1.DataSource = Me.myTable
            ' This runs after binding because the grid rows only exist once DataSource is set.
            ' Rows 0 and 1 are then kept out of the grid's own editing.
            For i As Integer = 0 To 1
                Me.DataGridView1.Rows(i).ReadOnly = True
            Next

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by ExecuteOneCommand, possibly off the UI thread, so it only forwards the
    ''' GetAllAlarmLevelV2 reply; other command types are ignored.
    ''' </summary>
    Public Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            Select Case Ea.CommandType
                Case TaldaLia.Define.CommandType.GetAllAlarmLevelV2
                    ' BeginInvoke needs a window handle, so the reply is dropped if the form has
                    ' none. Ea is passed through as the sender argument of the EventHandler.
                    If Me.IsHandleCreated Then
                        Me.BeginInvoke(New EventHandler(AddressOf InvokeDisplayDetail), New Object() {Ea, EventArgs.Empty})
                    End If
                Case Else
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. For each output column 2 to 6 it takes the matching alarm group from
    ''' the reply, writes that group's latched time into row 0 and turns each of its fourteen
    ''' IsActive flags into a Boolean for rows 2 to 15. For example, column 3 reads ent.Relay2, and
    ''' if Relay2.DoorOpenTooLong is IsActive.True, row 9, column 3 becomes True.
    ''' </summary>
    Public Sub InvokeDisplayDetail(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Ea As ExecuteArgz = CType(sender, ExecuteArgz)
        If Ea.IsCompleted Then
            Dim ent As GetAllAlarmLevelEntityV2 = Ea.CallbackEntity
            For i As Integer = 2 To 6
                Dim ad As TaldaLia.Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
                Select Case i
                    Case 2
                        ad = ent.Relay1
                    Case 3
                        ad = ent.Relay2
                    Case 4
                        ad = ent.Relay3
                    Case 5
                        ad = ent.IPCameraAlert
                    Case 6
                        ad = ent.EmailAlert
                End Select

                myTable.Rows(0).Item(i) = ad.LatchedTime
                Me.myTable.Rows(2).Item(i) = IIf(ad.UnregisteredUser = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(3).Item(i) = IIf(ad.DeactivatedUser = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(4).Item(i) = IIf(ad.NotAllowedDoor = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(5).Item(i) = IIf(ad.MultiBadgeViolation = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(6).Item(i) = IIf(ad.TimeZoneViolation = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(7).Item(i) = IIf(ad.ExpiredUser = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(8).Item(i) = IIf(ad.AntiPassbackViolation = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(9).Item(i) = IIf(ad.DoorOpenTooLong = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(10).Item(i) = IIf(ad.BackupPowerUsed = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(11).Item(i) = IIf(ad.TamperSwitchBreakdown = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(12).Item(i) = IIf(ad.BF50ConnectionDown = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(13).Item(i) = IIf(ad.DoorIntruded = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(14).Item(i) = IIf(ad.DuressAlarmOn = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
                Me.myTable.Rows(15).Item(i) = IIf(ad.FireAlarmOn = TaldaLia.Request.SetAlarmLevelRequestV2.IsActive.True, True, False)
            Next
            ' Write is only enabled here, after a completed reply has filled the table.
            btn_Write.Enabled = True
            ' Parks the current cell on the caption row, which CurrentCellChanged ignores, so the
            ' latched-time TextBox is not opened over row 0.
            DataGridView1.CurrentCell = DataGridView1.Rows(1).Cells(1)
        Else
            ' On failure the table keeps its defaults and Write stays disabled.
            MyBox.Show(Ea.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Centres the Write and Cancel buttons as a pair with a 10-pixel gap. With a 400-pixel panel
    ''' and 80-pixel buttons, Write.Left = (400 - 160) / 2 - 10 = 110 and Cancel.Left = 110 + 80 +
    ''' 10 = 200.
    ''' </summary>
    Private Sub pnl_Bottom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_Bottom.Resize
        btn_Write.Left = CInt((pnl_Bottom.Width - btn_Write.Width * 2) / 2 - 10)
        btn_Cancel.Left = btn_Write.Left + btn_Write.Width + 10
    End Sub

#Region "Datagridview 处理"

    ''' <summary>
    ''' Supplies the names shown in rows 2 to 15 for event numbers 0 to 13.
    ''' </summary>
    Public Function GetEventName(ByVal EventID As Integer) As String
        Return LorrilorDefine.GetDortavoEventName(EventID)
    End Function

    ''' <summary>
    ''' Lets into the latched-time box only the characters that Char.IsNumber accepts; any other key
    ''' is marked handled and dropped.
    ''' </summary>
    Private Sub txt_Lasttime_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lasttime.KeyPress
        If Char.IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies each change straight into the current cell, so row 0 of myTable always holds the
    ''' typed text. The value is only checked when writing.
    ''' </summary>
    Private Sub txt_Lasttime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lasttime.TextChanged
        If Me.DataGridView1.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Me.DataGridView1.CurrentCell.Value = Me.txt_Lasttime.Text.Trim
    End Sub

    ''' <summary>
    ''' Paints the two special rows itself and sets e.Handled so the grid skips its own drawing
    ''' there. In row 1, every cell except column 0 gets a background and only a bottom line, with
    ''' no right edges, so the cells look joined into one caption band; the caption text is drawn
    ''' once, in column 1. In row 0, columns 2 to 6 are drawn as plain text with bottom and right
    ''' lines, so the latched times show as numbers.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.RowIndex = 1 Then
            ' Column 0 of the caption row keeps the grid's default painting.
            If e.ColumnIndex = 0 Then
                Exit Sub
            End If

            Using gridBrush = New SolidBrush(Me.DataGridView1.GridColor), gridLinePen As New Pen(gridBrush), backBrush As New SolidBrush(Me.DataGridView1.RowsDefaultCellStyle.BackColor)
                e.Graphics.FillRectangle(backBrush, e.CellBounds)

                e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, _
             e.CellBounds.Bottom - 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)

                If e.ColumnIndex = 1 Then
                    Dim s As String = Pub.Lang.GetString("Form_EventControl_EventName")
                    Using ForeBrush As Brush = New SolidBrush(Me.DataGridView1.ForeColor)
                        e.Graphics.DrawString(s, Me.DataGridView1.ColumnHeadersDefaultCellStyle.Font, ForeBrush, e.CellBounds.Left, e.CellBounds.Top + 3)
                    End Using
                End If

            End Using
            e.Handled = True
        ElseIf e.RowIndex = 0 Then
            Select Case e.ColumnIndex
                ' The labels in columns 0 and 1 of row 0 keep default painting.
                Case 0, 1
                Case Else
                    Using gridBrush = New SolidBrush(Me.DataGridView1.GridColor), gridLinePen As New Pen(gridBrush), backBrush As New SolidBrush(Me.DataGridView1.RowsDefaultCellStyle.BackColor)
                        e.Graphics.FillRectangle(backBrush, e.CellBounds)

                        e.Graphics.DrawLine(gridLinePen, e.CellBounds.Left, _
                     e.CellBounds.Bottom - 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)

                        ''draw the grid line at the right side of the cell
                        e.Graphics.DrawLine(gridLinePen, e.CellBounds.Right - 1, e.CellBounds.Top, e.CellBounds.Right - 1, e.CellBounds.Bottom)

                        If Not IsNothing(e.Value) Then
                            Using ForeBrush As Brush = New SolidBrush(Me.DataGridView1.ForeColor)
                                e.Graphics.DrawString(e.Value.ToString, Me.DataGridView1.Font, ForeBrush, e.CellBounds.Left, e.CellBounds.Top + 3)
                            End Using
                        Else

                        End If
                    End Using
                    e.Handled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the overlay TextBox when a latched-time cell (row 0, column 2 or later) becomes
    ''' current. The box is placed over the cell's displayed rectangle, loaded with the cell value
    ''' and focused. Any other row hides it, except row 1 and the no-current-cell case, which leave
    ''' it as it is.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        If IsNothing(Me.DataGridView1.CurrentCell) Then
        Else
            If Me.DataGridView1.CurrentCell.RowIndex = -1 Then Exit Sub
            If Me.DataGridView1.CurrentCell.RowIndex = 1 Then Exit Sub
            If Me.DataGridView1.CurrentCell.RowIndex = 0 Then
                Select Case Me.DataGridView1.CurrentCell.ColumnIndex
                    Case 0, 1
                        Me.txt_Lasttime.Visible = False
                    Case Else
                        Dim r1 As Rectangle = DataGridView1.GetCellDisplayRectangle(Me.DataGridView1.CurrentCell.ColumnIndex, Me.DataGridView1.CurrentCell.RowIndex, False)
                        ' The rectangle is taken only once, here; ColumnWidthChanged and Scroll
                        ' hide the box because it would no longer line up with its cell.
                        Me.txt_Lasttime.Location = r1.Location
                        Me.txt_Lasttime.Size = r1.Size
                        If Not IsNothing(Me.DataGridView1.CurrentCell.Value) Then
                            Me.txt_Lasttime.Text = Me.DataGridView1.CurrentCell.Value.ToString()
                            Me.txt_Lasttime.SelectAll()
                        End If
                        Me.txt_Lasttime.Visible = True
                        Me.txt_Lasttime.Focus()
                End Select
            Else
                Me.txt_Lasttime.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds five SetAlarmLevelRequestV2 requests per connected terminal, one per output column,
    ''' all from the same table; for example, three connected terminals give 3 x 5 = 15 requests. It
    ''' then runs them in an executor dialog and closes the form. The channel is looked up again for
    ''' each terminal, so one that lost its connection since load is skipped.
    ''' </summary>
    Private Sub btn_Write_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try

            Dim list As New List(Of ExecuteArgz)
            For Each chnid As Integer In TidList
                _ChannelID = Terminal.GetChannelID(chnid)
                If String.IsNullOrEmpty(_ChannelID) Then
                Else

                    ' Column i selects the AlarmType that matches the column order of myTable.
                    For i As Integer = 2 To 6
                        Dim ad As SetAlarmLevelRequestV2.AlarmGroup = Nothing
                        Select Case i
                            Case 2
                                ad = New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.Relay1)
                            Case 3
                                ad = New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.Relay2)
                            Case 4
                                ad = New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.Relay3)
                            Case 5
                                ad = New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.IPCameraAlert)
                            Case 6
                                ad = New SetAlarmLevelRequestV2.AlarmGroup(SetAlarmLevelRequestV2.AlarmType.EmailAlert)
                        End Select

                        ' Row 0 holds text, so an empty value, non-digits or a number above 65535
                        ' (such as 70000) fails the UShort conversion. The tip is then shown, and
                        ' Exit Sub leaves the whole handler, dropping every request built so far
                        ' and keeping the form open.
                        Try
                            ad.LatchedTime = CType(myTable.Rows(0).Item(i), UShort)
                        Catch ex As Exception
                            MyBox.Show(Me.lbl_Tip.Text, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End Try
                        ' Rows 2 to 15 map to the flags in the same order InvokeDisplayDetail
                        ' reads them.
                        With ad
                            .UnregisteredUser = CType(IIf(Me.myTable.Rows(2).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .DeactivatedUser = CType(IIf(Me.myTable.Rows(3).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .NotAllowedDoor = CType(IIf(Me.myTable.Rows(4).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .MultiBadgeViolation = CType(IIf(Me.myTable.Rows(5).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .TimeZoneViolation = CType(IIf(Me.myTable.Rows(6).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .ExpiredUser = CType(IIf(Me.myTable.Rows(7).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .AntiPassbackViolation = CType(IIf(Me.myTable.Rows(8).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .DoorOpenTooLong = CType(IIf(Me.myTable.Rows(9).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .BackupPowerUsed = CType(IIf(Me.myTable.Rows(10).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .TamperSwitchBreakdown = CType(IIf(Me.myTable.Rows(11).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .BF50ConnectionDown = CType(IIf(Me.myTable.Rows(12).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .DoorIntruded = CType(IIf(Me.myTable.Rows(13).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .DuressAlarmOn = CType(IIf(Me.myTable.Rows(14).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)
                            .FireAlarmOn = CType(IIf(Me.myTable.Rows(15).Item(i) = True, SetAlarmLevelRequestV2.IsActive.True, SetAlarmLevelRequestV2.IsActive.False), SetAlarmLevelRequestV2.IsActive)

                        End With
                        ' chnid is passed as the terminal ID and _ChannelID as the channel the
                        ' request is sent through.
                        Dim request = New SetAlarmLevelRequestV2(chnid, ad)
                        Dim earg = New ExecuteArgz(_ChannelID, request)
                        list.Add(earg)
                    Next
                End If
            Next

            ' The executor form is modal and disposed once closed; this form closes after it,
            ' whatever the result.
            Using fm As Form = Executor.CreateForm(list, Nothing, "")
                fm.ShowDialog()
            End Using
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The overlay's position is fixed when its cell is selected, so resizing a column or scrolling
    ''' hides it until a cell is selected again.
    ''' </summary>
    Private Sub DataGridView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        Me.txt_Lasttime.Visible = False
    End Sub

    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        Me.txt_Lasttime.Visible = False
    End Sub

    ''' <summary>
    ''' Having this handler at all stops the grid from showing its default error dialog; every data
    ''' error is ignored, whatever the row.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        Select Case e.RowIndex
            Case 0, 1
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Sets every event flag (rows 2 to 15, columns 2 to 6) to True. Row 0's latched times and the
    ''' caption row are left untouched.
    ''' </summary>
    Private Sub btn_all_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btn_all.LinkClicked
        For i As Integer = 2 To myTable.Rows.Count - 1
            For j As Integer = 2 To myTable.Columns.Count - 1
                myTable.Rows(i).Item(j) = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Inverts every event flag in the same range. An empty (DBNull) cell counts as off and becomes
    ''' True; stored text is converted back to Boolean through CType.
    ''' </summary>
    Private Sub btn_Opposite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btn_Opposite.LinkClicked
        For i As Integer = 2 To myTable.Rows.Count - 1
            For j As Integer = 2 To myTable.Columns.Count - 1
                If myTable.Rows(i).Item(j) Is DBNull.Value Then
                    myTable.Rows(i).Item(j) = True
                Else
                    myTable.Rows(i).Item(j) = Not CType(myTable.Rows(i).Item(j), Boolean)
                End If
            Next

        Next
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")
        Me.lbl_Tip.Text = Pub.Lang.GetString("Form_EventControl_Tip")
        ' The event-name column header is left blank because DataGridView1_CellPainting draws the
        ' same caption in row 1 instead.
        EventName.HeaderText = String.Empty
        Relay1.HeaderText = "Hard Alarm"
        Relay2.HeaderText = "Soft Alarm"
        Relay3.HeaderText = "Soft Alarm"
        EmailAlarm.HeaderText = "Email" + Pub.Lang.GetString("Form_EventControl_Alarm")
        IPCamera.HeaderText = Pub.Lang.GetString("Form_EventControl_IPCamera")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Pub.Lang.GetString("Form_Button_OK")
        btn_all.Text = Pub.Lang.GetString("Form_Button_SelectAll")
        btn_Opposite.Text = Pub.Lang.GetString("Form_Button_SelectOpposite")
    End Sub

#End Region
End Class
