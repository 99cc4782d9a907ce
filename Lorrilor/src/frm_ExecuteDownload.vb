' Downloads data from a set of terminals one terminal at a time, stores it in the database and
' shows progress in this form. A background thread only sends the first request, and reply events
' drive every later step. Log commands arrive as a whole list through handleEntityList. A user
' download first receives an ID list, then requests each user's details in turn through
' HandleReceiveEntityData, SendUserDetailRequest and handleGetUserData. SaveEntity stores what was
' gathered and calls DownloadList again, which moves CompletedTerminalCount to the next terminal
' or finishes, while all UI changes are marshalled through BeginInvoke to SetMeText, keyed by
' ItemType.
Imports TaldaLia
Imports TaldaLia.Request
Imports TaldaLia.Entity
Imports TaldaLia.Define
Imports TaldaLia.Service
Imports System.Threading
Public Class frm_ExecuteDownload
    ''' <summary>
    ''' Matches the signature of SetMeText so non-UI code can queue updates through BeginInvoke; the
    ''' first argument carries the value and the second selects what to update.
    ''' </summary>
    Private Delegate Sub MeTextHandler(ByVal Sender As Object, ByVal Types As ItemType)
    ''' <summary>
    ''' Shared, so subscribers attach to the class rather than to one form; it is raised through
    ''' SetMeText once DownloadList finds no terminal left.
    ''' </summary>
    Public Shared Event OnDownloadCompletedEvent()
    ''' <summary>
    ''' Maps each terminal ID to the string passed as the first argument of every ExecuteArgz sent
    ''' for that terminal.
    ''' </summary>
    Private _TerminalIDCollection As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Terminal IDs in the dictionary's enumeration order; CompletedTerminalCount indexes into it
    ''' to pick the current terminal.
    ''' </summary>
    Private _TIDList As New List(Of Integer)
    ''' <summary>
    ''' Data for the current terminal: replaced wholesale by a log list, or filled one user at a
    ''' time.
    ''' </summary>
    Private _EntityList As New List(Of IEntity)
    ''' <summary>
    ''' Index of the terminal being processed; -1 means none has started, so the first DownloadList
    ''' call moves it to 0.
    ''' </summary>
    Private CompletedTerminalCount As Integer = -1
    Private myThread As Thread
    ''' <summary>
    ''' Decides which reply event Load subscribes to and how SaveEntity stores the result.
    ''' </summary>
    Private _CommandType As CommandType
    ''' <summary>
    ''' Read only by SaveEntity as the group passed to DBStore.SavePerson, so it must be set before
    ''' saving starts.
    ''' </summary>
    Public PersonGroupID As Integer = 0
    Private _CurrentTerminalUserAmount As Integer '每个终端的用户数
    ''' <summary>
    ''' Incremented after each detail request is sent, so it counts requests sent rather than
    ''' replies received.
    ''' </summary>
    Private _CurrentUserCount As Integer = 0 '第几个用户个数 从零开始
    ''' <summary>
    ''' Replaced on each RetrievingUserIDList reply; SendUserDetailRequest does nothing while it is
    ''' Nothing.
    ''' </summary>
    Private _UserIDList As Entity.RetrievingUserIDListEntity = Nothing '需要下载的UserID列表
    ''' <summary>
    ''' Selects the change SetMeText applies; ErrorMessage and Close have explicit values, the rest
    ''' number upward from zero.
    ''' </summary>
    Public Enum ItemType
        CurrentTerminalNo
        MaxValue
        MinValue
        TerminalInfoVisible
        Text
        Marquee
        Blocks
        CountofProgressVisible
        Value
        ButtonCancelVisible
        Downloading
        Saving
        ExecuteCompleted
        RaiseEvents
        ErrorMessage = 19
        Close = 20
    End Enum
    #Region "Events"

    ''' <summary>
    ''' Clears the busy flag set in the constructor and detaches all three handlers, including any
    ''' Load never attached, so later replies no longer reach this form.
    ''' </summary>
    Private Sub frm_ExecuteDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Para.IsBuse = False
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleReceiveEntityData
        RemoveHandler Pub.LorrilorStatusBar.OnRefreshStatusBarEvent, AddressOf SetSaveProgress
        RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList
    End Sub
#End Region
#Region "Methods"

#Region "表单初始化"
    ''' <summary>
    ''' Builds _TIDList from the dictionary keys so terminals can be addressed by position; the busy
    ''' flag stays set until FormClosing clears it.
    ''' </summary>
    Public Sub New(ByVal TerminalIDCollection As Dictionary(Of Integer, String), ByVal cmdType As CommandType)
        MyBase.New()
        InitializeComponent()
        Para.IsBuse = True
        Me._CommandType = cmdType
        Me._TerminalIDCollection = TerminalIDCollection
        For Each kp As KeyValuePair(Of Integer, String) In _TerminalIDCollection
            _TIDList.Add(kp.Key)
        Next
        SetLang()
    End Sub
    Private Sub frm_ExecuteDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_TerminalAmount.Text = Pub.Lang.GetString("Form_ExecuteDownload_TerminalAmount") & " " & _TerminalIDCollection.Count
        lbl_TerminalCurrent.Text = Pub.Lang.GetString("Form_ExecuteDownload_TermiinalCurrent") & " " & 1
        ' Refuses to run while automatic user registration is running; closing here happens before
        ' any handler is attached.
        If AutoRegisterUserControl.IsRunning Then
            MyBox.Show(Pub.Lang.GetString("Message_AutoRegUser_IsRunning_Tip"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Return
        End If
        ' Status bar Value updates are mirrored into this form's progress bar through
        ' SetSaveProgress.
        AddHandler Pub.LorrilorStatusBar.OnRefreshStatusBarEvent, AddressOf SetSaveProgress
        ' User downloads answer with single entities, an ID list and then one reply per user,
        ' while log downloads answer with one entity list; subscribing before the worker starts
        ' means the first reply cannot be missed.
        If _CommandType <> CommandType.RetrievingUserIDList Then
            AddHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList
        Else
            AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleReceiveEntityData
        End If
        myThread = New Thread(AddressOf DownloadData)
        ' Copies the UI culture so culture-dependent lookups on the worker match the form.
        myThread.CurrentUICulture = Thread.CurrentThread.CurrentUICulture
        myThread.IsBackground = True
        myThread.Start()
    End Sub
#End Region
    ''' <summary>
    ''' The worker ends after sending the first request, so aborting only matters while that is
    ''' still running; later work stops because closing detaches the reply handlers.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Exceptions from aborting or joining are ignored so the form still closes.
        Try
            Me.Cursor = Cursors.WaitCursor
            If Not IsNothing(myThread) Then
                myThread.Abort()
                myThread.Join()
                myThread = Nothing
            End If
        Catch ex As System.Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread: sets the status text and dispatches the first terminal, after
    ''' which the thread ends.
    ''' </summary>
    Public Sub DownloadData()
        Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Downloading})
        Application.DoEvents()
        DownloadList()
    End Sub
    ''' <summary>
    ''' Example with three terminals: calls move CompletedTerminalCount from -1 to 0, 0 to 1 and 1
    ''' to 2, and the fourth call finds 2 &lt; 2 false and finishes. Called again from SaveEntity,
    ''' and from HandleReceiveEntityData when a terminal has no users.
    ''' </summary>
    Public Sub DownloadList()
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If
        Try
            If CompletedTerminalCount < _TerminalIDCollection.Count - 1 Then
                ' Cleared before each terminal so entities gathered for one terminal are not saved
                ' again with the next.
                _EntityList.Clear()
                CompletedTerminalCount += 1
                ' The bar runs as a marquee until the reply tells how many items there are.
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Marquee})
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Downloading})
                Me.BeginInvoke(New MeTextHandler(AddressOf Me.SetMeText), New Object() {"False", ItemType.CountofProgressVisible})
                ' Shows the one-based position and the terminal ID; index 1 with ID 15 gives
                ' 2[15].
                Me.BeginInvoke(New MeTextHandler(AddressOf Me.SetMeText), New Object() {CType(CompletedTerminalCount + 1, String) & "[" & _TIDList(CompletedTerminalCount) & "]", ItemType.CurrentTerminalNo})
                Dim Request As New CommonRequest(_TIDList(CompletedTerminalCount), _CommandType)
                Dim Ea As New ExecuteArgz(_TerminalIDCollection(_TIDList(CompletedTerminalCount)), Request)
                Host.SendingQueue.Send(Ea)
            Else
                ' ExecuteCompleted shows the success message and closes the form.
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.ExecuteCompleted})
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.RaiseEvents})
            End If
        Catch ex As System.Exception
            MyBox.Show(ex.Message, "DownloadList", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#Region "列表数据处理"
    Public Sub handleEntityList(ByVal Ea As ExecuteArgz)
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If
        ' The arrival event is shared by every listener, so replies for other command types are
        ' ignored.
        If Ea.CommandType <> _CommandType Then
            Exit Sub
        End If
        If Not IsNothing(Ea.EntityList) Then
            Select Case _CommandType
                ' Only the four log commands are handled; a list for any other command type is
                ' ignored.
                Case CommandType.RetrievingAllEntryExitLog, CommandType.DOWNLOAD_DOORLOG, CommandType.DOWNLOAD_ATTLOG, CommandType.DOWNLOAD_OPERATION_LOG
                    _EntityList = Ea.EntityList
                    Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Blocks})
                    ' The progress maximum becomes the record count; 250 records gives 0/250.
                    Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {_EntityList.Count, ItemType.MaxValue})
                    SaveEntity(Ea)
            End Select
        Else
            If Me.IsHandleCreated Then
                MyBox.Show(Pub.Lang.GetString("Message_ReceiveError_CheckSystemLogFileForDetail"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
#End Region

#Region "单个数据处理"
    Public Sub HandleReceiveEntityData(ByVal Ea As ExecuteArgz)
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If
        ' GetUserData replies go to handleGetUserData; other replies are checked for completion
        ' and a callback entity.
        Select Case (Ea.CommandType)
            Case CommandType.GetUserData
                handleGetUserData(Ea)
            Case Else
                Try
                    If Ea.IsCompleted Then
                        If Not IsNothing(Ea.CallbackEntity) Then
                            Select Case Ea.CommandType
                                Case CommandType.RetrievingUserIDList
                                    _UserIDList = Ea.CallbackEntity
                                    ' The total for this terminal; handleGetUserData compares the
                                    ' running count against it to know when to save.
                                    _CurrentTerminalUserAmount = _UserIDList.Count
                                    _CurrentUserCount = 0
                                    Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Blocks})
                                    Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {_UserIDList.Count, ItemType.MaxValue})
                                    ' A terminal with no users skips saving and moves straight to
                                    ' the next terminal.
                                    If _UserIDList.Count = 0 Then
                                        DownloadList()
                                        Return
                                    End If
                                    SendUserDetailRequest()
                                Case Else
                            End Select
                        Else
                            Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"Error:CallbackEntity is Null!", ItemType.ErrorMessage})
                        End If
                    Else
                        ' Failures are shown in the status label.
                        Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"Error:" & Ea.ErrorMessage, ItemType.ErrorMessage})
                    End If
                Catch ex As System.Exception
                    MyBox.Show(ex.Message, "HandleReceiveEntityData", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Sends one detail request for the user at _CurrentUserCount and then increments it, so one
    ''' request is outstanding at a time; the next is sent when handleGetUserData gets its reply.
    ''' </summary>
    Public Sub SendUserDetailRequest()
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If
        If IsNothing(_UserIDList) Then
            Exit Sub
        End If
        Try
            Dim Request As New GetUserDataRequest(_TIDList(CompletedTerminalCount), _UserIDList.Items(_CurrentUserCount))
            Dim Ea As New ExecuteArgz(_TerminalIDCollection(_TIDList(CompletedTerminalCount)), Request)
            Host.SendingQueue.Send(Ea)
            _CurrentUserCount += 1
        Catch ex As System.Exception
            MyBox.Show(ex.Message, "SendUserDetailRequest", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Failed or empty replies are skipped but still count toward completion, because the count
    ''' tracks requests sent. Example with 3 users: sends leave the count at 1, 2, 3, and the third
    ''' reply finds 3 &gt;= 3 and calls SaveEntity.
    ''' </summary>
    Public Sub handleGetUserData(ByVal Ea As ExecuteArgz)
        Try
            Dim UserData As TaldaLia.Entity.GetUserDataEntity = Ea.CallbackEntity
            If Ea.IsCompleted AndAlso Not IsNothing(UserData) Then
                _EntityList.Add(UserData)
            End If
            ' Progress shows how many requests have been sent.
            Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {_CurrentUserCount, ItemType.Value})
        Catch ex As System.Exception
            MyBox.Show(ex.Message, "HandleGetUserData", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If _CurrentUserCount >= _CurrentTerminalUserAmount Then
            '搜集完毕，开始存库
            SaveEntity(Ea)
        Else
            '搜集未完毕，发送请求
            SendUserDetailRequest()
        End If
    End Sub
#End Region
#Region "数据存入数据库"
    ''' <summary>
    ''' Stores the gathered data by command type, then calls DownloadList so the next terminal
    ''' starts only after this one is saved.
    ''' </summary>
    Public Sub SaveEntity(ByVal Ea As ExecuteArgz)
        Try
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {"", ItemType.Saving})
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {_EntityList.Count, ItemType.MaxValue})
            End If
            Select Case Me._CommandType
                Case CommandType.RetrievingUserIDList
                    ' Users are saved from the accumulated _EntityList.
                    DBStore.SavePerson(_EntityList, PersonGroupID)
                Case CommandType.RetrievingAllEntryExitLog, CommandType.DOWNLOAD_DOORLOG, CommandType.DOWNLOAD_ATTLOG, CommandType.DOWNLOAD_OPERATION_LOG
                    '更新 ： 将记录发送到数据库
                    DBStore.SaveDoorLog(Ea)
                    '写到文件中
                    MyFunc.WriteLog("Download Logs From Terminal", "Success" & ".TerminalID:" & _TIDList(CompletedTerminalCount) & ",Amount:" & _EntityList.Count)
                    '下载完考勤记录之后 ， 删除设备上的考勤记录
                    If Me._CommandType = CommandType.DOWNLOAD_ATTLOG Then
                        ' Attendance logs are deleted from the terminal only after saving and only
                        ' if at least one was downloaded; this request goes through
                        ' ExecuteOneCommand rather than the sending queue.
                        If Me._EntityList.Count > 0 Then
                            Dim Request As New CommonRequest(Me._TIDList(Me.CompletedTerminalCount), CommandType.DELETE_ATTLOG)
                            Dim Ea2 As New ExecuteArgz(Me._TerminalIDCollection(Me._TIDList(Me.CompletedTerminalCount)), Request)
                            Dim eoc As New ExecuteOneCommand(Ea2)
                            eoc.Send()
                        End If
                    End If
            End Select
            DownloadList()
        Catch ex As System.Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Runs on the UI thread via BeginInvoke; sender is converted as each case needs, to a number
    ''' for the bar or to Boolean for visibility, and any exception is discarded.
    ''' </summary>
    Public Sub SetMeText(ByVal sender As Object, ByVal Types As ItemType)
        Try
            Select Case Types
                Case ItemType.CurrentTerminalNo
                    lbl_TerminalCurrent.Text = Pub.Lang.GetString("Form_ExecuteDownload_TermiinalCurrent") & " " & sender.ToString
                Case ItemType.MaxValue
                    pro_Main.Maximum = sender
                    ' Value restarts at 0 so the bar and the count label agree with the new
                    ' maximum.
                    pro_Main.Value = 0
                    lbl_CountOfProgress.Text = "0/" & pro_Main.Maximum
                    lbl_CountOfProgress.Visible = True
                Case ItemType.MinValue
                    pro_Main.Minimum = sender.ToString
                Case ItemType.TerminalInfoVisible
                    lbl_TerminalCurrent.Visible = CType(sender, Boolean)
                    lbl_TerminalAmount.Visible = lbl_TerminalCurrent.Visible
                Case ItemType.Text
                    Me.Text = sender.ToString
                Case ItemType.Marquee
                    pro_Main.Style = ProgressBarStyle.Marquee
                Case ItemType.Blocks
                    pro_Main.Style = ProgressBarStyle.Blocks
                Case ItemType.CountofProgressVisible
                    lbl_CountOfProgress.Visible = CType(sender, Boolean)
                Case ItemType.Value
                    pro_Main.Value = sender.ToString
                    lbl_CountOfProgress.Text = sender.ToString & "/" & pro_Main.Maximum
                Case ItemType.ButtonCancelVisible
                    btn_Cancel.Visible = CType(sender, Boolean)
                Case ItemType.Downloading
                    lbl_Status.Text = Pub.Lang.GetString("Form_ExecuteDownload_Downloading")
                Case ItemType.Saving
                    lbl_Status.Text = Pub.Lang.GetString("Form_ExecuteDownload_Saving")
                Case ItemType.ExecuteCompleted
                    lbl_Status.Text = Pub.Lang.GetString("Form_ExecuteDownload_Finished")
                    btn_Cancel.Text = lbl_Status.Text
                    ' Fills the count label, since the last Value update may not have reached the
                    ' maximum.
                    lbl_CountOfProgress.Text = pro_Main.Maximum & "/" & pro_Main.Maximum
                    MyBox.Show(Pub.Lang.GetString("Message_Execute_Success"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Closing runs FormClosing, which detaches the handlers and clears the busy
                    ' flag.
                    Me.Close()
                Case ItemType.RaiseEvents
                    RaiseEvent OnDownloadCompletedEvent()
                Case ItemType.ErrorMessage
                    lbl_Status.Text = sender.ToString
                Case ItemType.Close
                    ' Reuses the cancel path so the worker is stopped before the form closes.
                    btn_Cancel_Click(Nothing, Nothing)
            End Select
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Forwards only Value updates; other status bar item types are ignored.
    ''' </summary>
    Public Sub SetSaveProgress(ByVal Value As String, ByVal Types As Pub.LorrilorStatusBar.StatusItemType)
        If Not Me.IsHandleCreated Then
            Exit Sub
        End If
        Select Case Types
            Case Pub.LorrilorStatusBar.StatusItemType.Value
                Me.BeginInvoke(New MeTextHandler(AddressOf SetMeText), New Object() {Value, ItemType.Value})
        End Select
    End Sub
    ''' <summary>
    ''' Called from the constructor; Load later overwrites the two terminal labels with counts
    ''' appended.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_ExecuteDownload_Title")
        lbl_TerminalAmount.Text = Pub.Lang.GetString("Form_ExecuteDownload_TerminalAmount")
        lbl_TerminalCurrent.Text = Pub.Lang.GetString("Form_ExecuteDownload_TermiinalCurrent")
        lbl_Status.Text = Pub.Lang.GetString("Form_ExecuteDownload_Downloading")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub
#End Region
End Class
