Namespace Request
    ''' <summary>
    ''' A command with no payload: 11 bytes, checksum at 9.
    ''' </summary>
    Public Class CommonRequest
        Inherits IRequest

        Private _CommandType As Define.CommandType

        Public Sub New(ByVal TerminalID As Integer, ByVal CommandType As Define.CommandType)
            Me.TerminalID = TerminalID
            _CommandType = CommandType
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(0)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return _CommandType
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Acknowledges the SystemInfo packet a terminal pushes: 11 bytes, no payload.
    ''' </summary>
    Public Class SystemInfoRequest
        Inherits CommonRequest

        Public Sub New(ByVal TerminalID As Integer)
            MyBase.New(TerminalID, Define.CommandType.SystemInfo)
        End Sub
    End Class

    ''' <summary>
    ''' Asks for every holiday (GetAllHoliday): 11 bytes, no payload.
    ''' </summary>
    Public Class GetAllHolidayRequest
        Inherits CommonRequest

        Public Sub New(ByVal TerminalID As Integer)
            MyBase.New(TerminalID, Define.CommandType.GetAllHoliday)
        End Sub
    End Class

    ''' <summary>
    ''' Acknowledges a terminal system log: 9-12 the log index; 15 bytes.
    ''' </summary>
    Public Class SysLogRequest
        Inherits IRequest

        Private _LogIndex As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal LogIndex As Integer)
            Me.TerminalID = TerminalID
            _LogIndex = LogIndex
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(4)
                SetIntegerIntoBytes(B, 9, _LogIndex)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.TerminalSysLog
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The keep-alive answer to an I/O box: the 64-byte KeepAliveCheckRequest layout under
    ''' DIOKeepAliveCheck.
    ''' </summary>
    Public Class DIOKeepAliveCheckRequest
        Inherits KeepAliveCheckRequest

        Public Sub New(ByVal TerminalID As Integer)
            MyBase.New(TerminalID, Define.CommandType.DIOKeepAliveCheck)
        End Sub
    End Class

    ''' <summary>
    ''' Sets the terminal clock, laid out like the clock of KeepAliveCheckRequest: 9 second,
    ''' 10 minute, 11 hour, 12 day of week (Sunday = 0), 13 month, 14 day, 15 year - 2000; 18 bytes.
    ''' </summary>
    Public Class SetNewTimeAndDateRequest
        Inherits IRequest

        Private _Time As Date

        Public Sub New(ByVal TerminalID As Integer, ByVal NewTime As Date)
            Me.TerminalID = TerminalID
            _Time = NewTime
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(7)
                B(9) = CByte(_Time.Second)
                B(10) = CByte(_Time.Minute)
                B(11) = CByte(_Time.Hour)
                B(12) = CByte(_Time.DayOfWeek)
                B(13) = CByte(_Time.Month)
                B(14) = CByte(_Time.Day)
                B(15) = CByte(_Time.Year - 2000)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetNewTimeAndDate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' MD5 passcode challenge. ByteData sends the host's 4-byte challenge at 9-12 (15 bytes); the
    ''' terminal answers with the 16-byte hash at 16. GetHashBytes answers a terminal's challenge:
    ''' the 16-byte hash at 9-24 (27 bytes). The hash is MD5 over the 4 challenge bytes followed by
    ''' the ASCII bytes of Settings.TerminalPasscode (Func.GetMD5Passcode).
    ''' </summary>
    Public Class AuthenticateMD5PasscodeRequest
        Inherits IRequest

        Private _Challenge() As Byte

        Public Sub New(ByVal TerminalID As Integer, ByVal Challenge() As Byte)
            Me.TerminalID = TerminalID
            _Challenge = Challenge
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(4)
                Array.Copy(_Challenge, 0, B, 9, 4)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public ReadOnly Property GetHashBytes() As Byte()
            Get
                Dim B() As Byte = NewFrame(16)
                Array.Copy(Func.GetMD5Passcode(_Challenge), 0, B, 9, 16)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.AuthenticateMD5Passcode
            End Get
        End Property
    End Class
End Namespace
