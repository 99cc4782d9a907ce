''' <summary>
''' Decides in software whether a door event's employee may open a door, using three shared caches
''' loaded from the database: daily time windows, weekly zone schedules that list those windows, and
''' groups that map doors to zones. ini or the individual Load methods clear and refill the caches.
''' DoCheck reads the person's enabled flag, expiry and four group IDs, then walks the groups
''' through getDoorAccess, GroupItem.canAccess and TimeZoneItem.canAccess while an ErrorCode passed
''' ByRef records why access was refused. Once checked, the result, granted or not, is queued as a
''' realtime transaction request.
''' </summary>
Public Class SoftVerify

    ''' <summary>
    ''' Refusal reasons passed ByRef down the check chain; TimezoneViolation overwrites
    ''' NotAllowedDoor, but NotAllowedDoor is written only when no reason is recorded yet.
    ''' </summary>
    Public Enum ErrorCode
        None = 0
        UnregisteredUser = 1
        NotAllowedDoor = 2
        TimezoneViolation = 3
    End Enum
    ''' <summary>
    ''' Maps a group ID to the doors it may open and the timezone for each door; rebuilt by
    ''' LoadGroup.
    ''' </summary>
    Private Shared _groupDic As Dictionary(Of Integer, GroupItem) = New Dictionary(Of Integer, GroupItem)
    ''' <summary>
    ''' Maps a timeset ID to a daily window; IDs 0 and 1 are never loaded here.
    ''' </summary>
    Private Shared _timesetDic As Dictionary(Of Integer, TimesetItem) = New Dictionary(Of Integer, TimesetItem)
    ''' <summary>
    ''' Maps a timezone ID to its weekly schedule; IDs below 2 are never loaded here.
    ''' </summary>
    Private Shared _timezoneDic As Dictionary(Of Integer, TimeZoneItem) = New Dictionary(Of Integer, TimeZoneItem)

    ''' <summary>
    ''' Reset must run after BeginTime and EndTime are set, because IsTimeValid compares only the
    ''' cached integer forms.
    ''' </summary>
    Public Structure TimesetItem
        Public BeginTime As DateTime, EndTime As DateTime
        Private iBeginTime As Integer, iEndTime As Integer
        Public Sub Reset()
            ' "HHmm" turns a time into hours times 100 plus minutes, e.g. 08:30 becomes 830 and
            ' 17:05 becomes 1705, so times compare as plain numbers and the date part is ignored.
            iBeginTime = BeginTime.ToString("HHmm")
            iEndTime = EndTime.ToString("HHmm")
        End Sub
        Public Function IsTimeValid(ByVal intDt As Integer) As Boolean
            ' Both ends are inclusive: a window of 800 to 1730 accepts both 800 and 1730.
            If intDt >= iBeginTime AndAlso intDt <= iEndTime Then Return True
            Return False
        End Function
    End Structure

    ''' <summary>
    ''' WeekDic maps a Date.DayOfWeek value (Sunday = 0) to the timeset IDs allowed on that day.
    ''' </summary>
    Public Structure TimeZoneItem
        Public TimezoneID As Integer
        Public WeekDic As Dictionary(Of Integer, List(Of Integer))

        Public Function canAccess(ByVal zoneID As Integer, ByVal Dt As Date, ByRef eCode As ErrorCode) As Boolean
            If zoneID <= 0 Then
                eCode = ErrorCode.TimezoneViolation
                Return False
            End If
            Dim iDt As Integer
            Dim iDayofWeek As Integer = Dt.DayOfWeek
            ' A day with no entry gives no access on that day.
            If Not WeekDic.ContainsKey(iDayofWeek) Then
                eCode = ErrorCode.TimezoneViolation
                Return False
            End If
            ' Example: Wednesday 14:05 gives day key 3 and iDt 1405, so the loop checks the
            ' timesets listed for key 3 against 1405.
            iDt = CInt(Dt.ToString("HHmm"))
            ' The first matching timeset grants; IDs missing from the timeset cache are skipped
            ' rather than failing.
            For Each IdTimeset In WeekDic(iDayofWeek)
                If IdTimeset = 1 Then Return True 'Timeset 1是预定义的全天有效
                If _timesetDic.ContainsKey(IdTimeset) Then
                    If _timesetDic(IdTimeset).IsTimeValid(iDt) Then
                        Return True
                    End If
                End If
            Next
            eCode = ErrorCode.TimezoneViolation
            Return False
        End Function
    End Structure

    ''' <summary>
    ''' doorList and timezoneList are parallel, so index i holds a door and the timezone that
    ''' governs it; LoadGroup appends to both together to keep them aligned.
    ''' </summary>
    Public Structure GroupItem
        Public GroupID As Integer
        Public doorList As List(Of Integer)
        Public timezoneList As List(Of Integer)
        Public Function canAccess(ByVal doorID As Integer, ByVal Dt As Date, ByRef eCode As ErrorCode) As Boolean

            ' A timezone violation already recorded from an earlier group is kept here.
            If Not doorList.Contains(doorID) Then
                If eCode = ErrorCode.None Then eCode = ErrorCode.NotAllowedDoor
                Return False
            End If

            Dim timezoneID As Integer = 0
            ' If a door appears more than once in the group, the timezone of its first entry is
            ' used.
            For index = 0 To doorList.Count - 1
                If doorList(index) = doorID Then
                    timezoneID = timezoneList(index)
                    Exit For
                End If
            Next
            If timezoneID = 1 Then Return True  'Timezone 1是预定义的全天有效
            If timezoneID <= 0 Then
                eCode = ErrorCode.TimezoneViolation
                Return False
            End If
            If Not SoftVerify._timezoneDic.ContainsKey(timezoneID) Then
                eCode = ErrorCode.TimezoneViolation
                Return False
            End If
            ' TimeZoneItem.canAccess sets TimezoneViolation itself when it refuses.
            Return SoftVerify._timezoneDic(timezoneID).canAccess(timezoneID, Dt, eCode)
        End Function
    End Structure


    ''' <summary>
    ''' Each Load method clears its own dictionary, so one can also be called alone to refresh a
    ''' single cache.
    ''' </summary>
    Public Shared Sub ini()
        LoadTimeSet()
        LoadTimeZone()
        LoadGroup()
    End Sub
    Public Shared Sub LoadTimeSet()
        Try
            Using conn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
                Using cmd As System.Data.Common.DbCommand = conn.CreateCommand
                    conn.Open()
                    ' The cache is cleared only after the connection opens, so a failed connection
                    ' leaves the old entries; an error while reading leaves a partly filled cache,
                    ' because the exception is only logged.
                    _timesetDic.Clear()
                    cmd.CommandText = "select * from TimeSet where TimeSetID>=2" 'timset 0 and 1是预定义的
                    Using dr As System.Data.Common.DbDataReader = cmd.ExecuteReader()
                        While dr.Read
                            Dim TimeSetID As Integer = dr("TimeSetID")
                            Dim BeginTime As Date = dr("StartTime")
                            Dim EndTime As Date = dr("EndTime")
                            ' For a duplicate ID the first row read is kept.
                            If Not _timesetDic.ContainsKey(TimeSetID) Then
                                Dim item As New TimesetItem
                                item.BeginTime = BeginTime
                                item.EndTime = EndTime
                                item.Reset()
                                _timesetDic.Add(TimeSetID, item)
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Func.WriteLog("SoftwareVerify.LoadTimeSet", ex.Message)
        End Try
    End Sub
    Public Shared Sub LoadTimeZone()
        Try
            Using conn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
                Using cmd As System.Data.Common.DbCommand = conn.CreateCommand
                    conn.Open()
                    _timezoneDic.Clear()
                    cmd.CommandText = "select * from TimeZone where TimeZoneID>=2"
                    Using dr As System.Data.Common.DbDataReader = cmd.ExecuteReader()
                        While dr.Read
                            ' A row without ZoneData is skipped, so that zone is absent and any
                            ' group using it is refused with TimezoneViolation.
                            If dr("ZoneData") Is DBNull.Value Then Continue While
                            Dim TimezoneID As Integer = dr("TimeZoneID")
                            Dim zData() As Byte = dr("ZoneData")
                            ' ZoneData is read as 8 blocks of 16 bytes; shorter data is padded
                            ' with zero bytes up to 128, and zero bytes add no timeset.
                            If zData.Length < 128 Then
                                ReDim Preserve zData(127)
                            End If
                            If Not _timezoneDic.ContainsKey(TimezoneID) Then
                                Dim item As New TimeZoneItem
                                item.TimezoneID = TimezoneID
                                item.WeekDic = New Dictionary(Of Integer, List(Of Integer))
                                Dim iDayofWeek As Integer
                                For d As Integer = 0 To 7
                                    ' Blocks 0 to 5 go to DayOfWeek keys 1 to 6 (Monday to
                                    ' Saturday) and block 6 to key 0 (Sunday), matching what
                                    ' Date.DayOfWeek returns in canAccess.
                                    Select Case d
                                        Case 0, 1, 2, 3, 4, 5
                                            iDayofWeek = d + 1
                                        Case 6
                                            iDayofWeek = 0
                                        Case 7
                                            iDayofWeek = 7
                                    End Select
                                    Dim l As New List(Of Integer)
                                    Dim iTimesetID As Integer
                                    For i As Integer = 0 To 15
                                        ' Each byte is one timeset ID; e.g. for d = 2, bytes 32 to
                                        ' 47 give Wednesday's list.
                                        iTimesetID = zData(i + d * 16)
                                        If iTimesetID > 0 Then l.Add(iTimesetID)
                                    Next
                                    item.WeekDic.Add(iDayofWeek, l)
                                Next
                                _timezoneDic.Add(TimezoneID, item)
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Func.WriteLog("SoftwareVerify.LoadTimeZone", ex.Message)
        End Try
    End Sub
    Public Shared Sub LoadGroup()
        Try
            Using conn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
                Using cmd As System.Data.Common.DbCommand = conn.CreateCommand
                    conn.Open()
                    _groupDic.Clear()
                    ' Only rows with Accessible=1 are loaded, so other rows grant nothing.
                    cmd.CommandText = "select * from [GroupAccession] where Accessible=1"
                    Using dr As System.Data.Common.DbDataReader = cmd.ExecuteReader()
                        While dr.Read
                            Dim DoorID As Integer, TimezoneID As Integer, GroupID As Integer
                            GroupID = dr("GroupID")
                            DoorID = dr("DoorID")
                            TimezoneID = dr("TimeZoneID")
                            If Not _groupDic.ContainsKey(GroupID) Then
                                Dim item As New GroupItem
                                item.GroupID = GroupID
                                item.doorList = New List(Of Integer)
                                item.timezoneList = New List(Of Integer)
                                item.doorList.Add(DoorID)
                                item.timezoneList.Add(TimezoneID)
                                _groupDic.Add(GroupID, item)
                            Else
                                ' GroupItem is a structure, so the dictionary hands back a copy,
                                ' but its lists are shared references, so adding to them updates
                                ' the stored entry.
                                With _groupDic(GroupID)
                                    .doorList.Add(DoorID)
                                    .timezoneList.Add(TimezoneID)
                                End With
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Func.WriteLog("SoftwareVerify.LoadGroup", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' cmd must be ready for ExecuteReader with an open connection; its CommandText is overwritten
    ''' here.
    ''' </summary>
    Public Shared Sub DoCheck(ByVal Log As TaldaLia.Entity.DoorLogEntity, ByVal cmd As System.Data.Common.DbCommand, ByVal ChannelID As String)
        ' Logs in other relay modes are left untouched and nothing is sent.
        If Log.RelayType <> TaldaLia.Define.RelayMode.Software Then Exit Sub
        ' An empty employee ID gets alarm code 7, the same as an unknown employee, and no request
        ' is sent.
        If String.IsNullOrEmpty(Log.EmployeeID) Then
            Log.EventAlarmCodeInt32 = 7
            Exit Sub
        End If
        Try
            Dim iGroup1 As Integer, iGroup2 As Integer, iGroup3 As Integer, iGroup4 As Integer
            ' The employee ID is embedded with single quotes doubled; only undeleted persons with
            ' WorkStatus '1' match.
            cmd.CommandText = "select top 1 UserEnabled,CheckExpire,ExpireFrom,ExpireTo" & _
            ",Group01,Group02,Group03,Group04" & _
            " from person where EmployeeID='" & Replace(Log.EmployeeID, "'", "''") & "' and IsDeleted=0 and WorkStatus='1'"
            Dim hasAccess As Boolean = False
            Dim bCanAccess As Boolean = True
            Dim hasEmp As Boolean = False
            Using dr As System.Data.Common.DbDataReader = cmd.ExecuteReader()
                ' Only the first row counts, since both branches leave the loop.
                While dr.Read
                    hasEmp = True
                    ' A disabled user gets code 8 and the group columns are not read, so all four
                    ' groups stay 0.
                    If dr("UserEnabled") = False Then
                        Log.EventAlarmCodeInt32 = 8
                        bCanAccess = False
                        Exit While
                    Else
                        iGroup1 = dr("Group01")
                        iGroup2 = dr("Group02")
                        iGroup3 = dr("Group03")
                        iGroup4 = dr("Group04")
                        If dr("CheckExpire") = True Then
                            Dim ExpireFrom As Date = dr("ExpireFrom")
                            Dim ExpireTo As Date = dr("ExpireTo")
                            ' Valid only while Now lies between ExpireFrom and ExpireTo, both ends
                            ' inclusive; otherwise code 9.
                            If ExpireFrom <= Now AndAlso ExpireTo >= Now Then
                            Else '超出有效期
                                bCanAccess = False
                                Log.EventAlarmCodeInt32 = 9
                            End If
                        End If
                        Exit While
                    End If
                End While
            End Using
            If Not (hasEmp) Then
                bCanAccess = False
                Log.EventAlarmCodeInt32 = 7
            End If
            If bCanAccess Then
                ' Group 1 in any slot grants every door at any time, without looking at DoorID.
                If iGroup1 = 1 OrElse iGroup2 = 1 OrElse iGroup3 = 1 OrElse iGroup4 = 1 Then
                    hasAccess = True
                Else
                    If Log.DoorID <= 0 Then
                        hasAccess = False
                        Log.EventAlarmCodeInt32 = 11
                    Else
                        ' eCode is shared by the four calls so the reason accumulates: if group A
                        ' lacks the door, group B has it outside its timezone and group C lacks
                        ' it, the result is TimezoneViolation and code 22.
                        Dim eCode As ErrorCode = ErrorCode.None
                        ' Groups are tried in order and the first grant stops the search; unset
                        ' slots are 0 and refuse.
                        hasAccess = getDoorAccess(iGroup1, Log.DoorID, eCode)
                        If Not hasAccess Then
                            hasAccess = getDoorAccess(iGroup2, Log.DoorID, eCode)
                        End If
                        If Not hasAccess Then
                            hasAccess = getDoorAccess(iGroup3, Log.DoorID, eCode)
                        End If
                        If Not hasAccess Then
                            hasAccess = getDoorAccess(iGroup4, Log.DoorID, eCode)
                        End If
                        If Not hasAccess Then
                            ' A door refusal or no recorded reason gives 11; a timezone refusal
                            ' gives 22.
                            Select Case eCode
                                Case ErrorCode.NotAllowedDoor
                                    Log.EventAlarmCodeInt32 = 11
                                Case ErrorCode.TimezoneViolation
                                    Log.EventAlarmCodeInt32 = 22
                                Case Else
                                    Log.EventAlarmCodeInt32 = 11
                            End Select
                        End If
                    End If
                End If
            End If
            ' A grant clears any earlier alarm code to 0.
            If hasAccess Then
                Log.EventAlarmCodeInt32 = 0
            End If
            ' The decision is queued for the terminal, identified by TerminalID and LogIndex,
            ' whether or not access was granted; an exception before the send leaves NeedACK
            ' unchanged and sends nothing.
            Dim Request As New TaldaLia.Request.RealtimeTransactionRequest(Log.TerminalID, Log.LogIndex)
            With Request
                .CanOpen = hasAccess
                .DoorNo = Log.DoorNo
                .Data1 = Log.EmployeeID
                .Data2 = Log.UserName
            End With
            Dim args As New TaldaLia.Service.ExecuteArgz(ChannelID, Request)
            Host.SendingQueue.Send(args)
            Log.NeedACK = False
        Catch ex As Exception
            Func.WriteLog("EventCenter.SoftVerify", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A group of 0 or less, or one not in the cache, refuses with NotAllowedDoor if no reason
    ''' exists yet; group 1 always grants; any other group is checked at the current time.
    ''' </summary>
    Private Shared Function getDoorAccess(ByVal GroupID As Integer, ByVal DoorID As Integer, ByRef eCode As ErrorCode) As Boolean
        Dim canAccess As Boolean = False
        If GroupID <= 0 Then
            If eCode = ErrorCode.None Then eCode = ErrorCode.NotAllowedDoor
        ElseIf GroupID = 1 Then
            canAccess = True
        ElseIf Not _groupDic.ContainsKey(GroupID) Then
            If eCode = ErrorCode.None Then eCode = ErrorCode.NotAllowedDoor
        Else
            canAccess = _groupDic(GroupID).canAccess(DoorID, Now, eCode)
        End If
        Return canAccess
    End Function

End Class
