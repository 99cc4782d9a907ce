Namespace Request
    ''' <summary>
    ''' Defines a function key: 9-10 the key ID (Define.GetFunctionKeyString numbering), 11-42 the
    ''' description (32 bytes); 45 bytes.
    ''' </summary>
    Public Class SetFunctionKeyRequest
        Inherits IRequest

        Private _FKeyID As Integer
        Private _Description As String

        Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer, ByVal Description As String)
            Me.TerminalID = TerminalID
            _FKeyID = FKeyID
            _Description = Description
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(34)
                SetShortIntoBytes(B, 9, CUShort(_FKeyID))
                SetStringIntoBytes(B, 11, 32, _Description)
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetFunctionKeyDefinition
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes a function key definition: 9-10 the key ID; 13 bytes.
    ''' </summary>
    Public Class DeleteFunctionKeyDefinitionRequest
        Inherits IRequest

        Private _FKeyID As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer)
            Me.TerminalID = TerminalID
            _FKeyID = FKeyID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(2)
                SetShortIntoBytes(B, 9, CUShort(_FKeyID))
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteFunctionKeyDefinition
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sets when a function key turns on by itself: 9-10 the key ID, 11 start hour, 12 start
    ''' minute, 13 end hour, 14 end minute; 17 bytes.
    ''' </summary>
    Public Class SetFunctionKeyTriggerRequest
        Inherits IRequest

        Private _FKeyID As Integer
        Private _Times() As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer, ByVal StartHour As Integer, ByVal StartMinute As Integer, ByVal EndHour As Integer, ByVal EndMinute As Integer)
            Me.TerminalID = TerminalID
            _FKeyID = FKeyID
            _Times = {StartHour, StartMinute, EndHour, EndMinute}
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(6)
                SetShortIntoBytes(B, 9, CUShort(_FKeyID))
                For i As Integer = 0 To 3
                    B(11 + i) = CByte(_Times(i))
                Next
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.SetFunctionKeyTrigger
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Deletes a function key trigger: 9-10 the key ID; 13 bytes.
    ''' </summary>
    Public Class DeleteFunctionKeyTriggerRequest
        Inherits IRequest

        Private _FKeyID As Integer

        Public Sub New(ByVal TerminalID As Integer, ByVal FKeyID As Integer)
            Me.TerminalID = TerminalID
            _FKeyID = FKeyID
        End Sub

        Public Overrides ReadOnly Property ByteData() As Byte()
            Get
                Dim B() As Byte = NewFrame(2)
                SetShortIntoBytes(B, 9, CUShort(_FKeyID))
                SetChecksum(B)
                Return B
            End Get
        End Property

        Public Overrides ReadOnly Property CommandType() As Define.CommandType
            Get
                Return Define.CommandType.DeleteFunctionKeyTrigger
            End Get
        End Property
    End Class
End Namespace
