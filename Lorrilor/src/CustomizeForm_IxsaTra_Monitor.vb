' Shows live door-access records in a grid with the latest entrant's details and photo. On load it
' reads the ten newest Doorlog rows (joined to Person) and today's entry count, then subscribes
' OnRealtime to the realtime transaction event. Each event fills the detail fields and photo,
' raises the counter and pushes a row onto the top of the bound table, which holds at most ten
' rows. The terminal restriction held in Fstr is added to both queries and is repeated in memory
' inside OnRealtime. A one-minute timer reloads everything once the day changes.
Imports Pub

Public Class CustomizeForm_IxsaTra_Monitor
    Dim myTable As DataTable = Nothing
    Dim iToday As Integer = 0
    Dim iTotal As Integer = 0
    ''' <summary>
    ''' SQL fragment appended to every Doorlog query to limit rows to the logged-on user's
    ''' terminals; it stays empty when terminal filtering is off.
    ''' </summary>
    Dim Fstr As String = String.Empty

    ''' <summary>
    ''' Day of month at the last load, compared on each timer tick.
    ''' </summary>
    Dim CurrentDay As Integer = Now.Day

    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Icon = PubDefine.ApplicationIcon

        DataGridView1.AutoGenerateColumns = False
        txtUserName.Text = String.Empty
        txtEmployeeID.Text = String.Empty
        txtDepartment.Text = String.Empty
        txtDatetime.Text = String.Empty
        txtTodayTotal.Text = String.Empty
        txtAllTotal.Text = String.Empty

        Formator.SetCommonBackColor(Me)

        Timer1.Interval = 60000 '一分钟后执行
        Timer1.Enabled = True

        '设置过滤语句
        If Para.LogonUser.IsTerminalEnabled Then
            If String.IsNullOrEmpty(Fstr) Then
                For Each T_id As Integer In Para.LogonUser.TerminalList
                    If String.IsNullOrEmpty(Fstr) Then
                        ' The first ID opens the IN list and later IDs are appended, so terminals
                        ' 3 and 7 give " AND Doorlog.TerminalID IN(3,7)".
                        Fstr = " AND Doorlog.TerminalID IN(" & T_id.ToString
                    Else
                        Fstr &= "," & T_id.ToString
                    End If
                Next

                If Not String.IsNullOrEmpty(Fstr) Then
                    Fstr &= ")"
                Else
                    ' With terminal filtering on but no terminals listed, this condition matches
                    ' no rows, so the queries return nothing instead of every terminal.
                    Fstr = " and 1=2"
                End If
            End If
        End If
    End Sub

    Private Sub CustomizeForm_IxsaTra_Monitor_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaches from the shared event so a closed form is no longer called.
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf OnRealtime
    End Sub

    Private Sub CustomizeForm_IxsaTra_Monitor_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        LoadData()

        ' Removing before adding keeps the handler from being registered twice if Load runs again.
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf OnRealtime
        AddHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf OnRealtime
    End Sub

    Private Sub LoadData()
        Try
            CurrentDay = Now.Day
            myTable = DBCommon.GetDatatable("select top 10 Doorlog.UserID,Person.Name,Person.Department,Doorlog.EmployeeID,DateTime from Doorlog Left join Person ON Doorlog.EmployeeID=Person.EmployeeID where Doorlog.UserID<>'0' " & Fstr & " order by Doorlog.Datetime DESC")
            DataGridView1.DataSource = myTable

            ' Counts today's entries from the date-only start of today, so the counter begins from
            ' the database and OnRealtime then raises it locally.
            iToday = DBCommon.ExecuteScalar("select count(*) from Doorlog where UserID<>'0' and DateTime>='" & Formator.DateTimeToSQLString(Now, iFormatter.DateTimeFormatType.DateOnly) & "' " & Fstr)
            txtTodayTotal.Text = iToday

        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub OnRealtime(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        If Me.InvokeRequired Then
            ' Events can arrive on another thread, so the call is re-posted to the UI thread
            ' without waiting and this pass returns.
            Me.BeginInvoke(New LorrilorDefine.HandleExecuteArgz(AddressOf OnRealtime), New Object() {Ea})
            Exit Sub
        End If

        Try
            SyncLock Me
                For Each User As TaldaLia.Entity.DoorLogEntity In Ea.EntityList

                    ' Skips non-positive user IDs, matching the UserID<>'0' condition in LoadData.
                    If User.UserID <= 0 Then Continue For

                    ' Applies the same terminal restriction as Fstr to live events.
                    If Para.LogonUser.IsTerminalEnabled Then
                        If Not Para.LogonUser.TerminalList.Contains(User.TerminalID) Then
                            Continue For
                        End If
                    End If

                    With User
                        txtEmployeeID.Text = .EmployeeID
                        txtUserName.Text = .UserName
                        txtDepartment.Text = .Department
                        txtDatetime.Text = .EntryDate.ToString

                        picRealtimePhoto.Image = DBStore.GetPersonPhotoByEmployeeID(.EmployeeID)

                        iToday += 1
                        txtTodayTotal.Text = iToday.ToString
                        If Not IsNothing(myTable) Then
                            Dim r As DataRow = myTable.NewRow
                            With r
                                .Item("EmployeeID") = User.EmployeeID
                                .Item("Name") = User.UserName
                                .Item("Department") = User.Department
                                .Item("DateTime") = User.EntryDate
                            End With

                            ' Drops the oldest row (last) before inserting the newest at index 0,
                            ' so the grid keeps the ten-row size of the initial query.
                            If myTable.Rows.Count >= 10 Then
                                myTable.Rows.RemoveAt(myTable.Rows.Count - 1)
                            End If

                            myTable.Rows.InsertAt(r, 0)
                        End If

                        ' Selects the first row when nothing is selected, which triggers the
                        ' selection handler to load that person's photo.
                        If DataGridView1.SelectedRows.Count <= 0 Then
                            If DataGridView1.RowCount > 0 Then
                                DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)
                            End If
                        End If
                    End With
                Next
            End SyncLock
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.SelectedRows.Count = 0 Then
            picLogPhoto.Image = Nothing
        Else
            Try
                Application.DoEvents()
                Dim EmployeeID As String = CStr(DataGridView1.SelectedRows(0).Cells("EmployeeID").Value)
                picLogPhoto.Image = DBStore.GetPersonPhotoByEmployeeID(EmployeeID)

            Catch ex As Exception
                Message.Show(ex.Message)
            End Try
        End If
    End Sub


    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        LoadData()

    End Sub


    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' A reload resets the counter to the database count for the new day.
        If Now.Day <> CurrentDay Then '跨日了，就重新加载
            LoadData()
        End If
    End Sub
End Class
