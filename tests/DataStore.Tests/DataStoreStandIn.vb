Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading.Tasks
Imports Xunit

' Pub.DBFactory holds one connection string for the process, so the store's tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the SQL Server stand-in in-process on a free port with an empty catalog, gives it
''' dbhelper's schema and points Pub.DBFactory (and so the store) at it.
''' </summary>
Public MustInherit Class DataStoreStandIn
    Implements IDisposable

    Private ReadOnly _server As New SqlServer.Server()
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "datastore_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _connStr As String
    Protected ReadOnly Store As New Lorrilor.MSSQLDBStore()

    Protected Sub New()
        Dim port As Integer = _server.Start(0, _folder)
        _connStr = "Data Source=127.0.0.1," & port & ";Initial Catalog=Lorrilor;User ID=sa;Password=pw;Pooling=false;Connect Timeout=10"
        Using cn As New SqlConnection(_connStr)
            cn.Open()
            ' Updator shows a message box on failure; the wait keeps a failure from hanging the run.
            Dim t As Task(Of Boolean) = Task.Run(Function() New dbhelper.Updator(cn.CreateCommand()).UpdateDatabase())
            Assert.True(t.Wait(60000), "UpdateDatabase did not finish")
            Assert.True(t.Result, "UpdateDatabase failed")
        End Using
        Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.SQLServer)
        Pub.DBFactory.SetConnectionString(_connStr)
    End Sub

    ''' <summary>Runs SQL on the catalog outside the store (setting up rows of other tables).</summary>
    Protected Function Sql(ByVal text As String) As Object
        Using cn As New SqlConnection(_connStr)
            cn.Open()
            Using cmd As SqlCommand = cn.CreateCommand()
                cmd.CommandText = text
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
        Try
            Directory.Delete(_folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
