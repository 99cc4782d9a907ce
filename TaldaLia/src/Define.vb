''' <summary>
''' Names the numeric codes used in device frames and logs, and turns raw codes into display text.
''' The enums fix each code's number, so received integers can be cast straight to them. The shared
''' Get…String functions map an integer through a Select Case and fall back to a "Code:" or "0x" hex
''' text for anything unlisted, so an unknown device code prints instead of throwing.
''' GetModelNameString and GetModelType read the same model IDs but group them separately, so a new
''' model needs a case in both. Nothing here keeps state, and the functions can be called in any
''' order.
''' </summary>
Public Class Define

    ''' <summary>
    ''' Values skip 5 and 6, and each member's number is the code itself, so renumbering a member
    ''' changes what existing codes mean.
    ''' </summary>
    Public Enum UserType
        NormalUser = &H0
        SuperUser = &H1
        Visitor = &H2
        GuardTouring = &H3
        DefenseCard = &H4
        Administrator = &H7
        Supervisor = &H8
    End Enum

    ''' <summary>
    ''' Administrator is 0, so an unassigned PasswordType reads as Administrator, not Common.
    ''' </summary>
    Public Enum PasswordType
        Administrator = &H0
        Common = &H1
    End Enum

    ''' <summary>
    ''' Doors count from 1, so casting 0 or 9 gives a DoorNo with no name.
    ''' </summary>
    Public Enum DoorNo
        Door01 = 1
        Door02 = 2
        Door03 = 3
        Door04 = 4
        Door05 = 5
        Door06 = 6
        Door07 = 7
        Door08 = 8
    End Enum

    ''' <summary>
    ''' Trigger is 0, so an unassigned DIORelayState variable reads as Trigger, not Normal.
    ''' </summary>
    Public Enum DIORelayState
        Trigger = &H0
        Normal = &H1
        None = &H2
    End Enum

    ''' <summary>
    ''' WG26 is 0 and is the value an unassigned field of this type takes.
    ''' </summary>
    Public Enum WGReaderType
        WG26 = &H0
        WG34 = &H1
    End Enum

    ''' <summary>
    ''' Disabled is 0, so an unassigned field of this type reads as Disabled.
    ''' </summary>
    Public Enum EnabledDisabledType
        Enabled = 1
        Disabled = 0
    End Enum

    ''' <summary>
    ''' Codes 0 to 8 match GetDoorSensorStatusString case for case. Unknown (-1) has no case there
    ''' and prints as "Code:-1".
    ''' </summary>
    Public Enum DoorSensorStatus
        NotUsed = &H0
        NormalOpen = &H1
        NormalClose = &H2
        ShortCircuit = &H3
        OpenCircuit = &H4
        Intruded = &H5
        OpenTooLong = &H6
        NotOpened = &H7
        NoResponse = &H8

        Unknown = -1
    End Enum

    ''' <summary>
    ''' These numbers differ from the direction digit in GetInOutIndicationString, where 1 is in and
    ''' 2 is out.
    ''' </summary>
    Public Enum InOutDirection
        OutDirection = 0
        InDirection = 1
    End Enum

    ''' <summary>
    ''' None is 0 and the levels run 1 to 10. GetUserDataEntity starts each user at Level1, not
    ''' None.
    ''' </summary>
    Public Enum BypassTimeZoneLevel
        None = 0
        Level1 = 1
        Level2 = 2
        Level3 = 3
        Level4 = 4
        Level5 = 5
        Level6 = 6
        Level7 = 7
        Level8 = 8
        Level9 = 9
        Level10 = 10
    End Enum

    Public Enum BaseProtocal
        TCP = 0
        UDP = 1
    End Enum

    Public Enum RelayMode
        None = &H0
        Relay1 = &H1
        Relay2 = &H2
        Software = &H3
    End Enum

    ''' <summary>
    ''' Every code below 10001 fits in one byte. Members are listed by topic, not by number: for
    ''' example, &amp;H1D and &amp;H1E sit after &amp;H66, and &amp;H58 sits after &amp;H59. Every
    ''' value is distinct, so a new command must take a number that is not yet used.
    ''' </summary>
    Public Enum CommandType
        UserDeletion = &H1
        AllUsersDeletion = &H2
        QueryThatAUserIDIsAlreadyAssigned = &H3
        QueryTheNumberOfAlreadyRegisteredUsers = &H4
        QueryThatACardNoIsAlreadyAssigned = &H5
        RetrievingUserIDList = &H6
        RegisterModifyUserData = &H7
        GetUserData = &H8
        SetBF50CardNo = &H9
        GetBF50CardNo = &HA
        GetFacilityCodeForDegradeModeUsage = &HB
        SetFacilityCodeForDegradeModeUsage = &HC


        AskingCurrentTimeAndDate = &H10
        SetNewTimeAndDate = &H11
        RebootSystem = &H12
        GetSerialNumber = &H13
        ChangeAdminCommonPassword = &H14
        GetAdminCommonPassword = &H15
        ConfigureSystemParameter = &H16
        GetSystemParameter = &H17
        SetWebLogonPassword = &H18
        GetWebLogonPassword = &H19
        SetMultiBadgeID = &H1A
        GetMultiBadgeID = &H1B
        GetSystemInformation = &H1C

        ScanFingerprintTemplateFromTerminal = &H1F
        AddTimeSet = &H20
        DeleteOneTimeSet = &H21
        DeleteAllTimeSet = &H22
        GetOneTimeSet = &H23
        AddTimeZone = &H24
        DeleteOneTimeZone = &H25
        DeleteAllTimeZone = &H26
        GetOneTimeZone = &H27
        AddGroup = &H28
        DeleteOneGroup = &H29
        DeleteAllGroup = &H2A
        GetOneGroup = &H2B
        AddHoliday = &H2C
        DeleteOneHoliday = &H2D
        DeleteAllHoliday = &H2E
        GetAllHoliday = &H2F

        DoorSetting = &H30
        GetDoorSetting = &H31
        RelayRemoteControlForDoorLock = &H32
        GetRelayStatusForDoorLock = &H33
        SetAlarmLevel = &H34
        GetAllAlarmLevel = &H35

        GetDoorSensorStatus = &H36
        BF50RelayControlNo2No3 = &H37

        ChangeUserAntiPassBackLevel = &H38
        GetCurrentUserAntiPassBackLevel = &H39

        AutoSearchBF50BF20 = &H3A
        GetBF50BF20Status = &H3B

        ChangeAlarmDefenseState = &H3C


        SetAlarmEmailAddress = &H3D
        GetAlarmEmailAddress = &H3E

        PulseOpenDoor = &H3F
        QueryingTheNumberOfLog = &H40
        RetrievingAllEntryExitLog = &H41
        DeletingAllEntryExitLog = &H42
        RetrievingAllLatestLogsOnTheDORTAVO = &H43
        RetrievingAllNoneRetrievedLogsOnTheDORTAVO = &H44
        DeleteAllNoneRetrievedLogsOnTheDORTAVO = &H45
        RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO = &H46
        DeleteSpecifiedNoneRetrievedLogsOnTheDORTAVO = &H47

        RetrievingTimeSetIDlist = &H48
        RetrievingTimeZoneIDlist = &H49
        RetrievingGroupIDlist = &H4A

        GetBF333Status = &H4B
        GetAllAlarmLevelV2 = &H4C
        SetAlarmLevelV2 = &H4D

        SetFunctionKeyDefinition = &H4E
        DeleteFunctionKeyDefinition = &H4F

        SetStartFloor = &H60
        ClearAllFloorInfo = &H62
        SetAccessibleFloorForSpecifiedGroup = &H63
        RemotePulseOpenOneFloor = &H65
        Relay2Control = &H66

        GetLiftUserType = &H1E
        SetLiftUserType = &H1D
        SetWebpassIP = &H70
        GetWebpassIP = &H71

        KeepAliveCheck = &H50
        RealtimeTransaction = &H51
        IPCameraCapturedinJPEG = &H52
        SetFunctionKeyTrigger = &H53
        DeleteFunctionKeyTrigger = &H54
        KeepAliveCheckV2 = &H55
        SystemInfo = &H56
        TerminalSysLog = &H57
        OffLineLogTransaction = &H59
        ''' <summary>
        ''' The code is not shown by any caller; &amp;H58 is free and both sides of this library use it.
        ''' </summary>
        AuthenticateMD5Passcode = &H58

        GetAllRingDefinition = &H5D
        SetAllRingDefinition = &H5E
        DeleteAllRingDefinition = &H5F

        PulseOpenDoorOut = &H6F

        DoorSettingForBF = &H90
        GetDoorSettingForBF = &H91

        SetMifareKey = &H98
        GetMifareKey = &H99

        DIOKeepAliveCheck = &HC0
        DIORealtimeTransaction = &HC1
        DIOReadIOState = &HC2
        DIOTriggerOutput = &HC3
        DIODeleteAllSystemLogs = &HC4

        ''' <summary>
        ''' The client-side codes run without gaps from 10001 up to DELETE_ATTLOG at 10023, so the
        ''' next one takes 10024.
        ''' </summary>
        ClearAdminPassword = 10001

        ''' <summary>
        ''' Commands of the other device families the client lists (the SFM1 and Hanvon screens and
        ''' frm_ExecuteDownload). Like ClearAdminPassword they only name a job on the client side:
        ''' they lie outside 0–255 and are never sent in a frame.
        ''' </summary>
        CancelDoorAlarm = 10002
        GetDoorLogCount = 10003
        GetDoorLog = 10004
        GetDoorAlarmCount2 = 10005
        GetDoorAlarmLog = 10006
        CMD_LOAD_USER_DATA = 10007
        CMD_LOAD_GROUP_DATA = 10008
        CMD_LOAD_RESOURCE_DATA = 10009
        CMD_LOAD_OPTION_DATA = 10010
        CMD_LOAD_HOLIDAY_DATA = 10011
        CMD_LOAD_SCHEDULE_DATA = 10012
        GetEntityList = 10013
        GetLogList = 10014
        GetLogList_Special = 10015
        GetLogListN = 10016
        GetLogListN_Special = 10017
        GetNextPage = 10018
        GetDayOfWeekList = 10019
        DOWNLOAD_DOORLOG = 10020
        DOWNLOAD_ATTLOG = 10021
        DOWNLOAD_OPERATION_LOG = 10022
        DELETE_ATTLOG = 10023

        ''' <summary>
        ''' Unknown (-1) lies below both the byte range and the client-side range, so it never
        ''' matches a real command.
        ''' </summary>
        Unknown = -1

    End Enum

    ''' <summary>
    ''' The high hex digit reads as the lock state (0 normal, 1 lock release time zone, 2 bypass on,
    ''' 3 bypass off) and the low digit as the direction (1 in, 2 out). For example, &amp;H21 gives
    ''' "Access IN during Bypass ON". Pairs that are not listed, such as &amp;H20 or &amp;H30, fall
    ''' to "Code:" plus unpadded upper-case hex, so &amp;H20 gives "Code:20".
    ''' </summary>
    Friend Shared Function GetInOutIndicationString(ByVal intN As Integer) As String
        Dim strReturn As String = ""

        Select Case intN
            Case &H0 : strReturn = "None"
            Case &H1 : strReturn = "Access IN during Normal State"
            Case &H2 : strReturn = "Access OUT during Normal State"

            Case &H10 : strReturn = "None during Lock Release Time zone"
            Case &H11 : strReturn = "Access IN during Lock Release Time zone (Normal State)"
            Case &H12 : strReturn = "Access OUT during Lock Release Time zone (Normal State)"

            Case &H21 : strReturn = "Access IN during Bypass ON"
            Case &H22 : strReturn = "Access OUT during Bypass ON"
            Case &H31 : strReturn = "Access IN during Bypass OFF"
            Case &H32 : strReturn = "Access OUT during Bypass OFF"

            Case Else : strReturn = "Code:" & Hex(intN)

        End Select

        Return strReturn.Trim()
    End Function

    ''' <summary>
    ''' The code works as bit flags: 1 card, 2 common password, 4 personal password, 8 admin
    ''' password and &amp;H10 fingerprint, so &amp;H15 is &amp;H10 + 4 + 1. Only the listed
    ''' combinations get text. &amp;H13 (fingerprint, card and common password) is not listed and
    ''' prints as "Code:13".
    ''' </summary>
    Friend Shared Function GetVerificationSourceString(ByVal intN As Integer) As String
        Dim strReturn As String = ""

        Select Case intN
            Case &H0 : strReturn = "None"
            Case &H1 : strReturn = "Card"
            Case &H2 : strReturn = "CommonPassword"
            Case &H3 : strReturn = "Card + CommonPassword"
            Case &H4 : strReturn = "Personal Password"
            Case &H5 : strReturn = "Card + PersonalPassword"
            Case &H6 : strReturn = "CommonPassword + PersonalPassword"
            Case &H7 : strReturn = "Card + CommonPassword + PersonalPassword"
            Case &H8 : strReturn = "Admin Password"
            Case &H9 : strReturn = "Card + AdminPassword"
            Case &H10 : strReturn = "Fingerprint"
            Case &H11 : strReturn = "Card + Fingerprint"
            Case &H12 : strReturn = "Fingerprint + CommonPassword"
            Case &H14 : strReturn = "Fingerprint + PersonalPassword"
            Case &H15 : strReturn = "Fingerprint + Card + PersonalPassword"
            Case &H18 : strReturn = "Fingerprint + AdminPassword"
            Case &H19 : strReturn = "Card + Fingerprint + AdminPassword"

            Case Else : strReturn = "Code:" & Hex(intN)

        End Select

        Return strReturn.Trim()
    End Function

    ''' <summary>
    ''' Every code from 0 to &amp;HF has a case, so the two-digit padding in Case Else never changes
    ''' the result for a code of 0 or more. Gaps such as &amp;H35 to &amp;H37, &amp;H3A and &amp;H3D
    ''' to &amp;H3F print as "Code:35" and so on.
    ''' </summary>
    Friend Shared Function GetEventAlarmCodeString(ByVal intN As Integer) As String
        Dim strReturn As String = ""

        Select Case intN
            Case &H0 : strReturn = "None"
            Case &H1 : strReturn = "Door open too long"
            Case &H2 : strReturn = "Door closed after alert"

            Case &H3 : strReturn = "Force Open"
            Case &H4 : strReturn = "Force Close"
            Case &H5 : strReturn = "Back to Normal"
            Case &H6 : strReturn = "Unauthorized User"
            Case &H7 : strReturn = "Unregistered User"
            Case &H8 : strReturn = "Deactivated User"
            Case &H9 : strReturn = "Expired User"
            Case &HA : strReturn = "Anti Pass Back Violation"
            Case &HB : strReturn = "Not Allowed Door"
            Case &HC : strReturn = "Door Intruded"
            Case &HD : strReturn = "Multi-Badge Violation"
            Case &HE : strReturn = "Tamper Switch Breakdown"
            Case &HF : strReturn = "Exit Button Pressed"
            Case &H10 : strReturn = "Door Normal Closed"
            Case &H11 : strReturn = "Duress Alarm On"
            Case &H12 : strReturn = "Fire Alarm On"
            Case &H13 : strReturn = "Defense On"
            Case &H14 : strReturn = "Defense Off"
            Case &H15 : strReturn = "Tamper Switch Closed"
            Case &H16 : strReturn = "Time Zone Violation"
            Case &H17 : strReturn = "Lock Forced Release Time Start"
            Case &H18 : strReturn = "Lock Forced Release Time End"
            Case &H19 : strReturn = "System Warm Start"
            Case &H1A : strReturn = "System Cold Start"
            Case &H1B : strReturn = "Using Battery Power "
            Case &H1C : strReturn = "Using Normal Power"
            Case &H1D : strReturn = "BF50 On"
            Case &H1E : strReturn = "BF50 Off"
            Case &H1F : strReturn = "Door Sensor short circuit"
            Case &H20 : strReturn = "Door Sensor open circuit"
            Case &H21 : strReturn = "Invalid Password"
            Case &H22 : strReturn = "Interlock Violation"
            Case &H23 : strReturn = "Emergency Open"
            Case &H24 : strReturn = "Emergency Close"
            Case &H25 : strReturn = "Fire Alarm Detection Enabled"
            Case &H26 : strReturn = "Fire Alarm Detection Disabled"
            Case &H27 : strReturn = "Door Normal Opened"
            Case &H28 : strReturn = "Turn Off Alarm Trigger Manually"
            Case &H29 : strReturn = "Turn Off Alarm Trigger Automatically"
            Case &H2A : strReturn = "IP Conflict"
            Case &H2B : strReturn = "Keypad is locked due to password error try"
            Case &H2C : strReturn = "Keypad recover"
            Case &H2D : strReturn = "Webpass On Line"
            Case &H2E : strReturn = "Webpass Off Line"
            Case &H2F : strReturn = "Pulse Open Door"

            Case &H30 : strReturn = "Exit Button Short"
            Case &H31 : strReturn = "Exit Button Open"
            Case &H32 : strReturn = "Fire Button Short"
            Case &H33 : strReturn = "Fire Button Open"
            Case &H34 : strReturn = "TerminalID Error"

            Case &H38 : strReturn = "Degrade All Pass"
            Case &H39 : strReturn = "Degrade FC Pass"

            Case &H3B : strReturn = "Fast Reg"
            Case &H3C : strReturn = "Fire Alarm Off"
            Case &H40 : strReturn = "Degrade REG Pass"

            Case Else : strReturn = "Code:" & Hex(intN).PadLeft(2, "0"c)
        End Select
        ' Trim removes the trailing space in the &H1B text, so callers get "Using Battery Power"
        ' without it.
        Return strReturn.Trim()

    End Function

    ''' <summary>
    ''' IDs &amp;H0 to &amp;H2 and &amp;HA to &amp;HC share names in pairs; for example, &amp;H0 and
    ''' &amp;HA give the same text. Anything outside the listed cases and the 50-to-69 range prints
    ''' as "0x" plus hex, so 70 gives "0x46" and &amp;H31 gives "0x31".
    ''' </summary>
    Friend Shared Function GetModelNameString(ByVal intN As Integer) As String
        Dim strReturn As String = String.Empty
        Select Case intN
            Case &H0, &HA : strReturn = "DORTAVO-S1"
            Case &H1, &HB : strReturn = "DORTAVO-S2"
            Case &H2, &HC : strReturn = "DORTAVO-S3"
            Case &HD : strReturn = "DORTAVO S2 Car Parking"
            Case &HE : strReturn = "DORTAVO-D1"
            Case &HF : strReturn = "DORTAVO-D2"
            Case &H10 : strReturn = "DORTAVO-D4"
            Case &H14 : strReturn = "WEB Pass IP Reader"
            Case &H15 : strReturn = "WEB Pass Lift"

            Case &H1E : strReturn = "BF830W"
            Case &H1F : strReturn = "BF630W"
            Case &H20 : strReturn = "BFMiniW"
            Case &H21 : strReturn = "Biosense"
            Case &H22 : strReturn = "BF670W"
            Case &H23 : strReturn = "BF870W"
            Case &H24 : strReturn = "Biosense-II-TA"
            Case &H25 : strReturn = "Biosense-II-AC"
            Case &H26 : strReturn = "BFMiniW-TA"
            Case &H27 : strReturn = "BFMiniW-AC"
            Case &H28 : strReturn = "BIOSENSE-II-COMBO"
            Case &H29 : strReturn = "BIOSENSE-III-COMBO"
            Case &H2A : strReturn = "Biosense-III-TA"
            Case &H2B : strReturn = "Biosense-III-AC"
            Case &H2C : strReturn = "Biosense-T"
            Case &H2D : strReturn = "CSS-800"
            Case &H2E : strReturn = "CSS-801"
            Case &H2F : strReturn = "CSS-720"
            Case &H30 : strReturn = "CSS-721"
            Case &H32 : strReturn = "BioSense-III-6-W"
            Case &H33 : strReturn = "Biosense-III-8-W"
            Case &H34 : strReturn = "CSS-740"
            Case &H35 : strReturn = "CSS-R11"
            Case &H36 : strReturn = "BFFace"
            Case &H37 : strReturn = "BFFacePlus"
            Case Else
                ' IDs 50 to 55 (&H32 to &H37) are caught by their own cases above, so only the
                ' unlisted IDs 56 to 69 get the reboot text.
                If intN >= 50 AndAlso intN <= 69 Then
                    strReturn = "Need reboot device!"
                Else
                    strReturn = "0x" & Hex(intN)
                End If
        End Select
        Return strReturn
    End Function

    ''' <summary>
    ''' Families are grouped by ID, not by the names GetModelNameString prints. Several IDs with
    ''' different printed names share a ModelType, and some named IDs, such as &amp;H2C, fall to
    ''' Unkown here. IDs 56 to 69, which GetModelNameString answers with the reboot text, also give
    ''' Unkown.
    ''' </summary>
    Friend Shared Function GetModelType(ByVal ModelID As Integer) As ModelType
        Dim ResultModelType As ModelType

        Select Case ModelID
            Case &H0, &H1, &H2, &HA, &HB, &HC, &HD, &HE, &HF, &H10
                ResultModelType = ModelType.DORTAVO
            Case &H14, &H15, &H35
                ResultModelType = ModelType.WebPass
            Case &H1E, &H2D, &H2E
                ResultModelType = ModelType.BF830W
            Case &H1F, &H28, &H29
                ResultModelType = ModelType.BF630W
            Case &H20
                ResultModelType = ModelType.BFMiniW
            Case &H21
                ResultModelType = ModelType.Biosense
            Case &H22, &H32
                ResultModelType = ModelType.BF670W
            Case &H23, &H33
                ResultModelType = ModelType.BF870W
            Case &H24, &H26, &H2A
                ResultModelType = ModelType.TA
            Case &H25, &H27, &H2B
                ResultModelType = ModelType.AC
            Case &H2F, &H30, &H34
                ResultModelType = ModelType.FVein
            Case &H36, &H37
                ResultModelType = ModelType.BFFace
            Case Else
                ResultModelType = ModelType.Unkown
        End Select

        Return ResultModelType
    End Function

    ''' <summary>
    ''' Codes &amp;H0 and &amp;H7 leave the text empty here. Every other listed code gets a fixed
    ''' text, and unlisted codes get unpadded hex, e.g. &amp;H17 gives "Code:17".
    ''' </summary>
    Friend Shared Function GetResultString(ByVal intN As Integer, ByVal TerminalID As Integer) As String
        Dim strReturn As String = String.Empty

        Select Case intN
            Case &H0
            Case &H1 : strReturn = "Not Existed"
            Case &H2 : strReturn = "Unknown error has occurred"
            Case &H3 : strReturn = "Not a registered user"
            Case &H4 : strReturn = "Check sum error"
            Case &H5 : strReturn = "Other packet error"
            Case &H6 : strReturn = "Already registered User ID"
            Case &H7 : strReturn = ""
            Case &H8 : strReturn = "Unknown command"
            Case &H9 : strReturn = "Unacceptable parameter"
            Case &HA : strReturn = "Over max registered user"
            Case &HB : strReturn = "Over max User ID"
            Case &HC : strReturn = "Already registered Card NO"
            Case &HD : strReturn = "Index Error Or over max Bypass Time Zone Level"
            Case &HE : strReturn = "No Log"
            Case &HF : strReturn = "Version No Support"
            Case &H10 : strReturn = "Parameter Exist"
            Case &H11 : strReturn = "Time Range Error"
            Case &H12 : strReturn = "over max IP Camera number Or Parameter Not Exist"
            Case &H13 : strReturn = "Not Exist, Or FP Templates size mismatch"
            Case &H14 : strReturn = "Registered FP number wrong"
            Case &H15 : strReturn = "FP Scan Timeout Fail"
            Case &H16 : strReturn = "Scan Fail or Duplicate finger error"
            Case &H30 : strReturn = "Busy"
            Case &HFA : strReturn = "Not Connected"
            Case &HFF : strReturn = "Unknown Error"

            Case Else : strReturn = "Code:" & Hex(intN)

        End Select

        ' This turns the two empty cases into "Code:0" and "Code:7", so even success returns a
        ' non-empty text.
        If String.IsNullOrEmpty(strReturn) Then strReturn = "Code:" & Hex(intN)
        ' Only a positive TerminalID adds the prefix: code &H30 with TerminalID 3 gives "[3]Busy",
        ' while 0 or a negative ID leaves the text bare.
        If (TerminalID > 0) Then
            strReturn = "[" & TerminalID & "]" & strReturn
        End If
        Return strReturn
    End Function

    ''' <summary>
    ''' Unlike the other fallbacks, this one prints the code in decimal: 12 gives "Code:12", not
    ''' "Code:C".
    ''' </summary>
    Friend Shared Function GetDoorSensorStatusString(ByVal intN As Integer) As String
        Dim strReturn As String = String.Empty
        Select Case intN
            Case &H0 : strReturn = "Not used"
            Case &H1 : strReturn = "Normal open"
            Case &H2 : strReturn = "Normal close"
            Case &H3 : strReturn = "Short circuit"
            Case &H4 : strReturn = "Open circuit"
            Case &H5 : strReturn = "Intruded"
            Case &H6 : strReturn = "Open too long"
            Case &H7 : strReturn = "Not opened"
            Case &H8 : strReturn = "No response"
            Case Else : strReturn = "Code:" & intN
        End Select

        Return strReturn
    End Function

    ''' <summary>
    ''' The numbering differs from DoorSensorStatus (here 0 is force open and 3 is not used), and
    ''' unlisted codes give "Unknown" without the number.
    ''' </summary>
    Friend Shared Function GetSecurityStatusString(ByVal intN As Integer) As String
        Dim strReturn As String = String.Empty
        Select Case intN
            Case &H0 : strReturn = "Force open"
            Case &H1 : strReturn = "Force close"
            Case &H2 : strReturn = "Normal"
            Case &H3 : strReturn = "Not used"
            Case Else : strReturn = "Unknown"
        End Select

        Return strReturn
    End Function

    ''' <summary>
    ''' Code 1 takes Accessory2Name and code 2 takes Accessory1Name, each falling back to a fixed
    ''' name when the property is Nothing or empty. En is read only for codes 1 and 2, so it must be
    ''' set for those; for other codes it may be Nothing.
    ''' </summary>
    Friend Shared Function GetBF50AliveStatusString(ByVal intN As Integer, ByVal En As Entity.SystemInfoEntity) As String
        Dim strReturn As String = String.Empty
        Select Case intN
            Case &H0 : strReturn = "Not found"
            Case &H1
                If (Not String.IsNullOrEmpty(En.Accessory2Name)) Then
                    strReturn = En.Accessory2Name
                Else
                    strReturn = "BF50"
                End If
            Case &H2
                If (Not String.IsNullOrEmpty(En.Accessory1Name)) Then
                    strReturn = En.Accessory1Name
                Else
                    strReturn = "Webpass"
                End If
            Case &H8 : strReturn = "No Response"
            Case Else : strReturn = "Unknown"
        End Select
        Return strReturn
    End Function

    ''' <summary>
    ''' Each key owns a block of 100 IDs. Select Case tests its cases in order, so each Case Is
    ''' &lt;= n only catches IDs the earlier cases passed over. The suffix is the offset from the
    ''' key's first ID: 150 gives "F2+49" and 301 gives "F4". IDs of 401 and above print as hex, so
    ''' 401 gives "0x191".
    ''' </summary>
    Public Shared Function GetFunctionKeyString(ByVal FKeyID As Integer) As String
        Dim Result As String = String.Empty
        Select Case FKeyID
            Case 0 : Result = "None"
            Case 1 : Result = "F1"
            Case Is <= 100 : Result = "F1+" & (FKeyID - 1)
            Case 101 : Result = "F2"
            Case Is <= 200 : Result = "F2+" & (FKeyID - 101)
            Case 201 : Result = "F3"
            Case Is <= 300 : Result = "F3+" & (FKeyID - 201)
            Case 301 : Result = "F4"
            Case Is <= 400 : Result = "F4+" & (FKeyID - 301)
            Case Else : Result = "0x" & Hex(FKeyID)
        End Select

        Return Result
    End Function

    ''' <summary>
    ''' The result code in byte 8 of every reply.
    ''' </summary>
    Public Enum ResultCode
        ''' <summary>
        ''' GetResultString leaves this code's text blank and then returns it as "Code:0".
        ''' </summary>
        Success = 0
    End Enum

    ''' <summary>
    ''' Event/alarm codes of a door log (see GetEventAlarmCodeString).
    ''' </summary>
    Public Enum OPEventLogtype
        ''' <summary>
        ''' The same number is "Fire Alarm On" in GetEventAlarmCodeString.
        ''' </summary>
        Fire = &H12
    End Enum

    ''' <summary>
    ''' Members have no explicit values, so Undefined is 0 and each later member counts up by one,
    ''' ending with All at 8; inserting a member shifts every number after it. Undefined is the
    ''' default for GetUserDataEntity.DeviceType.
    ''' </summary>
    Public Enum TypeOfDevice
        Undefined
        Hanvon
        ''' <summary>
        ''' The kinds below have no terminal of theirs in this library; they only sort the client's
        ''' terminal rows and jobs. All is the chooser's filter entry.
        ''' </summary>
        SFM1
        D1S6B
        Lift
        AccessControl
        Light
        All
    End Enum

    ''' <summary>
    ''' The families take the implicit values 0 to 11. Unkown is set to -1 so it stays apart from
    ''' them, and GetModelType returns it for any unmatched ID.
    ''' </summary>
    Public Enum ModelType
        DORTAVO
        WebPass
        BF630W
        BF830W
        BFMiniW
        Biosense
        BF670W
        BF870W
        TA
        AC
        FVein
        BFFace

        Unkown = -1
    End Enum
End Class
