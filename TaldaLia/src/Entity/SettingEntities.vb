Namespace Entity
    ''' <summary>The reply of a command that returns nothing but its result code.</summary>
    Public Class ExecuteResultEntity
        Inherits TaldaLia.IEntity
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return String.Empty
            End Get
        End Property
    End Class

    Public Class GetSerialNumberEntity
        Inherits TaldaLia.IEntity
        Public SerialNumber As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "SerialNumber:" & SerialNumber
            End Get
        End Property
    End Class

    Public Class GetAdminCommonPasswordEntity
        Inherits TaldaLia.IEntity
        Public Password As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Password:" & Password
            End Get
        End Property
    End Class

    Public Class GetWebLogonPasswordEntity
        Inherits TaldaLia.IEntity
        Public Account As String = String.Empty
        Public Password As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Account:" & Account & ",Password:" & Password
            End Get
        End Property
    End Class

    Public Class GetCurrentUserAntiPassBackLevelEntity
        Inherits TaldaLia.IEntity
        Public CurrentAPBLevel As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "APBLevel:" & CurrentAPBLevel
            End Get
        End Property
    End Class

    Public Class LiftUserlistTypeEntity
        Inherits TaldaLia.IEntity
        Public UserlistType As Request.SetLiftUserlistTypeRequest.LiftUserType
        Public Sub New(ByVal UserType As Request.SetLiftUserlistTypeRequest.LiftUserType)
            UserlistType = UserType
        End Sub
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "UserlistType:" & UserlistType.ToString()
            End Get
        End Property
    End Class

    ''' <summary>One parameter of the terminal (B16 names which one; see GetEntity.GetSystemParameterEntity).</summary>
    Public Class GetSystemParameterEntity
        Inherits TaldaLia.IEntity
        Public TerminalID As Integer = 0
        Public DORTAVOParameter As Integer = 0
        Public WGReaderFormat As Define.WGReaderType = Define.WGReaderType.WG26
        Public DortavoIPAddress As String = String.Empty
        Public DortavoSubnetMask As String = String.Empty
        Public DortavoGateway As String = String.Empty
        Public DortavoDNS As String = String.Empty
        Public ControlMode As Request.ConfigureSystemParameterRequest.ControlMode
        Public ListenPort As Integer = 0
        Public AntiPassBack As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public AntiPassBackToleranceTime As Integer = 0
        Public AntiDuress As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public AntiDuressPassword As String = String.Empty
        Public WebManagementPort As Integer = 0
        Public AlarmTriggerLevel As Integer = 0
        Public SoftwareIPAddress As String = String.Empty
        Public NextDortavoIP As String = String.Empty
        Public IPCameraIndex As Integer = 0
        Public IPCameraIP As String = String.Empty
        Public IPCameraPort As Integer = 0
        Public IPCameraType As Request.ConfigureSystemParameterRequest.IPCameraType
        Public Username As String = String.Empty
        Public Password As String = String.Empty
        Public CGI As String = String.Empty
        Public WorkingMode As Request.ConfigureSystemParameterRequest.WorkingMode
        Public TitleOnLCD As String = String.Empty
        Public DoubleClockInControl As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public DoubleClockInterval As Integer = 0
        Public CardNoDisplay As Request.ConfigureSystemParameterRequest.CardNoDisplayType
        Public CardIDDisplayFormat As Request.ConfigureSystemParameterRequest.CardIDDisplayFormatType
        Public FunctionKeyTriggerMode As Request.ConfigureSystemParameterRequest.FunctionKeyTriggerModeType
        Public SecurityLevelSetting As Integer = 0
        Public VerifyMode As Integer = 0
        Public SoundForVerifyCard As Integer = 0
        Public RecordIllegalFPAccess As Integer = 0
        Public ExternalReader As Integer = 0
        Public AddUserCard As String = String.Empty
        Public DeleteUserCard As String = String.Empty
        Public BypassMode As Integer = 0
        Public BypassModeBlackListEnabled As Integer = 0
        Public LCDSleepTime As Integer = 0
        Public SoundForKeyPad As Integer = 0
        Public AnnouncementOnLCD1 As String = String.Empty
        Public AnnouncementOnLCD2 As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Parameter:" & DORTAVOParameter
            End Get
        End Property
    End Class

    Public Class GetMultiBadgeIDEntity
        Inherits TaldaLia.IEntity
        Public ValueList As New List(Of Request.SetMultiBadgeIDRequest.MultiBadgeUserID)
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Count:" & ValueList.Count
            End Get
        End Property
    End Class

    ''' <summary>A time set as GetOneTimeSet returns it (B16 index, 17-20 start and end hour/minute).</summary>
    Public Class TimeSetEntity
        Inherits TaldaLia.IEntity
        Public Index As Integer = 0
        Public StartHour As Integer = 0
        Public StartMinute As Integer = 0
        Public EndHour As Integer = 0
        Public EndMinute As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "TimeSet:" & Index & "," & StartHour.ToString("00") & ":" & StartMinute.ToString("00") & "-" & EndHour.ToString("00") & ":" & EndMinute.ToString("00")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A time zone: a 129-byte block, byte 0 the zone ID and bytes 1-128 the zone data as the
    ''' client stores it (the same block AddTimeZoneRequest sends).
    ''' </summary>
    Public Class TimeZoneEntity
        Inherits TaldaLia.IEntity
        Public Index As Integer = 0
        Public ZoneData As Byte() = New Byte(127) {}
        Public Sub ToEntity(ByVal B As Byte())
            Index = B(0)
            Array.Copy(B, 1, ZoneData, 0, 128)
        End Sub
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "TimeZone:" & Index
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A group: a 10-byte block, byte 0 the group ID and bytes 1-9 its data (bytes 1-8 the time
    ''' zone of doors 1-8, byte 9 reserved).
    ''' </summary>
    Public Class GroupEntity
        Inherits TaldaLia.IEntity
        Public Index As Integer = 0
        Public GroupData As Byte() = New Byte(8) {}
        Public Sub ToEntity(ByVal B As Byte())
            Index = B(0)
            Array.Copy(B, 1, GroupData, 0, 9)
        End Sub
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Group:" & Index
            End Get
        End Property
    End Class

    Public Class HolidayEntity
        Inherits TaldaLia.IEntity
        Public Index As Integer = 0
        Public Month As Integer = 0
        Public Day As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Holiday:" & Index & "," & Month & "/" & Day
            End Get
        End Property
    End Class

    Public Class GetDoorSettingEntity
        Inherits TaldaLia.IEntity
        Public DoorNo As Integer = 0
        Public FirstSpecifiedCardINTimeZoneIndex As Integer = 0
        Public MultipleBadgeAndAdminPasswordTimeZoneIndex As Integer = 0
        Public MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple As Integer = 0
        Public MultipleBadgeAndPersonalPasswordTimeZoneIndex As Integer = 0
        Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple As Integer = 0
        Public MultipleBadgeTimeZoneIndex As Integer = 0
        Public MultipleBadgeTimeZoneIndex_DoubleTriple As Integer = 0
        Public CardAndAdminPasswordTimeZoneIndex As Integer = 0
        Public AdminPasswordTimeZoneIndex As Integer = 0
        Public CardAndPersonalPasswordTimeZoneIndex As Integer = 0
        Public CommonPasswordTimeZoneIndex As Integer = 0
        Public CardOnlyTimeZoneIndex As Integer = 0
        Public CardOrCommonPasswordTimeZoneIndex As Integer = 0
        Public LockReleaseTimeZoneIndex As Integer = 0
        Public LockReleaseTimeZoneIndex_AfterFirstCardNeeded As Integer = 0
        Public ExitButtonTimeZoneIndex As Integer = 0
        Public AntiPassBackINLevel As Integer = 0
        Public AntiPassBackOutLevel As Integer = 0
        Public DualInterlockingChecking As Integer = 0
        Public RemoteGrantNeeded As Integer = 0
        Public LockReleaseTime As Integer = 0
        Public DoorOpenDelayTime As Integer = 0
        Public AccessLogRecord As Integer = 0
        Public TwoWayControlforTimeZonelimitation As Integer = 0
        Public DoorSensorMode As Integer = 0
        Public StillOpenDelayTime As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Door:" & DoorNo & ",LockReleaseTime:" & LockReleaseTime & ",DoorOpenDelayTime:" & DoorOpenDelayTime
            End Get
        End Property
    End Class

    Public Class GetDoorSettingForBFEntity
        Inherits GetDoorSettingEntity
        Public Enum DoorRelay
            None = 0
            Relay1 = 1
            Relay2 = 2
        End Enum
        Public DegradeMode As Integer = 0
        Public DoorRelayEnergized As DoorRelay = DoorRelay.None
        Public LockReleaseTime_Out As Integer = 0
        Public DoorOpenDelayTime_Out As Integer = 0
        Public FirstSpecifiedCardINTimeZoneIndex_Out As Integer = 0
        Public MultipleBadgeAndAdminPasswordTimeZoneIndex_Out As Integer = 0
        Public MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple_Out As Integer = 0
        Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out As Integer = 0
        Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out As Integer = 0
        Public MultipleBadgeTimeZoneIndex_Out As Integer = 0
        Public MultipleBadgeTimeZoneIndex_DoubleTriple_Out As Integer = 0
        Public CardAndAdminPasswordTimeZoneIndex_Out As Integer = 0
        Public AdminPasswordTimeZoneIndex_Out As Integer = 0
        Public CardAndPersonalPasswordTimeZoneIndex_Out As Integer = 0
        Public CommonPasswordTimeZoneIndex_Out As Integer = 0
        Public CardOnlyTimeZoneIndex_Out As Integer = 0
        Public CardOrCommonPasswordTimeZoneIndex_Out As Integer = 0
        Public RelayModeForBiosense As Integer = 0
    End Class

    ''' <summary>Door01-08 of the door-state replies: one byte a door from offset 16.</summary>
    Public MustInherit Class DoorByteListEntity
        Inherits TaldaLia.IEntity
        Public ModelType As Define.ModelType = Define.ModelType.Unkown
        Public Door01 As Integer = 0
        Public Door02 As Integer = 0
        Public Door03 As Integer = 0
        Public Door04 As Integer = 0
        Public Door05 As Integer = 0
        Public Door06 As Integer = 0
        Public Door07 As Integer = 0
        Public Door08 As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return Door01 & "," & Door02 & "," & Door03 & "," & Door04 & "," & Door05 & "," & Door06 & "," & Door07 & "," & Door08
            End Get
        End Property
    End Class
    Public Class GetRelayStatusForDoorLockEntity
        Inherits DoorByteListEntity
    End Class
    Public Class DoorSensorStatusEntity
        Inherits DoorByteListEntity
    End Class
    Public Class BF50BF20StatusEntity
        Inherits DoorByteListEntity
    End Class
    Public Class BF333StatusEntity
        Inherits DoorByteListEntity
    End Class

    Public Class GetAllAlarmLevelEntity
        Inherits TaldaLia.IEntity
        Public ValueList As New List(Of Request.SetAlarmLevelRequest.AlarmLevel)
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Count:" & ValueList.Count
            End Get
        End Property
    End Class

    Public Class GetAllAlarmLevelEntityV2
        Inherits TaldaLia.IEntity
        Public Relay1 As Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
        Public Relay2 As Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
        Public Relay3 As Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
        Public IPCameraAlert As Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
        Public EmailAlert As Request.SetAlarmLevelRequestV2.AlarmGroup = Nothing
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "AlarmLevelV2"
            End Get
        End Property
    End Class

    Public Class GetAlarmEmailAddressEntity
        Inherits TaldaLia.IEntity
        Public Enum AuthType
            None = 0
            Required = 1
        End Enum
        Public DORTAVOLocation As String = String.Empty
        Public MailServer As String = String.Empty
        Public AlarmEmailAddress01 As String = String.Empty
        Public AlarmEmailAddress02 As String = String.Empty
        Public MailFrom As String = String.Empty
        Public SMTPServerRequireAuth As AuthType = AuthType.None
        Public SMTPUserName As String = String.Empty
        Public SMTPPassword As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "MailServer:" & MailServer & ",To:" & AlarmEmailAddress01
            End Get
        End Property
    End Class

    ''' <summary>IDs of a Retrieving*IDlist reply: one byte each from offset 20.</summary>
    Public MustInherit Class ByteIDListEntity
        Inherits TaldaLia.IEntity
        Public Items As New List(Of Integer)
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Count:" & Items.Count
            End Get
        End Property
    End Class
    Public Class RetrievingTimeSetIDListEntity
        Inherits ByteIDListEntity
    End Class
    Public Class RetrievingTimeZoneIDListEntity
        Inherits ByteIDListEntity
    End Class
    Public Class RetrievingGroupIDListEntity
        Inherits ByteIDListEntity
    End Class

    ''' <summary>
    ''' The bell schedule: eight 61-byte blocks (Monday..Sunday, Holiday), each thirty hour/minute
    ''' pairs then the ring time in seconds; a pair of &amp;HFF,&amp;HFF is an unused slot.
    ''' </summary>
    Public Class RingDefinitionEntity
        Inherits TaldaLia.IEntity

        Public Class RingClock
            Public Hour As Integer = &HFF
            Public Minute As Integer = &HFF
        End Class

        Public Class TimeGroup
            Public Time1 As New RingClock, Time2 As New RingClock, Time3 As New RingClock, Time4 As New RingClock, Time5 As New RingClock
            Public Time6 As New RingClock, Time7 As New RingClock, Time8 As New RingClock, Time9 As New RingClock, Time10 As New RingClock
            Public Time11 As New RingClock, Time12 As New RingClock, Time13 As New RingClock, Time14 As New RingClock, Time15 As New RingClock
            Public Time16 As New RingClock, Time17 As New RingClock, Time18 As New RingClock, Time19 As New RingClock, Time20 As New RingClock
            Public Time21 As New RingClock, Time22 As New RingClock, Time23 As New RingClock, Time24 As New RingClock, Time25 As New RingClock
            Public Time26 As New RingClock, Time27 As New RingClock, Time28 As New RingClock, Time29 As New RingClock, Time30 As New RingClock
            Public RingTime As Integer = 0

            Friend Function Times() As RingClock()
                Return New RingClock() {Time1, Time2, Time3, Time4, Time5, Time6, Time7, Time8, Time9, Time10, _
                    Time11, Time12, Time13, Time14, Time15, Time16, Time17, Time18, Time19, Time20, _
                    Time21, Time22, Time23, Time24, Time25, Time26, Time27, Time28, Time29, Time30}
            End Function
        End Class

        Public Monday As New TimeGroup, Tuesday As New TimeGroup, Wednesday As New TimeGroup, Thursday As New TimeGroup
        Public Friday As New TimeGroup, Saturday As New TimeGroup, Sunday As New TimeGroup, Holiday As New TimeGroup

        Friend Sub TransByteToEntity(ByVal Group As TimeGroup, ByVal B As Byte())
            Dim T As RingClock() = Group.Times()
            For i As Integer = 0 To 29
                T(i).Hour = B(i * 2)
                T(i).Minute = B(i * 2 + 1)
            Next
            Group.RingTime = B(60)
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "RingDefinition"
            End Get
        End Property
    End Class

    Public Class GetWebPassIPEntity
        Inherits TaldaLia.IEntity
        Public WebPassIP01 As String = String.Empty, WebPassIP02 As String = String.Empty, WebPassIP03 As String = String.Empty, WebPassIP04 As String = String.Empty
        Public WebPassIP05 As String = String.Empty, WebPassIP06 As String = String.Empty, WebPassIP07 As String = String.Empty, WebPassIP08 As String = String.Empty
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return WebPassIP01 & "," & WebPassIP02 & "," & WebPassIP03 & "," & WebPassIP04 & "," & WebPassIP05 & "," & WebPassIP06 & "," & WebPassIP07 & "," & WebPassIP08
            End Get
        End Property
    End Class

    Public Class MifareKeyEntity
        Inherits TaldaLia.IEntity
        Public KeyA As String = String.Empty
        Public KeyB As String = String.Empty
        Public IDBlock As Integer = 0
        Public KeyType As Integer = 0
        Public IDStartPosition As Integer = 0
        Public IDLength As Integer = 0
        Public IDMode As Integer = 0
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "KeyA:" & KeyA & ",KeyB:" & KeyB & ",Block:" & IDBlock
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The reply to an MD5 passcode challenge: the 16-byte MD5 at offset 16. It is right when it
    ''' equals Func.GetMD5Passcode(challenge) (MD5 of the 4 challenge bytes followed by the ASCII
    ''' of Settings.TerminalPasscode).
    ''' </summary>
    Public Class AuthenticateMD5PasscodeEntity
        Inherits TaldaLia.IEntity
        Public CalculateResult As Byte() = New Byte(15) {}
        Public Function IsEquel(ByVal Challenge As Byte()) As Boolean
            Dim Expected As Byte() = Func.GetMD5Passcode(Challenge)
            For i As Integer = 0 To 15
                If Expected(i) <> CalculateResult(i) Then Return False
            Next
            Return True
        End Function
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return BitConverter.ToString(CalculateResult)
            End Get
        End Property
    End Class
End Namespace

Namespace Entity
    ''' <summary>The terminal's clock, as the AskingCurrentTimeAndDate reply gives it.</summary>
    Public Class AskingCurrentTimeAndDateEntity
        Inherits TaldaLia.IEntity
        Public CurrentDateTime As DateTime = DateTime.MinValue
        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return CurrentDateTime.ToString("yyyy-MM-dd HH:mm:ss")
            End Get
        End Property
    End Class
End Namespace
