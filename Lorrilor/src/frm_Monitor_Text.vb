' Shows live door-log transactions in a grid, newest first, with rows colored by event. Load
' builds the grid-bound table, reads the monitor settings (which event codes to show, which sound
' an alarm, the row cap and whether to select the newest row) and subscribes to the realtime
' transaction event, which FormClosing removes again. Each incoming batch is filtered by terminal
' and handed to the UI thread with BeginInvoke. There each shown event becomes a row at index 0,
' the bottom row is dropped at the cap, and every row is recolored. The settings dialog re-runs
' ApplyConfig when it closes with OK.
Imports TaldaLia
Imports Pub

Public Class frm_Monitor_Text
    Implements Pub.IForm

    Dim mainTable As New DataTable
    ''' <summary>
    ''' Event codes allowed into the grid. An event whose code is not listed is skipped.
    ''' </summary>
    Dim lstActivatedEvent As New List(Of Integer)
    ''' <summary>
    ''' Event codes that also play the alarm sound when shown.
    ''' </summary>
    Dim lstAlarmEvent As New List(Of Integer)
    ''' <summary>
    ''' Row cap. It stays 0 until ApplyConfig sets it from config, or to 20 if the config value is
    ''' not numeric.
    ''' </summary>
    Dim MaxRecordAmount As Integer = 0
    ''' <summary>
    ''' Maps an event code to an ARGB integer used as the row back color. It is filled by
    ''' ApplyConfig and read by RefreshBackColor.
    ''' </summary>
    Dim lstColor As Dictionary(Of Integer, Integer)
    Dim LogShownAtTop As Boolean = False

    Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Me.Icon = PubDefine.ApplicationIcon

        ' The grid and toolbar are formatted before SetLang sets the text on them.
        Formator.FormatDatagridview(DataGridView1)
        Formator.SetToolbar(ToolStrip1)

        SetLang()
    End Sub

    Private Sub frm_Monitor_Text_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Without this, the shared event keeps a reference to the closed form and keeps calling
        ' HandleReceivedEntity on it.
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleReceivedEntity
    End Sub

    Private Sub frm_Monitor_Text_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The table columns must exist before the handler is attached, because InvokeMaintable
        ' writes to them by name.
        ini()

        ApplyConfig()
        ' Removing first keeps the handler attached only once. In VB, removing a handler that is
        ' not attached does nothing.
        RemoveHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleReceivedEntity
        AddHandler LorrilorEventCenter.OnRealtimeTransaction, AddressOf HandleReceivedEntity

    End Sub

    Sub ini()
        Try
            Application.DoEvents()
            mainTable.Columns.Add(New DataColumn("LogIndex", GetType(String)))
            mainTable.Columns.Add(New DataColumn("EntryDate", GetType(String)))
            mainTable.Columns.Add(New DataColumn("EntryTime", GetType(String)))
            mainTable.Columns.Add(New DataColumn("DoorName", GetType(String)))
            mainTable.Columns.Add(New DataColumn("UserID", GetType(String)))
            mainTable.Columns.Add(New DataColumn("UserName", GetType(String)))
            mainTable.Columns.Add(New DataColumn("EmployeeID", GetType(String)))
            mainTable.Columns.Add(New DataColumn("CardNo", GetType(String)))
            mainTable.Columns.Add(New DataColumn("Department", GetType(String)))
            mainTable.Columns.Add(New DataColumn("InOutIndication", GetType(String)))
            mainTable.Columns.Add(New DataColumn("VerificationSource", GetType(String)))
            mainTable.Columns.Add(New DataColumn("EventDescription", GetType(String)))
            ' EventID is the only integer column. RefreshBackColor reads it from each grid row as
            ' the key into lstColor.
            mainTable.Columns.Add(New DataColumn("EventID", GetType(Integer)))

            DataGridView1.DataSource = mainTable
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub ApplyConfig()
        Try
            lstActivatedEvent.Clear()
            ' Each string is converted to Integer when it is added. A non-numeric value throws
            ' into the Catch, so the alarm list, row cap, top flag and colors are not reloaded on
            ' that call.
            Dim tmp As List(Of String) = Pub.Func.GetNodeChildrenValues("MonitorText/ActivatedEvent")
            For i As Integer = 0 To tmp.Count - 1
                lstActivatedEvent.Add(tmp.Item(i))
            Next
            tmp = Nothing
            tmp = Nothing

            lstAlarmEvent.Clear()
            tmp = Pub.Func.GetNodeChildrenValues("MonitorText/AlarmEvent")
            For i As Integer = 0 To tmp.Count - 1
                lstAlarmEvent.Add(tmp.Item(i))
            Next
            tmp = Nothing


            ' For example, "50" gives a cap of 50, and "abc" falls back to 20.
            Dim tmpstr As String = Pub.Func.GetNodeValue("MonitorText/MaxRecordAmount")
            If IsNumeric(tmpstr) Then
                MaxRecordAmount = tmpstr
            Else
                MaxRecordAmount = 20
            End If

            tmpstr = Pub.Func.GetNodeValue("MonitorText/LogShownAtTop")
            ' Only the exact value "1" turns the option on. Any other value turns it off.
            If tmpstr = "1" Then
                Me.LogShownAtTop = True
            Else
                Me.LogShownAtTop = False
            End If

            lstColor = Globals.DBStore.LoadRealtimeImageEventColor
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub HandleReceivedEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        ' A batch without an entity list has nothing to show.
        If IsNothing(Ea.EntityList) Then
            Exit Sub
        End If

        ' Batches from terminals that the logged-on user is not linked to are ignored.
        If Para.LogonUserContainTerminalID(Ea.TerminalID) = False Then
            Exit Sub
        End If
        ' BeginInvoke queues InvokeMaintable on the form's UI thread and returns without waiting.
        ' The bound DataTable and grid are changed only there.
        Me.BeginInvoke(New mainTablehandler(AddressOf InvokeMaintable), New Object() {Ea.EntityList})
    End Sub

    Public Delegate Sub mainTablehandler(ByVal lst As List(Of IEntity))

    Public Sub InvokeMaintable(ByVal EnList As List(Of IEntity))
        ' Locks the current thread, ensuring that only one thread can execute this method at once.
        SyncLock (Me)
            Dim dr As DataRow
            Try
                Dim en As Entity.DoorLogEntity
                For Each entityItem In EnList
                    'Check wether the Event is enable
                    en = entityItem

                    If lstActivatedEvent.Contains(en.EventAlarmCodeInt32) = False Then
                        Continue For
                    End If


                    dr = mainTable.NewRow
                    dr.Item("LogIndex") = en.LogIndex
                    ' A user ID of 0 is shown as a blank cell.
                    dr.Item("UserID") = IIf(en.UserID = 0, String.Empty, en.UserID.ToString)
                    dr.Item("EmployeeID") = en.EmployeeID
                    dr.Item("Department") = en.Department
                    dr.Item("CardNo") = Pub.Format.CardNo.FormatCardNo(en.CardNo)
                    dr.Item("UserName") = en.UserName
                    dr.Item("EntryDate") = en.EntryDate.ToString("d")
                    dr.Item("EntryTime") = en.EntryDate.ToString("T")
                    dr.Item("InOutIndication") = en.InOutIndication
                    dr.Item("VerificationSource") = en.VerificationSource
                    dr.Item("EventDescription") = en.EventAlarmCode
                    dr.Item("EventID") = en.EventAlarmCodeInt32

                    dr.Item("DoorName") = en.DoorName

                    ' The cap is checked before inserting. For example, with a cap of 20 and 20
                    ' rows, the bottom row is removed and the new row goes in at 0, so the count
                    ' stays at 20.
                    If mainTable.Rows.Count >= MaxRecordAmount Then
                        mainTable.Rows.RemoveAt(mainTable.Rows.Count - 1)
                    End If

                    mainTable.Rows.InsertAt(dr, 0)

                    ' Inserting at 0 moves every row down, so all rows are recolored each time
                    ' instead of only the new one.
                    RefreshBackColor()

                    If lstAlarmEvent.Contains(en.EventAlarmCodeInt32) Then
                        ' The sound plays in the background without blocking. Starting a new sound
                        ' stops the one already playing.
                        My.Computer.Audio.Play(Application.StartupPath + "\ResourceFile\alarm.wav", AudioPlayMode.Background)
                    End If

                    If Me.LogShownAtTop Then
                        ' Setting the current cell selects the newest row and scrolls the grid to
                        ' it.
                        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(3)
                    End If
                Next
            Catch ex As Exception
                ' Rows added before the failure stay in the table. The error is shown and also
                ' written to the log.
                Globals.MyBox.Show(ex.ToString)

                MyFunc.WriteLog("Monitor.Text.InvokeMainTable", ex.Message)
            End Try
        End SyncLock
    End Sub

  
    Public Sub RefreshBackColor()
        Try
            Dim row As DataGridViewRow
            ' Each row's color comes from its EventID. Codes missing from lstColor get white, so a
            ' row's old color never carries over after it moves.
            For i As Integer = DataGridView1.RowCount - 1 To 0 Step -1
                row = DataGridView1.Rows(i)
                If lstColor.ContainsKey(row.Cells("EventID").Value) Then
                    ' The stored integer is read as a packed ARGB value.
                    row.DefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(lstColor.Item(row.Cells("EventID").Value))
                Else
                    row.DefaultCellStyle.BackColor = Color.White
                End If
            Next
        Catch ex As Exception
            MyFunc.WriteLog("MonitorText.RefreshBackColor", ex.Message)
        End Try
    End Sub

    Private Sub btn_Setting_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click, btn_Setting_Tool.Click
        Dim frm As New frm_Monitor_Text_Setting
        ' New settings apply only to rows that arrive later. Rows already in the table keep their
        ' content.
        If frm.ShowDialog = DialogResult.OK Then
            ApplyConfig()
        End If
    End Sub

    Private Sub btn_NewWindow_Tool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewWindow.Click, btn_NewWindow_Tool.Click
        ' The new window is a separate instance. Its own Load builds its table and attaches its
        ' own handler.
        Dim frm As New frm_Monitor_Text
        frm.ShowIcon = True
        frm.ShowInTaskbar = True
        ' Administrators keep full rights. Other users get the rights looked up by the new form's
        ' Tag.
        If Para.LogonUser.UserType <> DBData.UserEntity.LogonUserType.Administrator Then
            frm.SetRight(Para.GetLorrilorAccession(frm.Tag.ToString))
        End If

        frm.Show()
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click, btn_Print_Tool.Click
        Pub.Print.PrintDGV(DataGridView1, Pub.Lang.GetString("Form_MonitorText_PrintTitle"))
    End Sub

    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click, btn_Export_Tool.Click
        Pub.Export.ExportDGV(DataGridView1)
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_MonitorText_Title")
        EntryDate.HeaderText = Lang.GetString("DateTime_Date")
        EntryTime.HeaderText = Lang.GetString("DateTime_Time")
        DoorName.HeaderText = Lang.GetString("Form_Monitor_EntryDoor")
        EventDescription.HeaderText = Lang.GetString("Form_Monitor_EventDescription")
        UserID.HeaderText = Lang.GetString("Form_Person_UserID")
        UserName.HeaderText = Lang.GetString("Form_Person_Name")
        EmployeeID.HeaderText = Lang.GetString("Form_Person_EmployeeID")
        CardNo.HeaderText = Lang.GetString("Form_Person_CardNo")
        Department.HeaderText = Lang.GetString("Form_Person_Department")
        InOutIndication.HeaderText = Lang.GetString("Form_Monitor_InOutIndication")
        VerificationSource.HeaderText = Lang.GetString("Form_Monitor_VerificationSource")

        btn_Export.Text = Lang.GetString("Form_Button_Export")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Setting.Text = Lang.GetString("Form_Button_Configure")
        btn_NewWindow.Text = Lang.GetString("Form_Button_NewWindow")

        btn_Export_Tool.Text = Lang.GetString("Form_Button_Export")
        btn_Print_Tool.Text = Lang.GetString("Form_Button_Print")
        btn_Setting_Tool.Text = Lang.GetString("Form_Button_Configure")
        btn_NewWindow_Tool.Text = Lang.GetString("Form_Button_NewWindow")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        ' Without read rights the whole form is disabled and no other right is checked.
        If Smc.Read = False Then
            Me.Enabled = False
            Exit Sub
        End If

        If Smc.WriteDatabase = False Then

        End If

        ' The operate-terminal right controls both settings buttons.
        If Smc.OperateTerminal = False Then
            btn_Setting_Tool.Enabled = False
            btn_Setting.Enabled = False
        End If

        ' The menu button and the toolbar button are disabled together, because both run the same
        ' handler.
        If Smc.Print = False Then
            btn_Print_Tool.Enabled = False
            btn_Print.Enabled = False
        End If

        If Smc.Export = False Then
            btn_Export_Tool.Enabled = False
            btn_Export.Enabled = False
        End If
    End Sub


End Class
