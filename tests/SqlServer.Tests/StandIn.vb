Imports System.Data.SqlClient
Imports System.IO

''' <summary>Starts the SQL Server stand-in in-process on a free port with an empty data folder.</summary>
Public MustInherit Class StandIn
    Implements IDisposable

    Private ReadOnly _server As New SqlServer.Server()
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "sqlstandin_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _port As Integer

    Protected Sub New()
        _port = _server.Start(0, _folder)
    End Sub

    Protected Function Open(Optional ByVal catalog As String = "Lorrilor") As SqlConnection
        Dim cn As New SqlConnection("Data Source=127.0.0.1," & _port & ";Initial Catalog=" & catalog & ";User ID=sa;Password=pw;Pooling=false;Connect Timeout=10")
        cn.Open()
        Return cn
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.Stop()
        Try
            Directory.Delete(_folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
