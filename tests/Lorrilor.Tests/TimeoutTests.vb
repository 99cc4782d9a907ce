Imports System.Threading
Imports Xunit

''' <summary>
''' A command run in the batch window on a door controller that is connected but does not answer
''' (the stand-in's process paused), as the control center runs it; and the auto download of the
''' oldest unread logs when a paused controller answers after the download has moved on.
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

    ''' <summary>
    ''' The auto download of the oldest unread logs over terminals 44 and 45 (stand-in processes, with
    ''' OnFirst and 2 logs), both paused as the run starts: 44 answers once the watchdog (10 s) has
    ''' moved the run on to 45, and 45 answers after it. Check looks before the stand-ins stop.
    ''' </summary>
    Private Shared Sub LateAnswer(ByVal OnFirst As Integer, ByVal Check As Action)
        Using S As New StandIns
            S.Main()
            Dim Devices As New List(Of Process)
            Dim Job As RetrievingtheOldestNonRetrievedLogsonTheDortavoControl = Nothing
            Try
                For Each Tid As Integer In {44, 45}
                    Devices.Add(Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" 127.0.0.1 {1} {2}", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Terminal.exe"), S.TerminalPort, Tid)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}))
                Next
                Dim Until As Date = Now.AddSeconds(60)
                Do Until Terminal.GetChannelID(String.Empty, 44) AndAlso Terminal.GetChannelID(String.Empty, 45)
                    If Now > Until Then Throw New TimeoutException("the terminals did not reach the client")
                    Thread.Sleep(500)
                Loop
                For Each D As Process In Devices
                    For I As Integer = 1 To If(D Is Devices(0), OnFirst, 2)
                        D.StandardInput.WriteLine("swipe 1 " & (1000 + I))
                        Dim Line As String
                        Do
                            Line = D.StandardOutput.ReadLine()
                        Loop Until Line Is Nothing OrElse Line.StartsWith("log ")
                    Next
                    Process.Start("kill", "-STOP " & D.Id).WaitForExit()
                Next
                Pub.Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsEnabled", "1")
                Pub.Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/Interval", "60")
                Pub.Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsFromSelectedTerminal", "1")
                Pub.Func.WriteConfigChildrenValue(New Dictionary(Of String, String) From {{"TID44", "44"}, {"TID45", "45"}}, "AutoDownloadOldestNonRetrievedLogs/TerminalList")
                Job = CType(S.OnUi(Function() New RetrievingtheOldestNonRetrievedLogsonTheDortavoControl), RetrievingtheOldestNonRetrievedLogsonTheDortavoControl)
                ' As its timer starts a run.
                Job.DoWork(Nothing)
                Thread.Sleep(11500)
                Process.Start("kill", "-CONT " & Devices(0).Id).WaitForExit()
                Thread.Sleep(2000)
                Process.Start("kill", "-CONT " & Devices(1).Id).WaitForExit()
                Check()
            Finally
                Pub.Func.WriteConfig("AutoDownloadOldestNonRetrievedLogs/IsEnabled", "0")
                If Job IsNot Nothing Then Job.LoadData()
                For Each D As Process In Devices
                    Process.Start("kill", "-CONT " & D.Id).WaitForExit()
                    D.Kill()
                Next
            End Try
        End Using
    End Sub

    ''' <summary>The logs DoorLog holds of a terminal, once it holds Expected or after 20 s.</summary>
    Private Shared Function Stored(ByVal Tid As Integer, ByVal Expected As Integer) As Integer
        Dim Until As Date = Now.AddSeconds(20)
        Do While New MSSQLDBStore().LoadDoorLog(" AND DoorLog.TerminalID=" & Tid).Rows.Count <> Expected AndAlso Now < Until
            Thread.Sleep(200)
        Loop
        Return New MSSQLDBStore().LoadDoorLog(" AND DoorLog.TerminalID=" & Tid).Rows.Count
    End Function

    <Fact>
    Public Sub AutoDownload_LateBatch_IsDeletedOnTheTerminalThatSentIt()
        LateAnswer(2,
            Sub()
                Assert.Equal(2, Stored(44, 2))
                Assert.Equal(2, Stored(45, 2))
                ' The late batch of terminal 44 was stored: 44 holds none of it now.
                Dim Answered As New ManualResetEventSlim
                Dim Held As Integer = -1
                Dim Query As New ExecuteOneCommand(New TaldaLia.Service.ExecuteArgz(Terminal.GetChannelID(44), New TaldaLia.Request.CommonRequest(44, TaldaLia.Define.CommandType.QueryingTheNumberOfLog)))
                AddHandler Query.OnExecuteArgzArrival,
                    Sub(Ea)
                        If Ea.IsCompleted Then Held = CType(Ea.CallbackEntity, TaldaLia.Entity.QueryingTheNumberOfLogEntity).LogNumber
                        Answered.Set()
                    End Sub
                Query.Send()
                Assert.True(Answered.Wait(10000), "no answer")
                Assert.Equal(0, Held)
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoDownload_LateEmptyBatch_LeavesTheNextTerminalInTheRun()
        LateAnswer(0, Sub() Assert.Equal(2, Stored(45, 2)))
    End Sub
End Class
