Imports Xunit
Imports Lorrilor

''' <summary>
''' The start and the shell against the stand-ins: the logon of frm_Logon, the left bar built from
''' the server's module list, the rights check of AttachControl, and a time zone edited and saved
''' in frm_TimeZone_Add as frm_TimeZone's Modify fills it.
''' </summary>
Public Class ShellTests
    Implements IClassFixture(Of StandIns)

    Private ReadOnly S As StandIns

    Public Sub New(ByVal S As StandIns)
        Me.S = S
    End Sub

    ''' <summary>
    ''' frm_Logon with the account and password, as a user fills it in; its result and the messages.
    ''' </summary>
    Private Function LogOn(ByVal User As String, ByVal Password As String, ByRef Messages As List(Of String)) As DialogResult
        Dim M As List(Of String) = Nothing
        Dim R As DialogResult = CType(S.OnUi(Function()
                                                  Using D As New Typist(User, Password), F As New frm_Logon
                                                      Dim Result As DialogResult = F.ShowDialog()
                                                      M = D.Messages
                                                      Return Result
                                                  End Using
                                              End Function), DialogResult)
        Messages = M
        Return R
    End Function

    Private Shared Function Named(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    <Fact>
    Public Sub Logon_DefaultAccount_SetsTheLoggedOnUser()
        Para.LogonUser = Nothing
        Dim Messages As List(Of String) = Nothing
        Assert.Equal(DialogResult.OK, LogOn("system", "", Messages))
        Assert.Empty(Messages)
        Assert.Equal("system", Para.LogonUser.UserName)
        Assert.Equal(DBData.UserEntity.LogonUserType.Administrator, Para.LogonUser.UserType)
    End Sub

    <Fact>
    Public Sub Logon_WrongPassword_IsRefusedWithItsMessage()
        Dim Messages As List(Of String) = Nothing
        Assert.NotEqual(DialogResult.OK, LogOn("system", "wrong", Messages))
        Assert.Contains(Pub.Lang.GetString("Form_Logon_Message_AccountOrPassword_NotMatch"), Messages)
        Assert.False(sckClient.Current.IsServerConnected)
    End Sub

    <Fact>
    Public Sub LeftBar_ShowsTheLicensedDoorAccessEntries_AndOpensTheirScreens()
        Dim Main As frmMain = S.Main()
        S.OnUi(Function()
                   Dim Bar As Custom.PanelParentControl = Named(Of SplitContainer)(Main, "SplitContainer1").Panel1.Controls.OfType(Of Custom.PanelParentControl)().Single()
                   ' The server licenses door access alone: its three groups, no monitor, lift, zone or attendance group.
                   Assert.Equal(3, Bar.Count)
                   Dim Icons As List(Of Button) = Bar.Controls.OfType(Of Custom.PanelChildControl)().SelectMany(Function(G) G.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)()).ToList()
                   Assert.Contains(Icons, Function(B) B.Text = Pub.Lang.GetString("Form_Terminal_Title"))
                   Assert.DoesNotContain(Icons, Function(B) B.Text = Pub.Lang.GetString("Form_MonitorImage_Title"))

                   Icons.First(Function(B) B.Text = Pub.Lang.GetString("Form_Department_Title")).PerformClick()
                   Assert.IsType(Of frm_Department)(Named(Of Panel)(Main, "pnl_Control").Controls(0))
                   Return Nothing
               End Function)
    End Sub

    <Fact>
    Public Sub AttachControl_RefusesAScreenTheOperatorsRoleHasNoRightTo()
        Dim Main As frmMain = S.Main()
        Dim Administrator As DBData.UserEntity = Para.LogonUser
        Dim Role As New DBData.RoleEntity With {.RoleID = 7, .RoleName = "Door keepers"}
        Role.AccessionList.Add(New DBData.RoleEntity.RoleAccession With {.ModuleID = 103, .Accession = DBData.RoleEntity.AccessionType.Read})
        Call New MSSQLDBStore().AddRole(Role)
        Para.LogonUser = New DBData.UserEntity With {.UserName = "keeper", .RoleID = 7}
        Para.ClearUserAccession()
        Try
            Dim Messages As List(Of String) = CType(S.OnUi(Function()
                                                               Using D As New Typist("", "")
                                                                   ' Department (module 102) is not among the role's rights; Title (103) is.
                                                                   Main.AttachControl(New frm_Department)
                                                                   Assert.Equal(0, Named(Of Panel)(Main, "pnl_Control").Controls.Count)
                                                                   Main.AttachControl(New frm_Title)
                                                                   Assert.IsType(Of frm_Title)(Named(Of Panel)(Main, "pnl_Control").Controls(0))
                                                                   Return D.Messages
                                                               End Using
                                                           End Function), List(Of String))
            Assert.Equal({Pub.Lang.GetString("Message_NoRight_ToAccess")}, Messages)
        Finally
            Para.LogonUser = Administrator
            Para.ClearUserAccession()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectingTerminal_WhileNoUserIsLoggedOn_IsListed()
        S.Main()
        Dim Administrator As DBData.UserEntity = Para.LogonUser
        ' As between the server link coming up and frm_Logon's logon setting the user.
        Para.LogonUser = Nothing
        Dim Controller As New Global.Terminal.DoorController("127.0.0.1", S.TerminalPort, 45, 0)
        Controller.Start()
        Try
            ' The server reports a terminal 10 s after its first keep-alive.
            Dim Until As Date = Now.AddSeconds(40)
            Do Until Terminal.GetChannelID(String.Empty, 45) OrElse Now > Until
                Threading.Thread.Sleep(500)
            Loop
            Assert.NotEqual(String.Empty, Terminal.GetChannelID(45))
        Finally
            Controller.Stop()
            Para.LogonUser = Administrator
        End Try
    End Sub

    <Fact>
    Public Sub EditedTimeZone_WhoseTimeSetWasDeleted_IsSaved()
        S.Main()
        Dim Store As New MSSQLDBStore()
        Store.AddTimeSet(New DBData.TimeSetEntity With {.TimeSetID = 5, .Name = "Mornings", .StartTime = Date.Today.AddHours(8), .EndTime = Date.Today.AddHours(12), .Note = ""})
        Dim Zone As New DBData.TimeZoneEntity With {.TimeZoneID = 5, .Name = "Mornings", .Note = ""}
        Zone.ZoneData(0) = 5
        Store.AddTimeZone(Zone)
        Store.DeleteTimeSet(New List(Of Integer) From {5})
        S.OnUi(Function()
                   Using Dialog As New frm_TimeZone_Add
                       Dialog.IsAdd = False
                       Dialog.Controls.Find("txt_TimeZoneID", True)(0).Text = "5"
                       Dialog.Controls.Find("txt_Name", True)(0).Text = "Closed"
                       Dialog.ZoneData = Zone.ZoneData
                       Dialog.Show()
                       CType(Dialog.Controls.Find("btn_OK", True)(0), Button).PerformClick()
                   End Using
                   Return Nothing
               End Function)
        Dim Row As DataRow = Store.LoadTimeZone(" AND TimeZoneID=5").Rows(0)
        Assert.Equal("Closed", Row("Name"))
        Assert.Equal(CByte(5), CType(Row("ZoneData"), Byte())(0))
    End Sub
End Class
