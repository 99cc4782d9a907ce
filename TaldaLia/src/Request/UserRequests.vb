Namespace Request
    ''' <summary>
    ''' Reads one user: 9-12 the user ID; 15 bytes.
    ''' </summary>
    Public Class GetUserDataRequest
        Inherits IRequest

        Private _UserID As UInteger

        Public Sub New(ByVal TerminalID As Integer, ByVal UserID As UInteger)
            Me.TerminalID = TerminalID
            _UserID = UserID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(4)
                SetUIntegerIntoBytes(B, 9, _UserID)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.GetUserData
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes the given stored logs: 9 the count, then each 4-byte log index from 10.
    ''' </summary>
    Public Class DeleteSpecifiedNonRetrievedLogsOnTheDORTAVORequest
        Inherits IRequest

        Private _LogIndexList As List(Of Integer)

        Public Sub New(ByVal TerminalID As Integer, ByVal LogIndexList As List(Of Integer))
            Me.TerminalID = TerminalID
            _LogIndexList = LogIndexList
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1 + _LogIndexList.Count * 4)
                B(9) = CByte(_LogIndexList.Count)
                For i As Integer = 0 To _LogIndexList.Count - 1
                    SetIntegerIntoBytes(B, 10 + i * 4, _LogIndexList(i))
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteSpecifiedNoneRetrievedLogsOnTheDORTAVO
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets the multi-badge groups, in the records GetMultiBadgeID answers with: 9 the count, then
    ''' 13 bytes a group from 10: index, then three 4-byte user IDs.
    ''' </summary>
    Public Class SetMultiBadgeIDRequest
        Inherits IRequest

        Public Class MultiBadgeUserID
            Public Index As Integer = 0
            Public UserID01 As UInt32 = 0
            Public UserID02 As UInt32 = 0
            Public UserID03 As UInt32 = 0
        End Class

        Private _List As List(Of MultiBadgeUserID)

        Public Sub New(ByVal TerminalID As Integer, ByVal List As List(Of MultiBadgeUserID))
            Me.TerminalID = TerminalID
            _List = List
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(1 + _List.Count * 13)
                B(9) = CByte(_List.Count)
                For i As Integer = 0 To _List.Count - 1
                    Dim At As Integer = 10 + i * 13
                    B(At) = CByte(_List(i).Index)
                    SetUIntegerIntoBytes(B, At + 1, _List(i).UserID01)
                    SetUIntegerIntoBytes(B, At + 5, _List(i).UserID02)
                    SetUIntegerIntoBytes(B, At + 9, _List(i).UserID03)
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetMultiBadgeID
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets one web logon, in the fields GetWebLogonPassword answers with: 9 the level
    ''' (GetWebLogonPasswordRequest.UserLevel), 10-56 the account (47 bytes), 57-91 the password
    ''' (35 bytes); 94 bytes.
    ''' </summary>
    Public Class SetWebLogonPasswordRequest
        Inherits IRequest

        Public Account As String = String.Empty
        Public Password As String = String.Empty
        Private _UserType As GetWebLogonPasswordRequest.UserLevel

        Public Sub New(ByVal TerminalID As Integer, ByVal UserType As GetWebLogonPasswordRequest.UserLevel)
            Me.TerminalID = TerminalID
            _UserType = UserType
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(83)
                B(9) = CByte(_UserType)
                SetStringIntoBytes(B, 10, 47, Account)
                SetStringIntoBytes(B, 57, 35, Password)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetWebLogonPassword
            End Get
        End Property
    End Class
End Namespace
