Namespace Entity
''' <summary>
''' The client's login request and keep-alive.
''' </summary>
Public Class ClientKeepAlive
    Implements iEntity

    ''' <summary>
    ''' One instance for the process: the login fills it, and every keep-alive sends it again.
    ''' </summary>
    Private Shared _Instance As New ClientKeepAlive
    Public Shared Function GetInstance() As ClientKeepAlive
        Return _Instance
    End Function

    Public ChannelID As String = String.Empty
    Public Account As String = String.Empty
    Public ClientID As String = String.Empty
    Public ComeFrom As Define.FromType
End Class
End Namespace
