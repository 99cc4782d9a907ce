' Monitoring window that lists terminals in a grid and flags problem rows in red. Rows live in a
' string-typed DataTable keyed on TerminalID. On load and on Refresh, ReBindTerminal merges the
' shared Terminal table into it, and CheckAllColor then repaints every row. The connect and
' disconnect handlers re-enter themselves on the UI thread through BeginInvoke, edit the bound
' table and repaint only the affected row with CheckOneColor. A row is red when its ChannelID is
' empty or its Note holds text.
Imports Pub

Public Class frm_Monitor_Terminal
    Implements Pub.IForm

    ''' <summary>
    ''' Both status strings are looked up once per type from the language resources; strOffLine is
    ''' what OnDisconnected writes into Status.
    ''' </summary>
    Private Shared strOffLine As String = Pub.Lang.GetString("Form_Terminal_Status_OffLine")
    Private Shared strOnLine As String = Pub.Lang.GetString("Form_Terminal_Status_OnLine")
    ''' <summary>
    ''' This is the grid's data source for the form's lifetime, so columns that ReBindTerminal does
    ''' not copy (Note, the amounts, LatestGetTime) keep their values across refreshes.
    ''' </summary>
    Private myTable As New DataTable
    Private ReadOnly LogCheckInteval As Integer = 120000
    ''' <summary>
    ''' White is only a placeholder; the constructor replaces it with the grid's row colour, which
    ''' is restored on rows that are no longer flagged.
    ''' </summary>
    Private OriginalColor As Drawing.Color = Color.White
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        dgv1.AutoGenerateColumns = False
        ' Formatting runs before OriginalColor is captured, so the saved colour is the one
        ' FormatDatagridview set, and ini must run before Load so that Rows.Find has a primary
        ' key.
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(dgv1)
        Me.Icon = My.Resources.Application
        OriginalColor = dgv1.RowsDefaultCellStyle.BackColor
        ini()
        SetLang()
    End Sub
    Public Sub ini()
        Try
            ' These names are the keys that ReBindTerminal, the connect handlers and the colour
            ' checks read and write.
            Dim cols As String() = New String() {"ChannelID", "TerminalID", "Name", "Status", "TerminalLogAmount", "LatestGetTime", "TotalAmount", "SuccessAmount", "FailedAmount", "Note"}
            For Each x As String In cols
                Dim col As New DataColumn
                col.ColumnName = x
                col.DataType = GetType(String)
                myTable.Columns.Add(col)
            Next
            ' The key lets ReBindTerminal look rows up by TerminalID, and it makes adding a second
            ' row with the same TerminalID throw.
            myTable.PrimaryKey = New DataColumn() {myTable.Columns("TerminalID")}
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub frm_Monitor_Terminal_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        UnRegister()
    End Sub

    Private Sub frm_Monitor_Terminal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReBindTerminal(Nothing, Nothing)
        CheckAllColor()
    End Sub

    Private Sub UnRegister()
    End Sub

    Public Sub ReBindTerminal(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The grid is unbound while rows are merged, so if an exception occurs in the loop it
            ' stays unbound until the next successful refresh.
            dgv1.DataSource = Nothing
            Dim tmp As DataTable = Terminal.Copy
            Dim dr1, dr2 As DataRow
            For Each dr1 In tmp.Rows
                ' An existing row is updated in place, so a terminal with a Note keeps it and
                ' stays red; rows whose terminal is no longer in Terminal are not removed.
                dr2 = myTable.Rows.Find(dr1("TerminalID"))
                If IsNothing(dr2) Then
                    dr2 = myTable.NewRow
                    dr2("ChannelID") = dr1("ChannelID")
                    dr2("TerminalID") = dr1("TerminalID")
                    dr2("Name") = dr1("Name")
                    dr2("Status") = dr1("Status")
                    myTable.Rows.Add(dr2)
                Else
                    dr2("ChannelID") = dr1("ChannelID")
                    dr2("Name") = dr1("Name")
                    dr2("Status") = dr1("Status")
                End If
            Next
            dgv1.DataSource = myTable
        Catch ex As Exception
            MyFunc.WriteLog("Monitor Terminal", "ReBindTerminal." + ex.Message)
        End Try
    End Sub

    Private Delegate Sub TerminalConnectHandler(ByVal En As TaldaLia.Entity.TerminalEntity)
    Private Sub OnNewConnected(ByVal Ter As TaldaLia.Entity.TerminalEntity)
        ' BeginInvoke needs a window handle, so events that arrive before the form is created are
        ' dropped.
        If (Not Me.IsHandleCreated) Then Return
        Try
            If (Me.InvokeRequired) Then
                ' The same method is queued on the UI thread with the same argument; the caller
                ' does not wait for it.
                Me.BeginInvoke(New TerminalConnectHandler(AddressOf OnNewConnected), New Object() {Ter})
            Else
                ' DataSource is Nothing while ReBindTerminal has the grid unbound, and in that
                ' case the event is ignored.
                Dim tbl As DataTable = dgv1.DataSource
                If IsNothing(tbl) Then Return
                Dim dr As DataRow
                dr = tbl.NewRow
                dr("ChannelID") = Ter.ChannelID
                dr("Status") = Ter.Status
                dr("TerminalID") = Ter.TerminalID
                dr("Name") = Ter.Name
                ' If the TerminalID is already present, the primary key makes Add throw; the empty
                ' Catch swallows it, and the row is neither updated nor recoloured.
                tbl.Rows.Add(dr)
                CheckOneColor(Ter.TerminalID)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnOldConnected(ByVal Ter As TaldaLia.Entity.TerminalEntity)
        If (Not Me.IsHandleCreated) Then Return
        Try
            If (Me.InvokeRequired) Then
                Me.BeginInvoke(New TerminalConnectHandler(AddressOf OnOldConnected), New Object() {Ter})
            Else
                Dim tbl As DataTable = dgv1.DataSource
                If IsNothing(tbl) Then Return
                Dim dr As DataRow
                Dim i As Integer
                For i = 0 To tbl.Rows.Count - 1
                    dr = tbl.Rows(i)
                    ' Both sides are compared as strings, and only the first matching row is
                    ' changed.
                    If dr("TerminalID").ToString = Ter.TerminalID.ToString Then
                        dr("ChannelID") = Ter.ChannelID.ToString
                        dr("Status") = Ter.Status
                        Exit For
                    End If
                Next
                CheckOneColor(Ter.TerminalID)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Delegate Sub TerminalDisconnectHandler(ByVal ChannelID As String)
    Private Sub OnDisconnected(ByVal ChannelID As String)
        If (Not Me.IsHandleCreated) Then Return
        Try
            If (Me.InvokeRequired) Then
                Me.BeginInvoke(New TerminalDisconnectHandler(AddressOf OnDisconnected), New Object() {ChannelID})
            Else
                Dim tbl As DataTable = dgv1.DataSource
                If IsNothing(tbl) Then Return
                Dim i As Integer
                ' The scan runs from the last row, and only the first match found clears its
                ' ChannelID and becomes offline, which turns it red.
                For i = tbl.Rows.Count - 1 To 0 Step -1
                    If tbl.Rows(i)("ChannelID") = ChannelID Then
                        tbl.Rows(i)("ChannelID") = String.Empty
                        tbl.Rows(i)("Status") = strOffLine
                        CheckOneColor(tbl.Rows(i)("TerminalID"))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReBindTerminal(Nothing, Nothing)
        CheckAllColor()
    End Sub

    ''' <summary>
    ''' Only the row whose TerminalID cell equals Tid is repainted. For example, ChannelID "3" with
    ''' an empty Note restores OriginalColor, while an empty ChannelID turns the row red.
    ''' </summary>
    Private Sub CheckOneColor(ByVal Tid As Integer)
        Try
            For Each row As DataGridViewRow In dgv1.Rows
                If Not (row.Cells("TerminalID").Value = Tid) Then Continue For
                If (String.IsNullOrEmpty(row.Cells("ChannelID").Value)) Then
                    row.DefaultCellStyle.BackColor = Drawing.Color.Red
                ElseIf (Not (row.Cells("Note").Value Is DBNull.Value OrElse String.IsNullOrEmpty(row.Cells("Note").Value))) Then
                    row.DefaultCellStyle.BackColor = Drawing.Color.Red
                Else
                    row.DefaultCellStyle.BackColor = OriginalColor
                End If
                Exit For
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' This applies the same rule as CheckOneColor to every row; it runs after Load, on Refresh and
    ''' again on Shown.
    ''' </summary>
    Private Sub CheckAllColor()
        Try
            For Each row As DataGridViewRow In dgv1.Rows
                If (String.IsNullOrEmpty(row.Cells("ChannelID").Value)) Then
                    row.DefaultCellStyle.BackColor = Drawing.Color.Red
                ElseIf (Not (row.Cells("Note").Value Is DBNull.Value OrElse String.IsNullOrEmpty(row.Cells("Note").Value))) Then
                    row.DefaultCellStyle.BackColor = Drawing.Color.Red
                Else
                    row.DefaultCellStyle.BackColor = OriginalColor
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frm_Monitor_Terminal_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CheckAllColor()
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        ' The title and five headers are fixed strings, whereas the other headers come from Lang.
        Me.Text = "终端机监控"
        btnRefresh.Text = Lang.GetString("Form_Button_Refresh")
        TerminalID.HeaderText = Lang.GetString("Form_Terminal_TerminalID")
        TerminalName.HeaderText = Lang.GetString("Form_Terminal_TerminalName")
        Status.HeaderText = Lang.GetString("Form_Terminal_Status")
        Note.HeaderText = Lang.GetString("Form_Terminal_Note")
        LatestGetTime.HeaderText = "记录最新下载时间"
        TerminalLogAmount.HeaderText = "机器记录总数"
        SuccessAmount.HeaderText = "成功数量"
        FailedAmount.HeaderText = "失败数量"
        TotalAmount.HeaderText = "下载总数"
    End Sub

    ''' <summary>
    ''' Left empty, so permissions do not change anything on this form.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight

    End Sub
End Class
