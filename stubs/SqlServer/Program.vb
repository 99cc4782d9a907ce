' Stands in for Microsoft SQL Server: the console start of the TDS listener (Tds.vb) over SQLite files.
' Arguments: [port (default 1433; 0 = any free port)] [data folder (default "data" beside the program)]
Imports System.IO
Imports System.Threading

Module Program
    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Dim s As New Server()
        Dim bound As Integer = s.Start(port, folder)
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & bound & ", data in " & Path.GetFullPath(folder))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
