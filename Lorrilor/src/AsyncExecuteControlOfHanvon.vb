' Runs a list of device commands for one terminal one after another and shows their progress in a
' row docked at the top of a form. Once the control gets a parent, it creates its handle and
' starts DoSend on a pool thread. DoSend runs the next command and hands it to HandleCommand,
' which either ends the run with an error or calls DoSend again. Log and weekday results first go
' through HandleEntityList to be stored. When the index passes the end, or on an error, DoFinished
' shows a note, removes the event handlers and raises the shared finished event with the terminal
' ID, and widget updates from worker threads are marshalled with BeginInvoke.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Data.SqlClient
Imports TaldaLia
Imports TaldaLia.Define
Imports TaldaLia.Request
Imports TaldaLia.Service
Imports TaldaLia.Entities

Public Class AsyncExecuteControlOfHanvon
    Public Delegate Sub OnExecuteFinishedEventEventHandler(ByVal TerminalID As Integer)
    ''' <summary>
    ''' Shared, so one handler hears every instance and tells rows apart by the terminal ID it
    ''' receives; InvokeFinished raises it on the UI thread.
    ''' </summary>
    Public Shared Event OnExecuteFinishedEvent As OnExecuteFinishedEventEventHandler
    Private _TerminalID As Integer
    Private _CmdList As List(Of ExecuteArgz)
    Private _CmdType As CommandType           '定义当前的命令
    ''' <summary>
    ''' Starts at -1 so the first DoSend moves to index 0.
    ''' </summary>
    Private _CurrentIndex As Integer = -1
    Private CheckTimer As Timer
    ''' <summary>
    ''' Default 10000, reachable only through TimeoutMinisecond.
    ''' </summary>
    Private _intTimeout As Integer = 10000

    Private _EntityList As New List(Of IEntity) '当前保存的实体列表
    ''' <summary>
    ''' When True, a failed command is counted and reported through OnExecuteError and the list goes
    ''' on; when False, the first failure ends the run.
    ''' </summary>
    Private EnableReExecute As Boolean = False
    Private _ErrorAmount As Integer = 0
    Public Delegate Sub OnExecuteErrorEventHandler(Ea As ExecuteArgz)
    Public Event OnExecuteError As OnExecuteErrorEventHandler
    Public PersonGroupID As Integer = 0
    ''' <summary>
    ''' Lays out the child controls: the note label stays hidden until SetNoteString shows it, and
    ''' the bar counts up from 0.
    ''' </summary>
    Private Sub New()
        Me.InitializeComponent()
        Me.lbl_Note.Dock = DockStyle.Fill
        Me.lbl_Note.Visible = False
        Me.pro_Status.Dock = DockStyle.Fill
        Me.pro_Status.Minimum = 0

        Me.Dock = DockStyle.Top
    End Sub
    ''' <summary>
    ''' The command type comes from the first command so HandleEntityList can filter results before
    ''' the first DoSend; with an empty list the first DoSend finishes at once. DoRelease runs
    ''' before the handlers are added, so each is attached once.
    ''' </summary>
    Public Sub New(ByVal CommandList As List(Of ExecuteArgz), TerminalID As Integer, Optional ReExecute As Boolean = False)
        Me.New()
        Me._CmdList = CommandList

        Me.EnableReExecute = ReExecute
        If Me._CmdList.Count > 0 Then
            Me._CmdType = Me._CmdList(0).CommandType
        End If
        Me._TerminalID = TerminalID
        ' One bar step per command; HandleEntityList may later replace this with the number of
        ' records received.
        Me.pro_Status.Maximum = Me._CmdList.Count
        Me.lbl_Terminal.Text = "[" & TerminalID.ToString & "]:" & Terminal.GetTerminalName(TerminalID)
        Me.DoRelease()
        AddHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf Me.DoRelease
        AddHandler Pub.LorrilorStatusBar.OnValueChangedEvent, AddressOf Me.SetSaveProgress
    End Sub
    ''' <summary>
    ''' result is used only on the call that passes the end of the list, so only the last command's
    ''' callback text or amount reaches the final note. Example: with re-execution and 5 commands of
    ''' which 2 failed, the note ends in "Amount:3,2".
    ''' </summary>
    Public Sub DoSend(Optional result As String = "")
        Me._CurrentIndex += 1
        ' Download commands show the image instead of the bar. Otherwise the bar shows index plus
        ' one, counting the command about to start; with 3 commands the final call passes 4, which
        ' SetProgress clamps to 3.
        If Para.DownloadCommandList.Contains(Me._CmdType) Then
            Me.SetImageVisible(Nothing, Nothing)
        Else
            Me.InvokeProgressValue(Me._CurrentIndex + 1, Nothing)
        End If

        If Me._CurrentIndex <= Me._CmdList.Count - 1 Then    '还有下一个命令
            Me._CmdType = Me._CmdList(Me._CurrentIndex).CommandType
            Dim Ea As ExecuteArgz = Me._CmdList(Me._CurrentIndex)
            Dim etype As String = String.Empty
            ' HandleCommand then reads IsCompleted, ErrorMessage and the callback fields of this
            ' same Ea after the call returns.
            ThirdCenter.ExecuteCommand(Ea, Me.PersonGroupID)
            Me.HandleCommand(Ea)
        Else
            If Me.EnableReExecute Then
                Select Case Me._CmdType
                    Case CommandType.GetEntityList
                    Case Else
                End Select

                ' The success note then carries the number of commands that worked and the number
                ' that failed.
                If Me._ErrorAmount > 0 Then
                    result = "Amount:" & (Me._CmdList.Count - Me._ErrorAmount).ToString
                    result &= "," & Me._ErrorAmount.ToString
                Else
                End If
            Else
                ' Without re-execution, a GetEntityList run reports the number of commands,
                ' replacing any result passed in.
                Select Case Me._CmdType
                    Case CommandType.GetEntityList
                        result = "Amount:" & _CmdList.Count.ToString
                End Select
            End If

            If String.IsNullOrEmpty(result) Then
                Me.DoFinished(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success"))
            Else
                Me.DoFinished(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Success") & "." & result)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Decides whether the run goes on: success calls DoSend with the device's callback text, and
    ''' failure either counts it and continues or ends the run with the error text.
    ''' </summary>
    Public Sub HandleCommand(ByVal exec As ExecuteArgz)
        Try
            If Not (exec.IsCompleted) Then
                If EnableReExecute Then
                    Me._ErrorAmount += 1
                    ' When called from DoSend, the current index is the command that just ran.
                    RaiseEvent OnExecuteError(Me._CmdList(Me._CurrentIndex))
                    Me.DoSend()
                Else
                    Dim str As String = String.Empty
                    ' Request may be Nothing; its text, when present, follows the error message
                    ' after a comma.
                    If Not (IsNothing(Me._CmdList(Me._CurrentIndex).Request)) Then
                        str = Me._CmdList(Me._CurrentIndex).Request.ToMyString
                    End If

                    If Not (String.IsNullOrEmpty(str)) Then
                        str = "," & str
                    End If
                    Me.DoFinished(exec.ErrorMessage & str)
                End If
            ElseIf exec.IsCompleted Then
                '返回事件
                If exec.CommandType = CommandType.GetLogList OrElse exec.CommandType = CommandType.RetrievingAllEntryExitLog Then
                    ' HandleEntityList stores the records and calls DoSend itself, so nothing more
                    ' is done here.
                    Me.HandleEntityList(exec)
                    Exit Sub
                End If
                With exec
                    Select Case exec.DeviceType
                        Case TypeOfDevice.AccessControl, TypeOfDevice.Hanvon
                            If Not (IsNothing(.CallbackObject)) Then
                                Me.DoSend(.CallbackObject.ToString)
                            Else
                                Me.DoSend()
                            End If

                        Case TypeOfDevice.Light

                            If Not (IsNothing(.CallbackEntity)) Then
                                Me.DoSend(.CallbackEntity.ToMyString)
                            Else
                                Me.DoSend()
                            End If

                    End Select
                End With

            End If
        Catch ex As Exception
            ' Any exception ends the run, with its message as the note.
            Me.DoFinished(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores downloaded records for this terminal, fetches the next page for paged log reads, then
    ''' moves on with the record count as result.
    ''' </summary>
    Public Sub HandleEntityList(ByVal Ea As ExecuteArgz)
        Try
            ' Results for another terminal or another command type are ignored.
            If Not Ea.TerminalID = Me._TerminalID Then Exit Sub
            '定义当前的命令
            If Not Ea.CommandType = Me._CmdType Then Exit Sub

            If Not Me.IsHandleCreated Then Exit Sub

            If Not Ea.IsCompleted Then
                Me.DoFinished(Ea.ErrorMessage)
                Exit Sub
            End If

            If IsNothing(Ea.EntityList) Then
                Exit Sub
            End If
            ' Kept in the field so SetSaveProgress can recognise status-bar updates for this list
            ' by reference.
            Me._EntityList = Ea.EntityList

            Select Case Ea.CommandType
                Case CommandType.GetLogList, CommandType.GetLogList_Special, CommandType.GetLogListN, CommandType.GetLogListN_Special, CommandType.RetrievingAllEntryExitLog
                    ' The bar maximum becomes the record count, passed as text and parsed by
                    ' SetProgressMaxValue, so save progress reported through SetSaveProgress fills
                    ' it.
                    Me.SetProgressMaxValue(Me._EntityList.Count.ToString, Nothing)
                    LorrilorEventCenter.UpdateLogInfo(Me._EntityList)
                    DBStore.SaveDoorLog(Ea)
                    MyFunc.WriteLog("Download Logs From Terminal", "Success.TerminalID:" & Me._TerminalID.ToString & ",Amount:" & CStr(Me._EntityList.Count))
                    Select Case Me._CmdType
                        Case (CommandType.GetLogListN)
                            ' A non-empty page asks the terminal for the next one; an empty page
                            ' ends the paging.
                            If Me._EntityList.Count > 0 Then    '需要获取下一页的数据
                                Dim channelID As String = Terminal.GetChannelID(Me._TerminalID)
                                ' Without a channel no next-page request is sent, but the run
                                ' still goes on to DoSend.
                                If String.IsNullOrEmpty(channelID) Then Exit Select
                                Dim req As New CommonRequest(Me._TerminalID, CommandType.GetNextPage)
                                Dim exa As New ExecuteArgz(channelID, req)
                                Dim et As New ExecuteOneCommand(exa)

                                et.Send()
                            End If

                        Case Else

                    End Select
                Case CommandType.GetDayOfWeekList
                    Me._EntityList = Ea.EntityList
                    DBStore.AddHoliday(Me._EntityList)
            End Select
            ' The amount only shows in the final note if this was the last command.
            Me.DoSend("Amount:" & Ea.EntityList.Count.ToString)
        Catch ex As Exception
            Me.DoFinished(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Ends the run: shows the text, detaches the handlers so later events no longer reach this
    ''' row, raises the finished event and logs the outcome.
    ''' </summary>
    Public Sub DoFinished(str As String)
        Me.InvokeNoteString(str, Nothing)
        Me.DoRelease()
        Me.InvokeFinished(Nothing, Nothing)
        ' Guarded because the log line reads the first command's type.
        If Me._CmdList.Count > 0 Then
            MyFunc.WriteLog("Execute Command", "Finished.Command:" & Me._CmdList(0).CommandType.ToString & ",TerminalID:" & Me._TerminalID.ToString & "," & str)
        End If
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread when needed, so OnExecuteFinishedEvent handlers can touch
    ''' controls.
    ''' </summary>
    Public Sub InvokeFinished(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeFinished))
        Else
            RaiseEvent OnExecuteFinishedEvent(Me._TerminalID)
        End If
    End Sub

    Public Sub InvokeNoteString(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            ' The text is made before marshalling so the UI thread gets a string as sender.
            Me.BeginInvoke(New EventHandler(AddressOf InvokeNoteString), sender.ToString, EventArgs.Empty)
        Else
            Me.SetNoteString(sender.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the bar and image for the note label; errors while setting the controls are ignored.
    ''' </summary>
    Public Sub SetNoteString(ByVal str As String)
        Try
            Me.lbl_Note.Text = str
            Me.lbl_Note.Visible = True
            Me.pro_Status.Visible = False
            Me.pic_Image.Visible = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SendAsync(obj As Object)
        Me.DoSend()
    End Sub
    ''' <summary>
    ''' The value crosses BeginInvoke as text and is turned back with CInt.
    ''' </summary>
    Public Sub InvokeProgressValue(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeProgressValue), sender.ToString, EventArgs.Empty)
        Else
            Me.SetProgress(CInt(sender))
        End If
    End Sub
    Public Sub SetSaveProgress(Value As Integer, srcObject As Object)
        ' Reference comparison: only status-bar updates for this control's own record list move
        ' its bar.
        If srcObject Is Me._EntityList Then
            Me.InvokeProgressValue(Value, Nothing)
        End If
    End Sub
    Public Sub SetProgress(ByVal value As Integer)
        Try
            ' Values above the maximum are clamped to it.
            If Me.pro_Status.Maximum >= value Then
                Me.pro_Status.Value = value
            Else
                Me.pro_Status.Value = Me.pro_Status.Maximum

            End If
            ' The first progress update brings the bar back in place of the label or image.
            If Not (Me.pro_Status.Visible) Then
                Me.pro_Status.Visible = True
                Me.lbl_Note.Visible = False
                Me.pic_Image.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub SetImageVisible(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf SetImageVisible))
        Else
            Me.pic_Image.Visible = True
            Me.pro_Status.Visible = False
            Me.lbl_Note.Visible = False
        End If
    End Sub
    Public Sub SetProgressMaxValue(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EventHandler(AddressOf SetProgressMaxValue), sender, EventArgs.Empty)
        Else
            Dim str As String = sender.ToString
            ' Non-numeric text leaves the maximum unchanged.
            If IsNumeric(str) Then
                Me.pro_Status.Maximum = CInt(str)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a fixed timeout note and raises the finished event; the argument is not read.
    ''' </summary>
    Public Sub CheckTimeOut(ByVal obj As Object)
        Me.InvokeNoteString("Request timeout!", Nothing)
        Me.InvokeFinished(Nothing, Nothing)
    End Sub
    Private Sub AsyncExecuteControl_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If Not IsNothing(Me.Parent) Then
            ' Joining a parent starts the queue on a pool thread; leaving the parent releases the
            ' handlers. The handle is made first: a result that came back before it would be
            ' dropped by HandleEntityList, and the row would never finish.
            If Not Me.IsHandleCreated Then Me.CreateHandle()
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf SendAsync), Nothing)
        Else
            Me.DoRelease()
        End If
    End Sub

    Public Property TimeoutMinisecond As Integer
        Get

            Return Me._intTimeout
        End Get
        Set(value As Integer)
            Me._intTimeout = value
        End Set
    End Property
    ''' <summary>
    ''' Safe to call more than once: the timer is disposed only if present, and removing a handler
    ''' that is not attached does nothing.
    ''' </summary>
    Public Sub DoRelease()

        If Not IsNothing(Me.CheckTimer) Then
            Me.CheckTimer.Dispose()
            Me.CheckTimer = Nothing
        End If
        RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf Me.HandleEntityList
        RemoveHandler TaldaLia.Service.Events.OnEntityDataArrivalEvent, AddressOf Me.HandleCommand
        RemoveHandler TaldaLia.Service.Events.OnSendErrorEvent, AddressOf Me.HandleCommand

        RemoveHandler frm_AsyncExecuteCommand.OnStopWorkEvent, AddressOf Me.DoRelease
        RemoveHandler Pub.LorrilorStatusBar.OnValueChangedEvent, AddressOf Me.SetSaveProgress

    End Sub
End Class
