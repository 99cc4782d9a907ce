' Shows items read from a set of terminals, such as user IDs or holidays, in one grid, querying
' one terminal at a time. Execute sends a request for the next terminal, and
' HandleReceivedEntityData receives each reply on the service's event thread. It marshals the
' reply to the UI thread through AddList and then calls Execute again, so CompletedTerminalCount
' is the shared cursor that pairs each reply with its terminal. Once every terminal has answered,
' SetStatus writes per-terminal totals. Clicking a link cell sends a separate detail request,
' which is routed by cmdDetailType to ShowReceivedEntity.
Imports Pub

Public Class frm_ViewTerminal
    Private Delegate Sub AddToTable(ByVal Ea As TaldaLia.Service.ExecuteArgz, ByVal TID As Integer)
    Private Delegate Sub ShowRecEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    Private _TerminalList As Dictionary(Of Integer, String)
    Private _TIDList As New List(Of Integer)
    Private cmdType As ViewType
    ''' <summary>
    ''' Starts at Integer.MinValue so no reply is treated as a detail reply until a link click
    ''' assigns a real command type.
    ''' </summary>
    Private cmdDetailType As Integer = Integer.MinValue
    ''' <summary>
    ''' Counts requests already sent, not replies processed; Execute uses it minus one as the index
    ''' into _TIDList of the terminal currently awaited.
    ''' </summary>
    Private CompletedTerminalCount As Integer = 0
    Private _myTable As DataTable
    Private TIDNameList As New Dictionary(Of Integer, String)
    Private DetailControl As Control
    ''' <summary>
    ''' Running row number across all terminals, so numbering continues rather than restarting per
    ''' terminal.
    ''' </summary>
    Private TotalItemCount As Integer = 0

    Public Sub New(ByVal TerminalList As Dictionary(Of Integer, String), ByVal Types As ViewType, Optional ByVal KeyName As String = "KeyName")
        InitializeComponent()
        _TerminalList = TerminalList
        cmdType = Types
        Dim KeyValue As KeyValuePair(Of Integer, String)
        ' Request order follows the dictionary's enumeration order, which also decides the order
        ' of grid rows and status groups.
        For Each KeyValue In _TerminalList
            _TIDList.Add(KeyValue.Key)
        Next

        Me.KeyName.HeaderText = KeyName
        Me.KeyNameLink.HeaderText = KeyName
        Me.lbl_Find.Text = KeyName
        ' Group, TimeZone and Person show keys as clickable links; TimeSet and Holiday show them
        ' as plain text.
        Select Case cmdType
            Case ViewType.Group, ViewType.TimeZone, ViewType.Person
                Me.KeyName.Visible = False
            Case ViewType.TimeSet, ViewType.Holiday
                Me.KeyNameLink.Visible = False
        End Select

        Dim i As Integer
        Dim row As DataRow
        For i = 0 To Terminal.TerminalTable.Rows.Count - 1
            row = Terminal.TerminalTable.Rows(i)
            ' Dictionary.Add throws if Terminal.TerminalTable holds the same TerminalID twice.
            TIDNameList.Add(CInt(row("TerminalID")), CStr(row("Name")))
        Next

        Formator.FormatDatagridview(Me.DataGridView1)
        Formator.FormatForm(Me)
        Me.SetLang()
    End Sub

    Private Sub frm_ViewTerminal_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaching both handlers stops events from reaching a form that has already closed.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleReceivedEntityData
        RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf Me.HandleReceivedEntityData
    End Sub

    Private Sub frm_ViewTerminal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lbl_TerminalChildren.Text = String.Empty
        Me.lbl_ErrorMessage.Text = String.Empty
        Me.lbl_Total.Text = String.Empty
        Me.Text = Me.GetFormText
        Me.spl_main.Panel2Collapsed = True
        Me.spl_main.Dock = DockStyle.Fill

        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleReceivedEntityData
        ' Both list and single-entity arrivals go to the same handler, which separates them by
        ' CommandType.
        AddHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf Me.HandleReceivedEntityData
        Me._myTable = New DataTable()
        Me._myTable.Columns.Add(New DataColumn("No", GetType(String)))
        Me._myTable.Columns.Add(New DataColumn("KeyName", GetType(String)))
        Me._myTable.Columns.Add(New DataColumn("OwnerTerminal", GetType(String)))
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.DataSource = Me._myTable
        Application.DoEvents()
        ' Only the first request is sent here; each later one is triggered from
        ' HandleReceivedEntityData.
        Me.Execute()

        Select Case cmdType
            Case ViewType.Person
                DetailControl = New UserDetailControl()
                DetailControl.Dock = DockStyle.Top
                Me.spl_main.Panel2.Controls.Add(DetailControl)
            Case Else
        End Select
    End Sub

    Public Sub Execute()
        ' With three terminals, calls send indexes 0, 1 and 2, raising the count to 3; the fourth
        ' call finds 3 >= 3 and posts SetStatus instead. An empty terminal list goes straight to
        ' SetStatus.
        If CompletedTerminalCount >= _TIDList.Count Then
            BeginInvoke(New EventHandler(AddressOf SetStatus))
            Exit Sub
        End If
        Me.CompletedTerminalCount += 1

        Dim cmdExecute As TaldaLia.Service.ExecuteArgz
        Dim cmdRequest As New TaldaLia.Request.CommonRequest(_TIDList(Me.CompletedTerminalCount - 1), cmdType)
        cmdExecute = New TaldaLia.Service.ExecuteArgz(Me._TerminalList(_TIDList(Me.CompletedTerminalCount - 1)), cmdRequest)
        Host.SendingQueue.Send(cmdExecute)
    End Sub

    Public Sub HandleReceivedEntityData(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        ' Replies whose type matches neither the list nor the detail command fall into the empty
        ' first branch and are ignored.
        If Ea.CommandType <> Me.cmdType AndAlso Ea.CommandType <> Me.cmdDetailType Then
        ElseIf Ea.CommandType = Me.cmdDetailType Then
            BeginInvoke(New ShowRecEntity(AddressOf ShowReceivedEntity), New Object() {Ea})
        Else
            ' The TID is read before Execute increments the counter, so it still names the
            ' terminal that just replied; reversing these two lines would tag rows with the next
            ' terminal.
            BeginInvoke(New AddToTable(AddressOf AddList), New Object() {Ea, Me._TIDList(Me.CompletedTerminalCount - 1)})
            Me.Execute()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke. A failed reply only sets the error label and
    ''' leaves the detail panel unchanged.
    ''' </summary>
    Public Sub ShowReceivedEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        If Not Ea.IsCompleted Then
            Me.lbl_ErrorMessage.Text = Ea.ErrorMessage
            Exit Sub
        End If

        Select Case cmdDetailType
            Case TaldaLia.Define.CommandType.GetUserData
                Dim Ue As TaldaLia.Entity.GetUserDataEntity = CType(Ea.CallbackEntity, TaldaLia.Entity.GetUserDataEntity)
                If Not IsNothing(Ue) Then
                    ' DetailControl exists only for ViewType.Person, which is also the only case
                    ' in which a link click sets cmdDetailType.
                    Dim tmp As UserDetailControl = CType(DetailControl, UserDetailControl)
                    tmp.SetValue(Ue)
                    ' A successful detail read clears any error left by an earlier failed reply.
                    If Not String.IsNullOrEmpty(Me.lbl_ErrorMessage.Text) Then
                        Me.lbl_ErrorMessage.Text = String.Empty
                    End If
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' A failed reply still lets the sequence continue, because HandleReceivedEntityData has
    ''' already called Execute; only the error label records the failure.
    ''' </summary>
    Public Sub AddList(ByVal Ea As TaldaLia.Service.ExecuteArgz, ByVal TID As Integer)
        If Not Ea.IsCompleted Then
            Me.lbl_ErrorMessage.Text = Ea.ErrorMessage
            Exit Sub
        End If
        If IsNothing(Ea.CallbackEntity) AndAlso IsNothing(Ea.EntityList) Then
            Me.lbl_ErrorMessage.Text = "Null!"
            Exit Sub
        End If

        Select Case Ea.CommandType
            ' User ID replies carry their items in CallbackEntity, while holiday replies use
            ' EntityList.
            Case TaldaLia.Define.CommandType.RetrievingUserIDList
                Dim Ue As TaldaLia.Entity.RetrievingUserIDListEntity = CType(Ea.CallbackEntity, TaldaLia.Entity.RetrievingUserIDListEntity)
                Dim iL As List(Of UInt32) = Ue.Items
                Dim i As Integer
                For i = 0 To iL.Count - 1
                    TotalItemCount += 1
                    Dim newRow As DataRow = Me._myTable.NewRow()
                    newRow("No") = TotalItemCount
                    newRow("KeyName") = iL(i)
                    newRow("OwnerTerminal") = GetTerminalName(TID)
                    Me._myTable.Rows.Add(newRow)
                Next
            Case TaldaLia.Define.CommandType.GetAllHoliday
                If Not IsNothing(Ea.EntityList) Then
                    Dim Ie As TaldaLia.Entity.HolidayEntity
                    Dim holidayText As String
                    For Each Ie In Ea.EntityList
                        ' For example, Index 3, Month 1 and Day 5 produce "[3]:01/05".
                        holidayText = "[" & Ie.Index.ToString & "]:"
                        holidayText &= Ie.Month.ToString.PadLeft(2, "0"c) & "/" & Ie.Day.ToString.PadLeft(2, "0"c)
                        TotalItemCount += 1
                        Dim cmdRow = Me._myTable.NewRow
                        cmdRow("No") = TotalItemCount
                        cmdRow("KeyName") = holidayText
                        cmdRow("OwnerTerminal") = GetTerminalName(TID)
                        Me._myTable.Rows.Add(cmdRow)
                    Next
                End If
            Case Else
        End Select

    End Sub


    ''' <summary>
    ''' Posted by Execute after the last reply, so the grid already holds every row.
    ''' </summary>
    Public Sub SetStatus(ByVal sender As Object, ByVal e As EventArgs)
        Me.lbl_Total.Text = Lang.GetString("Form_ViewFromTerminal_Label_Total") & ":" & DataGridView1.RowCount
        Application.DoEvents()

        Dim cmdText1 As String = String.Empty
        Dim cmdUserCount As Integer = 0

        Dim cmdStatus As String = String.Empty
        Dim i As Integer
        ' Builds "terminal:count" groups separated by four spaces and counts consecutive rows.
        ' This works because AddList appends each terminal's rows in one block. For example, rows
        ' from [1]A, [1]A and [2]B give "[1]A:2    [2]B:1". An empty table leaves the label empty.
        For i = 0 To _myTable.Rows.Count - 1
            If cmdText1 = _myTable.Rows(i)("OwnerTerminal") Then

            ElseIf Not String.IsNullOrEmpty(cmdText1) Then
                cmdStatus &= cmdUserCount & "    "

                cmdText1 = _myTable.Rows(i)("OwnerTerminal")
                cmdStatus &= cmdText1 & ":"
                cmdUserCount = 0
            Else
                cmdText1 = _myTable.Rows(i)("OwnerTerminal")
                cmdStatus &= cmdText1 & ":"
                cmdUserCount = 0
            End If
            cmdUserCount += 1
            ' The last group's count is written here because no following terminal change triggers
            ' the append.
            If i = _myTable.Rows.Count - 1 Then
                cmdStatus &= cmdUserCount
            End If
        Next

        Me.lbl_TerminalChildren.Text = cmdStatus
        Me.txt_Find.Focus()
    End Sub

    ''' <summary>
    ''' Members are compared directly with the CommandType of replies in HandleReceivedEntityData.
    ''' </summary>
    Public Enum ViewType As Integer
        Person = 6
        TimeSet = 1
        TimeZone = 2
        Holiday = 47
        Group = 4
    End Enum

    Public Function GetFormText() As String
        ' TimeSet, TimeZone and Group keep this default caption.
        Dim cmdText As String = "View Terminal"
        Select Case cmdType
            Case ViewType.Holiday
                cmdText = Lang.GetString("Form_ViewFromTerminal_Item_Holiday")
            Case ViewType.TimeSet, ViewType.TimeZone
            Case ViewType.Group
            Case ViewType.Person
                cmdText = Lang.GetString("Form_ViewFromTerminal_Item_User")
        End Select
        Return cmdText
    End Function

    ''' <summary>
    ''' The "[TID]" prefix is parsed back in DataGridView1_CellContentClick, so changing the format
    ''' breaks detail lookups. An unknown TID yields just "[TID]".
    ''' </summary>
    Public Function GetTerminalName(ByVal TID As Integer) As Object
        If Me.TIDNameList.ContainsKey(TID) Then
            Return "[" & TID & "]" & Me.TIDNameList(TID)
        End If
        Return "[" & TID & "]"
    End Function

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.ColumnIndex = -1 Then
            Exit Sub
        End If

        If e.RowIndex = -1 Then
            Exit Sub
        End If

        If Me.DataGridView1.Columns(e.ColumnIndex).Name <> "KeyNameLink" Then
            Exit Sub
        End If

        Try
            ' A key that is not a valid UInt32 throws and is reported by the Catch block below.
            Dim cmdUserID As UInt32 = CUInt(DataGridView1(e.ColumnIndex, e.RowIndex).Value)
            Dim cmdOwner As String = CStr(DataGridView1.Rows(e.RowIndex).Cells("OwnerTerminal").Value)
            ' Takes the digits between the leading "[" and the first "]"; for "[12]Door", IndexOf
            ' gives 3, and Substring(1, 2) gives "12".
            Dim cmdTID As Integer = CInt(cmdOwner.Substring(1, cmdOwner.IndexOf("]") - 1))

            If spl_main.Panel2Collapsed Then
                spl_main.Panel2Collapsed = False
            End If

            Select Case Me.cmdType
                Case ViewType.Person
                    Dim cmdRequest As New TaldaLia.Request.GetUserDataRequest(cmdTID, cmdUserID)
                    ' Setting this before sending makes HandleReceivedEntityData route the
                    ' matching reply to ShowReceivedEntity.
                    Me.cmdDetailType = cmdRequest.CommandType
                    Dim readExecute As New TaldaLia.Service.ExecuteArgz(Me._TerminalList(cmdTID), cmdRequest)
                    Host.SendingQueue.Send(readExecute)
                Case Else

            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' Filters a copy, so _myTable keeps every row; an empty key matches at index 0 in each row
        ' and restores the full list.
        Dim cmdKey As String = Me.txt_Find.Text.Trim
        Dim cmdTmpView As DataTable = Me._myTable.Copy
        Dim i As Integer
        ' The loop runs backwards so that RemoveAt does not shift the rows still to be checked.
        For i = cmdTmpView.Rows.Count - 1 To 0 Step -1
            Dim cmdRow As DataRow = cmdTmpView.Rows(i)
            If cmdRow("KeyName").ToString.IndexOf(cmdKey) = -1 Then
                cmdTmpView.Rows.RemoveAt(i)
            End If
        Next

        ' Renumbers only the filtered copy so that No runs 1..n in the shown view.
        For i = 0 To cmdTmpView.Rows.Count - 1
            cmdTmpView.Rows(i)("No") = i + 1
        Next
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = cmdTmpView
    End Sub

    Public Sub SetLang()
        ' The KeyName headers are set in the constructor from its KeyName argument instead of
        ' here.
        Me.No.HeaderText = Lang.GetString("Form_ViewFromTerminal_Label_No")
        Me.OwnerTerminal.HeaderText = Lang.GetString("Form_ViewFromTerminal_Label_BelongToTerminal")
    End Sub

End Class
