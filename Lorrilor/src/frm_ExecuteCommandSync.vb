' Sends a list of command requests one at a time and shows each request's progress in a grid. The
' constructor builds a lookup of terminal names. Load fills a table with one row per request,
' subscribes to the service's reply and send-error events, and calls Execute to send the first
' request. Each reply or matched send error updates a row and calls Execute again, so sending is
' strictly serial. After the last request, Execute finishes through CheckTimeout, which detaches
' the handlers, saves any collected entities and posts the summary through SetMeText.
Imports TaldaLia.Service
Imports TaldaLia
Imports TaldaLia.Define

''' <summary>
''' 用于同步执行命令
''' </summary>
''' <remarks></remarks>
Public Class frm_ExecuteCommandSync
    Private _ExecuteList As List(Of ExecuteArgz)
    Private _NameList As List(Of String)
    Private _myTable As DataTable
    Private TerminalCollection As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Also the index of the next request to send, so the request awaiting a reply sits at row
    ''' CommandCount - 1.
    ''' </summary>
    Private CommandCount As Integer = 0 '已经发送命令数量
    Private CheckTimer As System.Threading.Timer
    ''' <summary>
    ''' The minimum Integer value marks the command type as not yet known; Load replaces it with the
    ''' first request's type, and both handlers drop events of any other type.
    ''' </summary>
    Private cmdType As CommandType = -2147483648
    ''' <summary>
    ''' Entities returned by successful replies, saved once in myDispose.
    ''' </summary>
    Private _EntityList As New List(Of IEntity)
    ''' <summary>
    ''' Set when myDispose runs its one-time save, so closing after OK or after the batch completes
    ''' does not save a second time.
    ''' </summary>
    Private IsEventExecuted As Boolean = False
    Private intError As Integer = 0

    ReadOnly strSuccess As String = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success") & "."

    Public Sub New(ByVal ExecuteArgzList As List(Of ExecuteArgz), Optional ByVal NameList As List(Of String) = Nothing)
        InitializeComponent()
        Para.IsBuse = True
        lbl_Result.Text = ""
        If IsNothing(ExecuteArgzList) Then Throw New ArgumentNullException
        SetLang()
        _ExecuteList = ExecuteArgzList
        _NameList = NameList
        TerminalCollection = New Dictionary(Of Integer, String)
        For Each dr As DataRow In Terminal.TerminalTable.Rows
            ' Dictionary.Add throws if the terminal table holds the same TerminalID twice.
            TerminalCollection.Add(dr.Item("TerminalID"), dr.Item("Name"))
        Next
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(DataGridView1)

        Formator.FormatButton(btn_OK)
    End Sub

    Private Sub frm_ExecuteCommand_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Para.IsBuse = False
        Try
            ' Closing before the batch completes still detaches the handlers and saves the
            ' collected data. Errors are logged so the form can still close.
            If Not IsEventExecuted Then myDispose()
        Catch ex As Exception
            MyFunc.WriteLog("Execute Command", "Command:" & cmdType.ToString & ". Close Error:" & ex.ToString)
        End Try
    End Sub

    Private Sub frm_ExecuteCommand_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Application.DoEvents()
        ' 初始化
        _myTable = New DataTable
        _myTable.Columns.Add(New DataColumn("No", GetType(String)))
        _myTable.Columns.Add(New DataColumn("ExecuteID", GetType(String)))
        _myTable.Columns.Add(New DataColumn("Name", GetType(String)))
        _myTable.Columns.Add(New DataColumn("TerminalName", GetType(String)))
        _myTable.Columns.Add(New DataColumn("ExecuteStatus", GetType(String)))
        Dim i As Integer = 0
        For Each ExecuteArgz As ExecuteArgz In _ExecuteList
            Dim nRow As DataRow
            nRow = _myTable.NewRow
            ' The No column is 1-based, while i stays 0-based for indexing _NameList.
            nRow.Item("No") = i + 1 '记录序号
            nRow.Item("ExecuteID") = ExecuteArgz.ExecuteID
            nRow.Item("ExecuteStatus") = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Waiting")
            ' _NameList is read by position, so it needs at least as many entries as the request
            ' list.
            If Not IsNothing(_NameList) Then nRow.Item("Name") = _NameList(i)

            ' For example, terminal 5 named Gate shows as [5]:Gate, and an unknown terminal 5
            ' shows as [5].
            Dim strTerminalName As String = GetTerminalName(ExecuteArgz.Request.TerminalID)
            If String.IsNullOrEmpty(strTerminalName) Then
                nRow.Item("TerminalName") = "[" & ExecuteArgz.Request.TerminalID & "]"
            Else
                nRow.Item("TerminalName") = "[" & ExecuteArgz.Request.TerminalID & "]:" & strTerminalName
            End If

            _myTable.Rows.Add(nRow)
            ' Only the first request sets the type, so replies to later requests of another type
            ' would be ignored.
            If cmdType = -2147483648 Then cmdType = ExecuteArgz.Request.CommandType
            i = i + 1
        Next

        DataGridView1.AutoGenerateColumns = False
        If Not IsNothing(_NameList) Then NameColumn.Visible = True
        DataGridView1.DataSource = _myTable

        '检查是否自动注册/删除用户进程在运行
        If AutoRegisterUserControl.IsRunning Then
            Select Case cmdType
                Case CommandType.RegisterModifyUserData, CommandType.UserDeletion
                    MyBox.Show(Pub.Lang.GetString("Message_AutoRegUser_IsRunning_Tip"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                    Exit Sub
            End Select
        End If
        ' Removing first keeps the handlers from being attached twice.
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleReceiveEntityData
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf HandleSendError

        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleReceiveEntityData
        AddHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf HandleSendError
        ' 根据_ExecuteList初始化进度条
        Me.BeginInvoke(New EventHandler(AddressOf Me.SetMeText), TextItemType.MaxValue, EventArgs.Empty)

        ' With no requests, the handlers stay attached until OK or closing runs myDispose.
        If _ExecuteList.Count = 0 Then
            Me.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished")
            btn_OK.Text = Me.Text
        Else
            Execute()
        End If
    End Sub

    Private Sub Execute()
        ' Tracing three requests: sends happen at counts 0, 1 and 2, and the reply to the third
        ' calls Execute with count 3, which ends the batch.
        If CommandCount >= _ExecuteList.Count Then
            ' 等待最后一个回复后结束，但无论如何(也可能之前已经回复)，都要执行这段代码
            CheckTimeout(1)
        Else
            ' The row is marked before the increment, so it uses the old count as its index.
            _myTable.Rows(CommandCount).Item("ExecuteStatus") = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_SendCompleted_WaitingResponse")
            CommandCount += 1
            Me.BeginInvoke(New EventHandler(AddressOf Me.SetMeText), TextItemType.CurrentValue, EventArgs.Empty)
            ' Sending after the increment means a reply handler finds this request at CommandCount
            ' - 1.
            Host.SendingQueue.Send(_ExecuteList(CommandCount - 1))

        End If
    End Sub

    Private Function GetTerminalName(ByVal TerminalID As Integer) As String
        ' An empty string tells Load to show the ID alone.
        If TerminalCollection.ContainsKey(TerminalID) Then
            Return TerminalCollection.Item(TerminalID)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' 收到返回
    ''' </summary>
    ''' <param name="Exec"></param>
    ''' <remarks></remarks>
    Private Sub HandleReceiveEntityData(ByVal Exec As ExecuteArgz)
        Try
            If Exec.CommandType <> cmdType Then Exit Sub
            Dim nRow As DataRow
            ' Only one request is outstanding at a time, so a reply is taken to belong to the most
            ' recently sent one.
            nRow = _myTable.Rows(CommandCount - 1) '当前命令在列表中的位置
            ' A reply that is not completed counts as a failure and shows its error message.
            If Exec.IsCompleted Then
                If Not IsNothing(Exec.CallbackEntity) Then
                    _EntityList.Add(Exec.CallbackEntity)
                    ' The status becomes the success text followed by the entity's own text form.
                    nRow.Item("ExecuteStatus") = strSuccess & Exec.CallbackEntity.ToMyString()
                Else
                    nRow.Item("ExecuteStatus") = strSuccess
                End If
            Else
                ' 超时
                nRow.Item("ExecuteStatus") = Exec.ErrorMessage
                intError += 1
            End If
            ' Each handled reply moves on to the next request or ends the batch.
            Execute()
        Catch ex As Exception
            MyBox.Show(ex.Message, "HandleReceivedEntity", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HandleSendError(ByVal Exec As ExecuteArgz)
        Try
            If Exec.CommandType <> cmdType Then Exit Sub
            Dim blnMatch As Boolean = False
            Dim intP As Integer
            Dim nRow As DataRow
            ' 找出它在Grid中的位置
            For intP = 0 To _myTable.Rows.Count - 1
                nRow = _myTable.Rows(intP)
                If nRow.Item("ExecuteID") = Exec.ExecuteID Then
                    nRow.Item("ExecuteStatus") = Exec.ErrorMessage
                    blnMatch = True
                    intError += 1
                    Exit For
                End If
            Next

            ' An error whose ID matches no row is ignored and does not advance the batch.
            If blnMatch Then Execute()
        Catch ex As Exception
            MyBox.Show(ex.Message, "HandleSendError", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    '''     设置Me.Text以及操作btn_OK.Text, ProcessBar.maxvalue, ProcessBar.minvalue ,ProcessBar.Value   
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub SetMeText(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The sender holds a boxed TextItemType value.
            Select Case CInt(sender)
                Case TextItemType.ExecuteComplete
                    Me.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished")
                    btn_OK.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished")
                    pro_Main.Visible = False
                    If intError = 0 Then
                        lbl_Result.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_AllSuccess")
                    Else
                        ' For example, 10 requests with 2 errors show a success count of 8 and a
                        ' failure count of 2.
                        lbl_Result.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success") & ":" & _ExecuteList.Count - intError _
                                            & Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Failure") & ":" & intError
                    End If
                    MyFunc.WriteLog("Execute Command", "Command:" & cmdType.ToString & ". Result:" & lbl_Result.Text)
                Case TextItemType.MaxValue
                    pro_Main.Maximum = _ExecuteList.Count
                    pro_Main.Visible = True
                    pro_Main.Value = 0
                Case TextItemType.MinValue
                    pro_Main.Minimum = 0
                Case TextItemType.CurrentValue
                    pro_Main.Value = CommandCount
                    ' CommandCount is at least 1 here, and the guard keeps the row index inside
                    ' the grid.
                    If CommandCount <= DataGridView1.Rows.Count Then
                        DataGridView1.CurrentCell = DataGridView1.Rows(CommandCount - 1).Cells(0)
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <remarks>release CheckTimer and unbind receivedata event from HandleReceivedEntity function. show result if form_handle created</remarks>
    Private Sub CheckTimeout(ByVal obj As Object)
        ' The argument is not used; Execute passes 1.
        myDispose()
        ' BeginInvoke needs a window handle, so without one the summary is not shown.
        If (Me.IsHandleCreated) Then
            Me.BeginInvoke(New EventHandler(AddressOf Me.SetMeText), TextItemType.ExecuteComplete, EventArgs.Empty)
        End If

    End Sub
    ''' <summary>
    '''     any dispose operation in this function
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub myDispose()
        '释放timer
        If Not IsNothing(CheckTimer) Then
            CheckTimer.Dispose()
            CheckTimer = Nothing
        End If
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleReceiveEntityData
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf HandleSendError
        ' The save happens once, whichever of completion, OK or closing arrives first.
        If Not IsEventExecuted Then
            IsEventExecuted = True
            If Not IsNothing(_EntityList) Then
                ' Only GetAllHoliday results are stored; every other command type keeps nothing.
                Select Case cmdType
                    Case CommandType.GetAllHoliday
                        DBStore.AddHoliday(_EntityList)
                    Case Else
                End Select
            End If
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        ' Pressing OK before completion detaches the handlers, so later replies are no longer
        ' handled.
        If Not IsEventExecuted Then myDispose()
        Me.Close()
    End Sub

    Private Sub frm_ExecuteCommand_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Keeps the button centred in the bottom panel on resize.
        btn_OK.Left = (pnl_Bottom.Width - btn_OK.Width) \ 2
    End Sub
    ''' <summary>
    ''' 设置第三列标题
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NameColumnHeaderText() As String
        Get
            ' Setting this after construction overrides the header text that SetLang assigns.
            Return NameColumn.HeaderText
        End Get
        Set(ByVal value As String)
            NameColumn.HeaderText = value
        End Set
    End Property

    ''' <summary>
    ''' An empty handler stops the grid from showing its default data error dialog.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

    End Sub

    Public Sub SetLang()
        ' Called from the constructor; the button reads Cancel until SetMeText relabels it when
        ' the batch finishes.
        Me.Text = Pub.Lang.GetString("Form_ExecuteCommand_Title")
        No.HeaderText = Pub.Lang.GetString("Form_ExecuteCommand_No")
        NameColumn.HeaderText = Pub.Lang.GetString("Form_ExecuteCommand_NameItem")
        TerminalNameColumn.HeaderText = Pub.Lang.GetString("Form_ExecuteCommand_TargetTerminal")
        ExecuteStatusColumn.HeaderText = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus")
        btn_OK.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub

    ''' <summary>
    ''' Values passed as the sender to SetMeText to choose which UI update it performs.
    ''' </summary>
    Public Enum TextItemType
        ExecuteComplete = 0
        MaxValue = 1
        MinValue = 2
        CurrentValue = 3
    End Enum

End Class
