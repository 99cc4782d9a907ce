Namespace Entity
''' <summary>
''' The database the client works on.
''' </summary>
Public Class GetDBConnectionString
    Implements iEntity

    Public ConnectionString As String = String.Empty
    Public InternetConnectionString As String = String.Empty
    Public DBType As Define.DatabaseType
End Class
End Namespace
