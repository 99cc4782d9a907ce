' Runs a periodic job that pushes pending user additions, changes and deletions from a database
' queue to connected access terminals, one request at a time. A timer set up by LoadData calls
' DoWork with the deletion step; DoWork turns the queue rows into a list of per-terminal requests,
' and SendRequest sends them in order. It moves on when HandleEntityData sees the matching reply
' or DoCheckOut sees a 10-second timeout. When the deletion list is done, SendRequest updates the
' database and starts the register-or-modify step through DoWork(Nothing), whose end restarts the
' periodic timer and raises OnExecuteFinished. The request list, its parallel description and
' queue-row ID lists, the result lists and the step marker are shared by all of these methods and
' are reset at the start of each DoWork call.
Imports TaldaLia
Imports System.Threading
Imports System.Linq
Imports System.Data
Imports Pub

Public Class AutoRegisterUserControl

#Region "Declaration"

#Region "Event"
    ''' <summary>
    ''' Shared, so every instance's handler runs when any instance finishes; the constructor wires
    ''' it to UpdateUserTable. It is raised at each point where a run ends, including skipped runs
    ''' and runs with nothing to register.
    ''' </summary>
    Public Shared Event OnExecuteFinished()
#End Region

#Region "Enum"
    ''' <summary>
    ''' Step marker. Waiting makes HandleEntityData and DoCheckOut ignore everything; a full run
    ''' goes UserDeletion, then RegisterOrModifyUser, then back to Waiting.
    ''' </summary>
    Public Enum DoWorkType
        Waiting
        RegisterOrModifyUser
        UserDeletion
    End Enum
    ''' <summary>
    ''' Values 1 to 4 match the configuration strings LoadData accepts, so a setting of "3" converts
    ''' directly to Group03 and selects which of the person's four group fields SetGroup overwrites.
    ''' </summary>
    Public Enum GroupType
        Group01 = 1
        Group02 = 2
        Group03 = 3
        Group04 = 4
    End Enum

    ''' <summary>
    ''' Chooses which cached lookup table and name column GetGroup scans.
    ''' </summary>
    Public Enum TableType
        Department
        Title
    End Enum
#End Region

#Region "AutoRegisterUser"
    ''' <summary>
    ''' Shared across instances; true from DoWork's start until a run ends, and a timer- or
    ''' event-driven DoWork call that finds it set waits one second before reattaching its reply
    ''' handler.
    ''' </summary>
    Public Shared IsRunning As Boolean = False
    Private IsEnabled As Boolean = False
    ''' <summary>
    ''' Milliseconds between timer-driven runs; the default 1800000 is 30 minutes.
    ''' </summary>
    Private intInterval As Integer = 1800000
    ''' <summary>
    ''' When false, the deletion step replaces TerminalList with every terminal ID Terminal reports,
    ''' and the register step later reuses whichever list is current.
    ''' </summary>
    Private IsFromSelectedTerminal As Boolean = False
    Private TerminalList As New List(Of Integer)
    ''' <summary>
    ''' Which group field receives the looked-up department or title group; the defaults 2 and 3 are
    ''' also used when the setting is missing or out of range.
    ''' </summary>
    Private DepartmentGroup As GroupType = GroupType.Group02
    Private TitleGroup As GroupType = GroupType.Group03
    Private DepartmentTable, TitleTable As DataTable
    Private myTimer As Timer
    ''' <summary>
    ''' Watchdog for the request in flight: created stopped, rearmed for 10 seconds on each send,
    ''' and calling DoCheckOut if no reply arrives in time.
    ''' </summary>
    Private CheckOutTimer As New Timer(AddressOf DoCheckOut, Nothing, Timeout.Infinite, Timeout.Infinite)
    Private Const intTimeout As Integer = 10000
    ''' <summary>
    ''' Serializes HandleEntityData and DoCheckOut so a reply and a timeout cannot both advance
    ''' _CurrentCount for the same request.
    ''' </summary>
    Private ReadOnly SyncRoot As New Object
    ''' <summary>
    ''' EaList, DesList and EmployeeIDList are parallel: index i holds a request, its log text and
    ''' the queue-row ID it came from, and _CurrentCount indexes all three.
    ''' </summary>
    Private EaList As New List(Of Service.ExecuteArgz)
    Private DesList As New List(Of String)
    Private EmployeeIDList As New List(Of Long)
    ''' <summary>
    ''' Holds queue-row IDs. A row sent to several terminals can land in both OKList and ErrorList,
    ''' and SendRequest then removes it from OKList so the row is kept for the next run.
    ''' </summary>
    Private OKList As New List(Of Long)
    Private ErrorList As New List(Of Long)
    ''' <summary>
    ''' Maps deletion queue-row ID to EmployeeID so successful rows can be turned into person
    ''' deletions.
    ''' </summary>
    Private PersonEMPIDDictionary As New Dictionary(Of Long, String)
    ''' <summary>
    ''' Queue-row IDs whose action only removes the user from terminals; their person records are
    ''' kept.
    ''' </summary>
    Private OnlyTerminalDeletionList As New List(Of Long)
    Private CurrentStep As DoWorkType = DoWorkType.Waiting
    Private _CurrentCount As Integer = 0
    ''' <summary>
    ''' Set when any targeted terminal is disconnected or a target ID is not numeric; while set, no
    ''' queue rows are deleted at the end of a step.
    ''' </summary>
    Private IsSomeTerminalOffLine As Boolean = False

#End Region

#End Region

#Region "Function"

#Region "Form Event"
    '資料變更事件
    Public Sub New()
        InitializeComponent()
        ' Hidden because the control only hosts background work. LoadData runs here, so the timer
        ' starts during construction when the setting is enabled.
        Me.Visible = False
        LoadData()
        ' Reloads settings and restarts the timer whenever the settings form signals a refresh;
        ' LoadData disposes the old timer first.
        AddHandler frm_AutoRegisterUser_Setting.OnRefreshEvent, AddressOf LoadData
        ' The execute-at-once request calls DoWork directly with its own argument, outside the
        ' timer schedule.
        AddHandler frm_AutoRegisterUser.OnExecuteAtOnce, AddressOf DoWork
        AddHandler OnExecuteFinished, AddressOf UpdateUserTable
    End Sub
#End Region

#Region "General"
    ''' <summary>
    ''' Handler for OnExecuteFinished; refreshes the user table through DBStore after each run.
    ''' </summary>
    Sub UpdateUserTable()
        DBStore.UpdateUserTable()
    End Sub
#End Region

#Region "Auto Register User"

    ''' <summary>
    ''' Rebuilds all settings from the configuration nodes and recreates the periodic timer.
    ''' myDispose runs first, detaching the reply handler and stopping the old timer, so a run in
    ''' progress stops receiving replies. When the enabled flag is not "1", no new timer is made and
    ''' the job stays off.
    ''' </summary>
    Sub LoadData()
        Try
            myDispose()
            Dim strInterval As String = Func.GetNodeValue("AutoRegisterUser/Interval")
            If IsNumeric(strInterval) Then
                ' The setting is in minutes: "15" gives 15 * 60000 = 900000 ms. A non-numeric
                ' value falls back to 30 minutes.
                intInterval = CInt(strInterval) * 60000
            Else
                intInterval = 1800000
            End If

            strInterval = Func.GetNodeValue("AutoRegisterUser/DepartmentGroup")
            Select Case strInterval
                ' Only the strings 1 to 4 are accepted; anything else, including an empty value,
                ' keeps the default.
                Case "1", "2", "3", "4"
                    DepartmentGroup = CInt(strInterval)
                Case Else
                    DepartmentGroup = GroupType.Group02
            End Select

            strInterval = Func.GetNodeValue("AutoRegisterUser/TitleGroup")
            Select Case strInterval
                Case "1", "2", "3", "4"
                    TitleGroup = CInt(strInterval)
                Case Else
                    TitleGroup = GroupType.Group03
            End Select

            ' Lookup tables for GetGroup, loaded once per LoadData, so department or title changes
            ' show up only after the next reload.
            DepartmentTable = DBStore.LoadDepartment("")
            TitleTable = DBStore.LoadTitle("")

            Dim strValue As String = Func.GetNodeValue("AutoRegisterUser/IsEnabled")
            If strValue = "1" Then
                IsEnabled = True
                Dim strIsFromSelectedTerminal As String
                strIsFromSelectedTerminal = Func.GetNodeValue("AutoRegisterUser/IsFromSelectedTerminal")
                If strIsFromSelectedTerminal = "1" Then
                    IsFromSelectedTerminal = True
                    ' Terminal IDs come from child nodes. An entry that cannot convert to Integer
                    ' raises an exception, which is logged and stops adding the remaining entries.
                    Dim myList As List(Of String) = Func.GetNodeChildrenValues("AutoRegisterUser/TerminalList")
                    TerminalList = New List(Of Integer)
                    If Not IsNothing(myList) Then
                        Try
                            For index As Integer = 0 To myList.Count - 1
                                TerminalList.Add(myList(index))
                            Next
                        Catch ex As Exception
                            WriteLog("Background.AutoRegisterUser.LoadData", ex.Message)
                        End Try
                    End If
                Else
                    IsFromSelectedTerminal = False
                End If

                If Not IsNothing(myTimer) Then
                    myTimer.Dispose()
                    myTimer = Nothing
                End If

                CurrentStep = DoWorkType.Waiting
                ' The first tick comes after one full interval, then every interval. The timer
                ' passes UserDeletion as its state, so each periodic run starts with deletions.
                myTimer = New Timer(AddressOf DoWork, DoWorkType.UserDeletion, intInterval, intInterval)
            Else
                IsEnabled = False
            End If
        Catch ex As Exception
            WriteLog("Auto Register User(LoadData)", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reply handler attached to OnEntityDataArrivalEvent during a run. It records the outcome of
    ''' the request at _CurrentCount and then calls SendRequest for the next one. Replies whose
    ''' command type does not match the current step are ignored and do not advance. An exception
    ''' while recording still advances, so one bad reply cannot stall the run.
    ''' </summary>
    Public Sub HandleEntityData(ByVal Ea As Service.ExecuteArgz)
        SyncLock SyncRoot
            ' Waiting means no run is active, so replies that arrive after a step has ended are
            ' dropped.
            If CurrentStep = DoWorkType.Waiting Then Exit Sub
            Select Case Ea.CommandType
                Case Define.CommandType.RegisterModifyUserData, Define.CommandType.UserDeletion
                    Try
                        Select Case CurrentStep
                            Case DoWorkType.RegisterOrModifyUser
                                If Ea.CommandType <> Define.CommandType.RegisterModifyUserData Then Exit Sub
                                If Ea.IsCompleted Then
                                    ' Stores the queue-row ID taken from EmployeeIDList, not an
                                    ' employee number.
                                    OKList.Add(EmployeeIDList(_CurrentCount))
                                    WriteLog("Auto Register User", "Success." & "Step:RegisterOrModifyUser. " & DesList(_CurrentCount))
                                Else
                                    WriteLog("Auto Register User", "Fail. Step:RegisterOrModifyUser." & DesList(_CurrentCount) & ".Error message:" & Ea.ErrorMessage)
                                    ErrorList.Add(EmployeeIDList(_CurrentCount))
                                    ' Writes the terminal's error text onto the queue row.
                                    DBStore.UpdateAutoRegisterUserNote(EmployeeIDList(_CurrentCount), Ea.ErrorMessage)
                                End If
                                _CurrentCount += 1
                                SendRequest()
                            Case DoWorkType.UserDeletion
                                If Ea.CommandType <> Define.CommandType.UserDeletion Then Exit Sub
                                If Ea.IsCompleted Then
                                    OKList.Add(EmployeeIDList(_CurrentCount))
                                    WriteLog("Auto Register User", "Success." & "Step:UserDeletion. " & DesList(_CurrentCount))
                                Else
                                    Dim strErrMsg As String = Ea.ErrorMessage
                                    ' Deleting a user the terminal does not have counts as
                                    ' success, so the queue row can still be cleared.
                                    If strErrMsg = "Not a registered user" Then
                                        OKList.Add(EmployeeIDList(_CurrentCount))
                                        WriteLog("Auto Register User", "Success." & "Step:UserDeletion. " & DesList(_CurrentCount) & "." & Ea.ErrorMessage)
                                    Else
                                        ErrorList.Add(EmployeeIDList(_CurrentCount))
                                        DBStore.UpdateAutoRegisterUserNote(EmployeeIDList(_CurrentCount), Ea.ErrorMessage)
                                        WriteLog("Auto Register User", "Fail. Step:UserDeletion." & DesList(_CurrentCount) & ". Error message:" & Ea.ErrorMessage)
                                    End If

                                End If
                                _CurrentCount += 1
                                SendRequest()
                        End Select
                    Catch ex As Exception
                        WriteLog("Auto Register User(HandleEntityData)", "Error! " & ex.Message)
                        _CurrentCount += 1
                        SendRequest()
                    End Try
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Builds the request list for CurrentStep and starts sending. A non-null obj comes from the
    ''' timer or the execute-at-once event; it sets the step and reattaches the reply handler.
    ''' Internal continuations pass Nothing and keep the current step and handler. Every path either
    ''' hands off to SendRequest or ends the run by restarting the timer, clearing IsRunning and
    ''' raising OnExecuteFinished.
    ''' </summary>
    Public Sub DoWork(ByVal obj As Object)
        ' Always True; used below as the Case value that selects the update branch for existing
        ' persons.
        Dim blnisnew As Boolean = True
        ' When an operator command is busy, the run is skipped, but OnExecuteFinished is still
        ' raised. An internal continuation has already paused the periodic timer, so it is
        ' restarted here.
        If Para.IsBuse Then
            WriteLog("Auto Register User", "Not start,because some command was been running by operator.")
            If IsNothing(obj) Then
                RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
                If IsEnabled AndAlso Not IsNothing(myTimer) Then myTimer.Change(intInterval, intInterval)
                IsRunning = False
            End If
            ' Resetting to Waiting makes any late reply or timeout for the skipped run a no-op.
            CurrentStep = DoWorkType.Waiting
            RaiseEvent OnExecuteFinished()
            Exit Sub
        End If

        If Not IsNothing(obj) Then
            CurrentStep = obj
            ' Removing before adding keeps exactly one subscription, since the handler may still
            ' be attached from an earlier call.
            RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
            If IsRunning Then
                Thread.Sleep(1000)
            End If
            AddHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
        End If
        IsRunning = True
        IsSomeTerminalOffLine = False
        ' All per-run lists are cleared here, so results from the deletion step are gone before
        ' the register step builds its own list.
        EaList.Clear()
        DesList.Clear()
        OKList.Clear()
        EmployeeIDList.Clear()
        ErrorList.Clear()
        PersonEMPIDDictionary.Clear()
        OnlyTerminalDeletionList.Clear()
        Try
            ' The periodic timer stays paused for the whole run, including the
            ' deletion-to-register continuation, and is restarted only where the run ends.
            If Not (IsNothing(myTimer)) Then myTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)

            Select Case CurrentStep
                Case DoWorkType.RegisterOrModifyUser
                    Dim myTable As DataTable = DBStore.LoadAutoRegisterUserAddOrModify
                    ' Nothing to register: end the run here the same way SendRequest's register
                    ' branch does.
                    If myTable.Rows.Count = 0 Then
                        WriteLog("Auto Register User", "Success." & "Amount:0." & "Step:RegisterOrModifyUser")
                        WriteLog("Auto Register User", "End")
                        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
                        If IsEnabled AndAlso Not IsNothing(myTimer) Then myTimer.Change(intInterval, intInterval)
                        IsRunning = False
                        CurrentStep = DoWorkType.Waiting
                        RaiseEvent OnExecuteFinished()
                        Exit Sub
                    End If
                    Dim PersonEntityDictionary As New Dictionary(Of DBData.PersonEntity, String)
                    ' Rows are walked from last to first.
                    For index As Integer = myTable.Rows.Count - 1 To 0 Step -1
                        Dim myRow As DataRow = myTable.Rows(index)
                        Dim PersonEntity As New DBData.PersonEntity

                        PersonEntity.EmployeeID = myRow("EmployeeID")
                        ' Reuses the user ID already assigned to this EmployeeID, or obtains a new
                        ' one.
                        PersonEntity.UserID = DBStore.GetExistedUserIDOrNewOne(PersonEntity.EmployeeID)
                        PersonEntity.CardNo = myRow("CardNo")
                        PersonEntity.Name = myRow("Name")
                        PersonEntity.UserType = myRow("UserType")
                        PersonEntity.BypassTimeZoneLevel = myRow("BypassTimeZoneLevel")
                        PersonEntity.UserEnabled = myRow("UserEnabled")
                        PersonEntity.CheckExpire = myRow("CheckExpire")
                        PersonEntity.ExpireFrom = myRow("ExpireFrom")
                        PersonEntity.ExpireTo = myRow("ExpireTo")
                        PersonEntity.PersonalPassword = myRow("PersonalPassword")
                        PersonEntity.Department = myRow("Department")
                        PersonEntity.Title = myRow("Title")
                        PersonEntity.Group01 = myRow("Group01")
                        PersonEntity.Group02 = myRow("Group02")
                        PersonEntity.Group03 = myRow("Group03")
                        PersonEntity.Group04 = myRow("Group04")

                        ' Overwrites one or two group fields from the department and title lookups
                        ' before the person is saved and sent.
                        SetGroup(PersonEntity)
                        PersonEntity.WorkStatus = "1"

                        Dim blnIsExisted As Boolean = False
                        ' Add rows are skipped when the EmployeeID or card is taken. Modify rows
                        ' are skipped unless the employee exists and the card is free. A row with
                        ' any other action value falls through with blnIsExisted False and is
                        ' added.
                        Select Case myRow("Action")
                            Case iDBStore.AutoRegisterUserAction.Add
                                If DBStore.IsExistPersonEmployeeIDOrCardNoInUse(PersonEntity) Then
                                    DBStore.UpdateAutoRegisterUserNote(myTable.Rows(index)("ID"), "Skipped.EmployeeID or CardNo already existed.")
                                    WriteLog("Auto Register User", "Skipped.Action=1,EmployeeID:" & PersonEntity.EmployeeID & ",EmployeeID or CardNo already existed.")
                                    Continue For
                                End If
                            Case iDBStore.AutoRegisterUserAction.Modify
                                If Not DBStore.IsExistPersonEmployeeIDAndCardNoNotInUse(PersonEntity) Then
                                    DBStore.UpdateAutoRegisterUserNote(myTable.Rows(index)("ID"), "Skipped.EmployeeID not existed or CardNo in use")
                                    WriteLog("Auto Register User", "Skipped.Action=3,EmployeeID:" & PersonEntity.EmployeeID & ",EmployeeID not existed or CardNo in use.")
                                    Continue For
                                Else
                                    blnIsExisted = True
                                End If
                        End Select

                        ' blnisnew is True, so the second Case matches an existing person and
                        ' updates it, while new persons are added.
                        Select Case blnIsExisted
                            Case False
                                DBStore.AddPerson(PersonEntity)
                            Case blnisnew
                                DBStore.UpdatePerson(PersonEntity, True, True)
                        End Select

                        ' Note carries the queue-row ID into the request loop so results can be
                        ' tied back to the row.
                        PersonEntity.Note = myTable.Rows(index)("ID")

                        Dim strTargetTerminal As String = String.Empty
                        If myRow("TargetTerminal") IsNot DBNull.Value Then
                            strTargetTerminal = myRow("TargetTerminal")
                        End If

                        ' Person objects are the keys, so each row gets its own entry even if two
                        ' rows share an EmployeeID. The value is the trimmed target list, and
                        ' empty means all connected terminals.
                        PersonEntityDictionary.Add(PersonEntity, strTargetTerminal.Trim)
                    Next
                    WriteLog("Auto Register User", "Sync AutoRegUser data complete." & "Step:RegisterOrModifyUser")

                    ' TerminalList here is the configured list, or the full list fetched by the
                    ' deletion step earlier in the same run.
                    Dim myDictionary As New Dictionary(Of Integer, String)
                    For Each TermID As Integer In TerminalList
                        Dim ChannelID As String = String.Empty
                        ' Only terminals with a channel get requests; unconnected ones are just
                        ' logged here and flagged later per person.
                        If Not Terminal.GetChannelID(ChannelID, TermID) Then
                            WriteLog("Auto Register User", "Not connected! Step:RegisterModifyUser. TerminalID:" & TermID)
                        Else
                            myDictionary.Add(TermID, ChannelID)
                        End If
                    Next
                    For Each kvp_PersonEntityDictionary As KeyValuePair(Of DBData.PersonEntity, String) In PersonEntityDictionary
                        Dim persEn As DBData.PersonEntity = kvp_PersonEntityDictionary.Key
                        If String.IsNullOrEmpty(kvp_PersonEntityDictionary.Value) Then
                            ' Example: 5 listed terminals but only 4 with channels sets the
                            ' offline flag, which keeps all queue rows of this step for the next
                            ' run.
                            If myDictionary.Count < TerminalList.Count Then IsSomeTerminalOffLine = True
                            For Each kvp_Dictionary As KeyValuePair(Of Integer, String) In myDictionary
                                Dim req As New Request.RegisterModifyUserDataRequest(kvp_Dictionary.Key)
                                req.EmployeeID = persEn.EmployeeID
                                req.UserID = persEn.UserID
                                req.CardNo = persEn.CardNo
                                req.UserName = persEn.Name
                                req.UserType = persEn.UserType
                                req.BypassTimeZoneLevel = persEn.BypassTimeZoneLevel                            'for add Bypass time zone level
                                req.EnabledStatus = persEn.UserEnabled
                                req.CheckExpire = persEn.CheckExpire
                                req.ExpiredFrom = persEn.ExpireFrom
                                req.ExpiredTo = persEn.ExpireTo
                                req.PersonalPassword = persEn.PersonalPassword
                                req.Group01 = persEn.Group01
                                req.Group02 = persEn.Group02
                                req.Group03 = persEn.Group03
                                req.Group04 = persEn.Group04
                                req.OverWrite = True
                                Dim ea As New Service.ExecuteArgz(kvp_Dictionary.Value, req)
                                EaList.Add(ea)
                                DesList.Add("EmployeeID:" & persEn.EmployeeID & ", TerminalID:" & kvp_Dictionary.Key)
                                EmployeeIDList.Add(persEn.Note)
                            Next
                        Else
                            Dim strTargetTerminal As String = kvp_PersonEntityDictionary.Value
                            ' Example: "3|7|x" sends to terminals 3 and 7 if they are connected;
                            ' "x" is not numeric, so it is logged and the offline flag is set.
                            Dim arr_strTargetTerminal() As String = strTargetTerminal.Split("|")
                            For Each strTerminalID As String In arr_strTargetTerminal
                                If IsNumeric(strTerminalID.Trim) Then
                                    Dim intTerminalID As Integer = CInt(strTerminalID)
                                    If Not myDictionary.ContainsKey(intTerminalID) Then
                                        IsSomeTerminalOffLine = True
                                        WriteLog("Auto Register User", String.Concat("Not connected!TerminalID:" & intTerminalID.ToString & ",EmployeeID:", persEn.EmployeeID, ".Step:RegisterModifyUser"))
                                    Else
                                        Dim req As New Request.RegisterModifyUserDataRequest(intTerminalID)
                                        req.EmployeeID = persEn.EmployeeID
                                        req.UserID = persEn.UserID
                                        req.CardNo = persEn.CardNo
                                        req.UserName = persEn.Name
                                        req.UserType = persEn.UserType
                                        req.BypassTimeZoneLevel = persEn.BypassTimeZoneLevel                           'for add Bypass time zone level
                                        req.EnabledStatus = persEn.UserEnabled
                                        req.CheckExpire = persEn.CheckExpire
                                        req.ExpiredFrom = persEn.ExpireFrom
                                        req.ExpiredTo = persEn.ExpireTo
                                        req.PersonalPassword = persEn.PersonalPassword
                                        req.Group01 = persEn.Group01
                                        req.Group02 = persEn.Group02
                                        req.Group03 = persEn.Group03
                                        req.Group04 = persEn.Group04
                                        req.OverWrite = True
                                        Dim ea As New Service.ExecuteArgz(myDictionary(intTerminalID), req)
                                        EaList.Add(ea)
                                        DesList.Add("EmployeeID:" & persEn.EmployeeID & ", TerminalID:" & intTerminalID)
                                        EmployeeIDList.Add(persEn.Note)
                                    End If
                                Else
                                    IsSomeTerminalOffLine = True
                                    WriteLog("Auto Register User", String.Concat("Not valid TerminalID!TerminalID:" & strTerminalID, ",EmployeeID:", persEn.EmployeeID, ".Step:RegisterModifyUser"))
                                End If
                            Next
                        End If
                    Next

                    ' Sending starts from the first request; with an empty list SendRequest
                    ' finishes the step at once.
                    _CurrentCount = 0
                    SendRequest()
                Case DoWorkType.UserDeletion
                    WriteLog("Auto Register User", "Begin")
                    '-----Step 1 Deletion
                    If Not IsFromSelectedTerminal Then
                        ' Unless specific terminals are configured, every known terminal is
                        ' targeted, and the register step reuses this list.
                        TerminalList = Terminal.GetTerminalIDList
                    End If
                    Dim myTable As DataTable = DBStore.LoadAutoRegisterUserDelete
                    ' No deletions: move straight to the register step without ending the run.
                    If myTable.Rows.Count = 0 Then
                        WriteLog("Auto Register User", "Success." & "Amount:0." & "Step:DeleteUser")
                        CurrentStep = DoWorkType.RegisterOrModifyUser
                        DoWork(Nothing)
                        Exit Sub
                    End If
                    Dim myDictionary As New Dictionary(Of Integer, String)
                    For Each TermID As Integer In TerminalList
                        Dim ChannelID As String = String.Empty
                        If Not Terminal.GetChannelID(ChannelID, TermID) Then
                            WriteLog("Auto Register User", "Not connected! Step:UserDeletion. TerminalID:" & TermID)
                        Else
                            myDictionary.Add(TermID, ChannelID)
                        End If
                    Next

                    For Each Row As DataRow In myTable.Rows
                        '-----Deletion Record Step 1
                        If Row.Item("Action") = iDBStore.AutoRegisterUserAction.DeleteOnTerminal Then
                            ' Rows marked for terminal-only deletion are remembered so SendRequest
                            ' keeps their person records.
                            OnlyTerminalDeletionList.Add(Row.Item("ID"))
                        End If
                        '-----
                        Dim blnIsExisted As Boolean = True
                        ' A negative user ID means no working person with this EmployeeID; the row
                        ' gets a note and sends nothing.
                        Dim lngUserID As Long = DBStore.GetExistedUserIDOnWork(Row.Item("EmployeeID"))
                        If lngUserID < 0 Then
                            WriteLog("Auto Register User", Row.Item("EmployeeID") & " ignored,because  EmployeeID was not  existed.Step:UserDeletion")
                            DBStore.UpdateAutoRegisterUserNote(Row.Item("ID"), "EmployeeID was not  existed")
                            Continue For
                        End If

                        ' True when TargetTerminal is null or empty, which means every connected
                        ' terminal.
                        Select Case Not (Row.Item("TargetTerminal") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(Row.Item("TargetTerminal")))
                            Case True
                                If myDictionary.Count < TerminalList.Count Then IsSomeTerminalOffLine = True
                                For Each kvp_Dictionary As KeyValuePair(Of Integer, String) In myDictionary
                                    Dim req As New Request.UserDeletionRequest(kvp_Dictionary.Key, lngUserID)
                                    Dim ea As New Service.ExecuteArgz(kvp_Dictionary.Value, req)
                                    EaList.Add(ea)
                                    DesList.Add("EmployeeID:" & Row.Item("EmployeeID") & ", TerminalID:" & kvp_Dictionary.Key)
                                    EmployeeIDList.Add(Row.Item("ID"))
                                Next
                            Case False
                                Dim strTargetTerminal As String = Row.Item("TargetTerminal")
                                Dim arr_strTargetTerminal() As String = strTargetTerminal.Split("|")
                                For Each strTerminalID As String In arr_strTargetTerminal
                                    If IsNumeric(strTerminalID.Trim) Then
                                        Dim intTerminalID As Integer = CInt(strTerminalID)
                                        If Not myDictionary.ContainsKey(intTerminalID) Then
                                            IsSomeTerminalOffLine = True
                                            WriteLog("Auto Register User", String.Concat("Not connected!TerminalID:" & intTerminalID.ToString, ",EmployeeID:") & Row.Item("EmployeeID") & ".Step:User Deletion")
                                        Else
                                            Dim req As New Request.UserDeletionRequest(intTerminalID, lngUserID)
                                            Dim ea As New Service.ExecuteArgz(myDictionary(intTerminalID), req)
                                            EaList.Add(ea)
                                            DesList.Add("EmployeeID:" & Row.Item("EmployeeID") & ", TerminalID:" & intTerminalID)
                                            EmployeeIDList.Add(Row.Item("ID"))
                                        End If
                                    Else
                                        IsSomeTerminalOffLine = True
                                        WriteLog("Auto Register User", String.Concat("Not valid TerminalID!TerminalID:" & strTerminalID, ",EmployeeID:") & Row.Item("EmployeeID") & ".Step:User Deletion")
                                    End If
                                Next

                        End Select

                        '-----Deletion Record Step 2
                        PersonEMPIDDictionary.Add(Row.Item("ID"), Row.Item("EmployeeID"))
                        '-----
                    Next

                    ' Each row was queued once per connected target, so one row ID may appear
                    ' several times in EmployeeIDList.
                    _CurrentCount = 0
                    SendRequest()
            End Select

        Catch ex As Exception
            WriteLog("Auto Register User(DoWork)", "Error!" & ex.ToString)
            ' A failure while building deletions still lets the register step run; a failure in
            ' the register step ends the run.
            If CurrentStep = DoWorkType.UserDeletion Then
                CurrentStep = DoWorkType.RegisterOrModifyUser
                DoWork(Nothing)
            Else
                WriteLog("Auto Register User", "End")
                RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
                If IsEnabled AndAlso Not IsNothing(myTimer) Then myTimer.Change(intInterval, intInterval)
                IsRunning = False
                CurrentStep = DoWorkType.Waiting
                DBStore.UpdateAutoRegisterUserAddToModify()
                RaiseEvent OnExecuteFinished()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends the request at _CurrentCount, or finishes the current step once the index passes the
    ''' end of EaList. It is called after each reply, timeout or skipped offline terminal, so
    ''' requests go out one at a time. Finishing the deletion step deletes persons and queue rows
    ''' and then chains to the register step; finishing the register step deletes successful queue
    ''' rows and ends the run.
    ''' </summary>
    Public Sub SendRequest()
        Try
            ' Each send rearms the 10-second watchdog; when the list is finished it is stopped
            ' again just below.
            CheckOutTimer.Change(intTimeout, intTimeout)
            If _CurrentCount >= EaList.Count Then
                CheckOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                Select Case CurrentStep
                    Case DoWorkType.RegisterOrModifyUser
                        CurrentStep = DoWorkType.Waiting
                        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
                        ' Timeouts and failures are not in OKList, so the count difference covers
                        ' both.
                        If EaList.Count = OKList.Count Then
                            WriteLog("Auto Register User", "Step:RegisterModifyUser complete!Amount:" & OKList.Count & ". No error.")
                        Else
                            WriteLog("Auto Register User", "Step:RegisterModifyUser complete!Amount:" & OKList.Count & ".Error count:" & EaList.Count - OKList.Count)
                        End If

                        ' Queue rows are deleted only when every targeted terminal was reachable.
                        If Not IsSomeTerminalOffLine Then
                            For Each tmpErrID As Long In ErrorList
                                ' Example: row 42 succeeded on terminal 1 and failed on terminal
                                ' 2, so it is in both lists; removing it from OKList keeps row 42
                                ' for the next run.
                                OKList.RemoveAll(Function(okID) okID = tmpErrID)
                            Next
                            If OKList.Count > 0 Then
                                DBStore.DeleteAutoRegisterUser(OKList)
                            End If
                        End If
                        WriteLog("Auto Register User", "End")
                        If IsEnabled AndAlso Not IsNothing(myTimer) Then myTimer.Change(intInterval, intInterval)
                        IsRunning = False
                        ' Raised before the add-to-modify update below is made.
                        RaiseEvent OnExecuteFinished()
                        DBStore.UpdateAutoRegisterUserAddToModify()
                    Case DoWorkType.UserDeletion
                        If EaList.Count = OKList.Count Then
                            WriteLog("Auto Register User", "Step:UserDeletion complete!Amount:" & OKList.Count & ". No error.")
                        Else
                            WriteLog("Auto Register User", "Step:UserDeletion complete!Amount:" & OKList.Count & ".Error count:" & EaList.Count - OKList.Count)
                        End If

                        If Not IsSomeTerminalOffLine Then
                            For Each tmpErrID As Long In ErrorList
                                OKList.RemoveAll(Function(okID) okID = tmpErrID)
                            Next
                            If OKList.Count > 0 Then
                                '-----Deletion Record Step 3
                                For Each RealDeletedID As Long In OnlyTerminalDeletionList
                                    ' Terminal-only rows are dropped from the map so DeletePerson
                                    ' never receives their EmployeeIDs.
                                    If PersonEMPIDDictionary.ContainsKey(RealDeletedID) Then PersonEMPIDDictionary.Remove(RealDeletedID)
                                Next

                                Dim tmpList As New List(Of String)
                                For Each RealDeletedID As Long In OKList
                                    ' Removes duplicate EmployeeIDs, since one employee may appear
                                    ' in several rows or succeed on several terminals.
                                    If PersonEMPIDDictionary.ContainsKey(RealDeletedID) AndAlso Not tmpList.Contains(PersonEMPIDDictionary(RealDeletedID)) Then tmpList.Add(PersonEMPIDDictionary(RealDeletedID))
                                Next

                                If tmpList.Count > 0 Then
                                    DBStore.DeletePerson(tmpList, Nothing)
                                End If
                                '-----
                                WriteLog("Auto Register User", "Sync AutoRegUser data complete." & "Step:DeleteUser")
                                DBStore.DeleteAutoRegisterUser(OKList)
                            End If
                        Else
                            ' With any terminal offline, every queue row gets this note and stays
                            ' for retry.
                            DBStore.UpdateAutoRegisterUserNoteAll("Terminal offline")
                        End If
                        ' Deletion always hands over to the register step in the same run;
                        ' DoWork(Nothing) keeps the reply handler attached.
                        CurrentStep = DoWorkType.RegisterOrModifyUser
                        DoWork(Nothing)
                End Select

                Exit Sub
            End If


            ' A request whose channel went offline after the list was built is skipped and counted
            ' neither as success nor as error, but the offline flag still keeps the queue rows.
            If Not Terminal.IsOnline(EaList(_CurrentCount).ChannelID) Then
                WriteLog("Auto Register User", " Not connected! ")
                IsSomeTerminalOffLine = True
                _CurrentCount += 1
                ' Recursion moves to the next request, so a long run of offline terminals nests
                ' one call per skipped request.
                SendRequest()
            Else
                ' The reply arrives later through HandleEntityData.
                Host.SendingQueue.Send(EaList(_CurrentCount))
            End If
        Catch ex As Exception
            WriteLog("Auto Register User(SendRequest)", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Timer callback for a request that got no reply within 10 seconds. It records the queue-row
    ''' ID as an error and moves on, under the same lock as HandleEntityData so a reply arriving at
    ''' the same moment cannot advance the index twice.
    ''' </summary>
    Public Sub DoCheckOut(ByVal obj As Object)
        SyncLock SyncRoot
            ' Ignores ticks between steps or after the list is finished.
            If CurrentStep = DoWorkType.Waiting OrElse _CurrentCount >= EaList.Count Then Exit Sub
            CheckOutTimer.Change(intTimeout, intTimeout)
            WriteLog("Auto Register User", "Timeout. Step:" & CurrentStep.ToString & " " & DesList(_CurrentCount))
            ErrorList.Add(EmployeeIDList(_CurrentCount))
            _CurrentCount += 1
            SendRequest()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The department lookup is applied first and the title lookup second. If both settings name
    ''' the same group field, the department result becomes the default for the title lookup, so a
    ''' matching title wins and otherwise the department group stays.
    ''' </summary>
    Public Sub SetGroup(ByVal En As DBData.PersonEntity)
        Select Case DepartmentGroup
            Case GroupType.Group01
                En.Group01 = GetGroup(En.Department, TableType.Department, En.Group01)
            Case GroupType.Group02
                En.Group02 = GetGroup(En.Department, TableType.Department, En.Group02)
            Case GroupType.Group03
                En.Group03 = GetGroup(En.Department, TableType.Department, En.Group03)
            Case GroupType.Group04
                En.Group04 = GetGroup(En.Department, TableType.Department, En.Group04)
        End Select
        Select Case TitleGroup
            Case GroupType.Group01
                En.Group01 = GetGroup(En.Title, TableType.Title, En.Group01)
            Case GroupType.Group02
                En.Group02 = GetGroup(En.Title, TableType.Title, En.Group02)
            Case GroupType.Group03
                En.Group03 = GetGroup(En.Title, TableType.Title, En.Group03)
            Case GroupType.Group04
                En.Group04 = GetGroup(En.Title, TableType.Title, En.Group04)
        End Select
    End Sub

    ''' <summary>
    ''' Scans the cached table from the start and returns the GroupID of the first row whose name
    ''' matches, or DefaultGroupID (the person's current value) when none does.
    ''' </summary>
    Public Function GetGroup(ByVal strName As String, ByVal myType As TableType, ByVal DefaultGroupID As Integer) As Integer
        Select Case myType
            Case TableType.Department
                For Each myRow As DataRow In DepartmentTable.Rows
                    If myRow("Department") = strName Then
                        Return myRow("GroupID")
                    End If
                Next
            Case TableType.Title
                For Each myRow As DataRow In TitleTable.Rows
                    If myRow("Title") = strName Then
                        Return myRow("GroupID")
                    End If
                Next
        End Select
        Return DefaultGroupID
    End Function

    ''' <summary>
    ''' Puts the control into the idle state: reply handler detached, periodic timer disposed,
    ''' lookup tables dropped and step reset. LoadData relies on this before rebuilding, and
    ''' CheckOutTimer is left as it is.
    ''' </summary>
    Public Sub myDispose()
        RemoveHandler Service.Events.OnEntityDataArrivalEvent, AddressOf HandleEntityData
        IsRunning = False
        If Not IsNothing(myTimer) Then
            myTimer.Dispose()
            myTimer = Nothing
        End If
        DepartmentTable = Nothing
        TitleTable = Nothing
        IsEnabled = False
        CurrentStep = DoWorkType.Waiting
    End Sub

#End Region

#End Region

End Class
