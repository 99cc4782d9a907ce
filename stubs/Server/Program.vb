' Stands in for the maker's server program, which can't be had here. The client (sckClient) logs
' on to it over Defpub and reaches every terminal through it; the terminals connect to it over
' TaldaLia's protocol. It hands the client the database of its own settings (the SQL Server stand-in),
' and it is no licence server: its module list licenses door access alone.
' Start: mono Server.exe [ClientPort [TerminalPort [ConnectionString]]]; what is not given comes from
' Server.exe.config.
Imports System.Configuration
Imports System.Threading

Public Module Program
    Sub Main(ByVal Args() As String)
        Dim S As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        Dim ClientPort As Integer = CInt(If(Args.Length > 0, Args(0), S("ClientPort")))
        Dim TerminalPort As Integer = CInt(If(Args.Length > 1, Args(1), S("TerminalPort")))
        ClientLink.ConnectionString = If(Args.Length > 2, Args(2), S("ConnectionString"))
        ClientLink.InternetConnectionString = S("InternetConnectionString")
        ClientLink.FingerprintSize = CInt(S("FingerprintSize"))

        ClientLink.Start(S("ListenIP"), ClientPort)
        TerminalLink.Start(S("ListenIP"), TerminalPort)
        Console.WriteLine("Server: clients on {0}:{1}, terminals on {0}:{2}", S("ListenIP"), ClientPort, TerminalPort)

        Dim T As New Thread(AddressOf UpdateDatabase)
        T.IsBackground = True
        T.Start()
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Brings the clients' database up to the schema with dbhelper's Updator, as the server does at
    ''' start. It runs beside the listeners, so a database that is not there yet delays no logon.
    ''' </summary>
    Private Sub UpdateDatabase()
        Try
            Using Cn As New SqlClient.SqlConnection(ClientLink.ConnectionString)
                Cn.Open()
                Dim U As New dbhelper.Updator(Cn.CreateCommand)
                If U.UpdateDatabase() Then
                    Console.WriteLine("Server: database is up to date")
                Else
                    Console.WriteLine("Server: database update failed: " & U.ErrorMessage)
                End If
            End Using
        Catch ex As Exception
            Console.WriteLine("Server: database not reached: " & ex.Message)
        End Try
    End Sub
End Module
