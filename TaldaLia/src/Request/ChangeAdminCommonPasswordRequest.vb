' Builds the fixed 20-byte frame that sends a new password of a chosen type to one terminal. The
' constructor checks and stores the inputs. Each read of ByteData rebuilds the frame from them: it
' fills the command, type and password fields after the shared header helpers and ends with a
' checksum.
Imports TaldaLia.Define

Namespace Request
Public Class ChangeAdminCommonPasswordRequest
    Inherits IRequest

    Private _PasswordType As Define.PasswordType
    Private _Password As String = String.Empty

    Public Sub New(ByVal TerminalID As Integer, ByVal Password As String, ByVal PasswordType As Define.PasswordType)
        Me.TerminalID = TerminalID

        ' An empty or null password is allowed and is later sent as eight zero bytes; any other
        ' value must pass IsNumeric or the constructor throws.
        If Not String.IsNullOrEmpty(Password) AndAlso Not IsNumeric(Password) Then
            Throw New Exception("Numeric chars needed!")
        End If
        _Password = Password
        _PasswordType = PasswordType
    End Sub

    Private Function GetByteData() As Byte()
        Dim bytData(19) As Byte
        '節頭
        ParentRequest.SetACK_STX_ETX(bytData) '06H+02H
        '長度設定
        ParentRequest.SetLength(bytData)
        ParentRequest.SetTerminlID(bytData, TerminalID)

        bytData(8) = CommandType
        bytData(9) = _PasswordType
        ' Bytes 10 to 17 form an eight-byte password field, so the checksum at byte 18 (Length -
        ' 2) follows it directly.
        If String.IsNullOrEmpty(_Password) Then
            ParentRequest.SetZeroIntoBytes(bytData, 10, 8)
        Else
            ParentRequest.SetAsciiIntoBytes(bytData, 10, 8, _Password)
        End If

        ' 校正碼
        bytData(bytData.Length - 2) = ParentRequest.GetCheckSum(bytData)

        Return bytData
    End Function

    Public Overrides ReadOnly Property ByteData() As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType() As Define.CommandType
        Get
            Return Define.CommandType.ChangeAdminCommonPassword
        End Get
    End Property
End Class
End Namespace
