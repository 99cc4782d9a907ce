Namespace Request
    ''' <summary>
    ''' Turns an alarm defense on or off: 9 the AlarmType, 10 EnabledOrNot; 13 bytes.
    ''' </summary>
    Public Class ChangeAlarmDefenseStateRequest
        Inherits IRequest

        Public Enum AlarmType
            All = 0
            Fire = 1
        End Enum

        Public Enum EnabledOrNot
            Disabled = 0
            Enabled = 1
        End Enum

        Private _Type As AlarmType
        Private _State As EnabledOrNot

        Public Sub New(ByVal TerminalID As Integer, ByVal Type As AlarmType, ByVal State As EnabledOrNot)
            Me.TerminalID = TerminalID
            _Type = Type
            _State = State
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(2)
                B(9) = CByte(_Type)
                B(10) = CByte(_State)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.ChangeAlarmDefenseState
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets the alarm mail, in the fields GetAlarmEmailAddress answers with, moved from 16 to 9:
    ''' 9 location (59 bytes), 68 mail server (47), 115 and 162 the two addresses (47 each), 209
    ''' sender (47), 256 SMTP authentication flag, 257 user name (45), 302 password (29); 333 bytes.
    ''' </summary>
    Public Class SetAlarmEmailAddressRequest
        Inherits IRequest

        Public DORTAVOLocation As String = String.Empty
        Public MailServer As String = String.Empty
        Public AlarmEmailAddress01 As String = String.Empty
        Public AlarmEmailAddress02 As String = String.Empty
        Public MailFrom As String = String.Empty
        Public SMTPServerRequireAuth As Integer = 0
        Public SMTPUserName As String = String.Empty
        Public SMTPPassword As String = String.Empty

        Public Sub New(ByVal TerminalID As Integer)
            Me.TerminalID = TerminalID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(322)
                SetStringIntoBytes(B, 9, 59, DORTAVOLocation)
                SetStringIntoBytes(B, 68, 47, MailServer)
                SetStringIntoBytes(B, 115, 47, AlarmEmailAddress01)
                SetStringIntoBytes(B, 162, 47, AlarmEmailAddress02)
                SetStringIntoBytes(B, 209, 47, MailFrom)
                B(256) = CByte(SMTPServerRequireAuth)
                SetStringIntoBytes(B, 257, 45, SMTPUserName)
                SetStringIntoBytes(B, 302, 29, SMTPPassword)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetAlarmEmailAddress
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets alarm levels, in the records GetAllAlarmLevel answers with: 9 the count, then 6 bytes
    ''' a record from 10: index, level, latched time (2 bytes), alarm, IP camera.
    ''' </summary>
    Public Class SetAlarmLevelRequest
        Inherits IRequest

        ''' <summary>
        ''' The event an alarm level is for; the order is that of the flags of
        ''' SetAlarmLevelRequestV2.AlarmGroup.
        ''' </summary>
        Public Enum AlarmIndexType
            UnregisteredUser
            DeactivatedUser
            NotAllowedDoor
            MultiBadgeViolation
            TimeZoneViolation
            ExpiredUser
            AntiPassbackViolation
            DoorOpenTooLong
            BackupPowerUsed
            TamperSwitchBreakdown
            BF50ConnectionDown
            DoorIntruded
            DuressAlarmOn
            FireAlarmOn
        End Enum

        Public Enum IsActive
            Deactivated = 0
            Active = 1
        End Enum

        Public Class AlarmLevel
            Public Index As AlarmIndexType
            Public Level As Integer
            Public LatchedTime As UInt16
            Public Alarm As IsActive
            Public IPCamera As IsActive
        End Class

        Private _List As List(Of AlarmLevel)

        Public Sub New(ByVal TerminalID As Integer, ByVal List As List(Of AlarmLevel))
            Me.TerminalID = TerminalID
            _List = List
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1 + _List.Count * 6)
                B(9) = CByte(_List.Count)
                For i As Integer = 0 To _List.Count - 1
                    Dim At As Integer = 10 + i * 6
                    B(At) = CByte(_List(i).Index)
                    B(At + 1) = CByte(_List(i).Level)
                    SetShortIntoBytes(B, At + 2, _List(i).LatchedTime)
                    B(At + 4) = CByte(_List(i).Alarm)
                    B(At + 5) = CByte(_List(i).IPCamera)
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetAlarmLevel
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets one output's alarm group, in the record GetAllAlarmLevelV2 answers with: 9 the group
    ''' (AlarmType), 10-11 the latched time, 12-13 the flag word (bit 0 UnregisteredUser up to bit
    ''' 13 FireAlarmOn, in AlarmGroup's order), 14-15 zero; 18 bytes.
    ''' </summary>
    Public Class SetAlarmLevelRequestV2
        Inherits IRequest

        Public Enum AlarmType
            Relay1 = 1
            Relay2 = 2
            Relay3 = 3
            IPCameraAlert = 4
            EmailAlert = 5
        End Enum

        Public Enum IsActive
            [False] = 0
            [True] = 1
        End Enum

        Public Class AlarmGroup
            Public GroupIndex As AlarmType
            Public LatchedTime As UInt16
            Public UnregisteredUser As IsActive
            Public DeactivatedUser As IsActive
            Public NotAllowedDoor As IsActive
            Public MultiBadgeViolation As IsActive
            Public TimeZoneViolation As IsActive
            Public ExpiredUser As IsActive
            Public AntiPassbackViolation As IsActive
            Public DoorOpenTooLong As IsActive
            Public BackupPowerUsed As IsActive
            Public TamperSwitchBreakdown As IsActive
            Public BF50ConnectionDown As IsActive
            Public DoorIntruded As IsActive
            Public DuressAlarmOn As IsActive
            Public FireAlarmOn As IsActive

            Public Sub New(ByVal GroupIndex As AlarmType)
                Me.GroupIndex = GroupIndex
            End Sub
        End Class

        Private _Group As AlarmGroup

        Public Sub New(ByVal TerminalID As Integer, ByVal Group As AlarmGroup)
            Me.TerminalID = TerminalID
            _Group = Group
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(7)
                With _Group
                    Dim Flags() As IsActive = {.UnregisteredUser, .DeactivatedUser, .NotAllowedDoor, .MultiBadgeViolation,
                        .TimeZoneViolation, .ExpiredUser, .AntiPassbackViolation, .DoorOpenTooLong, .BackupPowerUsed,
                        .TamperSwitchBreakdown, .BF50ConnectionDown, .DoorIntruded, .DuressAlarmOn, .FireAlarmOn}
                    Dim Word As Integer = 0
                    For i As Integer = 0 To Flags.Length - 1
                        If Flags(i) = IsActive.True Then Word = Word Or (1 << i)
                    Next
                    B(9) = CByte(.GroupIndex)
                    SetShortIntoBytes(B, 10, .LatchedTime)
                    SetShortIntoBytes(B, 12, CUShort(Word))
                End With
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetAlarmLevelV2
            End Get
        End Property
    End Class
End Namespace
