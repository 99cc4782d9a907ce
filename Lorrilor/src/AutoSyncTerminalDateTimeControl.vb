' A hidden control that, on a repeating timer, sends the current local time to terminals as a
' set-time-and-date request. LoadData reads the enabled flag, the interval in minutes and an
' optional explicit terminal list from configuration nodes, then stops or re-arms the timer; it
' runs again whenever the settings form raises its refresh event. Each tick, DoWork pauses the
' timer, sends one request per terminal and re-arms it. HandleEntity counts each reply and each
' unreachable terminal in _CurrentCount, which DoWork resets, to log the end of a round.
Option Explicit On
Option Strict On
Public Class AutoSyncTerminalDateTimeControl
    Private IsEnabled As Boolean = False
    ''' <summary>
    ''' Default of 25 minutes in milliseconds, replaced by LoadData when syncing is enabled.
    ''' </summary>
    Private intInterval As Integer = 1500000 '25 minutes
    Private IsFromSelectedTerminal As Boolean = False
    Private TerminalList As New List(Of Integer)
    Private myTimer As Threading.Timer = Nothing
    Private Const intTimeout As Integer = 10000
    ''' <summary>
    ''' Terminals finished in the current round, whether they replied or could not be reached.
    ''' </summary>
    Private _CurrentCount As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Visible = False
        Call LoadData()
        AddHandler frm_ControlCenter_AutoSyncDateTimeSetting.OnRefreshEvent, AddressOf LoadData
    End Sub

    Public Sub LoadData()
        Try
            ' The timer is stopped before the settings are read; if syncing turns out to be
            ' disabled, nothing restarts it.
            If Not IsNothing(myTimer) Then
                myTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
            End If

            Dim strIsEnabled As String = pub.Func.GetNodeValue("AutoSyncTerminalDateTime/IsEnabled")
            If strIsEnabled = "1" Then
                IsEnabled = True

                Dim strInterval As String = pub.Func.GetNodeValue("AutoSyncTerminalDateTime/Interval")
                If IsNumeric(strInterval) Then
                    ' Minutes become milliseconds, e.g. "30" gives 1,800,000; a product beyond the
                    ' Integer range throws, lands in the outer Catch and leaves the timer stopped.
                    intInterval = CInt(strInterval) * 60000
                Else
                    intInterval = 60 * 60000
                End If

                Dim strIsFromSelectedTerminal As String = pub.Func.GetNodeValue("AutoSyncTerminalDateTime/IsFromSelectedTerminal")
                If strIsFromSelectedTerminal = "1" Then
                    IsFromSelectedTerminal = True

                    Dim lstTerminal As List(Of String) = pub.Func.GetNodeChildrenValues("AutoSyncTerminalDateTime/TerminalList")
                    Dim newTerminalList As New List(Of Integer)
                    If Not IsNothing(lstTerminal) Then
                        Try
                            For i As Integer = 0 To lstTerminal.Count - 1
                                ' Duplicate IDs are skipped; a non-integer entry throws and ends
                                ' the loop, so only the entries before it are kept.
                                If Not newTerminalList.Contains(CInt(lstTerminal(i))) Then
                                    newTerminalList.Add(CInt(lstTerminal(i)))
                                End If
                            Next
                        Catch ex As Exception
                            MyFunc.WriteLog("AutoSyncTerminalDateTime.LoadData", ex.Message)
                        End Try
                    End If
                    ' The list is replaced as a whole, not changed in place.
                    Me.TerminalList = newTerminalList
                Else
                    ' Without a selected list, DoWork reloads every terminal ID on each tick.
                    IsFromSelectedTerminal = False
                End If

                If Not IsNothing(myTimer) Then
                    ' Due time equals the period, so the first sync happens one full interval
                    ' after loading.
                    myTimer.Change(Me.intInterval, Me.intInterval)
                Else
                    myTimer = New Threading.Timer(AddressOf DoWork, Nothing, Me.intInterval, Me.intInterval)
                End If
            Else
                IsEnabled = False
            End If
        Catch ex As Exception
            MyFunc.WriteLog("AutoSyncTerminalDateTime.LoadData", ex.Message)
        End Try
    End Sub

    Private Sub DoWork(ByVal obj As Object)
        Try
            If Not IsNothing(myTimer) Then
                ' Pausing the timer keeps the next tick from starting while this round is still
                ' sending requests.
                myTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
            End If

            MyFunc.WriteLog("AutoSyncTerminalDateTime", "Begin")
            _CurrentCount = 0

            If Not IsFromSelectedTerminal Then
                Me.TerminalList = Terminal.GetTerminalIDList
            End If
            For Each intTerminalID As Integer In Me.TerminalList
                Dim strChannelID As String = String.Empty
                If Not Terminal.GetChannelID(strChannelID, intTerminalID) Then
                    MyFunc.WriteLog("AutoSyncTerminalDateTime", "Not cennected!TerminalID:" & intTerminalID.ToString)
                    ' An unreachable terminal is counted as finished, so the End message can still
                    ' be logged.
                    HandleEntity(Nothing)
                    Continue For
                End If
                Dim req As New TaldaLia.Request.SetNewTimeAndDateRequest(intTerminalID, Now)
                Dim argz As New TaldaLia.Service.ExecuteArgz(strChannelID, req)
                Dim rpc As New Lorrilor.ExecuteOneCommand(argz)
                ' The handler is attached before Send so that the reply is not missed.
                AddHandler rpc.OnExecuteArgzArrival, AddressOf HandleEntity
                rpc.Send()
            Next

            ' The timer is re-armed only if LoadData has not disabled syncing in the meantime, and
            ' this happens once the sends are issued, not once replies arrive.
            If IsEnabled Then
                If Not IsNothing(myTimer) Then
                    myTimer.Change(Me.intInterval, Me.intInterval)
                Else
                    myTimer = New Threading.Timer(AddressOf DoWork, Nothing, Me.intInterval, Me.intInterval)
                End If
            End If
        Catch ex As Exception
            MyFunc.WriteLog("AutoSyncTerminalDateTime", ex.Message)
        End Try
    End Sub

    Private Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)

        If IsNothing(Ea) Then
        Else
            With Ea
                If Ea.IsCompleted Then
                    MyFunc.WriteLog("AutoSyncTerminalDateTime", "Success.TerminalID:" & Ea.TerminalID.ToString)
                Else
                    MyFunc.WriteLog("AutoSyncTerminalDateTime", "Failed.TerminalID:" & Ea.TerminalID.ToString & ",ErrorMessage:" & Ea.ErrorMessage)
                End If
            End With
        End If
        _CurrentCount += 1
        ' With 3 terminals, two replies plus one unreachable terminal bring the count to 3 and log
        ' End; an empty list never reaches this line.
        If _CurrentCount >= Me.TerminalList.Count Then
            MyFunc.WriteLog("AutoSyncTerminalDateTime", "End")
        End If
    End Sub
End Class
