Namespace Entity
    ''' <summary>
    ''' A connected door controller, filled from its first keep-alive (GetEntity.GetTerminalEntity) or
    ''' from a GetSystemInformation reply; the host adds Name, Note, DeviceType, IsTA and Department.
    ''' </summary>
    Public Class TerminalEntity
        Inherits TaldaLia.IEntity

        Public ChannelID As String = String.Empty
        Public IPAddress As String = String.Empty
        Public Port As Integer = 0
        Public TerminalID As Integer = 0
        Public MacAddress As String = String.Empty
        Public ModelName As String = String.Empty
        Public ModelID As Integer = 0
        Public ModelType As Define.ModelType = Define.ModelType.Unkown
        Public Status As String = String.Empty
        Public SerialNo As String = String.Empty
        Public RegisteredUserNo As Integer = 0
        Public MaxUserCapacity As Integer = 0
        Public FirmwareVersion As String = String.Empty
        Public ProtocolType As String = String.Empty
        Public FPSize As Integer = 0
        Public CurrentDefenseState As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public FireAlarmDetection As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public CurrentFireAlarmInputState As Define.EnabledDisabledType = Define.EnabledDisabledType.Disabled
        Public Name As String = String.Empty
        Public Note As String = String.Empty
        Public DeviceType As Define.TypeOfDevice = Define.TypeOfDevice.Undefined
        Public IsTA As Boolean = False
        Public Department As String = String.Empty

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "TerminalID:" & TerminalID & ",Model:" & ModelName & ",SerialNo:" & SerialNo & ",Firmware:" & FirmwareVersion & ",Users:" & RegisteredUserNo & "/" & MaxUserCapacity
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The SystemInfo (&amp;H56) push: names and the layouts the terminal uses for its replies.
    ''' </summary>
    Public Class SystemInfoEntity
        Inherits TaldaLia.IEntity

        Public Enum TypeOfRealtimeLog
            Log20 = 0
            Log32 = 1
        End Enum
        Public Enum TypeOfIPCameraLog
            Normal = 0
            CardNo = 1
        End Enum
        Public Enum TypeOfDoorLog
            Log20 = 0
            Log32 = 1
        End Enum
        Public Enum TypeOfUserData
            Normal = 0
            WithEmployeeID = 1
        End Enum
        Public Enum TypeOfDoorSetting
            Normal = 0
            ForBF = 1
        End Enum

        Public ModelName As String = String.Empty
        Public Accessory1Name As String = String.Empty
        Public Accessory2Name As String = String.Empty
        Public Accessory3Name As String = String.Empty
        Public RealtimeLogType As TypeOfRealtimeLog = TypeOfRealtimeLog.Log20
        Public IPCameraLogType As TypeOfIPCameraLog = TypeOfIPCameraLog.Normal
        Public DoorLogType As TypeOfDoorLog = TypeOfDoorLog.Log20
        Public UserDataType As TypeOfUserData = TypeOfUserData.Normal
        Public DoorSettingType As TypeOfDoorSetting = TypeOfDoorSetting.Normal
        Public FingerprintSize As Integer = 0
        Public ModelType As Define.ModelType = Define.ModelType.Unkown

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Model:" & ModelName & ",FingerprintSize:" & FingerprintSize
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The state of one door, from the keep-alive (sensor at 44+n, security at 52+n, BF50 at 60+n).
    ''' </summary>
    Public Class DoorStatusEntity
        Inherits TaldaLia.IEntity

        ''' <summary>Codes as Define.GetDoorSensorStatusString reads them.</summary>
        Public Enum DoorSensorType
            NotUsed = &H0
            NormalOpen = &H1
            NormalClose = &H2
            ShortCircuit = &H3
            OpenCircuit = &H4
            Intruded = &H5
            OpenTooLong = &H6
            NotOpened = &H7
            NoResponse = &H8
        End Enum
        ''' <summary>Codes as Define.GetSecurityStatusString reads them.</summary>
        Public Enum SecurityType
            ForceOpen = &H0
            ForceClose = &H1
            Normal = &H2
            NotUsed = &H3
        End Enum
        ''' <summary>
        ''' Codes as Define.GetBF50AliveStatusString reads them. Normal and Alert are the names the
        ''' map lights use for a live reader and for one that does not answer.
        ''' </summary>
        Public Enum BF50AliveType
            NotFound = &H0
            BF50Alive = &H1
            WebPassAlive = &H2
            NoResponse = &H8
            Normal = BF50Alive
            Alert = NoResponse
        End Enum
        ''' <summary>
        ''' Alive and Exception are the names the map lights use for OnLine and NoResponse.
        ''' </summary>
        Public Enum AliveStatus
            OffLine = 0
            OnLine = 1
            NoResponse = 2
            Alive = OnLine
            Exception = NoResponse
        End Enum

        Public TerminalID As Integer = 0
        Public DoorNo As Integer = 0
        Public DoorSensorStatus As DoorSensorType = DoorSensorType.NotUsed
        Public SecurityStatus As SecurityType = SecurityType.Normal
        Public BF50AliveStatus As BF50AliveType = BF50AliveType.NotFound
        Public Alive As AliveStatus = AliveStatus.OffLine
        Public DoorSensorStatusString As String = String.Empty
        Public SecurityStatusString As String = String.Empty
        Public BF50AliveStatusString As String = String.Empty

        ''' <summary>
        ''' True when the door and its three states are the same (the texts follow the states).
        ''' </summary>
        Public Function EqualTo(ByVal Other As DoorStatusEntity) As Boolean
            If Other Is Nothing Then Return False
            Return DoorNo = Other.DoorNo AndAlso DoorSensorStatus = Other.DoorSensorStatus AndAlso _
                SecurityStatus = Other.SecurityStatus AndAlso BF50AliveStatus = Other.BF50AliveStatus AndAlso Alive = Other.Alive
        End Function

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Return "Door" & DoorNo & ":" & DoorSensorStatusString & "," & SecurityStatusString & "," & BF50AliveStatusString
            End Get
        End Property
    End Class
End Namespace
