Imports Pub
Imports TaldaLia.Entity
Imports TaldaLia.Request

''' <summary>
''' The bell schedule of the chosen terminals: read from the first connected one
''' (GetAllRingDefinition), edited as thirty ring times a day for Monday to Sunday and Holiday plus
''' each day's ring length in seconds, and written to all of them (SetAllRingDefinitionRequest).
''' </summary>
Public Class frm_RingBell_Config
    Dim myTable As New DataTable
    Dim _ChannelID As String = String.Empty
    Dim TidList As List(Of Integer) = Nothing
    ''' <summary>
    ''' The table's day columns, in the order of the terminal's blocks.
    ''' </summary>
    Private ReadOnly DayColumns() As String = {"Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday", "Holiday"}
    ''' <summary>
    ''' Rows 0 to 29 hold the ring times (HH:mm, blank for an unused slot); this last row holds the
    ''' ring length in seconds.
    ''' </summary>
    Private Const RingTimeRow As Integer = 30

    Public Sub New(ByVal TerminalIDList As List(Of Integer))
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        TidList = TerminalIDList
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(Me.DataGridView1)
        For Each c As Control In Me.Panel1.Controls
            If TypeOf c Is Button Then Formator.FormatButton(CType(c, Button))
        Next
        SetLang()
        ini()
    End Sub

    Private Sub frm_RingBell_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Terminals that are no longer connected are dropped; the schedule is read from the first
        ' one left.
        For i As Integer = TidList.Count - 1 To 0 Step -1
            If String.IsNullOrEmpty(Terminal.GetChannelID(TidList(i))) Then TidList.RemoveAt(i)
        Next
        btn_Write.Enabled = False
        If TidList.Count = 0 Then
            MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        _ChannelID = Terminal.GetChannelID(TidList(0))
        Dim Cmd As New CommonRequest(TidList(0), TaldaLia.Define.CommandType.GetAllRingDefinition)
        Dim S As New ExecuteOneCommand(New TaldaLia.Service.ExecuteArgz(_ChannelID, Cmd))
        AddHandler S.OnExecuteArgzArrival, AddressOf HandleEntity
        S.Send()
    End Sub

    Public Sub ini()
        myTable.Columns.Add("No", GetType(String))
        For Each name As String In DayColumns
            myTable.Columns.Add(name, GetType(String))
        Next
        For i As Integer = 1 To RingTimeRow
            myTable.Rows.Add(CStr(i))
        Next
        myTable.Rows.Add(Lang.GetString("Form_Ring_RingTime"))
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = myTable
    End Sub

    Public Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        If Ea.CommandType <> TaldaLia.Define.CommandType.GetAllRingDefinition Then Return
        ' The reply may come on another thread; without a handle it is dropped and OK stays off.
        If Me.IsHandleCreated Then BeginInvoke(New EventHandler(AddressOf DoInvoke), Ea, EventArgs.Empty)
    End Sub

    Public Sub DoInvoke(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Ea As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
            If Not Ea.IsCompleted Then
                MyBox.Show(Ea.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim En As RingDefinitionEntity = CType(Ea.CallbackEntity, RingDefinitionEntity)
            Dim Days() As RingDefinitionEntity.TimeGroup = GetDays(En)
            For d As Integer = 0 To Days.Length - 1
                For i As Integer = 0 To RingTimeRow - 1
                    Dim c As RingDefinitionEntity.RingClock = GetClock(Days(d), i)
                    ' Both halves at &HFF mark an unused slot, shown blank.
                    If c.Hour = &HFF AndAlso c.Minute = &HFF Then
                        myTable.Rows(i)(DayColumns(d)) = String.Empty
                    Else
                        myTable.Rows(i)(DayColumns(d)) = c.Hour.ToString("00") & ":" & c.Minute.ToString("00")
                    End If
                Next
                myTable.Rows(RingTimeRow)(DayColumns(d)) = CStr(Days(d).RingTime)
            Next
            btn_Write.Enabled = True
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        DataGridView1.EndEdit()
        Dim En As New RingDefinitionEntity
        Dim Days() As RingDefinitionEntity.TimeGroup = GetDays(En)
        For d As Integer = 0 To Days.Length - 1
            For i As Integer = 0 To RingTimeRow - 1
                Dim Value As String = CStr(If(IsDBNull(myTable.Rows(i)(DayColumns(d))), "", myTable.Rows(i)(DayColumns(d)))).Trim()
                ' A blank cell keeps the entity's unused &HFF pair.
                If Value = String.Empty Then Continue For
                Dim T As DateTime
                If Not DateTime.TryParseExact(Value, New String() {"H:mm", "HH:mm"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, T) Then
                    ShowWrongCell(i, DayColumns(d), Lang.GetString("Message_Verify_NotDatetime"))
                    Exit Sub
                End If
                Dim c As RingDefinitionEntity.RingClock = GetClock(Days(d), i)
                c.Hour = T.Hour
                c.Minute = T.Minute
            Next
            Dim Seconds As String = CStr(If(IsDBNull(myTable.Rows(RingTimeRow)(DayColumns(d))), "", myTable.Rows(RingTimeRow)(DayColumns(d)))).Trim()
            ' The ring length goes into one byte.
            If Not Verify.IsPureNumberInRangeAndNotEmpty(Seconds, 0, 255) Then
                ShowWrongCell(RingTimeRow, DayColumns(d), Lang.GetString("Message_Verify_NotNumber"))
                Exit Sub
            End If
            Days(d).RingTime = CInt(Seconds)
        Next

        Try
            Dim EaLt As New List(Of TaldaLia.Service.ExecuteArgz)
            For Each Tid As Integer In TidList
                _ChannelID = Terminal.GetChannelID(Tid)
                ' Terminals that lost their channel since loading are skipped.
                If String.IsNullOrEmpty(_ChannelID) Then Continue For
                EaLt.Add(New TaldaLia.Service.ExecuteArgz(_ChannelID, New SetAllRingDefinitionRequest(Tid, En)))
            Next
            Dim R As Form = Executor.CreateForm(EaLt, Nothing, "")
            R.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub ShowWrongCell(ByVal RowIndex As Integer, ByVal ColumnName As String, ByVal Message As String)
        MyBox.Show(Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        DataGridView1.CurrentCell = DataGridView1.Rows(RowIndex).Cells(ColumnName)
    End Sub

    ''' <summary>
    ''' The eight day blocks in the terminal's order, Monday to Sunday then Holiday.
    ''' </summary>
    Private Function GetDays(ByVal En As RingDefinitionEntity) As RingDefinitionEntity.TimeGroup()
        Return New RingDefinitionEntity.TimeGroup() {En.Monday, En.Tuesday, En.Wednesday, En.Thursday, En.Friday, En.Saturday, En.Sunday, En.Holiday}
    End Function

    ''' <summary>
    ''' Ring slot Index (0 to 29) of a day: the field Time1 to Time30.
    ''' </summary>
    Private Function GetClock(ByVal Day As RingDefinitionEntity.TimeGroup, ByVal Index As Integer) As RingDefinitionEntity.RingClock
        Return CType(CallByName(Day, "Time" & (Index + 1), CallType.Get), RingDefinitionEntity.RingClock)
    End Function

    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Ring_Title")
        No.HeaderText = Lang.GetString("Form_MultiBadgeID_No")
        Monday.HeaderText = Lang.GetString("Week_Monday")
        Tuesday.HeaderText = Lang.GetString("Week_Tuesday")
        Wednesday.HeaderText = Lang.GetString("Week_Wednesday")
        Thursday.HeaderText = Lang.GetString("Week_Thursday")
        Friday.HeaderText = Lang.GetString("Week_Friday")
        Saturday.HeaderText = Lang.GetString("Week_Saturday")
        Sunday.HeaderText = Lang.GetString("Week_Sunday")
        Holiday.HeaderText = Lang.GetString("Form_Holiday_Name")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Lang.GetString("Form_Button_OK")
    End Sub
End Class
