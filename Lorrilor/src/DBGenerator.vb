''' <summary>
''' Static pass-through that hands connection creation, data adapter creation and the database type
''' query straight to Pub.DBFactory, so callers reach the factory through this one class.
''' </summary>
Public Class DBGenerator
    Public Shared Function CreateConnection() As System.Data.Common.DbConnection
        Return Pub.DBFactory.CreateConnection
    End Function

    Public Shared Function CreateDataAdapter(ByVal CommandText As String, ByVal cn As System.Data.Common.DbConnection) As Object
        Return Pub.DBFactory.CreateDataAdapter(CommandText, cn)
    End Function

    Public Shared ReadOnly Property DBType() As Pub.DBFactory.DatabaseType
        Get
            Return Pub.DBFactory.DBType
        End Get
    End Property
End Class
