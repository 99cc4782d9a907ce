' Shows and edits a 10-slot table of up to three user IDs per slot for a list of terminals. The
' constructor formats the form, sets the captions and builds the table. On load, terminals without
' a channel are dropped and the first remaining terminal is asked for its current values. The
' reply comes back through HandleEntity, which hands it to the UI thread so DoInvoke can fill the
' grid and enable writing. Writing sends the grid contents to every terminal that still has a
' channel, then closes the form.
Option Explicit On

Imports Pub

Public Class frm_MultiBagdeID_Config
    ''' <summary>
    ''' Backing table for the grid: ini creates its rows, DoInvoke overwrites them and
    ''' btn_Write_Click reads them.
    ''' </summary>
    Dim myTable As New DataTable
	''' <summary>
	''' Scratch value reused by each loop for the channel of the terminal being handled.
	''' </summary>
	dim _ChannelID as string = string.Empty
	''' <summary>
	''' Holds the caller's list object, not a copy, so the removals in Load also change the caller's
	''' list.
	''' </summary>
	Dim TidList As List(Of Int32) = Nothing
    Public Sub New(ByVal TerminalIDList As List(Of Int32))
		' 此调用是 Windows 窗体设计器所必需的。
		InitializeComponent()
		TidList = TerminalIDList
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(Me.DataGridView1)
        ' Only buttons that sit directly in Panel1 get the button formatting.
        For Each c As Control In Me.Panel1.Controls
            If TypeOf c Is Button Then Formator.FormatButton(CType(c, Button))
        Next

        SetLang()

		ini()
    End Sub
    Private Sub frm_MultiBagdeID_Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub frm_MultiBagdeID_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Makes the form visible before the channel lookups and any message box below.
		Me.Show()
		' Walks from the end so RemoveAt never shifts an index still to be visited; drops every
		' terminal with no channel.
		For i As int32 = TidList.Count - 1 To 0 step -1		
			_ChannelID = Terminal.GetChannelID(TidList(I))
			If string.IsNullOrEmpty(_ChannelID) Then
				TidList.RemoveAt(I)
			End If
		NEXT
		' When no terminal has a channel, writing stays disabled and the user is told.
		If TidList.Count = 0 Then
			btn_Write.Enabled = FAlse
			MyBox.Show(Lang.GetString("Message_Terminal_NotConnected"), me.Text, MessageBoxButtons.OK, MessageBoxIcon.information)
		Else
			btn_Write.Enabled = False
			' Only the first remaining terminal is read, and its values become the starting grid
			' that is later written to all terminals.
			_ChannelID = Terminal.GetChannelID(TidList(0))
			Dim Cmd As New TaldaLia.Request.CommonRequest(TidList(0), TaldaLia.Define.CommandType.GetMultiBadgeID)
			Dim sa As New TaldaLia.Service.ExecuteArgz(_ChannelID, Cmd)
			Dim S As New ExecuteOneCommand(sa)
            ' The handler is attached before Send, so a quick reply is not missed.
            AddHandler S.OnExecuteArgzArrival, AddressOf HandleEntity
            S.Send()
		End If
    End Sub
    ''' <summary>
    ''' Builds four string columns and rows numbered 1 to 10 with empty IDs. It must run only once,
    ''' because a DataTable rejects duplicate column names.
    ''' </summary>
    Public Sub ini()
        Dim NoColumn As New DataColumn
        NoColumn.ColumnName = "No"
        NoColumn.DataType = GetType(String)
        myTable.Columns.Add(NoColumn)

        Dim UserID01 As New DataColumn
        UserID01.ColumnName = "UserID01"
        UserID01.DataType = GetType(String)
        myTable.Columns.Add(UserID01)

        Dim UserID02 As New DataColumn
        UserID02.ColumnName = "UserID02"
        UserID02.DataType = GetType(String)
        myTable.Columns.Add(UserID02)

        Dim UserID03 As New DataColumn
        UserID03.ColumnName = "UserID03"
        UserID03.DataType = GetType(String)
        myTable.Columns.Add(UserID03)

        For I As Integer = 1 To 10
            Dim newRow As DataRow = myTable.NewRow
            newRow.Item("No") = I
            newRow.Item("UserID01") = ""
            newRow.Item("UserID02") = ""
            newRow.Item("UserID03") = ""
            myTable.Rows.Add(newRow)
        Next
        DataGridView1.DataSource = myTable
    End Sub
	public Sub HandleEntity(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    	' Replies to other commands are ignored.
    	If Ea.CommandType <> TaldaLia.Define.CommandType.GetMultiBadgeID Then Return
		' The reply can arrive off the UI thread, so BeginInvoke moves the work there, passing the
		' reply as sender. Nothing runs if the form has no window handle.
		if Me.IsHandleCreated then BeginInvoke(New EventHandler(AddressOf DoInvoke), New object() {Ea, EventArgs.Empty})
	End Sub
	Public Sub DoInvoke(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Dim Ea As TaldaLia.Service.ExecuteArgz = CType(sender, TaldaLia.Service.ExecuteArgz)
			If Ea.IsCompleted Then
                Dim Cmd As TaldaLia.Entity.GetMultiBadgeIDEntity = CType(Ea.CallbackEntity, TaldaLia.Entity.GetMultiBadgeIDEntity)
				If Not IsNothing(EA) Then
					' Each returned entry is matched to the row whose No equals its Index. For
					' example, Index 3 fills row "3", and an ID of 0 is shown as a blank cell.
					For I as int32 = 0 To Cmd.ValueList.Count - 1
						for each dr As DataRow In myTable.Rows
							IF dr("No") = Cmd.ValueList(I).Index Then
								dr("UserID01") = IIf(Cmd.ValueList(I).UserID01 = 0, "", Cmd.ValueList(I).UserID01)
								dr("UserID02") = IIf(Cmd.ValueList(I).UserID02 = 0, "", Cmd.ValueList(I).UserID02)
								dr("UserID03") = IIf(Cmd.ValueList(I).UserID03 = 0, "", Cmd.ValueList(I).UserID03)
								Exit For
							END IF
						NEXT
					next	
				end if
				
			Else
				MyBox.Show(Ea.ErrorMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.information)
			
			End If
		
		Catch ex as Exception
			MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)	
		End Try		
		' Re-enables writing after success, a reported failure or an exception.
		btn_Write.Enabled = True		
	End Sub
    Private Sub btn_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Write.Click
        Try
			Dim EaLt As New List(Of TaldaLia.Service.ExecuteArgz)
            For Each Tid As Int32 In TidList
				' The channel is looked up again at write time, and terminals without one are
				' skipped without notice.
				_ChannelID = Terminal.GetChannelID(Tid)
				If string.IsNullOrEmpty(_ChannelID) Then
					Continue For
				End If
				Dim List As New List(Of TaldaLia.Request.SetMultiBadgeIDRequest.MultiBadgeUserID)
	            For Each dr As DataRow In myTable.Rows
	                Dim userItem As New TaldaLia.Request.SetMultiBadgeIDRequest.MultiBadgeUserID	
	                userItem.Index = CInt(dr("No"))
	                ' A blank cell is sent as 0, the reverse of DoInvoke showing 0 as blank. Text
	                ' that is not a number makes CType throw, the catch below reports it, and no
	                ' request is sent.
	                If dr("UserID01") Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(dr("UserID01"))) Then
	                    userItem.UserID01 = 0
	                Else
	                    userItem.UserID01 = CType(dr("UserID01"), Int32)
	                End If
	                If dr("UserID02") Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(dr("UserID02"))) Then
	                    userItem.UserID02 = 0
	                Else
	                    userItem.UserID02 = CType(dr("UserID02"), Int32)
	                End If
	                If dr("UserID03") Is DBNull.Value OrElse String.IsNullOrEmpty(CStr(dr("UserID03"))) Then
	                    userItem.UserID03 = 0
	                Else
	                    userItem.UserID03 = CType(dr("UserID03"), Int32)
	                End If
	                List.Add(userItem)
	            Next
	            Dim Cmd As New TaldaLia.Request.SetMultiBadgeIDRequest(Tid, List)
	            Dim Ea As New TaldaLia.Service.ExecuteArgz(_ChannelID, Cmd)				
				EaLt.Add(Ea)
			Next	
            ' The executor form runs all collected requests modally, and this form closes once it
            ' returns.
            Dim R As Form = Executor.CreateForm(EaLt, Nothing, "")
            R.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Empty cells are allowed. A non-numeric entry only gets a warning and its cell selected; the
    ''' value itself stays in the cell.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Try
            If e.ColumnIndex = -1 Then Return
            If e.RowIndex = -1 Then Return
            If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is DBNull.Value Then Return
            If String.IsNullOrEmpty(CStr(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) Then Return
            If Not IsNumeric(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                MyBox.Show("请输入数字！", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
            End If
        Catch ex As Exception

        End Try
    End Sub
   
    Public Sub SetLang()
        Text = Lang.GetString("Form_MultiBadgeID_Title")
        No.HeaderText = Lang.GetString("Form_MultiBadgeID_No")
        ' The same localized label is reused for all three ID columns, with suffixes 01 to 03.
        UserID01.HeaderText = Lang.GetString("Form_Person_UserID") & "01"
		UserID02.HeaderText = Lang.GetString("Form_Person_UserID") & "02"
		UserID03.HeaderText = Lang.GetString("Form_Person_UserID") & "03"
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_Write.Text = Lang.GetString("Form_Button_OK")
    End Sub
End Class
