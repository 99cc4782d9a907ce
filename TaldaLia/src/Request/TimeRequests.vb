Namespace Request
    ''' <summary>
    ''' Adds time sets, each in the record GetOneTimeSet answers with: 9 the count, then 5 bytes a
    ''' time set from 10: index, start hour, start minute, end hour, end minute.
    ''' </summary>
    Public Class AddTimeSetRequest
        Inherits IRequest

        Private _List As List(Of Entity.TimeSetEntity)

        Public Sub New(ByVal TerminalID As Integer, ByVal List As List(Of Entity.TimeSetEntity))
            Me.TerminalID = TerminalID
            _List = List
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1 + _List.Count * 5)
                B(9) = CByte(_List.Count)
                For i As Integer = 0 To _List.Count - 1
                    Dim At As Integer = 10 + i * 5
                    B(At) = CByte(_List(i).Index)
                    B(At + 1) = CByte(_List(i).StartHour)
                    B(At + 2) = CByte(_List(i).StartMinute)
                    B(At + 3) = CByte(_List(i).EndHour)
                    B(At + 4) = CByte(_List(i).EndMinute)
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.AddTimeSet
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds time zones: 9 the count, then each zone's 129 bytes (zone ID, then 128 bytes of zone
    ''' data, the block GetOneTimeZone answers with) from 10.
    ''' </summary>
    Public Class AddTimeZoneRequest
        Inherits IRequest

        Private _List As List(Of Byte())

        Public Sub New(ByVal TerminalID As Integer, ByVal ZoneDataList As List(Of Byte()))
            Me.TerminalID = TerminalID
            _List = ZoneDataList
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return BlocksFrame(_List, 129)
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.AddTimeZone
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds groups: 9 the count, then each group's 10 bytes (the block GetOneGroup answers with:
    ''' group ID, the time zone of doors 1-8, one reserved byte) from 10.
    ''' </summary>
    Public Class AddGroupRequest
        Inherits IRequest

        Private _List As List(Of Byte())

        Public Sub New(ByVal TerminalID As Integer, ByVal GroupDataList As List(Of Byte()))
            Me.TerminalID = TerminalID
            _List = GroupDataList
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Return BlocksFrame(_List, 10)
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.AddGroup
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds holidays, each in the record GetAllHoliday answers with: 9 the count, then 3 bytes a
    ''' holiday from 10: index, month, day.
    ''' </summary>
    Public Class AddHolidayRequest
        Inherits IRequest

        Private _List As List(Of Entity.HolidayEntity)

        Public Sub New(ByVal TerminalID As Integer, ByVal List As List(Of Entity.HolidayEntity))
            Me.TerminalID = TerminalID
            _List = List
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1 + _List.Count * 3)
                B(9) = CByte(_List.Count)
                For i As Integer = 0 To _List.Count - 1
                    Dim At As Integer = 10 + i * 3
                    B(At) = CByte(_List(i).Index)
                    B(At + 1) = CByte(_List(i).Month)
                    B(At + 2) = CByte(_List(i).Day)
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.AddHoliday
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes one time set: 9 its ID; 12 bytes.
    ''' </summary>
    Public Class DeleteOneTimeSetRequest
        Inherits IRequest

        Private _ID As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal TimeSetID As Integer)
            Me.TerminalID = TerminalID
            _ID = TimeSetID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                B(9) = CByte(_ID)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteOneTimeSet
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes one time zone: 9 its ID (one byte, as AddTimeZoneRequest sends it); 12 bytes.
    ''' </summary>
    Public Class DeleteOneTimeZoneRequest
        Inherits IRequest

        Private _ID As UShort

        Public Sub New(ByVal TerminalID As Integer, ByVal TimeZoneID As UShort)
            Me.TerminalID = TerminalID
            _ID = TimeZoneID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                B(9) = CByte(_ID)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteOneTimeZone
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes one holiday: 9 its index; 12 bytes.
    ''' </summary>
    Public Class DeleteOneHolidayRequest
        Inherits IRequest

        Private _ID As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal HolidayID As Integer)
            Me.TerminalID = TerminalID
            _ID = HolidayID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1)
                B(9) = CByte(_ID)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteOneHoliday
            End Get
        End Property
    End Class
End Namespace
