' Builds the byte frame that writes one terminal setting. The constructor fixes the terminal and
' the parameter code, and the caller fills Value as text. Each read of ByteData re-runs
' GetByteData, which picks a frame size and payload layout from the parameter code and parses
' Value into bytes from offset 10. It then stamps the shared header through the base-class
' helpers, puts the command at byte 8 and the parameter code at byte 9, and writes the checksum
' into the second-to-last byte. Value and TerminalParameter may be changed between reads, and the
' next frame reflects their current state.
Namespace Request
Public Class ConfigureSystemParameterRequest
    Inherits IRequest

#Region "type"
    ''' <summary>
    ''' The numeric value of each member is what goes into byte 9 of the frame. Numbering runs from
    ''' 0 (SaveConfiguration) to 18 (TitleOnLCD), skips 19, restarts at 20 for DoubleClockInControl,
    ''' skips 34, and ends at 37 for AnnouncementOnLCD.
    ''' </summary>
    Public Enum ParameterType
        SaveConfiguration
        SEMACID
        WGReaderFormat
        SEMACIPAddress
        DORTAVOSubnetMask
        DORTAVOGateway
        SEMACDNSServer
        ControlMode
        ListenPortNumber
        AntiPassBack
        AntiDuress
        Reserved
        WebManagementPort
        AlarmTriggerLevel
        SoftwareIPAddress
        NextSEMACIP
        IPCameraIP
        WorkingMode
        TitleOnLCD
        DoubleClockInControl = 20
        DoubleClockInterval
        CardNoDisplay
        CardIDDisplayFormat
        FunctionKeyTriggerMode
        SecurityLevelSetting
        VerifyMode
        SoundForVerifyCard
        RecordIllegalFPAccess
        ExternalReader
        AddUserCard
        DeleteUserCard
        BypassMode
        LCDSleepTime
        SoundForKeyPad = 35
        RelayModeControl
        AnnouncementOnLCD
    End Enum

    Public Enum ControlMode
        TwoDoorOneWay
        OneDoorTwoWay
    End Enum

    Public Enum VerifyModeType
        Door
        User
    End Enum

    Public Enum DegradModeType
        Deactivate
        Registered
        FC
        All
    End Enum

    Public Enum WorkingMode
        Controlleer
        SubControlller
        DummyReader
    End Enum

    Public Enum IPCameraType
        VivotekIP7131 = 0
        VivotekIP7133or7330 = 1
        ACTiSeries = 2
        SoftWell = 3
        DLink = 4
        HIKVISION = 5
        Customize = 6
        Unknown = -1
    End Enum

    Public Enum FunctionKeyTriggerModeType
        Auto
        Manual
    End Enum

    Public Enum CardNoDisplayType
        Type10
        Type16
    End Enum

    Public Enum CardIDDisplayFormatType
        RawData
        FacilityCodeAndCardNo
    End Enum

    Public Enum RelayModeControlType
        BothDirection
        OutDirection
        InDirection
    End Enum
#End Region

    'Declaration
    Dim _TerminalParameter As Integer = -1
    ''' <summary>
    ''' Composite settings are pipe-separated fields and addresses are dotted text. GetByteData
    ''' trims this text and stores the trimmed text back here.
    ''' </summary>
    Public Value As String = String.Empty 'Merge to here, value inputed by User or stored in DB.

#Region "New"
    ''' <summary>
    ''' Value merge to sendcommand()
    ''' </summary>
    Public Sub New(TerminalID As Integer, TerminalParameter As ParameterType)
        MyBase.New()
        Me.TerminalID = TerminalID
        _TerminalParameter = TerminalParameter
    End Sub
#End Region

#Region "GetByteData"
    ''' <summary>
    ''' ConfigureSystemParameterRequest
    ''' </summary>
    Private Function GetByteData() As Byte()
        ' Twelve bytes is the frame with no payload: the header up to byte 9, then the checksum at
        ' index 10 and one final byte. It is kept for Reserved, for any code without a case, and
        ' for empty Value except TitleOnLCD.
        Dim B() As Byte = New Byte(11) {}
        Value = Value.Trim()
        ' Empty or whitespace-only Value skips every payload case, so such requests go out as the
        ' bare 12-byte frame.
        If String.IsNullOrEmpty(Value) = False Then 'if nothing need value, Length = 12 , nothing = 44

            Select Case TerminalParameter
                Case ParameterType.SEMACID
                    B = New Byte(13) {}
                    SetShortIntoBytes(B, 10, Value)

                Case ParameterType.WGReaderFormat
                    B = New Byte(12) {}
                    ' CByte parses the text and throws when it is not numeric or falls outside 0
                    ' to 255.
                    B(10) = CByte(Value)

                Case ParameterType.SEMACIPAddress, _
                     ParameterType.DORTAVOSubnetMask, _
                     ParameterType.DORTAVOGateway, _
                     ParameterType.SEMACDNSServer, _
                     ParameterType.NextSEMACIP
                    B = New Byte(15) {}
                    Dim aryValue() As String = Value.Split(CChar("."))
                    For i As Integer = 0 To aryValue.Length - 1
                        B(10 + i) = CByte(aryValue(i))
                        If i = 3 Then Exit For
                    Next
                Case ParameterType.ControlMode
                    B = New Byte(12) {}
                    ' The CInt result is narrowed into a byte, so values outside 0 to 255 raise an
                    ' overflow.
                    B(10) = CInt(Value)
                Case ParameterType.ListenPortNumber
                    B = New Byte(13) {}
                    SetShortIntoBytes(B, 10, Value)
                Case ParameterType.AntiPassBack
                    ' Value is first|second. The first field goes to byte 10 and the second is
                    ' handed to SetShortIntoBytes from byte 11, leaving the checksum at 13; a
                    ' missing second field leaves those bytes at 0.
                    B = New Byte(14) {}
                    Dim aryValue() As String = Value.Split(CChar("|"))
                    For i As Integer = 0 To aryValue.Length - 1
                        If i = 0 Then
                            B(10) = CInt(aryValue(i))
                        End If
                        If i = 1 Then
                            SetShortIntoBytes(B, 11, aryValue(i))
                        End If
                    Next

                Case ParameterType.AntiDuress
                    ' Value is flag|code. The flag goes to byte 10, and at most the first three
                    ' characters of the code go to bytes 11 to 13 as character codes, so 1|1234
                    ' gives 1, 49, 50, 51 with the checksum at 14.
                    B = New Byte(15) {}
                    Dim aryValue() As String = Value.Split(CChar("|"))
                    For i As Integer = 0 To aryValue.Length - 1
                        If i = 0 Then
                            B(10) = CByte(aryValue(i))
                        End If
                        If i = 1 Then
                            For ii As Integer = 0 To aryValue(i).Length - 1
                                B(11 + ii) = CByte(Asc(aryValue(i)(ii)))
                                If ii = 2 Then Exit For
                            Next
                        End If
                    Next

                ' Reserved has no payload and keeps the 12-byte frame.
                Case ParameterType.Reserved
                Case ParameterType.WebManagementPort
                    B = New Byte(13) {}
                    SetShortIntoBytes(B, 10, Value)
                Case ParameterType.AlarmTriggerLevel
                    B = New Byte(12) {}
                    B(10) = CInt(Value)
                Case ParameterType.SoftwareIPAddress
                    If Value.Length <= 64 Then
                        B = New Byte(11 + Value.Length) {}
                    Else
                        B = New Byte(75) {}
                    End If

                    For i As Integer = 0 To Value.Length - 1
                        B(10 + i) = CByte(Asc(Value(i)))
                        ' Stops after 64 characters so an over-long value cannot run into the
                        ' checksum slot of the 76-byte frame.
                        If i = 63 Then Exit For
                    Next
                Case ParameterType.IPCameraIP
                    ' Fixed 180-byte layout built from pipe-separated fields. Field 0 goes to byte
                    ' 10, field 1 is a dotted address in 11 to 14, field 2 is a short at 15 and
                    ' field 3 a byte at 17. Three text fields of 30, 30 and 100 bytes follow at
                    ' 18, 48 and 78; the last ends at 177, leaving the checksum at 178, and fields
                    ' past the seventh are ignored.
                    B = New Byte(179) {}
                    Dim aryValue() As String = Value.Split(CChar("|"))
                    Dim str As String
                    For i As Integer = 0 To aryValue.Length - 1
                        str = aryValue(i)
                        If i = 0 Then
                            ' Byte 10 is the same position that GetSystemParameterRequest fills
                            ' from IPCameraIndex when reading this parameter.
                            B(10) = CInt(aryValue(i))
                        ElseIf i = 1 Then
                            Dim ary() As String = aryValue(i).Split(CChar("."))
                            For ii As Integer = 0 To ary.Length - 1
                                B(11 + ii) = CByte(ary(ii))
                                If ii = 3 Then Exit For
                            Next

                        ElseIf i = 2 Then
                            SetShortIntoBytes(B, 15, aryValue(i))
                        ElseIf i = 3 Then
                            B(17) = CByte(aryValue(i))
                        ElseIf i = 4 Then
                            SetStringIntoBytes(B, 18, 30, str)
                        ElseIf i = 5 Then
                            SetStringIntoBytes(B, 48, 30, str)
                        ElseIf i = 6 Then
                            SetStringIntoBytes(B, 78, 100, str)
                        End If
                    Next
                Case ParameterType.WorkingMode
                    B = New Byte(12) {}
                    B(10) = CByte(Value)
                Case ParameterType.TitleOnLCD
                    ' A 32-byte text area at 10 to 41, with the checksum at 42.
                    B = New Byte(43) {}
                    SetStringIntoBytes(B, 10, 32, Value)

                Case ParameterType.DoubleClockInControl
                    B = New Byte(12) {}
                    ' Only the exact text 0 maps to 0; any other non-empty text, such as 2 or off,
                    ' maps to 1.
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.DoubleClockInterval
                    B = New Byte(15) {}
                    ' Sixteen bytes leave bytes 10 to 13 for SetIntegerIntoBytes before the
                    ' checksum at 14.
                    SetIntegerIntoBytes(B, 10, Value)
                Case ParameterType.CardNoDisplay
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.CardIDDisplayFormat
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.FunctionKeyTriggerMode
                    B = New Byte(12) {}
                    ' The mapping is inverted here: 0 sends 1 and anything else sends 0.
                    B(10) = CByte(IIf(Value = "0", 1, 0))
                Case ParameterType.SecurityLevelSetting
                    B = New Byte(12) {}
                    B(10) = CByte(Value)
                Case ParameterType.VerifyMode
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.SoundForVerifyCard
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.RecordIllegalFPAccess
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.ExternalReader
                    B = New Byte(12) {}
                    B(10) = CByte(IIf(Value = "0", 0, 1))
                Case ParameterType.AddUserCard
                    B = New Byte(19) {}
                    ' SetDoubleIntoHexIntoBytes is given 8 bytes from offset 10, leaving the
                    ' checksum at 18.
                    SetDoubleIntoHexIntoBytes(B, 10, 8, Value)
                Case ParameterType.DeleteUserCard
                    B = New Byte(19) {}
                    SetDoubleIntoHexIntoBytes(B, 10, 8, Value)
                Case ParameterType.BypassMode
                    B = New Byte(13) {}
                    Dim aryValue() As String = Value.Split(CChar("|"))
                    ' Always visits two slots. A Value with one field, such as 3, fills byte 10
                    ' only and leaves byte 11 at 0; fields past the second are ignored.
                    For i As Integer = 0 To 1 Step 1
                        If aryValue.Length - 1 >= i Then
                            B(10 + i) = CByte(aryValue(i))
                        End If
                    Next
                Case ParameterType.LCDSleepTime
                    B = New Byte(12) {}
                    B(10) = CByte(Value)
                Case ParameterType.SoundForKeyPad
                    B = New Byte(12) {}
                    B(10) = CByte(Value)
                Case ParameterType.RelayModeControl
                    B = New Byte(12) {}
                    B(10) = CByte(Value)
                Case ParameterType.AnnouncementOnLCD
                    ' Two 30-byte text lines at 10 and 40, with the checksum at 70. Extra fields
                    ' are ignored, and a missing second line stays zero.
                    B = New Byte(71) {}
                    Dim aryValue() As String = Value.Split(CChar("|"))
                    For i As Integer = 0 To aryValue.Length - 1
                        Select Case i
                            Case 0
                                SetStringIntoBytes(B, 10, 30, aryValue(i))
                            Case 1
                                SetStringIntoBytes(B, 40, 30, aryValue(i))
                        End Select
                    Next

            End Select
        Else
            ' With empty Value, only TitleOnLCD still gets its full 44-byte frame, with
            ' SetStringIntoBytes given the empty text; every other code falls back to 12 bytes.
            Select Case TerminalParameter
                Case ParameterType.TitleOnLCD
                    B = New Byte(43) {}
                    SetStringIntoBytes(B, 10, 32, Value)
            End Select

        End If
        'Set value from UI information to byte array
        SetACK_STX_ETX(B)
        ' Framing runs only after the case has settled the final array, because each case replaces
        ' B and anything written before would be lost.
        SetLength(B)
        SetTerminlID(B, TerminalID)
        B(8) = Define.CommandType.ConfigureSystemParameter
        ' Narrows the stored integer into one byte, giving the enum's numeric code, for example 32
        ' for BypassMode.
        B(9) = _TerminalParameter
        ' The checksum is computed last so it sees every other byte already in place. It always
        ' goes in the second-to-last byte, whatever the frame size.
        B(B.Length - 2) = GetCheckSum(B)
        Return B
    End Function
#End Region

#Region "Property"

    ''' <summary>
    ''' The code set here drives both the payload case chosen in GetByteData and byte 9.
    ''' </summary>
    Public Property TerminalParameter As ParameterType
        Set(value As ParameterType)
            _TerminalParameter = value
        End Set
        Get
            Return _TerminalParameter
        End Get
    End Property

    Public Overrides ReadOnly Property ByteData As Byte()
        Get
            ' Rebuilds the frame on every read, so a changed Value or TerminalParameter shows up
            ' in the next read.
            Return GetByteData()
        End Get
    End Property
    Public Overrides ReadOnly Property CommandType As Define.CommandType
        Get
            Return Define.CommandType.ConfigureSystemParameter
        End Get
    End Property
#End Region

End Class
End Namespace
