Imports System.Collections.Concurrent
Imports ThirdAPI.Entity
Imports Xunit

''' <summary>
''' The face-terminal stand-in (stubs/Hanvon) as its own process on a free port, registered as terminal 3
''' with its serial number, pushing to DataCenter's listener on another free port.
''' </summary>
Public Class FaceTerminalProcess
   Implements IDisposable

   Public Const Serial As String = "HV-TEST"
   Public ReadOnly Port As Integer = FreePort()
   Public ReadOnly Info As New TerminalInfo With {.IPaddress = "127.0.0.1", .Port = Port, .SerialNo = Serial, .TerminalID = 3}
   Private ReadOnly Device As Process
   Private ReadOnly Lines As New BlockingCollection(Of String)

   Public Sub New()
      Dim Msg As String = "", ListenPort As Integer = FreePort()
      If Not DataCenter.StartListen(New ListenPara With {.IPaddress = "127.0.0.1", .Port = ListenPort}, Dfn.TypeOfTerminalDevice.Hanvon, Msg) Then Throw New Exception(Msg)
      TerminalCenter.AddTerminal(Info)
      Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hanvon.exe")
      Device = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} {2} 127.0.0.1 {3}", Exe, Port, Serial, ListenPort)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
      AddHandler Device.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Lines.Add(e.Data)
      Device.BeginOutputReadLine()
      NextLine()
   End Sub

   Public Function Para(Optional Para1 As String = "") As ExecutePara
      Return New ExecutePara With {.IPaddress = "127.0.0.1", .Port = Port, .Para1 = Para1}
   End Function

   ''' <summary>Types Line on the terminal's input; returns what it says to it.</summary>
   Public Function Type(Line As String) As String
      Device.StandardInput.WriteLine(Line)
      Return NextLine()
   End Function

   ''' <summary>The next line that is not the log of a command answered.</summary>
   Private Function NextLine() As String
      Dim Line As String = Nothing
      Do
         If Not Lines.TryTake(Line, 20000) Then Throw New TimeoutException("the face terminal said nothing")
      Loop While Line.Contains(" -> Return(")
      Return Line
   End Function

   Public Sub Dispose() Implements IDisposable.Dispose
      Device.Kill()
      Device.WaitForExit(5000)
      DataCenter.ExitApplication()
      TerminalCenter.ClearTerminal()
   End Sub
End Class

Public Class FaceTerminalTests
   Implements IClassFixture(Of FaceTerminalProcess)

   Private ReadOnly T As FaceTerminalProcess
   Private Msg As String = ""

   Public Sub New(T As FaceTerminalProcess)
      Me.T = T
   End Sub

   <Fact>
   Public Sub AddedTerminal_IsSeenOnline_WithItsMac()
      ' TerminalCenter's first round of checks runs 5 s after the listener starts.
      Dim Until As Date = Now.AddSeconds(20)
      Do While T.Info.MacAddress = "" AndAlso Now < Until
         Threading.Thread.Sleep(200)
      Loop
      Assert.True(T.Info.IsOnline)
      Assert.Matches("^([0-9A-F]{2}-){5}[0-9A-F]{2}$", T.Info.MacAddress)
   End Sub

   <Fact>
   Public Sub SetTime_ThenGetTime_GivesTheTimeSet()
      Dim Time As New DateTime(2031, 5, 6, 7, 8, 9)
      ' As ThirdCenter sends it: the time as text.
      Assert.True(DataCenter.SetTerminalDateTime(T.Para(Time.ToString()), Msg), Msg)
      Dim Clock As DateTime
      Assert.True(DataCenter.GetTerminalDateTime(T.Para(), Clock, Msg), Msg)
      Assert.InRange(Clock, Time, Time.AddSeconds(3))
   End Sub

   <Fact>
   Public Sub Employees_RegisteredAreReadBack_DeletedGo()
      Assert.True(DataCenter.ClearAllEmployees(T.Para(), Msg), Msg)
      For Each Id As Integer In {1, 2}
         ' The record ThirdCenter builds for a person with card 305419896 (hex 12345678, bytes reversed).
         Dim Record As String = String.Format("id=""{0}"" name=""Person {0}"" authority=""0X11"" card_num=""0X78563412"" calid=""0"" check_type=""card"" opendoor_type=""card"" password=""""  type=""F910"" alg_edition=""3.1"" ", Id)
         Assert.True(DataCenter.RegisterOneEmployee(T.Para(Record), Msg), Msg)
      Next
      Dim All As List(Of UserData) = DataCenter.GetAllEmployees(T.Para(), Msg)
      Assert.Equal({"1 Person 1 305419896", "2 Person 2 305419896"}, All.Select(Function(U) U.UserID & " " & U.UserName & " " & U.CardNo))
      Assert.StartsWith("id=""2"" name=""Person 2"" authority=""0X11""", All(1).FaceDataString)

      ' The person screen's face download.
      Dim One As UserData = DataCenter.GetOneEmployeeData(T.Para("2"), Msg)
      Assert.Equal(All(1).FaceDataString, One.FaceDataString)
      Assert.Equal(FaceTerminalProcess.Serial, One.TerminalSerialNo)

      Assert.True(DataCenter.DeleteOneEmployee(T.Para("1"), Msg), Msg)
      Assert.False(DataCenter.DeleteOneEmployee(T.Para("1"), Msg))
      Assert.Contains("failed", Msg)
      Assert.Null(DataCenter.GetOneEmployeeData(T.Para("1"), Msg))
      Assert.Equal(2UL, Assert.Single(DataCenter.GetAllEmployees(T.Para(), Msg)).UserID)
      Assert.True(DataCenter.ClearAdmin(T.Para(), Msg), Msg)
      Assert.True(DataCenter.ClearAllEmployees(T.Para(), Msg), Msg)
      Assert.Empty(DataCenter.GetAllEmployees(T.Para(), Msg))
   End Sub

   <Fact>
   Public Sub Records_AreDownloadedWithTheirTerminal_ThenCleared()
      Assert.True(DataCenter.ClearAllDoorLogs(T.Para(), Msg), Msg)
      T.Type("employee 5 Ann Lee")
      Dim Clock As DateTime
      Assert.True(DataCenter.GetTerminalDateTime(T.Para(), Clock, Msg), Msg)
      Assert.Contains("stored", T.Type("record 5"))
      Dim Log As RecordLog = Assert.Single(DataCenter.GetDoorLogs(T.Para(), Msg))
      Assert.Equal("5 Ann Lee 3", Log.UserID & " " & Log.UserName & " " & Log.TerminalID)
      Assert.InRange(Log.EntryDate, Clock, Clock.AddSeconds(3))
      Assert.True(DataCenter.ClearAllDoorLogs(T.Para(), Msg), Msg)
      Assert.Empty(DataCenter.GetDoorLogs(T.Para(), Msg))
   End Sub

   <Fact>
   Public Sub PushedEmployeeAndRecord_ReachTheListener()
      Dim Users As New BlockingCollection(Of UserData), Logs As New BlockingCollection(Of RecordLog)
      Dim OnUser As DataCenter.OnUserDataChangedEventHandler = Sub(U) Users.Add(U)
      Dim OnLog As DataCenter.OnRealtimeDoorLogEventHandler = Sub(L) Logs.Add(L)
      AddHandler DataCenter.OnUserDataChanged, OnUser
      AddHandler DataCenter.OnRealtimeDoorLog, OnLog
      Try
         Assert.Contains("pushed", T.Type("employee 8 Bob"))
         Dim User As UserData = Nothing
         Assert.True(Users.TryTake(User, 5000), "no employee pushed")
         Assert.Equal("8 Bob " & FaceTerminalProcess.Serial, User.UserID & " " & User.UserName & " " & User.TerminalSerialNo)
         Assert.Contains("pushed", T.Type("record 8"))
         Dim Log As RecordLog = Nothing
         Assert.True(Logs.TryTake(Log, 5000), "no record pushed")
         Assert.Equal("8 Bob 3", Log.UserID & " " & Log.UserName & " " & Log.TerminalID)
      Finally
         RemoveHandler DataCenter.OnUserDataChanged, OnUser
         RemoveHandler DataCenter.OnRealtimeDoorLog, OnLog
      End Try
   End Sub
End Class
