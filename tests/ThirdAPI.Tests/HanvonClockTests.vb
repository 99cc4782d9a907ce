Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Xunit

Public Class HanvonClockTests

   ''' <summary>A Hanvon device on loopback: reads one command up to ')' and answers with its clock.</summary>
   Private Shared Function ServeOnce(Listener As TcpListener, Answer As String) As Task(Of String)
      Return Task.Run(Function()
                         Using Client = Listener.AcceptTcpClient(), S = Client.GetStream()
                            Dim Received As New StringBuilder
                            Do
                               Dim B = S.ReadByte()
                               If B < 0 Then Exit Do
                               Received.Append(ChrW(B))
                            Loop Until Received.ToString.EndsWith(")")
                            Dim Reply = Encoding.ASCII.GetBytes(Answer)
                            S.Write(Reply, 0, Reply.Length)
                            Return Received.ToString
                         End Using
                      End Function)
   End Function

   <Fact>
   Public Sub GetTerminalDateTime_ReturnsTheDeviceClock()
      Dim Listener As New TcpListener(IPAddress.Loopback, 0)
      Listener.Start()
      Try
         Dim Device = ServeOnce(Listener, "Return(result=""success"" date=""2026-03-04"" time=""05:06:07"")")
         Dim P As New ThirdAPI.Entity.ExecutePara With {.IPaddress = "127.0.0.1", .Port = CType(Listener.LocalEndpoint, IPEndPoint).Port}
         Dim Clock As DateTime, Msg As String = ""
         Assert.True(ThirdAPI.DataCenter.GetTerminalDateTime(P, Clock, Msg), Msg)
         Assert.Equal(New DateTime(2026, 3, 4, 5, 6, 7), Clock)
         Assert.StartsWith("GetDateTime(", Device.Result)
      Finally
         Listener.Stop()
      End Try
   End Sub

   <Fact>
   Public Sub GetTerminalDateTime_ReportsAFailedAnswer()
      Dim Listener As New TcpListener(IPAddress.Loopback, 0)
      Listener.Start()
      Try
         Dim Device = ServeOnce(Listener, "Return(result=""failed"")")
         Dim P As New ThirdAPI.Entity.ExecutePara With {.IPaddress = "127.0.0.1", .Port = CType(Listener.LocalEndpoint, IPEndPoint).Port}
         Dim Clock As DateTime, Msg As String = ""
         Assert.False(ThirdAPI.DataCenter.GetTerminalDateTime(P, Clock, Msg))
         Assert.Contains("failed", Msg)
      Finally
         Listener.Stop()
      End Try
   End Sub
End Class
