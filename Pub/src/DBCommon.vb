''' <summary>
''' One-statement helpers over a fresh DBFactory connection each call.
''' </summary>
Public Class DBCommon

    Public Shared Function GetDatatable(ByVal Sql As String) As DataTable
        Using cn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
            Dim dt As New DataTable
            Dim adp As System.Data.Common.DataAdapter = DBFactory.CreateDataAdapter(Sql, cn)
            Dim ds As New DataSet
            adp.Fill(ds)
            If ds.Tables.Count > 0 Then dt = ds.Tables(0)
            Return dt
        End Using
    End Function

    Public Shared Function ExecuteNonQuery(ByVal Sql As String) As Integer
        Using cn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
            cn.Open()
            Using cmd As System.Data.Common.DbCommand = cn.CreateCommand
                cmd.CommandText = Sql
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Public Shared Function ExecuteScalar(ByVal Sql As String) As Object
        Using cn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
            cn.Open()
            Using cmd As System.Data.Common.DbCommand = cn.CreateCommand
                cmd.CommandText = Sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Class
