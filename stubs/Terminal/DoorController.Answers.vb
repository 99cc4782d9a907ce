' Part of the door controller stand-in (see DoorController.vb): what the controller keeps and its answer
' to each command. A request's payload P starts at byte 9 of the frame; a reply's payload at byte 16.
' Where a command reads back what another one sets, the reply carries the set command's bytes (as
' TaldaLia's parsers read them, each field 7 bytes further on).
Imports TaldaLia
Imports TaldaLia.Define

Partial Public Class DoorController

#Region "What the controller keeps"
    Private Const UserCapacity As Integer = 10000
    ''' <summary>The firmware it reports: 3.00, the first that keeps a ring bell schedule.</summary>
    Private Const Firmware As String = "3.00"
    ''' <summary>Locks everything below and the logs.</summary>
    Private ReadOnly Store As New Object
    Private ClockOffset As TimeSpan = TimeSpan.Zero

    ''' <summary>
    ''' Each user as RegisterModifyUserData sent it (from byte 9): the short layout of 85 bytes or the
    ''' employee-ID layout with its fingerprint (or vein) templates and face.
    ''' </summary>
    Private ReadOnly Users As New SortedDictionary(Of UInteger, Byte())
    Private ReadOnly AntiPassBackLevels As New Dictionary(Of UInteger, Byte)
    Private ReadOnly TimeSets As New SortedDictionary(Of Integer, Byte())
    Private ReadOnly TimeZones As New SortedDictionary(Of Integer, Byte())
    Private ReadOnly Groups As New SortedDictionary(Of Integer, Byte())
    Private ReadOnly Holidays As New SortedDictionary(Of Integer, Byte())
    Private ReadOnly Passwords As New Dictionary(Of Integer, Byte())
    Private ReadOnly WebLogons As New Dictionary(Of Integer, Byte())
    Private ReadOnly MultiBadges As New SortedDictionary(Of Integer, Byte())
    Private ReadOnly AlarmLevels As New SortedDictionary(Of Integer, Byte())
    ''' <summary>Each alarm output (relays 1-3, IP camera, e-mail) as SetAlarmLevelV2 sent it; out of the box
    ''' every output is there, latching 0 s, on no event.</summary>
    Private ReadOnly AlarmGroups As New SortedDictionary(Of Integer, Byte()) From {
        {1, New Byte() {1, 0, 0, 0, 0, 0, 0}}, {2, New Byte() {2, 0, 0, 0, 0, 0, 0}}, {3, New Byte() {3, 0, 0, 0, 0, 0, 0}},
        {4, New Byte() {4, 0, 0, 0, 0, 0, 0}}, {5, New Byte() {5, 0, 0, 0, 0, 0, 0}}}
    Private ReadOnly FunctionKeys As New Dictionary(Of Integer, Byte())
    Private ReadOnly FunctionKeyTriggers As New Dictionary(Of Integer, Byte())
    Private ReadOnly Parameters As New Dictionary(Of Integer, Byte())
    Private ReadOnly Cameras As New Dictionary(Of Integer, Byte())
    Private ReadOnly DoorSettings As New Dictionary(Of Integer, Byte())
    Private ReadOnly Floors As New Dictionary(Of Integer, Byte())
    Private AlarmEmail(321) As Byte
    Private BF50Cards(399) As Byte
    Private FacilityCode() As Byte = New Byte() {}
    Private Rings() As Byte = NoRings()
    Private WebpassIP(31) As Byte
    Private MifareKey(19) As Byte
    Private LiftUserType As Byte = 0
    Private StartFloor As Byte = 1
    Private Defense As Boolean = False
    Private FireDetection As Boolean = True
    Private FireAlarm As Boolean = False
    ''' <summary>Per door 1-8 as the keep-alive sends them.</summary>
    Private ReadOnly Sensor(7) As Byte
    Private ReadOnly Security(7) As Byte
    Private ReadOnly BF50(7) As Byte

    ''' <summary>The doors this model drives: closed, in normal state, their readers alive.</summary>
    Private Sub InitDoors()
        Dim Count As Integer
        Select Case ModelID
            Case &H10 : Count = 4
            Case &H0 To &H2, &HA To &HF : Count = 2
            Case Else : Count = 1
        End Select
        For I As Integer = 0 To 7
            Sensor(I) = If(I < Count, CByte(Entity.DoorStatusEntity.DoorSensorType.NormalClose), CByte(Entity.DoorStatusEntity.DoorSensorType.NotUsed))
            Security(I) = If(I < Count, CByte(Entity.DoorStatusEntity.SecurityType.Normal), CByte(Entity.DoorStatusEntity.SecurityType.NotUsed))
            BF50(I) = If(I < Count, CByte(Entity.DoorStatusEntity.BF50AliveType.BF50Alive), CByte(Entity.DoorStatusEntity.BF50AliveType.NotFound))
        Next
    End Sub

    Private ReadOnly Property Serial As Integer
        Get
            Return (CInt(Mac(3)) << 16) Or (CInt(Mac(4)) << 8) Or Mac(5)
        End Get
    End Property

    Private Function Clock() As Date
        Return Now + ClockOffset
    End Function

    ''' <summary>Where a user's check-expire byte is (the fields after the name follow it).</summary>
    Private Shared Function UserFieldsAt(ByVal U() As Byte) As Integer
        Return If(U.Length <= 85, 44, 54)
    End Function

    ''' <summary>The user with the card (8 bytes at 5 in either layout).</summary>
    Private Function FindCard(ByVal Card As ULong, ByRef UserID As UInteger) As Boolean
        For Each KV As KeyValuePair(Of UInteger, Byte()) In Users
            If Num(KV.Value, 5, 8) = Card Then
                UserID = KV.Key
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The offset in the GetDoorSetting(ForBF) reply of each DoorSettingRequest.ParameterType code,
    ''' in the parsers' order: Value, Value2, ValueOut, Value2Out (0 where a code has none); codes 16,
    ''' 17, 24 and 25 are 2-byte values.
    ''' </summary>
    Private Shared ReadOnly DoorParameterAt As New Dictionary(Of Integer, Integer()) From {
        {1, {17, 0, 51, 0}}, {2, {18, 19, 52, 53}}, {3, {20, 21, 54, 55}}, {4, {22, 23, 56, 57}},
        {5, {24, 0, 58, 0}}, {6, {25, 0, 59, 0}}, {7, {26, 0, 60, 0}}, {8, {27, 0, 61, 0}},
        {9, {28, 0, 62, 0}}, {10, {29, 0, 63, 0}}, {11, {30, 31, 0, 0}}, {12, {32, 0, 0, 0}},
        {13, {33, 34, 0, 0}}, {14, {35, 0, 0, 0}}, {15, {36, 0, 0, 0}}, {16, {37, 0, 0, 0}},
        {17, {39, 0, 0, 0}}, {18, {41, 0, 0, 0}}, {19, {42, 0, 0, 0}}, {20, {43, 0, 0, 0}},
        {21, {44, 0, 0, 0}}, {22, {45, 0, 0, 0}}, {23, {46, 0, 0, 0}}, {24, {47, 0, 0, 0}},
        {25, {49, 0, 0, 0}}, {26, {64, 0, 0, 0}}}

    ''' <summary>
    ''' A door's settings as the GetDoorSettingForBF reply carries them from byte 16 (82 bytes, up to
    ''' the length at which the parser reads byte 64); GetDoorSetting sends the first 29.
    ''' </summary>
    ''' <summary>
    ''' A bell schedule with no ring: every hour/minute pair &amp;HFF, each day's ring time 0.
    ''' </summary>
    Private Shared Function NoRings() As Byte()
        Dim R(487) As Byte
        For i As Integer = 0 To 487
            If i Mod 61 <> 60 Then R(i) = &HFF
        Next
        Return R
    End Function

    Private Function DoorSetting(ByVal Door As Integer) As Byte()
        Dim S() As Byte = Nothing
        If Not DoorSettings.TryGetValue(Door, S) Then
            S = New Byte(81) {}
            S(0) = CByte(Door)
            ' Out of the box: the lock releases for 5 s and the door may stand open 10 s, both sides.
            For Each At As Integer In {37, 47}
                S(At - 15) = 5
                S(At - 13) = 10
            Next
            DoorSettings(Door) = S
        End If
        Return S
    End Function

    ''' <summary>
    ''' The size of each ConfigureSystemParameterRequest.ParameterType value (after its code), what a
    ''' parameter never set reads back as zeros.
    ''' </summary>
    Private Shared ReadOnly ParameterSize As New Dictionary(Of Integer, Integer) From {
        {1, 2}, {2, 1}, {3, 4}, {4, 4}, {5, 4}, {6, 4}, {7, 1}, {8, 2}, {9, 3}, {10, 4}, {11, 0}, {12, 2},
        {13, 1}, {14, 0}, {15, 4}, {16, 168}, {17, 1}, {18, 32}, {20, 1}, {21, 4}, {22, 1}, {23, 1},
        {24, 1}, {25, 1}, {26, 1}, {27, 1}, {28, 1}, {29, 1}, {30, 8}, {31, 8}, {32, 2}, {33, 1},
        {35, 1}, {36, 1}, {37, 60}}
#End Region

#Region "Answers"
    Private Function Ok(ByVal Cmd As Byte) As Byte()
        Return Reply(Cmd, Define.ResultCode.Success, New Byte() {})
    End Function

    Private Function Fail(ByVal Cmd As Byte, ByVal Result As Byte) As Byte()
        Return Reply(Cmd, Result, New Byte() {})
    End Function

    ''' <summary>Success when Done, else the result code given.</summary>
    Private Function Outcome(ByVal Cmd As Byte, ByVal Done As Boolean, ByVal Otherwise As Byte) As Byte()
        Return If(Done, Ok(Cmd), Fail(Cmd, Otherwise))
    End Function

    Private Function Found(ByVal Cmd As Byte, ByVal Table As IDictionary(Of Integer, Byte()), ByVal Key As Integer) As Byte()
        Dim V() As Byte = Nothing
        If Table.TryGetValue(Key, V) Then Return Reply(Cmd, Define.ResultCode.Success, V)
        Return Fail(Cmd, 1)
    End Function

    ''' <summary>Adds Count records of Size bytes from P(1), each under its first byte.</summary>
    Private Function AddRecords(ByVal Cmd As Byte, ByVal Table As IDictionary(Of Integer, Byte()), ByVal P() As Byte, ByVal Size As Integer) As Byte()
        If P.Length < 1 + P(0) * Size Then Return Fail(Cmd, 5)
        For I As Integer = 0 To P(0) - 1
            Dim R() As Byte = Slice(P, 1 + I * Size, Size)
            Table(R(0)) = R
        Next
        Return Ok(Cmd)
    End Function

    ''' <summary>16-19 the count, then one byte an ID from 20.</summary>
    Private Function IDList(ByVal Cmd As Byte, ByVal Keys As IEnumerable(Of Integer)) As Byte()
        Return Reply(Cmd, Define.ResultCode.Success, Join(Bytes(Keys.Count, 4), Keys.Select(Function(K) CByte(K)).ToArray()))
    End Function

    ''' <summary>B16 the count, then the records.</summary>
    Private Function CountedList(ByVal Cmd As Byte, ByVal Records As IEnumerable(Of Byte())) As Byte()
        Return Reply(Cmd, Define.ResultCode.Success, Join(New Byte() {CByte(Records.Count)}, Records.SelectMany(Function(R) R).ToArray()))
    End Function

    Private Function Answer(ByVal Cmd As Byte, ByVal P() As Byte) As Byte()
        Try
            SyncLock Store
                Return AnswerStored(Cmd, P)
            End SyncLock
        Catch ex As IndexOutOfRangeException
            Return Fail(Cmd, 5) ' a request shorter than its command needs
        Catch ex As Exception
            Return Fail(Cmd, 2)
        End Try
    End Function

    Private Function AnswerStored(ByVal Cmd As Byte, ByVal P() As Byte) As Byte()
        Dim UserID As UInteger
        Select Case CType(Cmd, CommandType)
            ' Users
            Case CommandType.UserDeletion
                UserID = CUInt(Num(P, 0, 4))
                AntiPassBackLevels.Remove(UserID)
                Return Outcome(Cmd, Users.Remove(UserID), 3)
            Case CommandType.AllUsersDeletion
                Users.Clear()
                AntiPassBackLevels.Clear()
                Return Ok(Cmd)
            Case CommandType.QueryThatAUserIDIsAlreadyAssigned
                Return Outcome(Cmd, Users.ContainsKey(CUInt(Num(P, 0, 4))), 1)
            Case CommandType.QueryTheNumberOfAlreadyRegisteredUsers
                Return Reply(Cmd, Define.ResultCode.Success, Join(Bytes(Users.Count, 4), Bytes(UserCapacity - Users.Count, 4), Bytes(UserCapacity, 4)))
            Case CommandType.QueryThatACardNoIsAlreadyAssigned
                Return Outcome(Cmd, FindCard(Num(P, 0, 8), UserID), 1)
            Case CommandType.RetrievingUserIDList
                Return Reply(Cmd, Define.ResultCode.Success, Join(Bytes(Users.Count, 4), Users.Keys.SelectMany(Function(K) Bytes(K, 4)).ToArray()))
            Case CommandType.RegisterModifyUserData
                UserID = CUInt(Num(P, 0, 4))
                If P.Length < 85 Then Return Fail(Cmd, 5)
                If P(4) = 0 AndAlso Users.ContainsKey(UserID) Then Return Fail(Cmd, 6)
                Dim Owner As UInteger
                Dim Card As ULong = Num(P, 5, 8)
                If Card <> 0 AndAlso FindCard(Card, Owner) AndAlso Owner <> UserID Then Return Fail(Cmd, &HC)
                If Not Users.ContainsKey(UserID) AndAlso Users.Count >= UserCapacity Then Return Fail(Cmd, &HA)
                Users(UserID) = P
                Return Ok(Cmd)
            Case CommandType.GetUserData
                Dim U() As Byte = Nothing
                If Users.TryGetValue(CUInt(Num(P, 0, 4)), U) Then Return Reply(Cmd, Define.ResultCode.Success, U)
                Return Fail(Cmd, 3)
            Case CommandType.ChangeUserAntiPassBackLevel
                AntiPassBackLevels(CUInt(Num(P, 0, 4))) = P(4)
                Return Ok(Cmd)
            Case CommandType.GetCurrentUserAntiPassBackLevel
                Dim Level As Byte = 0
                AntiPassBackLevels.TryGetValue(CUInt(Num(P, 0, 4)), Level)
                Return Reply(Cmd, Define.ResultCode.Success, New Byte() {Level})
            Case CommandType.ScanFingerprintTemplateFromTerminal
                Return Fail(Cmd, &H15) ' no finger is put on this terminal's reader
            Case CommandType.SetBF50CardNo
                BF50Cards = Slice(P, 0, 400)
                Return Ok(Cmd)
            Case CommandType.GetBF50CardNo
                Dim Count As Integer = 0
                While Count < 50 AndAlso Num(BF50Cards, Count * 8, 8) <> 0
                    Count += 1
                End While
                Return Reply(Cmd, Define.ResultCode.Success, Join(New Byte() {CByte(Count)}, Slice(BF50Cards, 0, Count * 8)))
            Case CommandType.SetFacilityCodeForDegradeModeUsage
                FacilityCode = P
                Return Ok(Cmd)
            Case CommandType.GetFacilityCodeForDegradeModeUsage
                Return Reply(Cmd, Define.ResultCode.Success, FacilityCode)

            ' Clock, system
            Case CommandType.AskingCurrentTimeAndDate
                Dim T As Date = Clock()
                Return Reply(Cmd, Define.ResultCode.Success, New Byte() {CByte(T.Second), CByte(T.Minute), CByte(T.Hour), CByte(T.DayOfWeek), CByte(T.Month), CByte(T.Day), CByte(T.Year - 2000)})
            Case CommandType.SetNewTimeAndDate
                Try
                    ClockOffset = New Date(2000 + P(6), P(4), P(5), P(2), P(1), P(0)) - Now
                Catch ex As ArgumentException
                    Return Fail(Cmd, &H11)
                End Try
                Return Ok(Cmd)
            Case CommandType.RebootSystem
                Return Ok(Cmd)
            Case CommandType.GetSerialNumber
                Return Reply(Cmd, Define.ResultCode.Success, Bytes(Serial, 3))
            Case CommandType.GetSystemInformation
                ' 16 model, 17-19 serial, 20-23 users, 24-27 capacity, 28-47 firmware, 48 defense,
                ' 49 fire detection and 50 fire alarm input (0 = enabled / on).
                Return Reply(Cmd, Define.ResultCode.Success, Join(New Byte() {CByte(ModelID And &HFF)}, Bytes(Serial, 3), Bytes(Users.Count, 4), Bytes(UserCapacity, 4),
                    Slice(Text.Encoding.ASCII.GetBytes(Firmware), 0, 20), New Byte() {If(Defense, CByte(1), CByte(0)), If(FireDetection, CByte(0), CByte(1)), If(FireAlarm, CByte(0), CByte(1))}))
            Case CommandType.ChangeAlarmDefenseState
                If P(0) = 0 Then Defense = P(1) = 1 Else FireDetection = P(1) = 1
                Return Ok(Cmd)
            Case CommandType.AuthenticateMD5Passcode
                Using Md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                    Return Reply(Cmd, Define.ResultCode.Success, Md5.ComputeHash(Join(Slice(P, 0, 4), Text.Encoding.ASCII.GetBytes(Passcode))))
                End Using

            ' Passwords and parameters
            Case CommandType.ChangeAdminCommonPassword
                Passwords(P(0)) = Slice(P, 1, 8)
                Return Ok(Cmd)
            Case CommandType.GetAdminCommonPassword
                Return Reply(Cmd, Define.ResultCode.Success, If(Passwords.ContainsKey(P(0)), Passwords(P(0)), New Byte(7) {}))
            Case CommandType.SetWebLogonPassword
                WebLogons(P(0)) = Slice(P, 1, 82)
                Return Ok(Cmd)
            Case CommandType.GetWebLogonPassword
                Return Reply(Cmd, Define.ResultCode.Success, If(WebLogons.ContainsKey(P(0)), WebLogons(P(0)), New Byte(81) {}))
            Case CommandType.ConfigureSystemParameter
                If P(0) = 0 Then Return Ok(Cmd) ' save configuration: kept already
                If Not ParameterSize.ContainsKey(P(0)) Then Return Fail(Cmd, 9)
                Dim Value() As Byte = Slice(P, 1, P.Length - 1)
                If P(0) = Request.ConfigureSystemParameterRequest.ParameterType.IPCameraIP Then
                    If Value.Length = 0 Then Return Fail(Cmd, 9)
                    Cameras(Value(0)) = Value
                Else
                    Parameters(P(0)) = Value
                End If
                Return Ok(Cmd)
            Case CommandType.GetSystemParameter
                If Not ParameterSize.ContainsKey(P(0)) Then Return Fail(Cmd, &H12)
                Dim Value() As Byte = Nothing
                If P(0) = Request.ConfigureSystemParameterRequest.ParameterType.IPCameraIP Then
                    Dim Index As Byte = If(P.Length > 1, P(1), CByte(0))
                    If Not Cameras.TryGetValue(Index, Value) Then Value = Join(New Byte() {Index}, New Byte(166) {})
                ElseIf Not Parameters.TryGetValue(P(0), Value) Then
                    Value = If(P(0) = Request.ConfigureSystemParameterRequest.ParameterType.SEMACID, Bytes(TerminalID, 2), New Byte(ParameterSize(P(0)) - 1) {})
                End If
                Return Reply(Cmd, Define.ResultCode.Success, Join(New Byte() {P(0)}, Value))
            Case CommandType.SetMultiBadgeID
                Return AddRecords(Cmd, MultiBadges, P, 13)
            Case CommandType.GetMultiBadgeID
                Return CountedList(Cmd, MultiBadges.Values)
            Case CommandType.SetAlarmEmailAddress
                AlarmEmail = Slice(P, 0, 322)
                Return Ok(Cmd)
            Case CommandType.GetAlarmEmailAddress
                Return Reply(Cmd, Define.ResultCode.Success, AlarmEmail)
            Case CommandType.SetAlarmLevel
                Return AddRecords(Cmd, AlarmLevels, P, 6)
            Case CommandType.GetAllAlarmLevel
                Return CountedList(Cmd, AlarmLevels.Values)
            Case CommandType.SetAlarmLevelV2
                AlarmGroups(P(0)) = Slice(P, 0, 7)
                Return Ok(Cmd)
            Case CommandType.GetAllAlarmLevelV2
                Return Reply(Cmd, Define.ResultCode.Success, AlarmGroups.Values.SelectMany(Function(R) R).ToArray())
            Case CommandType.SetFunctionKeyDefinition
                FunctionKeys(CInt(Num(P, 0, 2))) = Slice(P, 2, 32)
                Return Ok(Cmd)
            Case CommandType.DeleteFunctionKeyDefinition
                Return Outcome(Cmd, FunctionKeys.Remove(CInt(Num(P, 0, 2))), 1)
            Case CommandType.SetFunctionKeyTrigger
                FunctionKeyTriggers(CInt(Num(P, 0, 2))) = Slice(P, 2, 4)
                Return Ok(Cmd)
            Case CommandType.DeleteFunctionKeyTrigger
                Return Outcome(Cmd, FunctionKeyTriggers.Remove(CInt(Num(P, 0, 2))), 1)
            Case CommandType.SetWebpassIP
                WebpassIP = Slice(P, 0, 32)
                Return Ok(Cmd)
            Case CommandType.GetWebpassIP
                Return Reply(Cmd, Define.ResultCode.Success, WebpassIP)
            Case CommandType.SetMifareKey
                MifareKey = Slice(P, 0, 20)
                Return Ok(Cmd)
            Case CommandType.GetMifareKey
                Return Reply(Cmd, Define.ResultCode.Success, MifareKey)

            ' Time sets, time zones, groups, holidays (the get-one commands name the ID at byte 9)
            Case CommandType.AddTimeSet
                Return AddRecords(Cmd, TimeSets, P, 5)
            Case CommandType.DeleteOneTimeSet
                Return Outcome(Cmd, TimeSets.Remove(P(0)), 1)
            Case CommandType.DeleteAllTimeSet
                TimeSets.Clear()
                Return Ok(Cmd)
            Case CommandType.GetOneTimeSet
                Return Found(Cmd, TimeSets, P(0))
            Case CommandType.RetrievingTimeSetIDlist
                Return IDList(Cmd, TimeSets.Keys)
            Case CommandType.AddTimeZone
                Return AddRecords(Cmd, TimeZones, P, 129)
            Case CommandType.DeleteOneTimeZone
                Return Outcome(Cmd, TimeZones.Remove(P(0)), 1)
            Case CommandType.DeleteAllTimeZone
                TimeZones.Clear()
                Return Ok(Cmd)
            Case CommandType.GetOneTimeZone
                Return Found(Cmd, TimeZones, P(0))
            Case CommandType.RetrievingTimeZoneIDlist
                Return IDList(Cmd, TimeZones.Keys)
            Case CommandType.AddGroup
                Return AddRecords(Cmd, Groups, P, 10)
            Case CommandType.DeleteOneGroup
                Return Outcome(Cmd, Groups.Remove(P(0)), 1)
            Case CommandType.DeleteAllGroup
                Groups.Clear()
                Return Ok(Cmd)
            Case CommandType.GetOneGroup
                Return Found(Cmd, Groups, P(0))
            Case CommandType.RetrievingGroupIDlist
                Return IDList(Cmd, Groups.Keys)
            Case CommandType.AddHoliday
                Return AddRecords(Cmd, Holidays, P, 3)
            Case CommandType.DeleteOneHoliday
                Return Outcome(Cmd, Holidays.Remove(P(0)), 1)
            Case CommandType.DeleteAllHoliday
                Holidays.Clear()
                Return Ok(Cmd)
            Case CommandType.GetAllHoliday
                Return CountedList(Cmd, Holidays.Values)

            ' Doors
            Case CommandType.DoorSetting, CommandType.DoorSettingForBF
                Dim Size As Integer = If(Cmd = CommandType.DoorSettingForBF, 6, 4)
                Dim S() As Byte = DoorSetting(P(0))
                For I As Integer = 0 To P(1) - 1
                    Dim R() As Byte = Slice(P, 2 + I * Size, Size)
                    Dim At() As Integer = Nothing
                    If Not DoorParameterAt.TryGetValue(R(0), At) Then Return Fail(Cmd, 9)
                    Select Case R(0)
                        Case 16, 17, 24, 25
                            S(At(0) - 16) = R(1)
                            S(At(0) - 15) = R(2)
                        Case Else
                            S(At(0) - 16) = R(2)
                    End Select
                    If At(1) > 0 Then S(At(1) - 16) = R(3)
                    If Size = 6 AndAlso At(2) > 0 Then S(At(2) - 16) = R(4)
                    If Size = 6 AndAlso At(3) > 0 Then S(At(3) - 16) = R(5)
                Next
                Return Ok(Cmd)
            Case CommandType.GetDoorSetting
                Return Reply(Cmd, Define.ResultCode.Success, Slice(DoorSetting(P(0)), 0, 29))
            Case CommandType.GetDoorSettingForBF
                Return Reply(Cmd, Define.ResultCode.Success, DoorSetting(P(0)))
            Case CommandType.RelayRemoteControlForDoorLock
                For I As Integer = 0 To 7
                    If (P(0) = &HFF OrElse P(0) = I + 1) AndAlso Security(I) <> 3 Then Security(I) = P(1)
                Next
                Threading.ThreadPool.QueueUserWorkItem(AddressOf SendKeepAlive)
                Return Ok(Cmd)
            Case CommandType.GetRelayStatusForDoorLock
                Return Reply(Cmd, Define.ResultCode.Success, Security)
            Case CommandType.GetDoorSensorStatus
                Return Reply(Cmd, Define.ResultCode.Success, Sensor)
            Case CommandType.AutoSearchBF50BF20, CommandType.GetBF50BF20Status, CommandType.GetBF333Status
                Return Reply(Cmd, Define.ResultCode.Success, BF50)
            Case CommandType.PulseOpenDoor, CommandType.PulseOpenDoorOut, CommandType.BF50RelayControlNo2No3, CommandType.Relay2Control, CommandType.RemotePulseOpenOneFloor
                Return Ok(Cmd)
            Case CommandType.GetAllRingDefinition
                Return Reply(Cmd, Define.ResultCode.Success, Rings)
            Case CommandType.SetAllRingDefinition
                Rings = Slice(P, 0, 488)
                Return Ok(Cmd)
            Case CommandType.DeleteAllRingDefinition
                Rings = NoRings()
                Return Ok(Cmd)

            ' Lift
            Case CommandType.SetLiftUserType
                LiftUserType = P(0)
                Return Ok(Cmd)
            Case CommandType.GetLiftUserType
                Return Reply(Cmd, Define.ResultCode.Success, New Byte() {LiftUserType})
            Case CommandType.SetStartFloor
                StartFloor = P(0)
                Return Ok(Cmd)
            Case CommandType.SetAccessibleFloorForSpecifiedGroup
                Floors(P(0)) = Slice(P, 1, 16)
                Return Ok(Cmd)
            Case CommandType.ClearAllFloorInfo
                Floors.Clear()
                StartFloor = 1
                Return Ok(Cmd)

            ' Logs
            Case CommandType.QueryingTheNumberOfLog
                Return Reply(Cmd, Define.ResultCode.Success, Join(Bytes(Logs.Count, 4), Bytes(LogCapacity, 4)))
            Case CommandType.RetrievingAllEntryExitLog
                Return Retrieve(Cmd, Logs.ToList(), True)
            Case CommandType.RetrievingAllLatestLogsOnTheDORTAVO
                Return Retrieve(Cmd, Logs.Skip(Math.Max(0, Logs.Count - 255)).ToList(), False)
            Case CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO
                Return Retrieve(Cmd, Logs.Where(Function(L) Not L.Retrieved).ToList(), True)
            Case CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
                ' Left as not retrieved: the host deletes what it has stored, then asks again.
                Return Retrieve(Cmd, Logs.Where(Function(L) Not L.Retrieved).Take(255).ToList(), False)
            Case CommandType.DeletingAllEntryExitLog
                Logs.Clear()
                Return Ok(Cmd)
            Case CommandType.DeleteAllNoneRetrievedLogsOnTheDORTAVO
                Logs.RemoveAll(Function(L) Not L.Retrieved)
                Return Ok(Cmd)
            Case CommandType.DeleteSpecifiedNoneRetrievedLogsOnTheDORTAVO
                Dim Indexes As New HashSet(Of Integer)
                For I As Integer = 0 To P(0) - 1
                    Indexes.Add(CInt(Num(P, 1 + I * 4, 4)))
                Next
                Logs.RemoveAll(Function(L) Indexes.Contains(L.Index))
                Return Ok(Cmd)

            Case Else
                Return Fail(Cmd, 8)
        End Select
    End Function

    Private Function Retrieve(ByVal Cmd As Byte, ByVal L As List(Of LogRecord), ByVal Mark As Boolean) As Byte()
        If Mark Then L.ForEach(Sub(R) R.Retrieved = True)
        Return LogFrames(Cmd, L)
    End Function
#End Region
End Class
