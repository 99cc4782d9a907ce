' Shows people in a paged grid with a panel that lists the selected person's floor access, and
' opens a batch edit dialog for the selected rows. Pages come from Globals.DBStore.LoadPersonPage
' through a delegate handed to the paging control, which receives a filter fragment and an empty
' second argument. ShowOffWork decides whether " AND WorkStatus=1" is added to that fragment.
' IsFirstPageLoaded decides whether LoadData starts a new first page or reloads the current one.
' DataGridView1 is the inner grid of the paging control, so it exists only after the constructor
' builds that control.
Imports Pub

Imports System.Data.OleDb

Public Class frm_PersonLift
    Implements IForm

    ''' <summary>
    ''' False means only rows with WorkStatus=1 are requested, and LoadConfig sets it from the saved
    ''' setting.
    ''' </summary>
    Dim ShowOffWork As Boolean = False

    Private WithEvents MultiPageDatagridviewControl1 As MultiPageDatagridviewControl = Nothing
    ''' <summary>
    ''' Assigned in the constructor from the paging control's own grid. It is used to save and
    ''' restore the sort and the selection.
    ''' </summary>
    Private WithEvents DataGridView1 As DataGridView = Nothing

    ''' <summary>
    ''' Set after the first LoadFirstPage call, so later parameterless reloads keep the current page
    ''' instead of jumping back to page one.
    ''' </summary>
    Dim IsFirstPageLoaded As Boolean = False

    Dim DetailCtr As FloorListControl = Nothing

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Try
            DetailCtr = New FloorListControl(True)
            DetailCtr.Dock = DockStyle.Fill
            Panel1.Controls.Add(DetailCtr)

            ' The paging control calls this delegate to fetch each page, so all database access
            ' for the grid goes through LoadPersonPage.
            Dim LoadHandle As New MultiPageDatagridviewControl.DoPagingHandler(AddressOf Globals.DBStore.LoadPersonPage)
            MultiPageDatagridviewControl1 = New MultiPageDatagridviewControl(LoadHandle)
            MultiPageDatagridviewControl1.Dock = DockStyle.Fill
            SplitContainer1.Panel1.Controls.Add(Me.MultiPageDatagridviewControl1)

            Globals.Formator.SetToolbar(Me.ToolStrip1)

            ' The columns must exist before SetLang below, because it looks them up by name to set
            ' their headers.
            ini()

            DataGridView1 = MultiPageDatagridviewControl1.DataGridView1
            DataGridView1.ShowCellToolTips = False

            Me.SetLang()
        Catch ex As Exception
            ' A failure shows a message but the form is still created, so later calls may meet
            ' controls that were never set up.
            Globals.MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frm_Person_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frm_Person_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConfig()

        ' The argument is the field's own value, so the comparison in RefreshConfig is false and
        ' nothing reloads here. LoadData below does the first load.
        RefreshConfig(ShowOffWork)
        Application.DoEvents()

        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        LoadData()
    End Sub

    Sub ini()
        ' Columns are declared by hand, and DataPropertyName matches each name, so the page source
        ' must return fields with exactly these names.
        MultiPageDatagridviewControl1.AutoGenerateColumns = False

        Dim column As DataGridViewColumn = Nothing
        Dim columnNames As String()
        columnNames = {"ID", "UserID", "EmployeeID", "CardNo", "Name", "Department"}
        For Each columnName As String In columnNames
            column = New DataGridViewColumn(New DataGridViewTextBoxCell())
            column.Name = columnName
            column.DataPropertyName = columnName
            column.SortMode = DataGridViewColumnSortMode.Automatic
            MultiPageDatagridviewControl1.Columns.Add(column)
        Next

        ' ID is hidden, which is why LoadData looks for the first visible cell when it sets
        ' CurrentCell.
        MultiPageDatagridviewControl1.Columns.Item("ID").Visible = False

        MultiPageDatagridviewControl1.Columns.Item("Department").MinimumWidth = 120
        MultiPageDatagridviewControl1.Columns.Item("Department").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Public Sub LoadConfig()
        Dim retStr As String = Func.GetNodeValue("Person/ShowOffWorkPerson")
        ' Only the exact string "1" turns on off-work persons. Any other value, including a
        ' missing node, leaves them hidden.
        Select Case retStr
            Case "1"
                ShowOffWork = True
            Case Else
                ShowOffWork = False
        End Select
    End Sub

    '刷新ShowofWork config
    Public Sub RefreshConfig(ByVal ShowOffWorkPerson As Boolean)
        ' Reloads only when the flag really changes, so calling this repeatedly with the same
        ' value does no database work.
        If Me.ShowOffWork <> ShowOffWorkPerson Then
            Me.ShowOffWork = ShowOffWorkPerson
            Me.LoadData()
        End If
    End Sub

    ''' <summary>
    ''' Load data from database.
    ''' </summary>
    Public Sub LoadData()
        ' 存储当前ROW索引
        Dim SelectedRowIndexList As New List(Of Integer)
        ' -1 marks "no sorted column", and the restore step below checks for it.
        Dim SortedColumnIndex As Integer = -1

        If Not IsNothing(DataGridView1.SortedColumn) Then
            SortedColumnIndex = DataGridView1.SortedColumn.Index
        End If
        Dim SortedColumnSortOrder As SortOrder = DataGridView1.SortOrder

        For i As Integer = 0 To DataGridView1.SelectedRows.Count - 1
            SelectedRowIndexList.Add(DataGridView1.SelectedRows(i).Index)
        Next

        DataGridView1.DataSource = Nothing

        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()


            ' Once a first page exists, both branches just reload the current page. The WorkStatus
            ' filter is passed only on the first load or through LoadData(FindStr).
            If IsFirstPageLoaded Then
                If ShowOffWork Then
                    MultiPageDatagridviewControl1.ReloadCurrentPage()
                Else
                    MultiPageDatagridviewControl1.ReloadCurrentPage()
                End If
            Else
                If ShowOffWork Then
                    MultiPageDatagridviewControl1.LoadFirstPage(String.Empty, "")
                Else
                    MultiPageDatagridviewControl1.LoadFirstPage(" AND WorkStatus=1", "")
                End If
                IsFirstPageLoaded = True
            End If

            ' RE-ORDER DataGridView1纪录的顺序
            Try
                If SortedColumnIndex <> -1 Then
                    Select Case SortedColumnSortOrder
                        Case SortOrder.None
                        Case SortOrder.Ascending
                            DataGridView1.Sort(DataGridView1.Columns(SortedColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
                        Case SortOrder.Descending
                            DataGridView1.Sort(DataGridView1.Columns(SortedColumnIndex), System.ComponentModel.ListSortDirection.Descending)
                    End Select
                End If
            Catch ex As Exception

            End Try

            ' RE-SET DataGridView1 当前选中的ROW
            Try
                If DataGridView1.RowCount > 0 Then
                    ' Row 0 is deselected first so that only rows that were selected before the
                    ' reload end up selected.
                    DataGridView1.Rows.Item(0).Selected = False

                    For Each i As Integer In SelectedRowIndexList
                        ' Indices past the new row count are skipped. For example, with rows 3 and
                        ' 12 selected before and 10 rows after, only row 3 is selected again.
                        If DataGridView1.RowCount > i Then
                            DataGridView1.Rows.Item(i).Selected = True
                        End If
                    Next

                    ' RE-SET CurrentCell
                    If DataGridView1.SelectedRows.Count > 0 Then
                        ' The first visible cell is chosen because the hidden ID column at index 0
                        ' cannot become the current cell. That makes it the UserID cell here.
                        For i As Integer = 0 To DataGridView1.ColumnCount - 1
                            If DataGridView1.SelectedRows(0).Cells(i).Visible Then
                                DataGridView1.CurrentCell = DataGridView1.SelectedRows(0).Cells(i)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex1 As Exception
            Globals.MyBox.Show(ex1.Message, Me.Text + "(LoadData)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    ''' <summary>
    ''' Serves as the find callback and the Refresh handler. FindStr is put in front of " AND
    ''' WorkStatus=1", so it is either empty or a fragment of the same form. For example,
    ''' String.Empty becomes " AND WorkStatus=1" when off-work persons are hidden. It always loads
    ''' the first page and does not restore the sort or the selection.
    ''' </summary>
    Public Sub LoadData(ByVal FindStr As String)
        DataGridView1.DataSource = Nothing

        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()

            If ShowOffWork Then
                MultiPageDatagridviewControl1.LoadFirstPage(FindStr, "")
            Else
                MultiPageDatagridviewControl1.LoadFirstPage(FindStr & " AND WorkStatus=1", "")
            End If
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData(String.Empty)
    End Sub

    Private Sub btn_ModifyBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Verify.IsRowsSelected(Me.DataGridView1) = False Then
            Return
        End If

        Try
            'Init schemaTable
            Dim schemaTable As New System.Data.DataTable
            ' The dialog's table takes its UserName column from the grid's Name cells, one row per
            ' selected grid row.
            Dim columnNames As String() = {"EmployeeID", "UserName"}
            'add column
            For Each colname As String In columnNames
                Dim column As New System.Data.DataColumn()
                column.ColumnName = colname
                column.DataType = GetType(String)
                schemaTable.Columns.Add(column)
            Next

            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                Dim tmpRow As System.Data.DataRow = schemaTable.NewRow()
                tmpRow("EmployeeID") = row.Cells.Item("EmployeeID").Value
                tmpRow("UserName") = row.Cells.Item("Name").Value
                schemaTable.Rows.Add(tmpRow)
            Next

            Dim frm As New frm_PersonLift_BatchModify(schemaTable)
            ' Only the first selected person's floor data preloads the dialog, even when several
            ' rows are sent.
            Dim Data As Byte() = Globals.DBStore.GetPersonFloorData(CStr(DataGridView1.SelectedRows(0).Cells("EmployeeID").Value))
            frm.SetValue(Data)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Calling the selection handler directly refreshes the detail panel with the floor
                ' data saved by the dialog.
                MultiPageDatagridviewControl1_SelectionChanged(Nothing, Nothing)
            End If
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        ' The delegate binds to the LoadData(String) overload, so the find form sends back a
        ' filter fragment.
        Dim dofind As New frm_Find.DoFindHandler(AddressOf LoadData)
        Dim FindFrm As New frm_Find(dofind, "Person")

        Dim dt As System.Data.DataTable = New System.Data.DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Value")
        ' Only columns whose DataPropertyName matches a listed case become search fields. Of the
        ' six grid columns, ID falls to Continue For, so UserID, EmployeeID, CardNo, Name and
        ' Department are offered under their current header text.
        For Each col As DataGridViewColumn In Me.DataGridView1.Columns
            Select Case col.DataPropertyName
                Case "UserID", "CardNo"
                Case "EmployeeID"
                Case "Department"
                Case "Name"
                Case "Group01", "Group02", "Group03", "Group04"
                Case "Note"
                Case Else
                    Continue For
            End Select
            Dim row As System.Data.DataRow = dt.NewRow
            row("Name") = col.HeaderText
            row("Value") = col.DataPropertyName
            dt.Rows.Add(row)
        Next
        FindFrm.DataSource = dt
        FindFrm.Show()
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_Person_Title")

        Me.btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        Me.btn_Find.Text = Lang.GetString("Form_Button_Find")
        Me.btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        Me.lbl_FloorAccession.Text = Lang.GetString("Form_Elevator_Label_AvailableFloor")

        Me.MultiPageDatagridviewControl1.Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
        Me.MultiPageDatagridviewControl1.Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
        Me.MultiPageDatagridviewControl1.Columns("Name").HeaderText = Lang.GetString("Form_Person_Name")
        Me.MultiPageDatagridviewControl1.Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
        Me.MultiPageDatagridviewControl1.Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled and no other right is checked.
        If Smc.Read = False Then
            Me.Enabled = False
            Return
        End If

        ' Missing either the database-write right or the terminal right disables Modify. Because
        ' the double-click handler checks btn_Modify.Enabled, this also blocks editing by
        ' double-click.
        If Not Smc.WriteDatabase Then
            Me.btn_Modify.Enabled = False
        End If

        If Not Smc.OperateTerminal Then
            Me.btn_Modify.Enabled = False
        End If

        If Not Smc.Print Then

        End If

        If Not Smc.Export Then

        End If
    End Sub

    ''' <summary>
    ''' With a handler attached, the grid does not show its default data error dialog, so bad cell
    ''' values are silently ignored.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
    End Sub

    Private Sub MultiPageDatagridviewControl1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MultiPageDatagridviewControl1.CellDoubleClick
        If MultiPageDatagridviewControl1.SelectedRows.Count <= 0 Then Exit Sub
        ' Double-click is a shortcut for Modify and obeys the same rights and the same selection
        ' rule.
        If (Not btn_Modify.Enabled) Then Exit Sub
        btn_ModifyBatch_Click(Nothing, Nothing)
    End Sub

    Private Sub MultiPageDatagridviewControl1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MultiPageDatagridviewControl1.SelectionChanged
        ' With no selection the detail panel is cleared. Otherwise it shows, read-only, the floor
        ' data for the first selected row's EmployeeID, fetched from the database each time the
        ' selection changes.
        If MultiPageDatagridviewControl1.SelectedRows.Count <= 0 Then
            DetailCtr.Clear()
        Else
            Dim data As Byte() = Globals.DBStore.GetPersonFloorData(CStr(MultiPageDatagridviewControl1.SelectedRows(0).Cells("EmployeeID").Value))
            DetailCtr.SetValueForRead(data)
        End If
    End Sub


End Class
