' Watches and reports the size of a file-based database. Check mode (New(True)) stays hidden: ini
' picks a file path, a warning size and a type label from the configured database type, then arms
' a one-shot timer. DoCheck runs on that timer, compares the file length with the warning size
' through GetDBStatus, and shows a modal form holding a second, display-mode instance when the
' size is over the limit. The shared filePath, WarningSize and DBTypeString are written only by
' ini and read by the shared properties and display instances, so for Access or SQL Express ini
' must run first.
Imports System.IO
Imports System.Threading
Public Class DatabaseSizeCheckControl

    Private Shared filePath As String = String.Empty
    ''' <summary>
    ''' 1.8 GiB in bytes (1,932,735,283 after CLng); ini sets it again for each file-based type.
    ''' </summary>
    Private Shared WarningSize As Long = CLng(1.8 * 1024 * 1024 * 1024)
    Friend Shared DBTypeString As String = String.Empty

    Private myTimer As System.Threading.Timer = Nothing
    ''' <summary>
    ''' Ten minutes in milliseconds, used after a normal check or a failed one.
    ''' </summary>
    Private _TenM As Integer = 10 * 60 * 1000
    ''' <summary>
    ''' Two minutes in milliseconds, used for the first check and again after a warning dialog
    ''' closes.
    ''' </summary>
    Private _TwoM As Integer = 120000

    ''' <summary>
    ''' Private so that every caller must choose a mode through New(Boolean).
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal IsCheck As Boolean)
        Me.New()
        If IsCheck Then
            Me.Visible = False
            ini()
        Else
            Me.Dock = DockStyle.Fill
            Me.BackColor = Color.Transparent
            SetLang()
            Me.lbl_DBType.Text = DBTypeString
            ' GetDatabaseSize and GetDBStatus read the shared path and limit that ini set, not
            ' anything set by this instance.
            Me.lbl_SizeUsed.Text = GetDatabaseSize
            If GetDBStatus = StatusType.Normal Then
                Me.lbl_Status.Text = Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Normal")
                Me.lbl_Tip.Text = String.Empty
            Else
                Me.lbl_Status.Text = Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Warning")
                Me.lbl_Tip.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_DatabaseTip")
            End If
        End If
    End Sub

    Private Sub ini()
        Try

            Select Case Pub.DBFactory.DBType
                Case Pub.DBFactory.DatabaseType.ACCESS2007
                    If Not IsNothing(Me.myTimer) Then
                        ' A period of -1 makes the timer fire once; DoCheck re-arms it after each
                        ' run, so checks never overlap.
                        Me.myTimer.Change(Me._TwoM, -1)
                    Else
                        Me.myTimer = New System.Threading.Timer(AddressOf DoCheck, Nothing, Me._TwoM, -1)
                    End If
                    Dim tmpString As String = Pub.Func.GetNodeValue("Connection/FilePath")
                    If String.IsNullOrEmpty(tmpString) Then
                        ' Used when the configuration has no file path.
                        tmpString = Application.StartupPath & "\data\Zalvilin.mdb"
                    End If
                    filePath = tmpString
                    WarningSize = CLng(1.8 * 1024 * 1024 * 1024)
                    DBTypeString = "Microsoft Access"
                Case Pub.DBFactory.DatabaseType.SQLEXPRESS2005
                    If Not IsNothing(Me.myTimer) Then
                        Me.myTimer.Change(Me._TwoM, -1)

                    Else
                        Me.myTimer = New System.Threading.Timer(AddressOf DoCheck, Nothing, Me._TwoM, -1)
                    End If
                    Dim tmpString As String = Pub.Func.GetNodeValue("Connection/FilePath")
                    If String.IsNullOrEmpty(tmpString) Then
                        tmpString = Application.StartupPath & "\data\Zalvilin.mdf"
                    Else
                        ' Only the text after the last "|" is kept and appended to the startup
                        ' path, so "X|\data\a.mdf" becomes StartupPath & "\data\a.mdf".
                        Dim pos As Integer = tmpString.LastIndexOf("|")
                        If pos >= 0 Then
                            tmpString = Application.StartupPath & tmpString.Substring(pos + 1)
                        End If
                    End If
                    filePath = tmpString
                    ' SQL Express gets a larger limit, 3.7 GiB in bytes.
                    WarningSize = CLng(3.7 * 1024 * 1024 * 1024)
                    DBTypeString = "Microsoft SQL Express"
                Case Pub.DBFactory.DatabaseType.SQLSERVER
                    If Not IsNothing(Me.myTimer) Then
                        ' A server database has no local file to measure, so the timer is stopped;
                        ' filePath and WarningSize keep any earlier values.
                        Me.myTimer.Dispose()
                        Me.myTimer = Nothing
                    End If
                    DBTypeString = "Microsoft SQL Server"
            End Select
        Catch ex As Exception
            ' A failure here is only logged, and the timer may never be started.
            MyFunc.WriteLog("DatabaseSizeCheckControl.ini", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a timer thread, not the UI thread, so the warning form has its own modal loop.
    ''' </summary>
    Private Sub DoCheck(ByVal obj As Object)
        Try
            If GetDBStatus = StatusType.Warning Then
                ' Called before localized strings are read on this timer thread.
                Pub.Lang.SetCurrentCulture()
                Dim frm As New Form
                With frm
                    .Size = New Size(350, 300)
                    .Text = Pub.Lang.GetString("Form_DatabaseWarning_Title")
                    .TopMost = True
                    .ShowInTaskbar = True
                    .Icon = My.Resources.Application
                    .MaximizeBox = False
                    .MinimizeBox = True
                    .FormBorderStyle = FormBorderStyle.FixedSingle
                End With
                Formator.SetCommonBackColor(frm)
                Dim usr As New DatabaseSizeCheckControl(False)
                usr.lbl_Status.Text = Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Warning")
                usr.lbl_Tip.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_DatabaseTip")
                usr.Panel1.Visible = True
                frm.Controls.Add(usr)
                ' ShowDialog blocks this callback until the user closes the form, and the timer is
                ' re-armed only after that, so warnings cannot stack.
                frm.ShowDialog()
                frm.Dispose()

                Me.myTimer.Change(Me._TwoM, -1)
            Else
                Me.myTimer.Change(Me._TenM, -1)
            End If
        Catch ex As Exception
            MyFunc.WriteLog("DatabaseSizeCheckControl.DoCheck", ex.Message)
            ' After any error the next check waits ten minutes.
            Me.myTimer.Change(Me._TenM, -1)
        End Try
    End Sub

    Private Shared ReadOnly Property GetDBStatus() As StatusType
        Get
            Select Case Pub.DBFactory.DBType
                Case Pub.DBFactory.DatabaseType.ACCESS2007, Pub.DBFactory.DatabaseType.SQLEXPRESS2005
                    Dim fi = New FileInfo(filePath)
                    ' A file exactly at the limit already counts as a warning.
                    If fi.Length >= WarningSize Then
                        Return StatusType.Warning
                    Else
                        Return StatusType.Normal
                    End If
                Case Else
                    Return StatusType.Normal
            End Select
        End Get
    End Property

    Friend Shared ReadOnly Property GetDBStatusString() As String
        Get
            Select Case GetDBStatus
                Case StatusType.Normal
                    Return Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Normal")
                Case StatusType.Warning
                    Return Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Warning")
                ' Unreachable with the two current enum members; it falls back to the normal text.
                Case Else
                    Return Pub.Lang.GetString("Form_LorrilorInfo_Database_Status_Normal")
            End Select
        End Get
    End Property

    Friend Shared ReadOnly Property GetDatabaseSize() As String
        Get
            Dim val As Double
            Select Case Pub.DBFactory.DBType

                Case Pub.DBFactory.DatabaseType.ACCESS2007, Pub.DBFactory.DatabaseType.SQLEXPRESS2005

                    Dim fs = "MB"
                    Dim fi = New FileInfo(filePath)
                    Dim filesize = fi.Length
                    ' Bytes to MB; for 1,572,864,000 bytes this gives 1500, which is over 1000, so
                    ' 1500 / 1024 = 1.4648… GB, and truncation gives "1.46GB". Sizes from 1000 to
                    ' 1024 MB are shown as 0.97–1.00GB.
                    val = (filesize / 1024) / 1024
                    If val > 1000 Then
                        val = val / 1024
                        fs = "GB"
                    End If
                    ' Int truncates to two decimals instead of rounding, so 1.469 becomes 1.46.
                    val = Int(val * 100) / 100
                    Return val.ToString & fs
                Case Else
                    ' Server size comes from DBStore rather than from a file.
                    Return DBStore.Get_DatabaseSpaceUsed()

            End Select
        End Get
    End Property
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            If Not IsNothing(Me.Parent) Then
                ' The parent is expected to be the form built in DoCheck.
                Dim frm = CType(Me.Parent, Form)
                frm.Close()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called only by the display-mode constructor.
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_DBType_Des.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_DatabaseType")
        Me.lbl_SizeUsed_Des.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_SpaceUsed")
        Me.lbl_Status_Des.Text = Pub.Lang.GetString("Form_LorrilorInfo_Label_DatabaseStatus")
        Me.btnClose.Text = Pub.Lang.GetString("Form_Button_Close")
    End Sub

    Private Enum StatusType
        Normal
        Warning
    End Enum
End Class
