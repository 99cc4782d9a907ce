Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' The SQL Server stand-in (in-process, free port, empty folder) and the server stand-in (its own
''' process, free ports) with the server's database brought to the schema, and one thread that
''' runs the program's screens with a message loop, as the program does.
''' </summary>
Public Class StandIns
    Implements IDisposable

    Private ReadOnly Sql As New SqlServer.Server()
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "lorrilortests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As Process
    Public ReadOnly ClientPort As Integer = FreePort()
    Public ReadOnly TerminalPort As Integer = FreePort()
    Public ReadOnly ConnectionString As String
    Private ReadOnly Ui As Thread
    Private UiControl As Control
    Private _Main As frmMain

    Public Sub New()
        ConnectionString = "Initial Catalog=Lorrilor;User ID=sa;Password=pw;Pooling=false;Data Source=127.0.0.1," & Sql.Start(0, Folder)
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Args As String = String.Format("""{0}"" {1} {2} ""{3}""", IO.Path.Combine(Dir, "Server.exe"), ClientPort, TerminalPort, ConnectionString)
        Server = Process.Start(New ProcessStartInfo("mono", Args) With {.UseShellExecute = False, .WorkingDirectory = Dir})
        ' The server runs dbhelper's Updator at start; the default account comes with the schema.
        Dim Until As Date = Now.AddSeconds(90)
        Do
            Try
                Using Cn As New SqlConnection(ConnectionString)
                    Cn.Open()
                    Using Cmd As New SqlCommand("SELECT COUNT(*) FROM Users WHERE UserName='system'", Cn)
                        If CInt(Cmd.ExecuteScalar()) = 1 Then Exit Do
                    End Using
                End Using
            Catch ex As SqlException
            End Try
            If Now > Until Then Throw New TimeoutException("the server did not bring the database up")
            Thread.Sleep(500)
        Loop
        Pub.Func.WriteConfig("Option/ServerIP", "127.0.0.1")
        Pub.Func.WriteConfig("Option/ServerPort", ClientPort.ToString())

        Dim Ready As New ManualResetEventSlim
        Ui = New Thread(
            Sub()
                UiControl = New Control
                UiControl.CreateControl()
                Ready.Set()
                Application.Run()
            End Sub)
        Ui.IsBackground = True
        Ui.SetApartmentState(ApartmentState.STA)
        Ui.Start()
        Ready.Wait(10000)
        ' As frmMain's constructor does before the logon.
        OnUi(Function()
                 Pub.ini.DoIni()
                 Terminal.BindEvent()
                 Host.Current.ini()
                 Doors.ini()
                 TaldaLia.Tools.DBFunc = New TaldaLiaHelper
                 Return Nothing
             End Function)
    End Sub

    ''' <summary>
    ''' Runs F on the screens' thread; a minute at most.
    ''' </summary>
    Public Function OnUi(ByVal F As Func(Of Object)) As Object
        Dim R As IAsyncResult = UiControl.BeginInvoke(F)
        If Not R.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("the screens did not answer")
        Return UiControl.EndInvoke(R)
    End Function

    ''' <summary>
    ''' The main window, started as the program starts it (its constructor logs on as "system" through
    ''' frm_Logon) and shown, on first use.
    ''' </summary>
    Public Function Main() As frmMain
        If _Main Is Nothing Then
            OnUi(Function()
                     Using D As New Typist("system", "")
                         _Main = New frmMain
                     End Using
                     _Main.Show()
                     Return Nothing
                 End Function)
        End If
        Return _Main
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            OnUi(Function()
                     If _Main IsNot Nothing Then _Main.Close()
                     Return Nothing
                 End Function)
        Catch ex As Exception
        End Try
        sckClient.Current.Close()
        Try
            Server.Kill()
            Server.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
        Sql.Stop()
        Try
            IO.Directory.Delete(Folder, True)
        Catch ex As IO.IOException
        End Try
    End Sub
End Class

''' <summary>
''' Works the program's dialogs as a user does, on the screens' thread: fills in and clicks the
''' logon form once it shows, and answers every message box, keeping its text. After 30 s it closes
''' what is open, so that no test waits for ever.
''' </summary>
Public Class Typist
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly User As String
    Private ReadOnly Password As String
    Private ReadOnly Until As Date = Now.AddSeconds(30)
    Private WithEvents Tick As New Windows.Forms.Timer With {.Interval = 100}
    Private Clicked As Boolean = False

    Public Sub New(ByVal User As String, ByVal Password As String)
        Me.User = User
        Me.Password = Password
        ' The server takes an account once: the last logon must be over before the next one.
        If User <> "" AndAlso sckClient.Current.IsServerConnected Then
            sckClient.Current.Close()
            Thread.Sleep(1000)
        End If
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        For Each F As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf F Is Custom.MyMessageBox Then
                Messages.Add(String.Join(" ", F.Controls.OfType(Of Label)().Select(Function(L) L.Text)))
                CloseForm(F)
            ElseIf TypeOf F Is frm_Logon AndAlso Not Clicked AndAlso F.Visible Then
                Clicked = True
                F.Controls.Find("cbo_UserName", True)(0).Text = User
                F.Controls.Find("txt_Password", True)(0).Text = Password
                CType(F.Controls.Find("btnLogon", True)(0), Button).PerformClick()
            ElseIf Now > Until Then
                CloseForm(F)
            End If
        Next
    End Sub

    Private Shared Sub CloseForm(ByVal F As Form)
        If F.InvokeRequired Then F.BeginInvoke(New MethodInvoker(AddressOf F.Close)) Else F.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub
End Class
