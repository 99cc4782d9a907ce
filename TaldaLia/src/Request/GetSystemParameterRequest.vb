' Builds the frame that reads one terminal setting, using the same parameter codes as
' ConfigureSystemParameterRequest. Most codes get 12 bytes with the code at byte 9 and the
' checksum at byte 10. IPCameraIP instead gets a 13-byte frame carrying IPCameraIndex at byte 10
' and the checksum at 11. The frame is rebuilt on each read of ByteData.
Namespace Request
Public Class GetSystemParameterRequest
    Inherits IRequest

    Dim _TerminalParameter As Integer = -1
    ''' <summary>
    ''' Left unset, this is 0, since Nothing gives an Integer its default; only the IPCameraIP frame
    ''' sends it.
    ''' </summary>
    Public IPCameraIndex As Integer = Nothing '有幾台IPCam
#Region "new"
    Public Sub New(ByVal TerminalID As Integer, TerminalParameter As ConfigureSystemParameterRequest.ParameterType)
        MyBase.New()
        Me.TerminalID = TerminalID
        _TerminalParameter = TerminalParameter

    End Sub
    ''' <summary>
    ''' Typed as Integer, so any number can be stored; it is narrowed to one byte when the frame is
    ''' built.
    ''' </summary>
    Public Property TerminalParameter As Integer
        Set(value As Integer)
            _TerminalParameter = value
        End Set
        Get
            Return _TerminalParameter
        End Get
    End Property
#End Region

#Region "Bytedata"
    Public Overrides ReadOnly Property ByteData As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Private Function GetByteData() As Byte()
        Dim B() As Byte
        If _TerminalParameter <> ConfigureSystemParameterRequest.ParameterType.IPCameraIP Then
            B = New Byte(11) {}
            SetACK_STX_ETX(B)
            SetLength(B)
            SetTerminlID(B, TerminalID)
            B(8) = Define.CommandType.GetSystemParameter
            B(9) = _TerminalParameter
            B(10) = GetCheckSum(B)
        Else
            ReDim B(12)
            SetACK_STX_ETX(B)
            SetLength(B)
            SetTerminlID(B, TerminalID)
            B(8) = Define.CommandType.GetSystemParameter
            B(9) = _TerminalParameter
            B(10) = IPCameraIndex
            B(11) = GetCheckSum(B)
        End If

        Return B
    End Function
#End Region

    Public Overrides ReadOnly Property CommandType As Define.CommandType
        Get
            Return Define.CommandType.GetSystemParameter
        End Get
    End Property
End Class
End Namespace
