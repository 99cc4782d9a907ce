' Periodically walks a list of terminals. For each one it repeatedly asks for the oldest logs not
' yet retrieved, saves each batch, and tells the terminal to delete those logs, until the terminal
' answers with an empty batch. Then it moves on to the next terminal. myTimer starts a run in
' DoWork. SendRequest sends one request per step. handleEntityList processes replies arriving on
' the event thread. CheckOutTimer is a watchdog that skips a terminal after intTimeout ms of
' silence. The walk position and counters are shared by the timer threads and the event thread;
' objLock guards the reply and timeout paths. LoadData reads the settings and restarts the
' schedule; it runs at construction and on every settings refresh.
Imports System.Threading
Imports TaldaLia.Service
Imports TaldaLia.Request
Imports TaldaLia
Imports TaldaLia.Entity
Imports TaldaLia.Define
Public Class RetrievingtheOldestNonRetrievedLogsonTheDortavoControl
    ''' <summary>
    ''' Set by LoadData; when False, DoWork and handleEntityList return without acting.
    ''' </summary>
    Dim IsEnabled As Boolean = False
    ''' <summary>
    ''' Milliseconds between runs. The default is 25 minutes, and a configured Interval of "10"
    ''' gives 600000.
    ''' </summary>
    Dim intInterval As Integer = 1000 * 60 * 25
    Dim IsFromSelectedTerminal As Boolean = False
    ''' <summary>
    ''' Kept from the configuration when IsFromSelectedTerminal is True; otherwise DoWork replaces
    ''' it with every known terminal ID at the start of each run.
    ''' </summary>
    Dim TerminalList As New List(Of Integer)
    Dim myTimer As System.Threading.Timer
    ''' <summary>
    ''' Created with -1 for due time and period, so it stays stopped until SendRequest arms it.
    ''' </summary>
    Dim CheckOutTimer As New System.Threading.Timer(AddressOf DoCheckOut, Nothing, -1, -1)
    ''' <summary>
    ''' Milliseconds of silence before a terminal is given up, and also the watchdog's repeat
    ''' period.
    ''' </summary>
    Const intTimeout As Integer = 10000
    ''' <summary>
    ''' Number of logs saved from the current terminal. It is written to the success line and reset
    ''' whenever the walk moves on.
    ''' </summary>
    Dim intLogCount As Integer = 0
    Dim objLock As New Object
    ''' <summary>
    ''' Environment.TickCount when the last request was sent, so DoCheckOut can tell a stale tick
    ''' from a real timeout.
    ''' </summary>
    Dim intSentTick As Integer = 0

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Visible = False
        LoadData()
        AddHandler frm_ControlCenter_AutoDownloadLogSetting.OnRefreshEvent, AddressOf LoadData
    End Sub


    Public Sub DoWork(ByVal obj As Object)
        Try
            RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList
            AddHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList

            ' Stops the schedule so a long walk cannot overlap the next tick; SendRequest restarts
            ' it when the walk ends. If the run exits just below, the timer stays stopped until
            ' LoadData replaces it.
            myTimer.Change(Timeout.Infinite, Timeout.Infinite)
            If IsEnabled = False Then
                Exit Sub
            End If
            MyFunc.WriteLog("Auto Download Logs From Terminal", "Begin")
            If IsFromSelectedTerminal = False Then
                TerminalList = Terminal.GetTerminalIDList()
            End If
            _CurrentCount = 0
            intLogCount = 0
            SendRequest()
        Catch ex As Exception
            MyFunc.WriteLog("Auto Download Logs From Terminal(DoWork)", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Index into TerminalList of the terminal being asked. It advances on an empty batch, a null
    ''' batch, an error, a timeout or an unreachable terminal.
    ''' </summary>
    Dim _CurrentCount As Integer = 0

    Public Sub SendRequest()
        Try
            ' The watchdog is armed and the send time stamped before anything else, so every
            ' request sent below is timed.
            CheckOutTimer.Change(intTimeout, intTimeout)
            intSentTick = Environment.TickCount
            ' End of the walk. For example, with three terminals the run finishes once the third
            ' terminal moves the index to 3. The schedule is then re-armed for a full interval.
            If _CurrentCount >= TerminalList.Count Then
                RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList
                If Not IsNothing(myTimer) Then
                    myTimer.Change(intInterval, intInterval)
                End If
                CheckOutTimer.Change(Timeout.Infinite, Timeout.Infinite)

                MyFunc.WriteLog("Auto Download Logs From Terminal", "End")
                _CurrentCount = 0
                Exit Sub

            End If
            Dim chid As String = String.Empty
            If Terminal.GetChannelID(chid, TerminalList(_CurrentCount)) = False Then
                MyFunc.WriteLog("Auto Download Logs From Terminal", "Not connected! TerminalID:" & TerminalList(_CurrentCount))
                _CurrentCount += 1
                intLogCount = 0
                ' An unreachable terminal is skipped by an immediate recursive call, one level for
                ' each unreachable terminal in a row.
                SendRequest()
            Else

                Dim req As New CommonRequest(TerminalList(_CurrentCount), CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO)
                Dim ea As New ExecuteArgz(chid, req)

                ' Nothing waits here; the reply arrives later through OnEntityListArrivalEvent
                ' into handleEntityList.
                Host.SendingQueue.Send(ea)
            End If
        Catch ex As Exception
            MyFunc.WriteLog("Auto Download Logs From Terminal(SendRequest)", "Error!" & ex.ToString())
        End Try
    End Sub


    Public Sub handleEntityList(ByVal TopEa As ExecuteArgz)
        If TopEa.CommandType <> CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO Then
            Exit Sub
        End If
        If IsEnabled = False Then
            Exit Sub
        End If
        SyncLock objLock
            ' An empty or failed batch from a terminal the watchdog has already passed is no news of
            ' the terminal being asked now, so it leaves the walk (and the watchdog) as it is.
            If TopEa.TerminalID <> TerminalList(_CurrentCount) AndAlso (IsNothing(TopEa.EntityList) OrElse TopEa.EntityList.Count = 0) Then Exit Sub
            ' A reply has been accepted, so the watchdog is stopped while it is processed; the
            ' SendRequest call at the end re-arms it.
            CheckOutTimer.Change(Timeout.Infinite, Timeout.Infinite)

            Try
                If Not IsNothing(TopEa.EntityList) Then
                    Dim DoorEventList As List(Of IEntity)
                    DoorEventList = TopEa.EntityList
                    ' A non-empty batch leaves the index unchanged, so SendRequest asks the same
                    ' terminal for its next oldest batch. For example, a terminal holding 250 logs
                    ' might answer with 100, 100, 50 and then an empty batch, which logs
                    ' Amount:250.
                    If DoorEventList.Count > 0 Then
                        LorrilorEventCenter.UpdateLogInfo(DoorEventList)
                        DBStore.SaveDoorLog(TopEa)
                        intLogCount += DoorEventList.Count
                        Dim logarray As New List(Of Integer)
                        For Each entitytemp As TaldaLia.Entity.DoorLogEntity In DoorEventList

                            logarray.Add(entitytemp.LogIndex)
                        Next
                        ' Runs only after the save succeeds. If SaveDoorLog throws, the catch moves on
                        ' without deleting, so the logs stay on the device for the next run. The
                        ' delete goes to the terminal that sent the batch: a late batch comes from one
                        ' the watchdog has already passed.
                        Dim tempreq As New DeleteSpecifiedNonRetrievedLogsOnTheDORTAVORequest(TopEa.TerminalID, logarray)
                        Dim tempea As New ExecuteArgz(Terminal.GetChannelID(TopEa.TerminalID), tempreq)
                        Host.SendingQueue.Send(tempea)
                        ' Pauses 10 ms after queuing the delete, before SendRequest queues the
                        ' next retrieve for the same terminal.
                        Thread.Sleep(10)
                    Else
                        MyFunc.WriteLog("Auto Download Logs From Terminal", "Success.TerminalID:" & TerminalList(_CurrentCount) & ",Amount:" & intLogCount)
                        intLogCount = 0
                        _CurrentCount += 1
                    End If
                Else
                    ' A batch with no list counts as a failure for this terminal, and the walk
                    ' moves on.
                    MyFunc.WriteLog("Auto Download Logs From Terminal", "Error.TerminalID:" & TerminalList(_CurrentCount))
                    intLogCount = 0
                    _CurrentCount += 1
                End If

            Catch ex As Exception
                MyFunc.WriteLog("Auto Download Logs From Terminal(HandleEntityList)", "Error! TerminalID:" & TerminalList(_CurrentCount) & "," & ex.Message)
                intLogCount = 0
                _CurrentCount += 1
            End Try
            ' Runs inside the lock, so the next step, or the end of the run, happens before a
            ' watchdog tick can take the lock.
            SendRequest()
        End SyncLock
    End Sub

    Public Sub DoCheckOut(ByVal obj As Object)
        SyncLock objLock
            ' A tick queued before the latest request was sent belongs to an earlier wait.
            If Environment.TickCount - intSentTick < intTimeout Then
                Exit Sub
            End If
            ' Re-arms the watchdog before skipping the terminal; SendRequest then re-arms it again
            ' for the next request.
            CheckOutTimer.Change(intTimeout, intTimeout)
            MyFunc.WriteLog("Auto Download Logs From Terminal(Timeout)", "Timeout! TerminalID:" & TerminalList(_CurrentCount))
            intLogCount = 0
            _CurrentCount += 1
            SendRequest()
        End SyncLock

    End Sub
    ''' <summary>
    ''' Stops any run in progress by unsubscribing, stopping the watchdog and disposing the
    ''' schedule, then rereads every setting.
    ''' </summary>
    Public Sub LoadData()
        Try
            RemoveHandler TaldaLia.Service.Events.OnEntityListArrivalEvent, AddressOf handleEntityList

            If CheckOutTimer Is Nothing = False Then
                CheckOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
            End If
            If Not myTimer Is Nothing Then
                myTimer.Dispose()
                myTimer = Nothing
            End If
            ' An index above 0 means a run was part way through its list, so the stop is logged.
            If _CurrentCount > 0 Then
                MyFunc.WriteLog("Auto Download Logs From Terminal", "End.Stopped by User")
                _CurrentCount = 0
            End If
            Dim IsEnable As String = Pub.Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsEnabled")

            If IsEnable = "1" Then
                IsEnabled = True
                Dim Interval As String = Pub.Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/Interval")
                If IsNumeric(Interval) Then
                    intInterval = CInt(Interval) * 1000 * 60
                Else
                    ' A value that is not numeric falls back to the 25-minute default.
                    intInterval = 1000 * 60 * 25
                End If
                Dim IsFromSelected As String = Pub.Func.GetNodeValue("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal")
                If IsFromSelected = "1" Then
                    IsFromSelectedTerminal = True
                    Dim tIDList As List(Of String) = Pub.Func.GetNodeChildrenValues("AutoDownloadOldestNonRetrievedLogs/TerminalList")
                    TerminalList.Clear()
                    If Not IsNothing(tIDList) Then
                        Try
                            ' Stops at the first entry that does not convert to Integer, keeping
                            ' the IDs added before it. An empty list makes each run end at once.
                            For i As Integer = 0 To tIDList.Count - 1
                                TerminalList.Add(CInt(tIDList(i)))
                            Next
                        Catch ex As Exception
                            MyFunc.WriteLog("Auto Download Logs From Terminal(LoadData)", ex.Message)
                        End Try
                    End If

                Else
                    IsFromSelectedTerminal = False
                End If
                ' The first run starts after one full interval, not immediately.
                myTimer = New System.Threading.Timer(AddressOf DoWork, Nothing, intInterval, intInterval)
            Else
                IsEnabled = False
                If Not myTimer Is Nothing Then
                    myTimer.Dispose()
                    myTimer = Nothing
                End If
            End If
        Catch ex As Exception
            MyFunc.WriteLog("Auto Download Logs From Terminal(LoadData)", ex.Message)
        End Try

    End Sub


End Class
