Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Shared by the test projects that start stand-ins on their own ports (linked into each).
''' </summary>
Friend Module Ports
    ''' <summary>
    ''' A loopback port that is free when asked.
    ''' </summary>
    Public Function FreePort() As Integer
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Dim Port As Integer = CType(L.LocalEndpoint, IPEndPoint).Port
        L.Stop()
        Return Port
    End Function
End Module
