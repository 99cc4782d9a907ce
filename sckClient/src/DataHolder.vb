' Holds what the server sends during connect: the database type, LAN and internet connection
' strings, and the module list. Only code in this assembly can set these values, through the
' Friend Set_ methods.
Imports Defpub

Public Class DataHolder
    ''' <summary>
    ''' 判断通过的是否内网
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared IsThroughInternet As Boolean = False

#Region "数据库"
    Private Shared _dbType As Define.DatabaseType
    Private Shared _DBconnectionString As String = String.Empty
    Public Shared ReadOnly Property DBType As Define.DatabaseType
        Get
            Return _dbType
        End Get
    End Property
    Private Shared _DBconnectionInternetString As String = String.Empty
    Public Shared ReadOnly Property DBConnectionString As String
        Get
            If IsThroughInternet Then
                Return _DBconnectionInternetString
            Else
                Return _DBconnectionString
            End If
        End Get
    End Property
    Friend Shared Sub Set_DBType(ByVal value As Define.DatabaseType)
        _dbType = value
    End Sub

    Friend Shared Sub Set_DBConnectionString(ByVal value As String)
        _DBconnectionString = value
    End Sub

    Friend Shared Sub Set_DBConnectionInternetString(ByVal value As String)
        _DBconnectionInternetString = value
    End Sub
#End Region

#Region "模块是否存在"
    Private Shared _ModuleList As New Entity.ModuleList
    Public Shared ReadOnly Property ModuleList() As Entity.ModuleList
        Get
            Return _ModuleList
        End Get
    End Property

    ''' <summary>
    ''' Replaces the list reference wholesale, so callers holding the earlier instance keep seeing
    ''' the old list.
    ''' </summary>
    Friend Shared Sub Set_ModuleList(ByVal En As Entity.ModuleList)
        _ModuleList = En
    End Sub


#End Region

End Class
