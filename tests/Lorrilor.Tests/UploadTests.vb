Imports System.Threading
Imports Xunit

''' <summary>
''' The stand-ins of StandIns, the program logged on, and one door controller stand-in (in this
''' process) connected to the server, with its doors in the database.
''' </summary>
Public Class UploadFixture
    Implements IDisposable

    Public Const TerminalID As Integer = 41
    Public ReadOnly S As New StandIns
    Public ReadOnly Controller As Global.Terminal.DoorController
    Public ReadOnly Store As New MSSQLDBStore

    Public Sub New()
        S.Main()
        Controller = New Global.Terminal.DoorController("127.0.0.1", S.TerminalPort, TerminalID, 0)
        Controller.Start()
        ' The server reports a terminal 10 s after its first keep-alive and then writes its doors.
        Dim Until As Date = Now.AddSeconds(60)
        Do Until Terminal.GetChannelID(String.Empty, TerminalID) AndAlso Store.LoadDoor(" AND Door.TerminalID=" & TerminalID).Rows.Count > 0
            If Now > Until Then Throw New TimeoutException("the terminal did not reach the client")
            Thread.Sleep(500)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Controller.Stop()
        S.Dispose()
    End Sub
End Class

''' <summary>
''' Persons and groups sent by the Upload of their screens, as a user sends them; the controller then
''' judges a swipe by what it holds.
''' </summary>
Public Class UploadTests
    Implements IClassFixture(Of UploadFixture)

    Private ReadOnly F As UploadFixture
    Private ReadOnly Store As MSSQLDBStore

    Public Sub New(ByVal F As UploadFixture)
        Me.F = F
        Store = F.Store
    End Sub

    Private Shared Function Person(ByVal EmployeeID As String, ByVal UserID As Long, ByVal CardNo As String, ByVal GroupID As Integer) As DBData.PersonEntity
        Return New DBData.PersonEntity With {.EmployeeID = EmployeeID, .UserID = UserID, .CardNo = CardNo, .Name = EmployeeID, .WorkStatus = "1",
                                             .UserEnabled = True, .Group01 = GroupID}
    End Function

    Private Function Swipe(ByVal Door As Integer, ByVal Card As String) As String
        Return F.Controller.TypeLine("swipe " & Door & " " & Card)
    End Function

    ''' <summary>
    ''' Shows the screen in the main window, selects the row whose Column holds Value, clicks Upload
    ''' and answers what it opens as a user does: the terminal choice with OK once its Load has listed
    ''' and ticked the online terminals, the run window closed once finished. Returns the run window's result line.
    ''' </summary>
    Private Function Upload(ByVal Screen As Form, ByVal Column As String, ByVal Value As Object) As String
        Return CStr(F.S.OnUi(Function()
                                 F.S.Main().AttachControl(Screen)
                                 Dim Grid As DataGridView = CType(Screen.Controls.Find("DataGridView1", True)(0), DataGridView)
                                 For Each Row As DataGridViewRow In Grid.Rows
                                     Row.Selected = (CStr(Row.Cells(Column).Value) = CStr(Value))
                                 Next
                                 Dim Result As String = Nothing
                                 Dim Until As Date = Now.AddSeconds(30)
                                 Using Tick As New Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler Tick.Tick,
                                         Sub()
                                             For Each D As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                 If TypeOf D Is frm_ChooseTerminal AndAlso D.Visible AndAlso CType(D.Controls.Find("DataGridView1", True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)().Any(Function(R) CBool(R.Cells("IsChoosed").Value)) Then
                                                     CType(D.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                                                 ElseIf TypeOf D Is frm_ExecuteCommandSync AndAlso D.Text = Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished") Then
                                                     Result = D.Controls.Find("lbl_Result", True)(0).Text
                                                     D.Close()
                                                 ElseIf D.Modal AndAlso Now > Until Then
                                                     D.Close()
                                                 End If
                                             Next
                                         End Sub
                                     Tick.Start()
                                     Screen.Controls.OfType(Of ToolStrip)().First(Function(T) T.Items.ContainsKey("btn_UpLoad")).Items("btn_UpLoad").PerformClick()
                                 End Using
                                 Return Result
                             End Function))
    End Function

    <Fact>
    Public Sub PersonScreenUpload_TheControllerHoldsThePerson()
        Store.AddPerson(Person("U1", 5, "11111", 1))
        Assert.Contains("event 7,", Swipe(1, "11111"))

        Assert.Equal(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_AllSuccess"), Upload(New frm_PersonGroup, "EmployeeID", "U1"))
        Dim Log As String = Swipe(1, "11111")
        Assert.Contains("user 5,", Log)
        Assert.DoesNotContain("event 7,", Log)
    End Sub

    <Fact>
    Public Sub PersonScreenAdd_OfATakenEmployeeID_LeavesThatPersonsFingerprints()
        Store.AddPerson(Person("F1", 7, "33333", 1))
        Store.UpdatePersonFingerImage(New DBData.PersonEntity With {.EmployeeID = "F1", .FPList = New List(Of Byte()) From {New Byte() {1}}})
        Dim Messages As List(Of String) = CType(F.S.OnUi(Function()
                                                             Using D As New Typist("", ""), Add As New frm_Person_Add With {.IsAdd = True}
                                                                 Add.Show()
                                                                 Add.Controls.Find("txt_EmployeeID", True)(0).Text = "F1"
                                                                 ' As after enrolling a finger on the reader.
                                                                 Dim Reader As FingerApp.NewDoubleFingersForm = Add.Controls.Find("Tab_Finger", True)(0).Controls.OfType(Of FingerApp.NewDoubleFingersForm)().First()
                                                                 Dim Fingers As List(Of Byte()) = Enumerable.Repeat(Of Byte())(Nothing, 10).ToList()
                                                                 Fingers(2) = New Byte() {2}
                                                                 Reader.FPList = Fingers
                                                                 Reader.IsChanged = True
                                                                 CType(Add.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                                                                 Return D.Messages
                                                             End Using
                                                         End Function), List(Of String))
        Assert.Contains(Messages, Function(M) M.Contains(Pub.Lang.GetString("Message_EmployeeID_Existed")))
        Dim Stored As DBData.PersonEntity = Store.GetPerson_OnePersonEntity("F1")
        Assert.Equal(New Byte() {1}, Stored.FPList(0))
        Assert.Null(Stored.FPList(2))
    End Sub

    <Fact>
    Public Sub GroupScreenUpload_SendsTheTimeZoneOfEachDoor()
        Store.AddTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 3, .Name = "All day", .StartTime = Date.Today, .EndTime = Date.Today.AddMinutes(1439), .Note = ""})
        Dim Zone As New DBData.TimeZoneEntity With {.TimeZoneID = 3, .Name = "All week"}
        For Day As Integer = 0 To 7
            Zone.ZoneData(Day * 16) = 3
        Next
        Store.AddTimeZone(Zone)
        Dim Group As New DBData.GroupEntity With {.GroupID = 2, .Name = "Front"}
        For Each Door As DataRow In Store.LoadDoor(" AND Door.TerminalID=" & UploadFixture.TerminalID).Rows
            Group.AccessionList.Add(New DBData.GroupEntity.GroupAccession With {.GroupID = 2, .DoorID = CInt(Door("DoorID")), .Accessible = CInt(Door("DoorIndex")) = 1, .TimeZoneID = 3})
        Next
        Store.AddGroup(Group)
        Store.AddPerson(Person("G1", 6, "22222", 2))
        Upload(New frm_TimeSet, "TimeSetID", 3)
        Upload(New frm_TimeZone, "TimeZoneID", 3)
        Upload(New frm_PersonGroup, "EmployeeID", "G1")

        Assert.Equal(Pub.Lang.GetString("Form_ExecuteCommand_ExecuteStatus_AllSuccess"), Upload(New frm_Group(False), "GroupID", 2))
        ' Group 2 opens door 1 in time zone 3, all day: a group the controller does not hold opens no door.
        Assert.Contains("event 0,", Swipe(1, "22222"))
    End Sub
End Class
