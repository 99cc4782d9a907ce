''' <summary>
''' Runs a list of terminal commands one at a time for a single terminal and shows the progress, a
''' busy image or a result note in a row docked to the top. The constructor subscribes to the
''' service events and the stop event. Adding the control to a parent sends the first command. Each
''' matching reply, handled by HandleCommand or HandleEntityList, leads to DoSend, which sends the
''' next command or finishes the run. A thread timer, reset on each send, ends the run if no reply
''' arrives in time. DoFinished and CheckTimeOut release through DoRelease, which disposes the timer
''' and unhooks every handler, and then raise OnExecuteFinishedEvent on the UI thread.
''' </summary>
Public Class AsyncExecuteControl
    ''' <summary>
    ''' This event is Shared, so every listener hears the finish of every instance and tells them
    ''' apart by the terminal ID.
    ''' </summary>
    Public Shared Event OnExecuteFinishedEvent(ByVal TerminalID As Integer)
    Private Sub New()
        MyBase.New()
        InitializeComponent()

        ' The label and the progress bar both fill the row, and only their Visible flags decide
        ' which one shows.
        lbl_Note.Dock = DockStyle.Fill
        lbl_Note.Visible = False
        pro_Status.Dock = DockStyle.Fill
        pro_Status.Minimum = 0
        Me.Dock = DockStyle.Top
    End Sub
    ''' <summary>
    ''' The command list is held by reference, not copied, and a RetrievingUserIDList reply clears
    ''' and refills it. An empty list leaves _CmdType at its default, and the first DoSend then
    ''' finishes at once.
    ''' </summary>
    Public Sub New(ByVal CommandList As List(Of TaldaLia.Service.ExecuteArgz), ByVal TerminalID As Integer)


        Me.New()
        _CmdList = CommandList
        If _CmdList.Count > 0 Then
            _CmdType = _CmdList(0).CommandType
        End If
        _TerminalID = TerminalID
        pro_Status.Maximum = _CmdList.Count
        lbl_Terminal.Text = "[" & TerminalID.ToString & "]:" & Terminal.GetTerminalName(TerminalID)

        DoRelease()
        ' A stop request only unhooks and disposes. It raises no finish event and shows no note.
        AddHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf DoRelease
        AddHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf HandleEntityList
        AddHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf HandleCommand
        AddHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleCommand
        ' Status bar values are passed on only when their source object is this control's entity
        ' list (see SetSaveProgress).
        AddHandler Pub.LorrilorStatusBar.OnValueChangedEvent, AddressOf SetSaveProgress

    End Sub
    ''' <summary>
    ''' The index is advanced before it is used. For example, with 3 commands the first call sets
    ''' the index to 0, shows progress 1 and sends command 0. After the third reply the index
    ''' becomes 3, progress 4 is clamped to the maximum of 3, and since 3 is greater than 2 the run
    ''' finishes.
    ''' </summary>
    Public Sub DoSend(Optional ByVal result As String = "")

        _CurrentIndex += 1
        If Para.DownloadCommandList.Contains(_CmdType) Then
            SetImageVisible(Nothing, Nothing)
        Else
            InvokeProgressValue(_CurrentIndex + 1, Nothing)
        End If
        If _CurrentIndex <= _CmdList.Count - 1 Then
            ' The first send creates a timer whose due time and period are both the timeout. Later
            ' sends call Change, so the timeout counts from the latest send.
            Host.SendingQueue.Send(_CmdList(_CurrentIndex))
            If IsNothing(CheckTimer) Then
                CheckTimer = New Threading.Timer(AddressOf CheckTimeOut, Nothing, _intTimeout, _intTimeout)
            Else
                CheckTimer.Change(_intTimeout, _intTimeout)
            End If
        Else
            ' A GetUserData run saves all collected persons together under PersonGroupID. It
            ' replaces the result passed in with the number of commands.
            Select Case _CmdType
                Case TaldaLia.Define.CommandType.GetUserData
                    DBStore.SavePerson(_EntityList, PersonGroupID)
                    result = "Amount:" & _CmdList.Count.ToString
            End Select
            ' An empty result shows only the success text. Otherwise the text is followed by a
            ' period and the result.
            If String.IsNullOrEmpty(result) Then
                DoFinished(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success"))
            Else
                DoFinished(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success") & "." & result)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles both data arrival and send error events. Replies for another terminal or another
    ''' command type are ignored. A reply that is not completed ends the run with its error message.
    ''' </summary>
    Public Sub HandleCommand(ByVal exec As TaldaLia.Service.ExecuteArgz)
        Try
            If exec.TerminalID <> _TerminalID Then Return
            If exec.CommandType <> _CmdList(_CurrentIndex).CommandType Then Return
            If Not Me.IsHandleCreated Then Return '如果控件尚未加载则丢弃包
            If Not exec.IsCompleted Then
                DoFinished("Error:" & exec.ErrorMessage)
                Return
            End If
            Select Case exec.CommandType
                ' An ID list turns the run into one GetUserData request per ID. The index is reset
                ' to -1 so that the following DoSend sends item 0. For example, 5 IDs give 5
                ' requests and a progress maximum of 5.
                Case TaldaLia.Define.CommandType.RetrievingUserIDList

                    _CmdList.Clear()
                    _CurrentIndex = -1
                    _CmdType = TaldaLia.Define.CommandType.GetUserData
                    Dim ChannelID As String = Terminal.GetChannelID(_TerminalID)
                    ' The list is already cleared by this point. The exception is caught below and
                    ' ends the run as "Error:Not Connected!".
                    If String.IsNullOrEmpty(ChannelID) Then Throw New Exception("Not Connected!")
                    Dim IDList As TaldaLia.Entity.RetrievingUserIDListEntity = exec.CallbackEntity
                    For Each ID As UInteger In IDList.Items
                        Dim GetPerson As New TaldaLia.Request.GetUserDataRequest(_TerminalID, ID)
                        Dim ea As New TaldaLia.Service.ExecuteArgz(ChannelID, GetPerson)
                        _CmdList.Add(ea)
                    Next
                    SetProgressMaxValue(_CmdList.Count.ToString, Nothing)
                    ' Cleared so that the GetUserData replies that follow collect only this run's
                    ' persons.
                    _EntityList.Clear()
                Case TaldaLia.Define.CommandType.GetUserData
                    _EntityList.Add(exec.CallbackEntity)
            End Select


            ' The reply text becomes the shown result only when this was the last command.
            ' Otherwise DoSend ignores it.
            DoSend(exec.CallbackEntity.ToMyString)
        Catch ex As Exception
            DoFinished("Error:" & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Matches on the run's command type rather than the current command. It swaps in the arriving
    ''' list, so the status bar values sent while saving it pass the identity check in
    ''' SetSaveProgress.
    ''' </summary>
    Public Sub HandleEntityList(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Try
            If Ea.TerminalID <> _TerminalID Then Return
            If Ea.CommandType <> _CmdType Then Return
            If Not Me.IsHandleCreated Then Return '如果控件尚未加载则丢弃包
            If IsNothing(Ea.EntityList) Then Return
            _EntityList = Ea.EntityList
            Dim cmd As ExecuteOneCommand
            Dim ChannelID As String
            Dim CommMsg As TaldaLia.Request.CommonRequest
            Dim exec As TaldaLia.Service.ExecuteArgz
            Select Case Ea.CommandType
                ' For log downloads, the progress maximum becomes the number of entries. The
                ' entries are forwarded to the event center, saved and logged.
                Case TaldaLia.Define.CommandType.GetDoorLogCount, TaldaLia.Define.CommandType.GetDoorLog, TaldaLia.Define.CommandType.GetDoorAlarmCount2, TaldaLia.Define.CommandType.GetDoorAlarmLog, TaldaLia.Define.CommandType.RetrievingAllEntryExitLog, TaldaLia.Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO
                    SetProgressMaxValue(_EntityList.Count.ToString, Nothing)
                    LorrilorEventCenter.UpdateLogInfo(_EntityList)
                    DBStore.SaveDoorLog(Ea)
                    MyFunc.WriteLog("Download Logs From Terminal", "Success.TerminalID:" & _TerminalID.ToString & ",Amount:" & _EntityList.Count)
                    Select Case _CmdType
                        ' After alarm logs with at least one entry arrive, a separate
                        ' CancelDoorAlarm command is sent once. It is skipped when the terminal
                        ' has no channel.
                        Case TaldaLia.Define.CommandType.GetDoorAlarmLog
                            If _EntityList.Count > 0 Then

                                ChannelID = Terminal.GetChannelID(_TerminalID)
                                If String.IsNullOrEmpty(ChannelID) Then Exit Select


                                CommMsg = New TaldaLia.Request.CommonRequest(_TerminalID, TaldaLia.Define.CommandType.CancelDoorAlarm)
                                exec = New TaldaLia.Service.ExecuteArgz(ChannelID, CommMsg)
                                cmd = New ExecuteOneCommand(exec)
                                cmd.Send()

                            End If

                        Case Else

                    End Select

                Case TaldaLia.Define.CommandType.GetAllHoliday
                    _EntityList = Ea.EntityList
                    'Save Holiday
                    DBStore.AddHoliday(_EntityList)
            End Select
 
            '显示总数
            DoSend("Amount:" & Ea.EntityList.Count.ToString)

        Catch ex As Exception
            DoFinished("Error:" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The log line names the first command in the list. For an ID list run this is GetUserData,
    ''' because the list was rebuilt. If the list is empty, nothing is logged.
    ''' </summary>
    Public Sub DoFinished(ByVal str As String)
        InvokeNoteString(str, Nothing)
        DoRelease()
        InvokeFinished(Nothing, Nothing)
        If _CmdList.Count > 0 Then
            MyFunc.WriteLog("Execute Command", "Finished.Command:" & _CmdList(0).CommandType.ToString _
            & ",TerminalID:" & _TerminalID.ToString)
        End If


    End Sub
    Public Sub InvokeFinished(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.InvokeRequired Then
            ' BeginInvoke posts the call to the UI thread and returns, so the event is raised
            ' later, not during this call.
            Me.BeginInvoke(New EventHandler(AddressOf InvokeFinished))
        Else
            RaiseEvent OnExecuteFinishedEvent(_TerminalID)
        End If
    End Sub
    Public Sub InvokeNoteString(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.InvokeRequired Then
            ' The note text travels in sender as a string across the thread switch.
            Me.BeginInvoke(New EventHandler(AddressOf InvokeNoteString), sender.ToString, EventArgs.Empty)
        Else
            SetNoteString(sender.ToString)
        End If
    End Sub
    Public Sub SetNoteString(ByVal str As String)
        Try
            lbl_Note.Text = str
            lbl_Note.Visible = True
            pro_Status.Visible = False
            pic_Image.Visible = False
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The value travels in sender as a string and is converted when it is passed to SetProgress,
    ''' which takes an Integer.
    ''' </summary>
    Public Sub InvokeProgressValue(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeProgressValue), sender.ToString, EventArgs.Empty)
        Else
            SetProgress(sender)

        End If

    End Sub
    ''' <summary>
    ''' Compares references with Is, so an equal but separate list does not match.
    ''' </summary>
    Public Sub SetSaveProgress(ByVal Value As Integer, ByVal srcObject As Object)
        If srcObject Is _EntityList Then
            InvokeProgressValue(Value, Nothing)
        End If
    End Sub
    Public Sub SetProgress(ByVal value As Integer)
        Try
            ' Values above the maximum are clamped. For example, a maximum of 3 and a value of 4
            ' set the bar to 3.
            If pro_Status.Maximum >= value Then
                pro_Status.Value = value
            Else
                pro_Status.Value = pro_Status.Maximum
            End If

            If pro_Status.Visible <> True Then
                pro_Status.Visible = True
                lbl_Note.Visible = False
                pic_Image.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shown in place of the bar while download type commands wait for their list.
    ''' </summary>
    Public Sub SetImageVisible(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf SetImageVisible))
        Else
            pic_Image.Visible = True
            pro_Status.Visible = False
            lbl_Note.Visible = False
        End If
    End Sub
    Public Sub SetProgressMaxValue(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf SetProgressMaxValue), sender, EventArgs.Empty)
        Else
            Dim strValue As String = sender.ToString
            ' Text that is not numeric leaves the maximum unchanged.
            If IsNumeric(strValue) Then
                pro_Status.Maximum = strValue
            End If


        End If
    End Sub
    ''' <summary>
    ''' Its callback runs on a thread pool thread, so CheckTimeOut uses the Invoke helpers to reach
    ''' the UI.
    ''' </summary>
    Private CheckTimer As Threading.Timer
    Private _TerminalID As Integer
    Private _CmdList As List(Of TaldaLia.Service.ExecuteArgz)
    Private _CmdType As TaldaLia.Define.CommandType
    ''' <summary>
    ''' Starts at -1 so that the first DoSend moves it to 0.
    ''' </summary>
    Private _CurrentIndex As Integer = -1
    ''' <summary>
    ''' In milliseconds. It is used as both the due time and the period of the timer.
    ''' </summary>
    Private _intTimeout As Integer = 10000
    Private _EntityList As New List(Of TaldaLia.IEntity)
    ''' <summary>
    ''' The group under which GetUserData persons are saved.
    ''' </summary>
    Public PersonGroupID As Integer = 0
    ''' <summary>
    ''' The timer repeats every timeout period until it is disposed or changed, so a timeout releases
    ''' the row as DoFinished does.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        ' Follows the same note, release and finish steps as DoFinished, with a fixed timeout
        ' message.
        InvokeNoteString("Error:Request timeout!", Nothing)
        DoRelease()
        InvokeFinished(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' A second call finds no timer, and removing handlers that are not attached has no effect.
    ''' </summary>
    Public Sub DoRelease()
        If Not IsNothing(CheckTimer) Then
            CheckTimer.Dispose()
            CheckTimer = Nothing
        End If


        RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf HandleEntityList
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf HandleCommand
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf HandleCommand
        RemoveHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf DoRelease
        RemoveHandler Pub.LorrilorStatusBar.OnValueChangedEvent, AddressOf SetSaveProgress
    End Sub

    Private Sub AsyncExecuteControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Not IsNothing(Me.Parent) Then
            ' The handle is made first: HandleCommand and HandleEntityList drop a reply that comes
            ' back before it, and the row would end as timed out with the result unsaved.
            If Not Me.IsHandleCreated Then Me.CreateHandle()
            ' Being added to a parent starts the run. Being removed only releases and raises no
            ' finish event.
            DoSend()
        Else
            DoRelease()
        End If
    End Sub
    ''' <summary>
    ''' Changes made after a send take effect only at the next send, when the timer is changed.
    ''' </summary>
    Public Property TimeoutMinisecond() As Integer
        Get
            Return _intTimeout
        End Get
        Set(ByVal value As Integer)
            _intTimeout = value
        End Set
    End Property
End Class
