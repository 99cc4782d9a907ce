Namespace Request
    ''' <summary>
    ''' Sets some parameters of one door: 9 the door number, 10 the count, then 4 bytes a parameter
    ''' from 11: the ParameterType code, Value (2 bytes), Value2. A parameter's code is its place in
    ''' the GetDoorSetting reply (code n is read at offset 16 + n).
    ''' </summary>
    Public Class DoorSettingRequest
        Inherits IRequest

        Public Enum ParameterType
            FirstSpecifiedCardINTimeZoneIndex = 1
            MultipleBadgeAndAdminPasswordTimeZoneIndex = 2
            MultipleBadgeAndPersonalPasswordTimeZoneIndex = 3
            MultipleBadgeTimeZoneIndex = 4
            CardAndAdminPasswordTimeZoneIndex = 5
            AdminPasswordTimeZoneIndex = 6
            CardAndPersonalPasswordTimeZoneIndex = 7
            CommonPasswordTimeZoneIndex = 8
            CardOnlyTimeZoneIndex = 9
            CardOrCommonPasswordTimeZoneIndex = 10
            LockReleaseTimeZoneIndex = 11
            ExitButtonTimeZoneIndex = 12
            AntiPassBackLevel = 13
            DualInterlockingChecking = 14
            RemoteGrantNeeded = 15
            LockReleaseTime = 16
            DoorOpenDelayTime = 17
            AccessLogRecord = 18
            DoorSensorMode = 20
            StillOpenDelayTime = 21
            DegradeMode = 22
            DoorRelayEnergized = 23
            LockReleaseTime_Out = 24
            DoorOpenDelayTime_Out = 25
            RelayModeForBiosense = 26
        End Enum

        ''' <summary>
        ''' Value and Value2 are the IN side (for a time zone: its ID and the double/triple or
        ''' first-card type; for the anti-passback level: IN and OUT level); ValueOut and
        ''' Value2Out the OUT side, sent by DoorSettingForBFRequest only.
        ''' </summary>
        Public Class DoorPara
            Public Type As ParameterType
            Public Value As Integer
            Public Value2 As Integer
            Public ValueOut As Integer
            Public Value2Out As Integer

            Public Sub New(ByVal Type As ParameterType, ByVal Value As Integer, ByVal Value2 As Integer)
                Me.Type = Type
                Me.Value = Value
                Me.Value2 = Value2
            End Sub

            Public Sub New(ByVal Type As ParameterType, ByVal Value As Integer, ByVal Value2 As Integer, ByVal ValueOut As Integer, ByVal Value2Out As Integer)
                Me.New(Type, Value, Value2)
                Me.ValueOut = ValueOut
                Me.Value2Out = Value2Out
            End Sub
        End Class

        Private _DoorNo As Integer
        Private _Paras As List(Of DoorPara)

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal Paras As List(Of DoorPara))
            Me.TerminalID = TerminalID
            _DoorNo = DoorNo
            _Paras = Paras
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim Size As Integer = If(CommandType = Define.CommandType.DoorSettingForBF, 6, 4)
                Dim B() As Byte = NewFrame(2 + _Paras.Count * Size)
                B(9) = CByte(_DoorNo)
                B(10) = CByte(_Paras.Count)
                For i As Integer = 0 To _Paras.Count - 1
                    Dim P As DoorPara = _Paras(i)
                    Dim At As Integer = 11 + i * Size
                    B(At) = CByte(P.Type)
                    SetShortIntoBytes(B, At + 1, CUShort(P.Value))
                    B(At + 3) = CByte(P.Value2)
                    If Size = 6 Then
                        B(At + 4) = CByte(P.ValueOut)
                        B(At + 5) = CByte(P.Value2Out)
                    End If
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DoorSetting
            End Get
        End Property
    End Class

    ''' <summary>
    ''' DoorSettingRequest for the BF and Biosense models, with the same parameter codes (their
    ''' place in the GetDoorSettingForBF reply) and 6 bytes a parameter: the code, Value (2 bytes),
    ''' Value2, ValueOut, Value2Out.
    ''' </summary>
    Public Class DoorSettingForBFRequest
        Inherits DoorSettingRequest

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal Paras As List(Of DoorPara))
            MyBase.New(TerminalID, DoorNo, Paras)
        End Sub

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DoorSettingForBF
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Reads the settings of one door: 9 the door number; 12 bytes.
    ''' </summary>
    Public Class GetDoorSettingRequest
        Inherits IRequest

        Private _DoorNo As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
            Me.TerminalID = TerminalID
            _DoorNo = DoorNo
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                B(9) = CByte(_DoorNo)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.GetDoorSetting
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetDoorSettingRequest for the BF and Biosense models: 9 the door number; 12 bytes.
    ''' </summary>
    Public Class GetDoorSettingForBFRequest
        Inherits GetDoorSettingRequest

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer)
            MyBase.New(TerminalID, DoorNo)
        End Sub

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.GetDoorSettingForBF
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Forces a door lock: 9 the door number (&amp;HFF every door), 10 the LockState, whose codes
    ''' are those of the security status in the keep-alive; 13 bytes.
    ''' </summary>
    Public Class RelayRemoteControlForDoorLockRequest
        Inherits IRequest

        Public Enum LockState
            ForceOpen = 0
            ForceClose = 1
            Normal = 2
        End Enum

        Private _DoorNo As Integer
        Private _State As LockState

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal State As LockState)
            Me.TerminalID = TerminalID
            _DoorNo = DoorNo
            _State = State
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(2)
                B(9) = CByte(_DoorNo)
                B(10) = CByte(_State)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.RelayRemoteControlForDoorLock
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Opens doors for one pulse: 9 a door mask, door n as bit n - 1 (as RealtimeTransactionRequest
    ''' sends it); 12 bytes.
    ''' </summary>
    Public Class PulseOpenDoorRequest
        Inherits IRequest

        Private _DoorList As List(Of Define.DoorNo)

        Public Sub New(ByVal TerminalID As Integer, ByVal DoorList As List(Of Define.DoorNo))
            Me.TerminalID = TerminalID
            _DoorList = DoorList
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                For Each Door As Define.DoorNo In _DoorList
                    B(9) = B(9) Or CByte(1 << (Door - 1))
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.PulseOpenDoor
            End Get
        End Property
    End Class
End Namespace
