Imports System.Threading
Imports Xunit

''' <summary>
''' A command run in the batch window on a door controller that is connected but does not answer
''' (the stand-in's process paused), as the control center runs it.
''' </summary>
Public Class TimeoutTests
    <Fact>
    Public Sub TimedOutRow_ReportsOnceAndStops()
        Const Tid As Integer = 43
        Dim Finished As Integer = 0
        Dim Count As New AsyncExecuteControl.OnExecuteFinishedEventEventHandler(Sub(T) If T = Tid Then Interlocked.Increment(Finished))
        Using S As New StandIns
            S.Main()
            Dim Device As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" 127.0.0.1 {1} {2}", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Terminal.exe"), S.TerminalPort, Tid)) With {.UseShellExecute = False, .RedirectStandardInput = True})
            AddHandler AsyncExecuteControl.OnExecuteFinishedEvent, Count
            Try
                Dim Until As Date = Now.AddSeconds(60)
                Do Until Terminal.GetChannelID(String.Empty, Tid)
                    If Now > Until Then Throw New TimeoutException("the terminal did not reach the client")
                    Thread.Sleep(500)
                Loop
                Process.Start("kill", "-STOP " & Device.Id).WaitForExit()
                Dim Win As Form = CType(S.OnUi(Function()
                                                   Dim Ea As New TaldaLia.Service.ExecuteArgz(Terminal.GetChannelID(Tid), New TaldaLia.Request.CommonRequest(Tid, TaldaLia.Define.CommandType.AskingCurrentTimeAndDate))
                                                   Dim F As New frm_AsyncExecuteCommand(New List(Of TaldaLia.Service.ExecuteArgz) From {Ea}) With {.TimeOutMiniSecond = 1000}
                                                   F.Show()
                                                   Return F
                                               End Function), Form)
                ' The timeout comes after 1 s; a timer left running reports it again each second.
                Thread.Sleep(3500)
                Assert.Equal("Error:Request timeout!", S.OnUi(Function() Win.Controls.Find("lbl_Note", True)(0).Text))
                Assert.Equal(1, Finished)
                S.OnUi(Function()
                           Win.Close()
                           Return Nothing
                       End Function)
                ' A timer firing on the closed window would end this process.
                Thread.Sleep(2500)
            Finally
                RemoveHandler AsyncExecuteControl.OnExecuteFinishedEvent, Count
                Process.Start("kill", "-CONT " & Device.Id).WaitForExit()
                Device.Kill()
            End Try
        End Using
    End Sub
End Class
