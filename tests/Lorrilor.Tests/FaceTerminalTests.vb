Imports System.Data.SqlClient
Imports System.Threading
Imports Xunit
Imports Lorrilor
Imports TaldaLia.Service

''' <summary>
''' The stand-ins and the program started and logged on, with a face terminal added as the Terminal
''' screen adds it: terminal 2, the stand-in HV0002, which pushes to the program's listener on 9920.
''' Ready once it is seen online. (ThirdAPI tells its terminals apart by address, and the stand-in
''' listens on 127.0.0.1 only: one face terminal here.)
''' </summary>
Public Class FaceTerminalStandIns
    Inherits StandIns
    Implements IDisposable

    Private ReadOnly Device As Process

    Public Sub New()
        MyBase.New()
        Main()
        Dim Port As Integer = FreePort()
        Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hanvon.exe")
        Device = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} HV0002 127.0.0.1 9920", Exe, Port)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
        Device.StandardOutput.ReadLine()
        OnUi(Function()
                 Call New MSSQLDBStore().AddTerminal(New TaldaLia.Entity.TerminalEntity With {.TerminalID = 2, .Name = "Face2", .DeviceType = TaldaLia.Define.TypeOfDevice.Hanvon, .IPAddress = "127.0.0.1", .Port = Port, .SerialNo = "HV0002"})
                 Terminal.LoadTerminalFromDB()
                 Return Nothing
             End Function)
        ' ThirdAPI checks its terminals 5 s after it starts listening, then every 150 s.
        Dim Until As Date = Now.AddSeconds(170)
        Do Until Row(2)("ChannelID").ToString <> ""
            If Now > Until Then Throw New TimeoutException("the face terminal was not seen online")
            Thread.Sleep(500)
        Loop
    End Sub

    Public Function Row(ByVal Tid As Integer) As DataRow
        Return Terminal.TerminalTable.Select("TerminalID='" & Tid & "'")(0)
    End Function

    ''' <summary>A line typed at the stand-in (employee ID NAME, record ID), once it has answered.</summary>
    Public Sub Type(ByVal Line As String)
        Device.StandardInput.WriteLine(Line)
        ' Its log of the commands it answers runs on the same output.
        Do
            Line = Device.StandardOutput.ReadLine()
        Loop Until Line Is Nothing OrElse Not Line.Contains(" -> ")
    End Sub

    ''' <summary>Waits up to 20 s for a count to be reached.</summary>
    Public Function CountOf(ByVal Sql As String, ByVal Expected As Integer) As Integer
        Dim Until As Date = Now.AddSeconds(20)
        Do While CInt(Scalar(Sql)) <> Expected AndAlso Now < Until
            Thread.Sleep(200)
        Loop
        Return CInt(Scalar(Sql))
    End Function

    Public Function Scalar(ByVal Sql As String) As Object
        Using Cn As New SqlConnection(ConnectionString), Cmd As New SqlCommand(Sql, Cn)
            Cn.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    Private Sub DisposeAll() Implements IDisposable.Dispose
        MyBase.Dispose()
        Try
            Device.Kill()
        Catch ex As InvalidOperationException
        End Try
    End Sub
End Class

''' <summary>
''' Face terminals run from the program: seen online, the control center's download of records (also by
''' a row whose records come back before its handle), persons sent and deleted, persons downloaded into
''' the database, the person screen's face download and a pushed record.
''' </summary>
Public Class FaceTerminalTests
    Implements IClassFixture(Of FaceTerminalStandIns)

    Private ReadOnly S As FaceTerminalStandIns

    Public Sub New(ByVal S As FaceTerminalStandIns)
        Me.S = S
    End Sub

    Private Function Execute(ByVal Req As TaldaLia.IRequest) As ExecuteArgz
        Return ThirdCenter.ExecuteCommand(New ExecuteArgz(S.Row(Req.TerminalID)("ChannelID").ToString, Req))
    End Function

    <Fact>
    Public Sub AddedFaceTerminal_IsOnline_WithItsAddressAndDetails()
        Dim R As DataRow = S.Row(2)
        Assert.Equal(Pub.Lang.GetString("Form_Terminal_Status_OnLine"), R("Status"))
        Assert.Equal("127.0.0.1", R("IPAddress"))
        Assert.Equal("FA1", R("ModelName"))
        Assert.StartsWith("00-", R("MacAddress").ToString)
    End Sub

    <Fact>
    Public Sub ControlCenterDownload_StoresTheRecordsInDoorLog()
        Const Logs As String = "SELECT COUNT(*) FROM DoorLog WHERE TerminalID=2 AND UserID=21"
        S.Type("employee 21 Ann")
        S.Type("record 21")
        ' The record was pushed and stored as it was made; it is taken out, and the download brings it.
        Assert.Equal(1, S.CountOf(Logs, 1))
        S.Scalar("DELETE FROM DoorLog WHERE TerminalID=2 AND UserID=21")
        Dim Req As New TaldaLia.Request.CommonRequest(2, TaldaLia.Define.CommandType.RetrievingAllEntryExitLog)
        Dim F As frm_AsyncExecuteCommand = Nothing
        S.OnUi(Function()
                   F = New frm_AsyncExecuteCommand(New List(Of ExecuteArgz) From {New ExecuteArgz(S.Row(2)("ChannelID").ToString, Req)})
                   F.Show()
                   Return Nothing
               End Function)
        Try
            Assert.Equal(1, S.CountOf(Logs, 1))
        Finally
            S.OnUi(Function()
                       F.Close()
                       Return Nothing
                   End Function)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadRow_WhoseRecordsComeBeforeItsHandle_StoresThemAndFinishes()
        Const Logs As String = "SELECT COUNT(*) FROM DoorLog WHERE TerminalID=2 AND UserID=26"
        S.Type("employee 26 Fay")
        S.Type("record 26")
        Assert.Equal(1, S.CountOf(Logs, 1))
        S.Scalar("DELETE FROM DoorLog WHERE TerminalID=2 AND UserID=26")
        Dim Finished As New ManualResetEventSlim
        Dim Handler As New AsyncExecuteControlOfHanvon.OnExecuteFinishedEventEventHandler(Sub(T) If T = 2 Then Finished.Set())
        AddHandler AsyncExecuteControlOfHanvon.OnExecuteFinishedEvent, Handler
        Dim Holder As Panel = Nothing
        Try
            ' The row joins a parent whose window is not made yet: its records come back before the row
            ' has a handle, as they can in the moment between frm_AsyncExecuteCommand adding the row and
            ' the row's handle being made.
            S.OnUi(Function()
                       Holder = New Panel
                       Dim Req As New TaldaLia.Request.CommonRequest(2, TaldaLia.Define.CommandType.RetrievingAllEntryExitLog)
                       Holder.Controls.Add(New AsyncExecuteControlOfHanvon(New List(Of ExecuteArgz) From {New ExecuteArgz(S.Row(2)("ChannelID").ToString, Req)}, 2))
                       Return Nothing
                   End Function)
            Assert.Equal(1, S.CountOf(Logs, 1))
            Assert.True(Finished.Wait(20000), "the row did not finish")
        Finally
            RemoveHandler AsyncExecuteControlOfHanvon.OnExecuteFinishedEvent, Handler
            S.OnUi(Function()
                       Holder.Dispose()
                       Return Nothing
                   End Function)
        End Try
    End Sub

    <Fact>
    Public Sub PersonSent_IsHeldByTheTerminal_AndGoesWhenDeleted()
        Dim Req As New TaldaLia.Request.RegisterModifyUserDataRequest(2) With {.UserID = 22, .UserName = "Bob", .CardNo = "305419896"}
        Assert.True(Execute(Req).IsCompleted)
        Dim P As New ThirdAPI.Entity.ExecutePara With {.Para1 = "22"}
        Terminal.SetExecutePara(P, 2)
        Dim Held As ThirdAPI.Entity.UserData = ThirdAPI.DataCenter.GetOneEmployeeData(P, "")
        Assert.Equal("Bob", Held.UserName)
        Assert.Contains("card_num=""0X78563412""", Held.FaceDataString)
        ' Sent again with no card, as a person with no card is sent.
        Req.CardNo = ""
        Assert.True(Execute(Req).IsCompleted)
        Assert.Contains("card_num=""0Xffffffff""", ThirdAPI.DataCenter.GetOneEmployeeData(P, "").FaceDataString)

        Assert.True(Execute(New TaldaLia.Request.UserDeletionRequest(2, 22)).IsCompleted)
        Assert.Null(ThirdAPI.DataCenter.GetOneEmployeeData(P, ""))
    End Sub

    <Fact>
    Public Sub DownloadedPersons_AreStoredWithTheirFaceData()
        S.Type("employee 23 Carol")
        Assert.True(Execute(New TaldaLia.Request.CommonRequest(2, TaldaLia.Define.CommandType.RetrievingUserIDList)).IsCompleted)
        Assert.StartsWith("id=""23"" name=""Carol""", S.Scalar("SELECT FaceData FROM Person WHERE Name='Carol'").ToString)
    End Sub

    <Fact>
    Public Sub PersonScreen_DownloadsTheFaceFromTheChosenTerminal()
        S.Type("employee 24 Dora")
        Dim Face As String = CStr(S.OnUi(Function()
                                             Using D As New Typist("", ""), F As New frm_Person_Add With {.IsAdd = True}
                                                 F.Show()
                                                 CType(F.Controls.Find("TabControl1", True)(0), TabControl).SelectedTab = CType(F.Controls.Find("Tab_Face", True)(0), TabPage)
                                                 CType(F.Controls.Find("txt_UserID", True)(0), TextBox).Text = "24"
                                                 Dim Terminals As ComboBox = CType(F.Controls.Find("cmbTerminalListFace", True)(0), ComboBox)
                                                 Terminals.SelectedItem = "[2] Face2"
                                                 CType(F.Controls.Find("btnDownloadFace", True)(0), Button).PerformClick()
                                                 Return F.FaceData
                                             End Using
                                         End Function))
        Assert.StartsWith("id=""24"" name=""Dora""", Face)
    End Sub

    <Fact>
    Public Sub PushedRecord_IsShownAsARealtimeLog_AndStored()
        Dim Shown As New ManualResetEventSlim
        Dim Handler As LorrilorEventCenter.OnRealtimeTransactionEventHandler =
            Sub(Ea As ExecuteArgz)
                If Ea.TerminalID = 2 AndAlso CType(Ea.EntityList(0), TaldaLia.Entity.DoorLogEntity).UserID = 25 Then Shown.Set()
            End Sub
        AddHandler LorrilorEventCenter.OnRealtimeTransaction, Handler
        Try
            S.Type("employee 25 Eve")
            S.Type("record 25")
            Assert.True(Shown.Wait(20000), "no realtime log")
            Assert.Equal(1, S.CountOf("SELECT COUNT(*) FROM DoorLog WHERE TerminalID=2 AND UserID=25", 1))
        Finally
            RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, Handler
        End Try
    End Sub

    <Fact>
    Public Sub RecordDownload_FromAnUnreachableTerminal_GivesTheReason()
        ' Terminal 3 is in no table: it has no address, so nothing answers.
        Dim Req As New TaldaLia.Request.CommonRequest(3, TaldaLia.Define.CommandType.RetrievingAllEntryExitLog)
        Assert.NotEmpty(ThirdCenter.ExecuteCommand(New ExecuteArgz("", Req)).ErrorMessage)
    End Sub

End Class
