' Carries one request and its reply: the command, the channel, the request entity and, once filled
' in, the callback entity, completion flag and error message.
Imports Defpub
Imports System.Net

''' <summary>
''' A class to record response callback structure
''' </summary>
''' <remarks></remarks>
Public Class ExecuteArgz
    ''' <summary>
    ''' A new GUID for each instance, so every request gets a distinct ID.
    ''' </summary>
    Public ReadOnly ExecuteID As String = Guid.NewGuid.ToString
    Public ChannelID As String = String.Empty
    Friend TimeSend As DateTime

    Public CallbackEntity As iEntity = Nothing
    Friend RemoteIPEndPoint As IPEndPoint = Nothing

    Public RequestEntity As iEntity = Nothing
    Public MacAddress As String = String.Empty

    Public IsCompleted As Boolean = False
    Public ErrorMessage As String = String.Empty

    Public Property CommandType As Define.CommandType
        Set(ByVal value As Define.CommandType)
            _CommandType = value
        End Set
        Get
            Return _CommandType
        End Get
    End Property
    Private _CommandType As Define.CommandType

    ''' <summary>
    ''' Leaves every field at its default, and only code in this assembly can call it.
    ''' </summary>
    Friend Sub New()

    End Sub
    Public Sub New(ByVal channelConnectionID As String, ByVal cmd As Define.CommandType, ByVal RequestObject As iEntity)
        MyBase.New()
        ChannelID = channelConnectionID
        Me._CommandType = cmd
        If RequestObject IsNot Nothing Then RequestEntity = RequestObject
    End Sub
End Class
