Imports System.Net
Imports System.Net.Sockets
Imports Xunit
Imports Lorrilor

''' <summary>
''' The e-mail alarm (Tool > Email alarm setting): a realtime log whose event is in the chosen list
''' is mailed through the configured SMTP server.
''' </summary>
Public Class MailCenterTests

    <Fact>
    Public Sub RealtimeLogOfAChosenEvent_IsMailed()
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Settings As New Dictionary(Of String, String) From {
            {"IsEmailAlarmEnabled", "1"}, {"SMTPServer", "127.0.0.1"}, {"MailFrom", "alarm@example.com"},
            {"MailTo", "ops@example.com"}, {"IsAuthorizationNeeded", "0"}, {"EnableSsl", "0"},
            {"SMTPPort", CType(Listener.LocalEndpoint, IPEndPoint).Port.ToString()}}
        Pub.Func.WriteConfig(Settings, "LorrilorEmailAlarm")
        Pub.Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"C18", "18"}}, "LorrilorEmailAlarm/TerminalEvent")
        Try
            MailCenter.ini()
            ' Fire alarm on (18), as the server relays a realtime log.
            TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(New TaldaLia.Entity.DoorLogEntity With {.TerminalID = 1, .EventAlarmCodeInt32 = 18, .EventAlarmCode = "Fire alarm on"})
            Dim Accept As Threading.Tasks.Task(Of TcpClient) = Listener.AcceptTcpClientAsync()
            Assert.True(Accept.Wait(20000), "no mail was sent")
            Using Client As TcpClient = Accept.Result, Stream As NetworkStream = Client.GetStream(),
                  Reader As New IO.StreamReader(Stream), Writer As New IO.StreamWriter(Stream)
                Client.ReceiveTimeout = 20000
                Writer.AutoFlush = True
                Writer.Write("220 test" & vbCrLf)
                Dim Subject As String = Nothing
                Dim InData As Boolean = False
                Do
                    Dim Line As String = Reader.ReadLine()
                    If Line Is Nothing Then Exit Do
                    If InData Then
                        If Line.StartsWith("Subject:") Then Subject = Line
                        If Line = "." Then InData = False : Writer.Write("250 ok" & vbCrLf)
                    ElseIf Line.StartsWith("DATA") Then
                        InData = True : Writer.Write("354 go" & vbCrLf)
                    ElseIf Line.StartsWith("QUIT") Then
                        Writer.Write("221 bye" & vbCrLf) : Exit Do
                    Else
                        Writer.Write("250 ok" & vbCrLf)
                    End If
                Loop
                Assert.Equal("Subject: Lorrilor Notification--Fire alarm on", Subject)
            End Using
        Finally
            Pub.Func.WriteConfig("LorrilorEmailAlarm/IsEmailAlarmEnabled", "0")
            MailCenter.ini()
            Listener.Stop()
        End Try
    End Sub

End Class
