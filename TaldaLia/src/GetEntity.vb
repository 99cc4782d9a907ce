' Turns raw terminal response frames into typed entity objects. GetOneEntity and GetEntityList
' read the command code at byte 9 and hand the whole frame to a private parser for that command.
' Most parsers fill fields from offset 16 onward only when byte 8 equals
' Define.ResultCode.Success, and otherwise return an entity left at its defaults. Several list
' parsers clamp the record count they read against the frame length, while fixed-layout parsers
' index directly and rely on the terminal sending a full frame. GetTerminalEntity,
' GetDIOTerminalEntity and GetIPCameraCapturedInJPEGEntity are reached by direct calls rather than
' through the dispatchers. A few parsers, such as the system-info and lift-user-type ones, return
' Nothing instead of an entity when the result is not a success.
Partial Class GetEntity

#Region " Function of Get IEntity object "

    Private Shared ReadOnly Log20 As Int32 = 20
    Private Shared ReadOnly Log32 As Int32 = 32

    ''' <summary>
    ''' Interface for each command to get response message
    ''' </summary>
    ''' <param name="B"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetOneEntity(ByVal B() As Byte, Optional ByVal Info As Entity.SystemInfoEntity = Nothing) As IEntity

        ' The command code at byte 9 picks the parser. Each parser receives the whole frame and
        ' reads its own result code and payload, so the byte offsets used below are absolute
        ' positions in the frame.
        Select Case B(9)
            Case Define.CommandType.QueryThatAUserIDIsAlreadyAssigned
                Return GetQueryUserIDIsAssignedEntity(B)
            Case Define.CommandType.QueryTheNumberOfAlreadyRegisteredUsers
                Return GetQueryTheNumberOfAlreadyRegisteredUsersEntity(B)
            Case Define.CommandType.QueryThatACardNoIsAlreadyAssigned
                Return GetQueryThatACardNoIsAlreadyAssignedEntity(B)
            Case Define.CommandType.RetrievingUserIDList
                Return GetRetrievingUserIDListEntity(B)
            Case Define.CommandType.GetUserData
                ' Info is dereferenced here for its ModelType, so a caller handling GetUserData
                ' must pass a non-Nothing SystemInfoEntity, or this line throws
                ' NullReferenceException.
                Return GetUserDataEntity(B, Info.ModelType)
            Case Define.CommandType.GetBF50CardNo
                Return GetBF50CardNoEntity(B)
            Case Define.CommandType.AskingCurrentTimeAndDate
                Return GetAskingCurrentTimeAndDateEntity(B)
            Case Define.CommandType.GetSerialNumber
                Return GetSerialNumberEntity(B)
            Case Define.CommandType.GetAdminCommonPassword
                Return GetAdminCommonPasswordEntity(B)
            Case Define.CommandType.GetSystemParameter
                Return GetSystemParameterEntity(B)
            Case Define.CommandType.GetWebLogonPassword
                Return GetWebLogonPasswordEntity(B)
            Case Define.CommandType.GetMultiBadgeID
                Return GetMultiBadgeIDEntity(B)
            Case Define.CommandType.GetSystemInformation
                ' Info is passed through for its ModelName, which GetSystemInformationEntity reads
                ' without a null check on success, so this command also needs Info supplied.
                Return GetSystemInformationEntity(B, Info)
            Case Define.CommandType.GetLiftUserType
                Return GetLiftUserlistTypeEntit(B)
            Case Define.CommandType.ScanFingerprintTemplateFromTerminal
                Return GetScanFingerprintTemplateFromTerminalEntity(B)
            Case Define.CommandType.GetOneTimeSet
                Return GetOneTimeSetEntity(B)
            Case Define.CommandType.GetOneTimeZone
                Return GetOneTimeZoneEntity(B)
            Case Define.CommandType.GetOneGroup
                Return GetOneGroupEntity(B)
            Case Define.CommandType.GetDoorSetting
                Return GetDoorSettingEntity(B)
            Case Define.CommandType.GetRelayStatusForDoorLock
                Return GetRelayStatusForDoorLockEntity(B)
            Case Define.CommandType.GetAllAlarmLevel
                Return GetAllAlarmLevelEntity(B)
            Case Define.CommandType.GetDoorSensorStatus
                Return GetDoorSensorStatusEntity(B)
            Case Define.CommandType.GetCurrentUserAntiPassBackLevel
                Return GetCurrentUserAntiPassBackLevelEntity(B)
            Case Define.CommandType.AutoSearchBF50BF20
                Return GetAutoSearchBF50BF20Entity(B)
            Case Define.CommandType.GetBF50BF20Status
                Return GetBF50BF20StatusEntity(B)
            Case Define.CommandType.GetAlarmEmailAddress
                Return GetAlarmEmailAddressEntity(B)
            Case Define.CommandType.QueryingTheNumberOfLog
                Return GetQueryingTheNumberOfLogEntity(B)
            Case Define.CommandType.RetrievingTimeSetIDlist
                Return GetRetrievingTimeSetIDListEntity(B)
            Case Define.CommandType.RetrievingTimeZoneIDlist
                Return GetRetrievingTimeZoneIDListEntity(B)
            Case Define.CommandType.RetrievingGroupIDlist
                Return GetRetrievingGroupIDListEntity(B)
            Case Define.CommandType.GetBF333Status
                Return GetBF333StatusEntity(B)
            Case Define.CommandType.GetAllAlarmLevelV2
                Return GetAllAlarmLevelEntityV2(B)
            Case Define.CommandType.SystemInfo
                Return GetSystemInfoEntity(B)
            Case Define.CommandType.TerminalSysLog
                Return GetTerminalSysLogEntity(B)
            Case Define.CommandType.GetAllRingDefinition
                Return GetAllRingDefinitionEntity(B)
            Case Define.CommandType.AuthenticateMD5Passcode
                Return GetAuthenticateMD5PasscodeEntity(B)
            Case Define.CommandType.GetWebpassIP
                Return GetWebpassIPEntity(B)
            Case Define.CommandType.GetDoorSettingForBF
                Return GetDoorSettingForBFEntity(B)
            Case Define.CommandType.GetMifareKey
                Return GetMifareKeyEntity(B)
            Case Define.CommandType.DIOKeepAliveCheck
                Return GetDIOKeepaliveEntity(B)
            Case Define.CommandType.DIORealtimeTransaction
                Return GetDIORealtimeTransactionEntity(B)
            Case Define.CommandType.DIOReadIOState
                Return GetDIOStateEntity(B)
            ' Any command code without a dedicated case above yields an ExecuteResultEntity, so
            ' callers cannot tell an unknown command from a known one by a Nothing result.
            Case Else
                Return GetExecuteResultEntity(B)
        End Select

    End Function

    ''' <summary>
    ''' Every command has a folder accept response, 
    ''' so this interface only for these command.
    ''' </summary>
    ''' <param name="B"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetEntityList(ByVal B() As Byte) As List(Of IEntity)

        ' only for call-in interface so every command response should be transfer by list.

        Select Case B(9)
            ' Holiday responses become one HolidayEntity per record, and a non-success result
            ' gives an empty list rather than Nothing.
            Case Define.CommandType.GetAllHoliday
                Return GetHolidayEntity(B)
            ' Realtime and offline transactions share one parser, so both command codes are parsed
            ' with the same record layout.
            Case Define.CommandType.RealtimeTransaction, Define.CommandType.OffLineLogTransaction
                Return GetRealtimeTransactionEntity(B)
            ' All four door-log retrieval commands are parsed by the same routine.
            Case Define.CommandType.RetrievingAllEntryExitLog, Define.CommandType.RetrievingAllLatestLogsOnTheDORTAVO _
                , Define.CommandType.RetrievingAllNoneRetrievedLogsOnTheDORTAVO, Define.CommandType.RetrievingTheOldestNoneRetrievedLogsOnTheDORTAVO
                Return GetDoorLogEntity(B)
            Case Else
                ' Command codes without a list-shaped response return Nothing, not an empty list,
                ' so callers must null-check before iterating.
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Fallback entity for commands with no dedicated parser. The result code at byte 8 is read,
    ''' but no field is set from it, so the returned entity is the same for success and failure.
    ''' </summary>
    Private Shared Function GetExecuteResultEntity(ByVal B() As Byte) As Entity.ExecuteResultEntity
        Dim Entity As New Entity.ExecuteResultEntity
        Select Case B(8)
            Case Define.ResultCode.Success
            Case Else
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' Builds a TerminalEntity from an information frame received from EP. Frames shorter than 80
    ''' bytes yield Nothing, and so does any exception during parsing, after a log entry is written.
    ''' </summary>
    Friend Shared Function GetTerminalEntity(ByVal srcB() As Byte, ByVal EP As System.Net.IPEndPoint) As Entity.TerminalEntity
        ' if the length of (byte array) is less than inf's then there is no data
        If srcB.Length < 80 Then Return Nothing

        Dim Entity As New Entity.TerminalEntity
        Try
            ' A fresh GUID is made on every call, so parsing frames from the same terminal twice
            ' gives two different channel IDs, and this value cannot be used to match repeated
            ' frames.
            Entity.ChannelID = Guid.NewGuid.ToString
            ' EP may be Nothing, in which case IPAddress and Port keep their defaults.
            If EP IsNot Nothing Then
                Entity.IPAddress = EP.Address.ToString
                Entity.Port = EP.Port
            End If
            Entity.TerminalID = Func.GetTerminalIDFromBytes(srcB)
            Entity.MacAddress = Func.GetMacAddressFromBytes(srcB)
            ' Byte 16 holds the model code, and the same byte feeds the display name, the numeric
            ' ID and the ModelType, so these three always agree with each other.
            Entity.ModelName = Define.GetModelNameString(srcB(16))
            Entity.ModelID = CInt(srcB(16))
            Entity.ModelType = Define.GetModelType(srcB(16))
            Entity.Status = "On Line"
            ' The serial number is a 3-byte integer at offset 17, shown as decimal followed by six
            ' hex digits in parentheses. For example, 1193046 becomes "1193046(123456)", and
            ' PadLeft keeps short values six digits wide, so 255 becomes "255(0000FF)".
            Dim SerialNumberInt As Int32 = Func.GetInt32FromBytes(srcB, 17, 3)
            Entity.SerialNo = SerialNumberInt.ToString & "(" & Hex(SerialNumberInt).PadLeft(6, "0"c) & ")"
            ' The registered user count at 20 and the maximum capacity at 24 are each four bytes,
            ' directly after the 3-byte serial.
            Entity.RegisteredUserNo = Func.GetInt32FromBytes(srcB, 20, 4)
            Entity.MaxUserCapacity = Func.GetInt32FromBytes(srcB, 24, 4)
            ' The firmware version is up to 16 characters starting at offset 28 and ends early at
            ' the first zero byte, so a zero-padded field yields only its text.
            For Index As Int32 = 0 To 15
                If srcB(28 + Index) = &H0 Then Exit For
                Entity.FirmwareVersion &= Convert.ToChar(srcB(28 + Index))
            Next

        Catch ex As Exception
            ' Any parse error is logged under this method's name and turned into Nothing, so
            ' callers see a missing terminal rather than an exception.
            Func.WriteLog("GetTerminalEntity", ex.Message)
            Return Nothing
        End Try

        Return Entity
    End Function

    ''' <summary>
    ''' Lighter variant for DIO terminals. It keeps the same 80-byte minimum but fills only address,
    ''' ID, MAC, status and a new channel GUID, and it swallows exceptions without logging.
    ''' </summary>
    Friend Shared Function GetDIOTerminalEntity(ByVal srcB() As Byte, ByVal EP As System.Net.IPEndPoint) As Entity.DIOTerminal
        ' if the length of (byte array) is less than inf's then there is no data
        If srcB.Length < 80 Then Return Nothing

        Dim Entity As New Entity.DIOTerminal
        Try
            ' Only the address is taken from EP; unlike GetTerminalEntity, no port is stored.
            If EP IsNot Nothing Then
                Entity.IPAddress = EP.Address.ToString
            End If
            Entity.TerminalID = Func.GetTerminalIDFromBytes(srcB)
            Entity.MacAddress = Func.GetMacAddressFromBytes(srcB)
            Entity.Status = "On Line"
            Entity.ChannelID = Guid.NewGuid.ToString

        Catch ex As Exception
            Return Nothing
        End Try

        Return Entity

    End Function

#Region " Feed back entity "

    ''' <summary>
    ''' Assignment is inferred purely from the result code: Success means the ID is in use, and
    ''' every other code, errors included, reads as not assigned.
    ''' </summary>
    Private Shared Function GetQueryUserIDIsAssignedEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.QueryUserIDIsAssignedEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Entity.IsAssinged = True
            Case Else
                Entity.IsAssinged = False
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' On success, three four-byte counts follow at offsets 16, 20 and 24; on any other result all
    ''' three stay at their defaults.
    ''' </summary>
    Private Shared Function GetQueryTheNumberOfAlreadyRegisteredUsersEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.QueryTheNumberOfAlreadyRegisteredUsersEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Entity.RegisteredCount = Func.GetInt32FromBytes(B, 16, 4)
                Entity.AvailableCount = Func.GetInt32FromBytes(B, 20, 4)
                Entity.MaxCapacity = Func.GetInt32FromBytes(B, 24, 4)
            Case Else
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' Same rule as the user ID query: only a Success result code marks the card number as
    ''' assigned.
    ''' </summary>
    Private Shared Function GetQueryThatACardNoIsAlreadyAssignedEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.QueryThatACardNoIsAlreadyAssignedEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Entity.IsAssinged = True
            Case Else
                Entity.IsAssinged = False
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' The payload is a four-byte count at 16 followed by four-byte unsigned user IDs from offset
    ''' 20; a non-success result leaves Items empty.
    ''' </summary>
    Private Shared Function GetRetrievingUserIDListEntity(ByVal B() As Byte) As Entity.RetrievingUserIDListEntity
        Dim Entity As New Entity.RetrievingUserIDListEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim Count As Int32 = Func.GetInt32FromBytes(B, 16, 4)
                ' The claimed count is clamped to the number of whole IDs that fit after offset
                ' 20. For example, a count of 10 in a 50-byte frame gives (50-20)\4 = 7 IDs, read
                ' at offsets 20, 24 … 44. A zero or negative count reads nothing.
                Count = Math.Min(Count, (B.Length - 20) \ 4)
                For Index As Int32 = 0 To Count - 1
                    Entity.Items.Add(Func.GetUInt32FromBytes(B, 20 + Index * 4, 4))
                Next

        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' One count byte at 16 is followed by 8-byte card numbers from offset 17, each stored as the
    ''' hex text GetInt64ofHexFromBytes returns.
    ''' </summary>
    Private Shared Function GetBF50CardNoEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetBF50CardNoEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim StringCardNo As String
                ' The loop bound is the smaller of the count byte and the number of whole 8-byte
                ' records after offset 17. A 41-byte frame holds (41-17)\8 = 3 records, so a count
                ' byte of 5 reads only the cards at 17, 25 and 33.
                For Index As Int32 = 0 To Math.Min(CInt(B(16)), (B.Length - 17) \ 8) - 1
                    StringCardNo = Func.GetInt64ofHexFromBytes(B, Index * 8 + 17, 8)
                    Entity.CardNoList.Add(StringCardNo)
                Next
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetSerialNumberEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetSerialNumberEntity

        Select Case B(8)
            Case Define.ResultCode.Success
                ' The serial is a three-byte value at 16 rendered as decimal only, unlike the
                ' decimal-plus-hex form GetTerminalEntity builds.
                Entity.SerialNumber = Func.GetInt32FromBytes(B, 16, 3).ToString()
            Case Else

        End Select

        Return Entity
    End Function


    Private Shared Function GetAdminCommonPasswordEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetAdminCommonPasswordEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                For Int32_K As Int32 = 0 To 7
                    Entity.Password &= Asc(CStr(B(16 + Int32_K)))
                Next
                ' The final Password is the 8-byte string at offset 16; this assignment replaces
                ' whatever the loop above appended.
                Entity.Password = Func.GetStringFromBytes(B, 16, 8)
            Case Else

        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' Parses the answer to a single-parameter query. Byte 16 echoes which parameter was asked for,
    ''' and the value starts at 17 in a layout that depends on that parameter code.
    ''' </summary>
    Private Shared Function GetSystemParameterEntity(ByVal B() As Byte) As Entity.GetSystemParameterEntity
        Dim Entity As New Entity.GetSystemParameterEntity
        ' Terminal ID and parameter code are filled before the result check, so even a failed
        ' response tells the caller which terminal and which parameter it concerns.
        Entity.TerminalID = Func.GetTerminalIDFromBytes(B)
        Entity.DORTAVOParameter = B(16)
        Select Case B(8)
            Case Define.ResultCode.Success
                Select Case B(16)
                    Case Request.ConfigureSystemParameterRequest.ParameterType.SaveConfiguration

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SEMACID ' TerminalID
                        ' For this parameter, the header-derived terminal ID set above is replaced
                        ' by the two-byte value at offset 17.
                        Entity.TerminalID = Func.GetInt32FromBytes(B, 17, 2)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.WGReaderFormat ' WG Reader Format
                        ' 0 = 26bit
                        ' 1 = 34bit
                        Select Case B(17)
                            ' Only 0 means 26-bit; every other value, not just 1, is mapped to
                            ' 34-bit.
                            Case 0
                                Entity.WGReaderFormat = Define.WGReaderType.WG26
                            Case Else
                                Entity.WGReaderFormat = Define.WGReaderType.WG34
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SEMACIPAddress ' DORTAVO IP
                        Entity.DortavoIPAddress = B(17).ToString & "." & B(18).ToString & "." & B(19).ToString & "." & B(20).ToString

                    Case Request.ConfigureSystemParameterRequest.ParameterType.DORTAVOSubnetMask ' DORTAVO Subnet Mask
                        Entity.DortavoSubnetMask = B(17).ToString & "." & B(18).ToString & "." & B(19).ToString & "." & B(20).ToString

                    Case Request.ConfigureSystemParameterRequest.ParameterType.DORTAVOGateway ' DORTAVO Gateway
                        Entity.DortavoGateway = B(17).ToString & "." & B(18).ToString & "." & B(19).ToString & "." & B(20).ToString

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SEMACDNSServer ' DORTAVO DNS
                        Entity.DortavoDNS = B(17).ToString & "." & B(18).ToString & "." & B(19).ToString & "." & B(20).ToString

                    Case Request.ConfigureSystemParameterRequest.ParameterType.ControlMode   ' control Mode
                        Select Case B(17)
                            ' 0 selects TwoDoorOneWay, and any non-zero value is treated as
                            ' OneDoorTwoWay.
                            Case 0
                                Entity.ControlMode = TaldaLia.Request.ConfigureSystemParameterRequest.ControlMode.TwoDoorOneWay
                            Case Else
                                Entity.ControlMode = TaldaLia.Request.ConfigureSystemParameterRequest.ControlMode.OneDoorTwoWay
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.ListenPortNumber   ' Listen Port
                        Entity.ListenPort = Func.GetInt32FromBytes(B, 17, 2)
                    Case Request.ConfigureSystemParameterRequest.ParameterType.AntiPassBack ' Anti-pass-back (1-Byte AntiPassBack data + 2-byte Tolerance time information)

                        ' Any non-zero flag byte counts as enabled, and the tolerance time is the
                        ' two bytes that follow at 18.
                        If B(17) = 0 Then
                            Entity.AntiPassBack = Define.EnabledDisabledType.Disabled
                        Else
                            Entity.AntiPassBack = Define.EnabledDisabledType.Enabled
                        End If
                        Entity.AntiPassBackToleranceTime = Func.GetInt32FromBytes(B, 18, 2)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.AntiDuress ' AntiDuress  (1-Byte AntiDuress data +3-byte password)

                        If B(17) = 0 Then
                            Entity.AntiDuress = Define.EnabledDisabledType.Disabled
                        Else
                            Entity.AntiDuress = Define.EnabledDisabledType.Enabled
                        End If
                        ' The duress password is exactly three characters from bytes 18-20. Each
                        ' byte is converted directly to a Char, so zero bytes become null
                        ' characters inside the string.
                        For ByteIndex As Int32 = 18 To 20
                            Entity.AntiDuressPassword &= Convert.ToChar(B(ByteIndex))
                        Next

                    Case Request.ConfigureSystemParameterRequest.ParameterType.Reserved

                    Case Request.ConfigureSystemParameterRequest.ParameterType.WebManagementPort  ' WebManagement Port
                        Entity.WebManagementPort = Func.GetInt32FromBytes(B, 17, 2)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.AlarmTriggerLevel 'Alarm trigger level
                        Entity.AlarmTriggerLevel = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SoftwareIPAddress '  software updating IP (XXX.XXX.XXX.XXX)
                        ' The software update IP arrives as text. Every byte from 17 up to the
                        ' third-last byte of the frame is appended, so the final two bytes are
                        ' excluded and any zero padding before them is kept.
                        For ByteIndex As Int32 = 17 To B.Length - 3
                            Entity.SoftwareIPAddress &= Convert.ToChar(B(ByteIndex))
                        Next

                    Case Request.ConfigureSystemParameterRequest.ParameterType.NextSEMACIP 'DORTAVO IP of next level
                        Entity.NextDortavoIP = B(17).ToString & "." & B(18).ToString & "." & B(19).ToString & "." & B(20).ToString

                    Case Request.ConfigureSystemParameterRequest.ParameterType.IPCameraIP 'IP CAMERA

                        ' The camera record holds an index at 17, an IPv4 address at 18-21, a
                        ' two-byte port at 22-23 and a CGI type byte at 24.
                        Entity.IPCameraIndex = B(17)

                        ' IP CAMERA IP

                        Entity.IPCameraIP = B(18).ToString & "." & B(19).ToString & "." & B(20).ToString & "." & B(21).ToString

                        'IP CAMERA Port 

                        Entity.IPCameraPort = Func.GetInt32FromBytes(B, 22, 2)

                        ' CGI type, username and password info.
                        Entity.IPCameraType = CType(B(24), Request.ConfigureSystemParameterRequest.IPCameraType)
                        ' User name, password and CGI path (30, 30 and 100 bytes at offsets 25, 55
                        ' and 85) are read only from frames longer than 160 bytes; shorter frames
                        ' leave them unset.
                        If B.Length > 160 Then
                            Entity.Username = Func.GetStringFromBytes(B, 25, 30)
                            Entity.Password = Func.GetStringFromBytes(B, 55, 30)
                            Entity.CGI = Func.GetStringFromBytes(B, 85, 100)
                        End If


                    Case Request.ConfigureSystemParameterRequest.ParameterType.WorkingMode
                        ' Values 0, 1 and 2 map to the three working modes, and any other value
                        ' leaves WorkingMode at its default.
                        Select Case B(17)
                            Case 0
                                Entity.WorkingMode = TaldaLia.Request.ConfigureSystemParameterRequest.WorkingMode.Controlleer
                            Case 1
                                Entity.WorkingMode = TaldaLia.Request.ConfigureSystemParameterRequest.WorkingMode.SubControlller
                            Case 2
                                Entity.WorkingMode = TaldaLia.Request.ConfigureSystemParameterRequest.WorkingMode.DummyReader
                        End Select
                    Case Request.ConfigureSystemParameterRequest.ParameterType.TitleOnLCD
                        ' The LCD title is a fixed 32-byte text field starting at 17.
                        Entity.TitleOnLCD = Func.GetStringFromBytes(B, 17, 32)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.DoubleClockInControl
                        Select Case B(17)
                            Case 0
                                Entity.DoubleClockInControl = Define.EnabledDisabledType.Disabled
                            Case Else
                                Entity.DoubleClockInControl = Define.EnabledDisabledType.Enabled
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.DoubleClockInterval
                        ' This interval is a four-byte integer, unlike the two-byte ports and
                        ' times elsewhere in this method.
                        Entity.DoubleClockInterval = Func.GetInt32FromBytes(B, 17, 4)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.CardNoDisplay
                        Select Case B(17)
                            Case 0
                                Entity.CardNoDisplay = TaldaLia.Request.ConfigureSystemParameterRequest.CardNoDisplayType.Type10
                            Case Else
                                Entity.CardNoDisplay = TaldaLia.Request.ConfigureSystemParameterRequest.CardNoDisplayType.Type16
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.CardIDDisplayFormat
                        Select Case B(17)
                            Case 0
                                Entity.CardIDDisplayFormat = TaldaLia.Request.ConfigureSystemParameterRequest.CardIDDisplayFormatType.RawData
                            Case Else
                                Entity.CardIDDisplayFormat = TaldaLia.Request.ConfigureSystemParameterRequest.CardIDDisplayFormatType.FacilityCodeAndCardNo
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.FunctionKeyTriggerMode
                        Select Case B(17)
                            Case 0
                                Entity.FunctionKeyTriggerMode = TaldaLia.Request.ConfigureSystemParameterRequest.FunctionKeyTriggerModeType.Auto
                            Case Else
                                Entity.FunctionKeyTriggerMode = TaldaLia.Request.ConfigureSystemParameterRequest.FunctionKeyTriggerModeType.Manual
                        End Select

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SecurityLevelSetting
                        Entity.SecurityLevelSetting = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.VerifyMode
                        Entity.VerifyMode = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SoundForVerifyCard
                        Entity.SoundForVerifyCard = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.RecordIllegalFPAccess
                        Entity.RecordIllegalFPAccess = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.ExternalReader
                        Entity.ExternalReader = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.AddUserCard
                        ' Card numbers for add and delete come back as an 8-byte value at 17
                        ' converted to hex text, the same conversion used for the BF50 card list.
                        Entity.AddUserCard = Func.GetInt64ofHexFromBytes(B, 17, 8)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.DeleteUserCard
                        Entity.DeleteUserCard = Func.GetInt64ofHexFromBytes(B, 17, 8)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.BypassMode
                        ' Bypass mode and its black-list flag are two separate bytes at 17 and 18.
                        Entity.BypassMode = B(17)
                        Entity.BypassModeBlackListEnabled = B(18)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.LCDSleepTime
                        Entity.LCDSleepTime = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.SoundForKeyPad
                        Entity.SoundForKeyPad = B(17)

                    Case Request.ConfigureSystemParameterRequest.ParameterType.RelayModeControl

                    Case Request.ConfigureSystemParameterRequest.ParameterType.AnnouncementOnLCD
                        ' The two 30-byte announcement lines sit back to back at offsets 17 and
                        ' 47.
                        Entity.AnnouncementOnLCD1 = Func.GetStringFromBytes(B, 17, 30)
                        Entity.AnnouncementOnLCD2 = Func.GetStringFromBytes(B, 47, 30)

                    Case Else
                End Select
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetWebLogonPasswordEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetWebLogonPasswordEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' The account occupies 47 bytes at 16, and the password takes the 35 bytes
                ' immediately after it, starting at 63.
                Entity.Account = Func.GetStringFromBytes(B, 16, 47)
                Entity.Password = Func.GetStringFromBytes(B, 63, 35)
            Case Else
        End Select
        Return Entity
    End Function


    ''' <summary>
    ''' Each multi-badge record is 13 bytes: an index byte followed by three four-byte unsigned user
    ''' IDs.
    ''' </summary>
    Private Shared Function GetMultiBadgeIDEntity(ByVal B() As Byte) As Entity.GetMultiBadgeIDEntity
        Dim Entity As New Entity.GetMultiBadgeIDEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim Record As Request.SetMultiBadgeIDRequest.MultiBadgeUserID
                Dim Count As Int32
                ' Records start at 17 and are clamped to what fits. A 50-byte frame holds
                ' (50-17)\13 = 2 records even if byte 16 claims more, and record k has its index
                ' at 17+13k and IDs at 18+13k, 22+13k and 26+13k.
                For Count = 0 To Math.Min(CInt(B(16)), (B.Length - 17) \ 13) - 1
                    Record = New Request.SetMultiBadgeIDRequest.MultiBadgeUserID
                    Record.Index = CInt(B(16 + Count * 13 + 1))
                    Record.UserID01 = Func.GetUInt32FromBytes(B, 16 + Count * 13 + 2, 4)
                    Record.UserID02 = Func.GetUInt32FromBytes(B, 16 + Count * 13 + 6, 4)
                    Record.UserID03 = Func.GetUInt32FromBytes(B, 16 + Count * 13 + 10, 4)
                    Entity.ValueList.Add(Record)
                Next
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' Public, so it can be called directly as well as through GetOneEntity. SysInfo must not be
    ''' Nothing on a success result, because its ModelName is read unconditionally.
    ''' </summary>
    Public Shared Function GetSystemInformationEntity(ByVal B() As Byte, ByVal SysInfo As Entity.SystemInfoEntity) As IEntity
        Dim Entity As New Entity.TerminalEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' A model name already known from the system-info query takes precedence over the
                ' generic name derived from the model byte at 16.
                If String.IsNullOrEmpty(SysInfo.ModelName) Then
                    Entity.ModelName = Define.GetModelNameString(B(16))
                Else
                    Entity.ModelName = SysInfo.ModelName
                End If

                Dim SerialNumberInt As Int32 = Func.GetInt32FromBytes(B, 17, 3)
                Entity.SerialNo = SerialNumberInt.ToString & "(" & Hex(SerialNumberInt).PadLeft(6, "0"c) & ")"
                Entity.RegisteredUserNo = Func.GetInt32FromBytes(B, 20, 4)
                Entity.MaxUserCapacity = Func.GetInt32FromBytes(B, 24, 4)
                ' All 20 bytes from offset 28 are appended, zero bytes included, unlike
                ' GetTerminalEntity, which stops at the first zero and reads at most 16.
                For Int32_K As Int32 = 0 To 19
                    Entity.FirmwareVersion &= Convert.ToChar(B(28 + Int32_K))
                Next
                ' Defense state is enabled only when byte 48 is exactly 1; any other value means
                ' disabled.
                If B(48) = 1 Then
                    Entity.CurrentDefenseState = Define.EnabledDisabledType.Enabled
                Else
                    Entity.CurrentDefenseState = Define.EnabledDisabledType.Disabled
                End If

                ' Both fire-alarm bytes use the opposite sense from byte 48: 0 means enabled, and
                ' any non-zero value means disabled.
                If B(49) = 0 Then
                    Entity.FireAlarmDetection = Define.EnabledDisabledType.Enabled
                Else
                    Entity.FireAlarmDetection = Define.EnabledDisabledType.Disabled
                End If

                If B(50) = 0 Then
                    Entity.CurrentFireAlarmInputState = Define.EnabledDisabledType.Enabled
                Else
                    Entity.CurrentFireAlarmInputState = Define.EnabledDisabledType.Disabled
                End If

            Case Else
        End Select
        ' Terminal ID and MAC come from the frame header and are filled whether or not the result
        ' was a success.
        Entity.TerminalID = Func.GetTerminalIDFromBytes(B)
        Entity.MacAddress = Func.GetMacAddressFromBytes(B)
        Return Entity
    End Function

    ''' <summary>
    ''' Uses Func.IsSuccess rather than comparing byte 8 directly, and returns Nothing on failure,
    ''' so callers must null-check this command's result.
    ''' </summary>
    Private Shared Function GetLiftUserlistTypeEntit(ByVal B() As Byte) As IEntity

        If Func.IsSuccess(B) Then
            Dim UserType As Request.SetLiftUserlistTypeRequest.LiftUserType
            ' 0 means black list, and any other value is read as white list.
            Select Case B(16)
                Case 0
                    UserType = Request.SetLiftUserlistTypeRequest.LiftUserType.BlackList
                Case Else
                    UserType = Request.SetLiftUserlistTypeRequest.LiftUserType.WhiteList
            End Select
            Return New Entity.LiftUserlistTypeEntity(UserType)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Layout: template count at 16, two score bytes at 17-18, an unsigned 16-bit template size at
    ''' 19, then the templates back to back from offset 21.
    ''' </summary>
    Private Shared Function GetScanFingerprintTemplateFromTerminalEntity(ByVal B() As Byte) As IEntity

        Dim Entity As New Entity.ScanFingerprintTemplateFromTerminalEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Entity.FPAmount = B(16)
                Entity.FPScore1 = B(17)
                Entity.FPScore2 = B(18)
                Entity.TemplateSize = CInt(Func.GetUInt16FromBytes(B, 19))

                ' added for 1 and 2 both data
                If Entity.FPAmount >= 1 AndAlso B.Length >= 21 + Entity.TemplateSize Then
                    ' The first template is copied only when at least one is reported and the
                    ' frame holds 21 + size bytes; for example, a size of 384 needs at least 405
                    ' bytes.
                    ReDim Entity.FPData1(Entity.TemplateSize - 1)

                    For Index As Int32 = 0 To Entity.TemplateSize - 1
                        Entity.FPData1(Index) = (B(Index + 21))
                    Next
                End If


                ' The second template starts right after the first, at 21 + size, and needs 21 +
                ' 2×size bytes, e.g. 789 for a size of 384. When either check fails, the
                ' corresponding array is not set here.
                If Entity.FPAmount >= 2 AndAlso B.Length >= 21 + Entity.TemplateSize * 2 Then

                    ReDim Entity.FPData2(Entity.TemplateSize - 1)

                    For Index As Int32 = 0 To Entity.TemplateSize - 1
                        Entity.FPData2(Index) = (B(Index + 21 + Entity.TemplateSize))
                    Next
                End If

            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetOneTimeSetEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.TimeSetEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Five single bytes from 16 give the set index, start hour and minute, and end
                ' hour and minute, copied without range checks.
                Entity.Index = B(16)
                Entity.StartHour = B(17)
                Entity.StartMinute = B(18)
                Entity.EndHour = B(19)
                Entity.EndMinute = B(20)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetOneTimeZoneEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.TimeZoneEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' OneByte(128) has 129 elements, so the whole 129-byte time-zone block from offset
                ' 16 goes to TimeZoneEntity.ToEntity. A successful frame must be at least 145
                ' bytes, or Array.Copy throws ArgumentException.
                Dim OneByte(128) As Byte
                Array.Copy(B, 16, OneByte, 0, 129)
                Entity.ToEntity(OneByte)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetOneGroupEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GroupEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' The group block is 10 bytes from offset 16, so a successful frame shorter than
                ' 26 bytes makes Array.Copy throw.
                Dim OneByte(9) As Byte
                Array.Copy(B, 16, OneByte, 0, 10)
                Entity.ToEntity(OneByte)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetHolidayEntity(ByVal B() As Byte) As List(Of IEntity)
        Dim List As New List(Of IEntity)
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim Entity As Entity.HolidayEntity
                Dim RecordCount As Int32
                ' Holidays are 3-byte records (index, month, day) after a count byte at 16,
                ' clamped to what fits. A 26-byte frame holds (26-17)\3 = 3 records at 17, 20 and
                ' 23, whatever byte 16 claims.
                For RecordCount = 0 To Math.Min(CInt(B(16)), (B.Length - 17) \ 3) - 1
                    Entity = New Entity.HolidayEntity
                    Entity.Index = B(17 + RecordCount * 3)
                    Entity.Month = B(17 + RecordCount * 3 + 1)
                    Entity.Day = B(17 + RecordCount * 3 + 2)

                    List.Add(Entity)
                Next
            Case Else
        End Select
        Return List
    End Function

    Private Shared Function GetDoorSettingEntity(ByVal B() As Byte) As Entity.GetDoorSettingEntity
        Dim Entity As New Entity.GetDoorSettingEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Door number and the time-zone indexes and flags are single bytes from 16 to 36,
                ' followed by two-byte lock release and open delay times at 37 and 39, then single
                ' bytes at 41-43.
                Entity.DoorNo = B(16)
                Entity.FirstSpecifiedCardINTimeZoneIndex = B(17)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex = B(18)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple = B(19)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = B(20)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple = B(21)
                Entity.MultipleBadgeTimeZoneIndex = B(22)
                Entity.MultipleBadgeTimeZoneIndex_DoubleTriple = B(23)
                Entity.CardAndAdminPasswordTimeZoneIndex = B(24)
                Entity.AdminPasswordTimeZoneIndex = B(25)
                Entity.CardAndPersonalPasswordTimeZoneIndex = B(26)
                Entity.CommonPasswordTimeZoneIndex = B(27)
                Entity.CardOnlyTimeZoneIndex = B(28)
                Entity.CardOrCommonPasswordTimeZoneIndex = B(29)
                Entity.LockReleaseTimeZoneIndex = B(30)
                Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded = B(31)
                Entity.ExitButtonTimeZoneIndex = B(32)
                Entity.AntiPassBackINLevel = B(33)
                Entity.AntiPassBackOutLevel = B(34)
                Entity.DualInterlockingChecking = B(35)
                Entity.RemoteGrantNeeded = B(36)
                Entity.LockReleaseTime = Func.GetInt32FromBytes(B, 37, 2)
                Entity.DoorOpenDelayTime = Func.GetInt32FromBytes(B, 39, 2)
                Entity.AccessLogRecord = B(41)
                Entity.TwoWayControlforTimeZonelimitation = B(42)
                Entity.DoorSensorMode = B(43)
                ' The still-open delay byte at 44 is read only from frames longer than 46 bytes;
                ' shorter frames keep the default.
                If B.Length > 46 Then
                    Entity.StillOpenDelayTime = B(44)
                End If


            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetRelayStatusForDoorLockEntity(ByVal B() As Byte) As IEntity
        Dim Entity = New Entity.GetRelayStatusForDoorLockEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Frame length picks the layout: a 26-byte frame carries eight door bytes at
                ' 16-23, and a 19-byte frame carries one. Any other length leaves every door at
                ' its default.
                Select Case B.Length
                    Case 26
                        Entity.Door01 = B(16)
                        Entity.Door02 = B(17)
                        Entity.Door03 = B(18)
                        Entity.Door04 = B(19)
                        Entity.Door05 = B(20)
                        Entity.Door06 = B(21)
                        Entity.Door07 = B(22)
                        Entity.Door08 = B(23)
                    Case 19
                        Entity.Door01 = B(16)
                End Select
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetAllAlarmLevelEntity(ByVal B() As Byte) As Entity.GetAllAlarmLevelEntity
        Dim Entity As New Entity.GetAllAlarmLevelEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim Record As Request.SetAlarmLevelRequest.AlarmLevel
                Dim Count As Int32
                ' Six-byte records follow a count byte at 16: index, level, two-byte latched time,
                ' alarm flag and camera flag. A 41-byte frame fits (41-17)\6 = 4 records, and
                ' record k spans offsets 17+6k to 22+6k.
                For Count = 0 To Math.Min(CInt(B(16)), (B.Length - 17) \ 6) - 1
                    Record = New Request.SetAlarmLevelRequest.AlarmLevel
                    Record.Index = CInt(B(16 + Count * 6 + 1))
                    Record.Level = CInt(B(16 + Count * 6 + 2))
                    Record.LatchedTime = CType(Func.GetInt32FromBytes(B, 16 + Count * 6 + 3, 2), UInt16)
                    ' Any non-zero flag byte means Active, and 0 means Deactivated; the camera
                    ' flag follows the same rule.
                    If B(16 + Count * 6 + 5) = 0 Then
                        Record.Alarm = TaldaLia.Request.SetAlarmLevelRequest.IsActive.Deactivated
                    Else
                        Record.Alarm = TaldaLia.Request.SetAlarmLevelRequest.IsActive.Active
                    End If
                    If B(16 + Count * 6 + 6) = 0 Then
                        Record.IPCamera = TaldaLia.Request.SetAlarmLevelRequest.IsActive.Deactivated
                    Else
                        Record.IPCamera = TaldaLia.Request.SetAlarmLevelRequest.IsActive.Active
                    End If
                    Entity.ValueList.Add(Record)
                Next
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetDoorSensorStatusEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.DoorSensorStatusEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' DORTAVO will return the format include 1-byte at the end, so the size is 26.
                If B.Length = 26 Then
                    ' Only a 26-byte frame is treated as the eight-door DORTAVO layout. Every
                    ' other length is read as WebPass with the single door byte at 16.
                    Entity.ModelType = Define.ModelType.DORTAVO
                    Entity.Door01 = B(16)
                    Entity.Door02 = B(17)
                    Entity.Door03 = B(18)
                    Entity.Door04 = B(19)
                    Entity.Door05 = B(20)
                    Entity.Door06 = B(21)
                    Entity.Door07 = B(22)
                    Entity.Door08 = B(23)
                Else
                    Entity.ModelType = Define.ModelType.WebPass
                    Entity.Door01 = B(16)
                End If
        End Select
        Return Entity
    End Function

    Private Shared Function GetCurrentUserAntiPassBackLevelEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetCurrentUserAntiPassBackLevelEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' The current anti-pass-back level is the single byte at 16.
                Entity.CurrentAPBLevel = B(16)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetAutoSearchBF50BF20Entity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.BF50BF20StatusEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Any frame longer than 19 bytes is read as the eight-door layout using bytes
                ' 16-23, so such a frame needs at least 24 bytes; 19 bytes or fewer gives the
                ' one-door layout.
                If B.Length > 19 Then
                    Entity.ModelType = Define.ModelType.DORTAVO
                    Entity.Door01 = B(16)
                    Entity.Door02 = B(17)
                    Entity.Door03 = B(18)
                    Entity.Door04 = B(19)
                    Entity.Door05 = B(20)
                    Entity.Door06 = B(21)
                    Entity.Door07 = B(22)
                    Entity.Door08 = B(23)
                Else
                    Entity.ModelType = Define.ModelType.WebPass
                    Entity.Door01 = B(16)
                End If
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetBF50BF20StatusEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.BF50BF20StatusEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Parses exactly like GetAutoSearchBF50BF20Entity, with the same length rule and
                ' the same entity type.
                If B.Length > 19 Then
                    Entity.ModelType = Define.ModelType.DORTAVO
                    Entity.Door01 = B(16)
                    Entity.Door02 = B(17)
                    Entity.Door03 = B(18)
                    Entity.Door04 = B(19)
                    Entity.Door05 = B(20)
                    Entity.Door06 = B(21)
                    Entity.Door07 = B(22)
                    Entity.Door08 = B(23)
                Else
                    Entity.ModelType = Define.ModelType.WebPass
                    Entity.Door01 = B(16)
                End If
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetAlarmEmailAddressEntity(ByVal B() As Byte) As Entity.GetAlarmEmailAddressEntity
        Dim Entity As New Entity.GetAlarmEmailAddressEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Fixed-width text fields sit back to back: location 59 bytes at 16, then mail
                ' server, both alarm addresses and sender at 47 bytes each from 75, 122, 169 and
                ' 216. An auth byte at 263, a 45-byte user name at 264 and a 29-byte password at
                ' 309 follow, ending at offset 337.
                Entity.DORTAVOLocation = Func.GetStringFromBytes(B, 16, 59)
                Entity.MailServer = Func.GetStringFromBytes(B, 75, 47)
                Entity.AlarmEmailAddress01 = Func.GetStringFromBytes(B, 122, 47)
                Entity.AlarmEmailAddress02 = Func.GetStringFromBytes(B, 169, 47)
                Entity.MailFrom = Func.GetStringFromBytes(B, 216, 47)
                ' The auth byte is cast straight to AuthType, so a value with no named member is
                ' kept as a bare enum value.
                Entity.SMTPServerRequireAuth = CType(B(263), TaldaLia.Entity.GetAlarmEmailAddressEntity.AuthType)
                Entity.SMTPUserName = Func.GetStringFromBytes(B, 264, 45)
                Entity.SMTPPassword = Func.GetStringFromBytes(B, 309, 29)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetQueryingTheNumberOfLogEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.QueryingTheNumberOfLogEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Two four-byte counts: the current number of logs at 16 and the maximum log
                ' capacity at 20.
                Entity.LogNumber = Func.GetInt32FromBytes(B, 16, 4)
                Entity.MaxLogCapacity = Func.GetInt32FromBytes(B, 20, 4)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetRetrievingTimeSetIDListEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.RetrievingTimeSetIDListEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' IDs are single bytes from offset 20 to the third-last byte, so the final two
                ' bytes are excluded and bytes 16-19 are skipped. For example, a 25-byte frame
                ' yields IDs from bytes 20, 21 and 22.
                For Int32_K As Int32 = 20 To B.Length - 2 - 1
                    Entity.Items.Add(B(Int32_K))
                Next
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetRetrievingTimeZoneIDListEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.RetrievingTimeZoneIDListEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Same layout as the time-set ID list: one byte per ID from offset 20, stopping
                ' before the last two bytes.
                For Int32_K As Int32 = 20 To B.Length - 2 - 1
                    Entity.Items.Add(B(Int32_K))
                Next
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetRetrievingGroupIDListEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.RetrievingGroupIDListEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Same layout as the time-set ID list: one byte per ID from offset 20, stopping
                ' before the last two bytes.
                For Int32_K As Int32 = 20 To B.Length - 2 - 1
                    Entity.Items.Add(B(Int32_K))
                Next
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetBF333StatusEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.BF333StatusEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Eight door status bytes at 16-23, read with no frame length check.
                Entity.Door01 = B(16)
                Entity.Door02 = B(17)
                Entity.Door03 = B(18)
                Entity.Door04 = B(19)
                Entity.Door05 = B(20)
                Entity.Door06 = B(21)
                Entity.Door07 = B(22)
                Entity.Door08 = B(23)
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetAllAlarmLevelEntityV2(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetAllAlarmLevelEntityV2
        Select Case B(8)
            Case Define.ResultCode.Success
                Dim Record As Request.SetAlarmLevelRequestV2.AlarmGroup
                Dim Count As Int32
                ' Version-2 alarm groups are 7-byte records from offset 16: group index, two-byte
                ' latched time, two-byte flag word, and two bytes not read here. The loop runs
                ' while Count <= Length - 7, so a 37-byte frame gives records at 16, 23 and 30.
                For Count = 16 To B.Length - 7 Step 7
                    Record = New Request.SetAlarmLevelRequestV2.AlarmGroup(B(Count))
                    Record.LatchedTime = Func.GetUInt16FromBytes(B, Count + 1)

                    Dim FlagWord As UInt16 = Func.GetUInt16FromBytes(B, Count + 3)
                    ' The flag word becomes a 16-character binary string, most significant bit
                    ' first. String index 15 is therefore bit 0 and index 2 is bit 13, and bits 14
                    ' and 15 are never read.
                    Dim FlagBits As String = Convert.ToString(CInt(FlagWord), 2).PadLeft(16, "0"c)

                    ' Example: a flag word of 5 gives "0000000000000101", which sets
                    ' UnregisteredUser (bit 0) and NotAllowedDoor (bit 2) to 1 and every other
                    ' flag to 0.
                    Record.UnregisteredUser = CInt(IIf(FlagBits.Substring(15, 1) = "1", 1, 0))
                    Record.DeactivatedUser = CInt(IIf(FlagBits.Substring(14, 1) = "1", 1, 0))
                    Record.NotAllowedDoor = CInt(IIf(FlagBits.Substring(13, 1) = "1", 1, 0))
                    Record.MultiBadgeViolation = CInt(IIf(FlagBits.Substring(12, 1) = "1", 1, 0))
                    Record.TimeZoneViolation = CInt(IIf(FlagBits.Substring(11, 1) = "1", 1, 0))
                    Record.ExpiredUser = CInt(IIf(FlagBits.Substring(10, 1) = "1", 1, 0))
                    Record.AntiPassbackViolation = CInt(IIf(FlagBits.Substring(9, 1) = "1", 1, 0))
                    Record.DoorOpenTooLong = CInt(IIf(FlagBits.Substring(8, 1) = "1", 1, 0))
                    Record.BackupPowerUsed = CInt(IIf(FlagBits.Substring(7, 1) = "1", 1, 0))
                    Record.TamperSwitchBreakdown = CInt(IIf(FlagBits.Substring(6, 1) = "1", 1, 0))
                    Record.BF50ConnectionDown = CInt(IIf(FlagBits.Substring(5, 1) = "1", 1, 0))
                    Record.DoorIntruded = CInt(IIf(FlagBits.Substring(4, 1) = "1", 1, 0))
                    Record.DuressAlarmOn = CInt(IIf(FlagBits.Substring(3, 1) = "1", 1, 0))
                    Record.FireAlarmOn = CInt(IIf(FlagBits.Substring(2, 1) = "1", 1, 0))

                    ' The record's GroupIndex decides which property receives it. If two records
                    ' carry the same index, the later one replaces the earlier, and indexes
                    ' outside the five listed types are dropped.
                    Select Case Record.GroupIndex
                        Case TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.Relay1
                            Entity.Relay1 = Record
                        Case TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.Relay2
                            Entity.Relay2 = Record
                        Case TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.Relay3
                            Entity.Relay3 = Record
                        Case TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.IPCameraAlert
                            Entity.IPCameraAlert = Record
                        Case TaldaLia.Request.SetAlarmLevelRequestV2.AlarmType.EmailAlert
                            Entity.EmailAlert = Record
                    End Select
                Next
            Case Else
        End Select
        Return Entity
    End Function

    ''' <summary>
    ''' Chooses between two image-frame layouts by testing which layout's declared image size
    ''' exactly accounts for the frame length, and falls back to the model type T when neither does.
    ''' </summary>
    Friend Shared Function GetIPCameraCapturedInJPEGEntity(ByVal B() As Byte, ByVal T As Define.ModelType) As Entity.IPCameraCapturedInJPEGEntity
        ' 以圖片總長度來檢查是的封包內容是新版還是舊版韌體
        Dim Entity As Entity.IPCameraCapturedInJPEGEntity
        Dim ModelLogFormat As Int32 = 0
        Dim CapturedImageSizeInTwoFormat As Int32

        ' Card-number layout: four-byte image size at 44 plus 54 bytes of other data, so an image
        ' size of 1000 matches a 1054-byte frame. This test runs first, so a frame that satisfies
        ' both tests is parsed as the card-number layout.
        CapturedImageSizeInTwoFormat = Func.GetInt32FromBytes(B, 44, 4)
        If B.Length = (54 + CapturedImageSizeInTwoFormat) Then
            ModelLogFormat = 1 ' CardNo Format
        Else
            ' Older layout: image size at 32 plus 42 bytes of other data, so a 1000-byte image
            ' matches a 1042-byte frame.
            CapturedImageSizeInTwoFormat = Func.GetInt32FromBytes(B, 32, 4)
            If B.Length = (42 + CapturedImageSizeInTwoFormat) Then
                ModelLogFormat = 2
            Else
                ModelLogFormat = 0
            End If
        End If

        Select Case ModelLogFormat
            Case 1 ' See definition of "IPCameraCapturedInJPEGRequest"
                ' Card No Format
                Entity = _GetIPCameraCapturedInJPEGEntity_CardNo(B)

            Case 2
                ' For old data (WebPass, DORTAVO...)
                Entity = _GetIPCameraCapturedInJPEGEntity(B)
            ' When neither length test matches, DORTAVO and WebPass models are parsed with the older
            ' layout and every other model with the card-number layout.
            Case Else
                Select Case T
                    Case Define.ModelType.DORTAVO, Define.ModelType.WebPass

                        Entity = _GetIPCameraCapturedInJPEGEntity(B)
                    Case Else
                        Entity = _GetIPCameraCapturedInJPEGEntity_CardNo(B)
                End Select

        End Select
        Return Entity
    End Function

    Private Shared Function GetSystemInfoEntity(ByVal B() As Byte) As IEntity
        ' Unlike most parsers here, the result code is an unsigned 16-bit value at offset 16
        ' rather than byte 8, and any non-success code returns Nothing.
        Dim Result As Int32 = Func.GetUInt16FromBytes(B, 16)
        Dim Entity As New Entity.SystemInfoEntity

        Select Case Result
            Case Define.ResultCode.Success
                With Entity
                    ' Four 32-byte names sit at offsets 18, 50, 82 and 114, one after another.
                    .ModelName = Func.GetStringFromBytes(B, &H12, &H20) '     1 Model Name: 32 Byte
                    .Accessory1Name = Func.GetStringFromBytes(B, &H32, &H20) '     2 Accessory 1 Name:32 Byte
                    .Accessory2Name = Func.GetStringFromBytes(B, &H52, &H20) '     3 Accessory 2 Name : 32 Byte
                    .Accessory3Name = Func.GetStringFromBytes(B, &H72, &H20) '     4 Accessory 3 Name : 32 Byte

                    ' Five two-byte type codes at offsets 146 through 155 are cast to their enums
                    ' without validation, so unknown codes survive as unnamed enum values.
                    .RealtimeLogType = CType(Func.GetUInt16FromBytes(B, &H92), TaldaLia.Entity.SystemInfoEntity.TypeOfRealtimeLog) '     5 Log Type ( 2 ): 2 Byte
                    .IPCameraLogType = CType(Func.GetUInt16FromBytes(B, &H94), TaldaLia.Entity.SystemInfoEntity.TypeOfIPCameraLog) '     6 IPCamera Type ( 2 ): 2 Byte
                    .DoorLogType = CType(Func.GetUInt16FromBytes(B, &H96), TaldaLia.Entity.SystemInfoEntity.TypeOfDoorLog) '     7 Door-log Type ( 2 ): 2 Byte
                    .UserDataType = CType(Func.GetUInt16FromBytes(B, &H98), TaldaLia.Entity.SystemInfoEntity.TypeOfUserData) '     8 User Data Type ( 2): 2 Byte
                    .DoorSettingType = CType(Func.GetUInt16FromBytes(B, &H9A), TaldaLia.Entity.SystemInfoEntity.TypeOfDoorSetting) '     9 Door Setting Type ( 2 ): 2 Byte
                    ' 10 Fingerprint Type : 1-byte
                    Select Case B(&H9C)
                        ' The fingerprint type byte at 156 selects the per-template size in bytes.
                        ' Codes 5 and 7 share 498, and any code outside 1-7 gives 0, as code 0
                        ' does.
                        Case 0 ' not valid or not support fingerpint
                            .FingerprintSize = 0
                        Case 1 ' 3M LTIS-110
                            .FingerprintSize = 352
                        Case 2 ' NTrust iFP-01
                            .FingerprintSize = 384
                        Case 3 ' FingerPass ISG300
                            .FingerprintSize = 1536
                        Case 4 ' BIOSENSE  URU4000 U.are.U. SDK 2.6
                            .FingerprintSize = 536
                        Case 5 ' BIOSENSE 3.2 FX_300
                            .FingerprintSize = 498
                        Case 6 ' BIOSENSE 4.2
                            .FingerprintSize = 570
                        Case 7 ' BIOSENSE_OpenMarket
                            .FingerprintSize = 498
                        Case Else
                            .FingerprintSize = 0
                    End Select
                End With
            Case Else
                Return Nothing
        End Select
        Return Entity

    End Function

    Private Shared Function GetAllRingDefinitionEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.RingDefinitionEntity
        If Func.IsSuccess(B) Then
            ' This starting value is always replaced inside the loop before use.
            Dim index As Int32 = 16

            For i As Int32 = 0 To 7
                ' Eight 61-byte blocks start at offset 16, with block i at 16 + 61i: Monday
                ' through Sunday, then Holiday. The holiday block spans 443-503, so a successful
                ' frame needs at least 504 bytes, or Array.Copy throws.
                index = 16 + i * 61
                ' singleBytes(60) holds 61 elements, matching the block size, so each copy takes
                ' exactly one day's block.
                Dim singleBytes(60) As Byte
                '時間設定
                Array.Copy(B, index, singleBytes, 0, singleBytes.Length)
                ' The loop index fixes which day property TransByteToEntity fills, so the block
                ' order in the frame must follow this Monday-to-Holiday order.
                Select Case i
                    Case 0
                        Entity.TransByteToEntity(Entity.Monday, singleBytes)
                    Case 1
                        Entity.TransByteToEntity(Entity.Tuesday, singleBytes)
                    Case 2
                        Entity.TransByteToEntity(Entity.Wednesday, singleBytes)
                    Case 3
                        Entity.TransByteToEntity(Entity.Thursday, singleBytes)
                    Case 4
                        Entity.TransByteToEntity(Entity.Friday, singleBytes)
                    Case 5
                        Entity.TransByteToEntity(Entity.Saturday, singleBytes)
                    Case 6
                        Entity.TransByteToEntity(Entity.Sunday, singleBytes)
                    Case 7
                        Entity.TransByteToEntity(Entity.Holiday, singleBytes)
                End Select
            Next
        End If
        Return Entity
    End Function

    Private Shared Function GetAuthenticateMD5PasscodeEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.AuthenticateMD5PasscodeEntity

        Select Case B(8)
            Case Define.ResultCode.Success
                ' Sixteen result bytes from offset 16 are copied into the existing CalculateResult
                ' array, which must already hold at least 16 elements, or Array.Copy throws.
                Array.Copy(B, 16, Entity.CalculateResult, 0, 16)
            Case Else

        End Select
        Return Entity
    End Function

    Private Shared Function GetWebpassIPEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.GetWebPassIPEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                Entity.WebPassIP01 = B(16) & "." & B(17) & "." & B(18) & "." & B(19)
                Entity.WebPassIP02 = B(20) & "." & B(21) & "." & B(22) & "." & B(23)
                Entity.WebPassIP03 = B(24) & "." & B(25) & "." & B(26) & "." & B(27)
                Entity.WebPassIP04 = B(28) & "." & B(29) & "." & B(30) & "." & B(31)
                Entity.WebPassIP05 = B(32) & "." & B(33) & "." & B(34) & "." & B(35)
                Entity.WebPassIP06 = B(36) & "." & B(37) & "." & B(38) & "." & B(39)
                Entity.WebPassIP07 = B(40) & "." & B(41) & "." & B(42) & "." & B(43)
                Entity.WebPassIP08 = B(44) & "." & B(45) & "." & B(46) & "." & B(47)
            Case Else
        End Select
        Return Entity
    End Function


    Private Shared Function GetDoorSettingForBFEntity(ByVal B() As Byte) As Entity.GetDoorSettingForBFEntity
        Dim Entity As New Entity.GetDoorSettingForBFEntity
        Select Case B(8)
            Case Define.ResultCode.Success
                ' Offsets 16 to 44 follow the same layout as GetDoorSettingEntity, but the byte at
                ' 44 is read unconditionally here. Degrade mode at 45 and a relay byte at 46
                ' follow, then the out-direction times and time-zone indexes from 47 to 63.
                Entity.DoorNo = B(16)
                Entity.FirstSpecifiedCardINTimeZoneIndex = B(17)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex = B(18)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple = B(19)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex = B(20)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple = B(21)
                Entity.MultipleBadgeTimeZoneIndex = B(22)
                Entity.MultipleBadgeTimeZoneIndex_DoubleTriple = B(23)
                Entity.CardAndAdminPasswordTimeZoneIndex = B(24)
                Entity.AdminPasswordTimeZoneIndex = B(25)
                Entity.CardAndPersonalPasswordTimeZoneIndex = B(26)
                Entity.CommonPasswordTimeZoneIndex = B(27)
                Entity.CardOnlyTimeZoneIndex = B(28)
                Entity.CardOrCommonPasswordTimeZoneIndex = B(29)
                Entity.LockReleaseTimeZoneIndex = B(30)
                Entity.LockReleaseTimeZoneIndex_AfterFirstCardNeeded = B(31)
                Entity.ExitButtonTimeZoneIndex = B(32)
                Entity.AntiPassBackINLevel = B(33)
                Entity.AntiPassBackOutLevel = B(34)
                Entity.DualInterlockingChecking = B(35)
                Entity.RemoteGrantNeeded = B(36)
                Entity.LockReleaseTime = Func.GetInt32FromBytes(B, 37, 2)
                Entity.DoorOpenDelayTime = Func.GetInt32FromBytes(B, 39, 2)
                Entity.AccessLogRecord = B(41)
                Entity.TwoWayControlforTimeZonelimitation = B(42)
                Entity.DoorSensorMode = B(43)
                Entity.StillOpenDelayTime = B(44)
                Entity.DegradeMode = B(45)
                ' Relay byte values 0, 1 and 2 map to None, Relay1 and Relay2; any other value
                ' leaves DoorRelayEnergized at its default.
                Select Case B(46)
                    Case 0
                        Entity.DoorRelayEnergized = TaldaLia.Entity.GetDoorSettingForBFEntity.DoorRelay.None
                    Case 1
                        Entity.DoorRelayEnergized = TaldaLia.Entity.GetDoorSettingForBFEntity.DoorRelay.Relay1
                    Case 2
                        Entity.DoorRelayEnergized = TaldaLia.Entity.GetDoorSettingForBFEntity.DoorRelay.Relay2
                End Select
                Entity.LockReleaseTime_Out = Func.GetInt32FromBytes(B, 47, 2)
                Entity.DoorOpenDelayTime_Out = Func.GetInt32FromBytes(B, 49, 2)
                Entity.FirstSpecifiedCardINTimeZoneIndex_Out = B(51)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex_Out = B(52)
                Entity.MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple_Out = B(53)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out = B(54)
                Entity.MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out = B(55)
                Entity.MultipleBadgeTimeZoneIndex_Out = B(56)
                Entity.MultipleBadgeTimeZoneIndex_DoubleTriple_Out = B(57)
                Entity.CardAndAdminPasswordTimeZoneIndex_Out = B(58)
                Entity.AdminPasswordTimeZoneIndex_Out = B(59)
                Entity.CardAndPersonalPasswordTimeZoneIndex_Out = B(60)
                Entity.CommonPasswordTimeZoneIndex_Out = B(61)
                Entity.CardOnlyTimeZoneIndex_Out = B(62)
                Entity.CardOrCommonPasswordTimeZoneIndex_Out = B(63)
                ' The relay mode byte at 64 is read only from frames of at least 100 bytes;
                ' shorter frames leave RelayModeForBiosense unset.
                If B.Length < 100 Then
                Else
                    Entity.RelayModeForBiosense = B(64)
                End If
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetMifareKeyEntity(ByVal B() As Byte) As IEntity
        Dim Entity As New Entity.MifareKeyEntity
        Select Case B(8)
            Case Define.ResultCode.Success

                With Entity

                    ' Keys A and B are six bytes each, at 16-21 and 22-27, each rendered as 12
                    ' uppercase hex digits. PadLeft keeps leading zeros, so a byte of 10 becomes
                    ' "0A".
                    For i As Int32 = 16 To 21
                        .KeyA &= Hex(B(i)).PadLeft(2, "0"c)
                    Next

                    For i As Int32 = 22 To 27
                        .KeyB &= Hex(B(i)).PadLeft(2, "0"c)
                    Next
                    .IDBlock = B(28) ' 1-byte ID Block No.
                    .KeyType = B(29) ' 1-byte Key Type (KEY_A=0x00, KEY_B=0x01)
                    .IDStartPosition = B(30) ' 1-byte ID Start Byte Pos
                    .IDLength = B(31) ' 1-byte ID Length
                    .IDMode = B(32) ' 1-byte ID Mode
                End With
            Case Else
        End Select
        Return Entity
    End Function

    Private Shared Function GetDIOKeepaliveEntity(ByVal B() As Byte) As IEntity
        ' Keepalive frames report 30 input states from bytes 18-47 and 30 output states from bytes
        ' 48-77, with no result-code or length check.
        Dim Entity As New Entity.DIOStateEntity
        With Entity
            For i As Int32 = 1 To 30
                .InputList.Add(B(i + 17))
            Next
            For i As Int32 = 1 To 30
                .OutputList.Add(B(i + 47))
            Next
        End With
        Return Entity
    End Function

    Private Shared Function GetDIOStateEntity(ByVal B() As Byte) As IEntity
        ' Same entity as the keepalive, but the states start two bytes earlier: inputs at 16-45
        ' and outputs at 46-75. The frame must reach offset 75, or indexing throws.
        Dim Entity As New Entity.DIOStateEntity
        With Entity
            For i As Int32 = 1 To 30
                .InputList.Add(B(i + 15))
            Next
            For i As Int32 = 1 To 30
                .OutputList.Add(B(i + 45))
            Next
        End With
        Return Entity
    End Function


#End Region

#End Region

End Class
