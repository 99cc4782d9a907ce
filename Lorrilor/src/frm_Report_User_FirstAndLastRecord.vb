Imports Pub
Public Class frm_Report_User_FirstAndLastRecord
    Inherits System.Windows.Forms.Form
    Implements Pub.IForm
    ''' <summary>
    ''' Folder for captured images; ini reads it from the configuration node and falls back to a
    ''' CapturedImage folder under the application startup path when that value is empty.
    ''' </summary>
    Dim ImageRootPath As String = String.Empty

    ''' <summary>
    ''' Door lookup table keyed on TerminalID plus DoorIndex, loaded once in ini and used by
    ''' AddNewRow to turn a terminal and door number into a readable door name.
    ''' </summary>
    Dim DoorTable As DataTable
    Private WithEvents MultiPageDatagridviewControl1 As New Pub.MultiPageDatagridviewControl
    ''' <summary>
    ''' The grid is built in code, so it is docked to fill pnl_Bottom and added there, and the
    ''' captions are set before the form loads.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.pnl_Bottom.Dock = DockStyle.Fill
        Me.MultiPageDatagridviewControl1.Dock = DockStyle.Fill
        Me.pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(Me.ToolStrip1)
        Formator.FormatButton(Me.btn_Find)
    End Sub
    Public Sub ini()
        ' Processes pending window messages before the door table and grid setup run.
        System.Windows.Forms.Application.DoEvents()
        Dim Column As DataGridViewColumn
        Try
            ImageRootPath = Func.GetNodeValue("MonitorImage/CapturedImageRootPath")
            If String.IsNullOrEmpty(ImageRootPath) Then
                ImageRootPath = Application.StartupPath & "\CapturedImage\"
            End If
            ' Formatting with the short date pattern and parsing it back drops the time of day, so
            ' the default range starts at midnight ten days ago and ends at midnight today.
            Me.dtp_DateFrom.Value = CDate(Now.AddDays(-10).ToString("d"))
            Me.dtp_DateTo.Value = CDate(Now.ToString("d"))
            Me.DoorTable = DBStore.LoadDoor("")
            ' The two-column key is what makes DoorTable.Rows.Find work in AddNewRow; without it
            ' Find throws instead of returning a row.
            DoorTable.PrimaryKey = New DataColumn() {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
            ' Search-field choices: FeildName is the database column name that btn_Find_Click puts
            ' into the SQL text, and DisplayName is the localized caption shown in the combo box.
            Dim cbTable As New DataTable
            cbTable.Columns.Add("FeildName")
            cbTable.Columns.Add("DisplayName")
            Dim NewRow As DataRow
            NewRow = cbTable.NewRow
            NewRow("FeildName") = "EmployeeID"
            NewRow("DisplayName") = Lang.GetString("Form_Person_EmployeeID")
            cbTable.Rows.Add(NewRow)
            NewRow = cbTable.NewRow
            NewRow("FeildName") = "CardNo"
            NewRow("DisplayName") = Lang.GetString("Form_Person_CardNo")
            cbTable.Rows.Add(NewRow)
            NewRow = cbTable.NewRow
            NewRow("FeildName") = "UserID"
            NewRow("DisplayName") = Lang.GetString("Form_Person_UserID")
            cbTable.Rows.Add(NewRow)
            NewRow = cbTable.NewRow
            NewRow("FeildName") = "Name"
            NewRow("DisplayName") = Lang.GetString("Form_Person_Name")
            cbTable.Rows.Add(NewRow)
            NewRow = cbTable.NewRow
            NewRow("FeildName") = "Department"
            NewRow("DisplayName") = Lang.GetString("Form_Person_Department")
            cbTable.Rows.Add(NewRow)

            ' DisplayMember and ValueMember are set before DataSource, so SelectedValue returns
            ' the column name and not the DataRowView.
            Me.cbo_Item.DisplayMember = "DisplayName"
            Me.cbo_Item.ValueMember = "FeildName"
            Me.cbo_Item.DataSource = cbTable

            ' Columns are defined by hand, and each DataPropertyName must match a column name of
            ' the table that DoFind builds, or that grid column stays blank.
            Me.MultiPageDatagridviewControl1.AutoGenerateColumns = False

            Dim ColumnNames() As String = New String() {"UserID", "EmployeeID", "CardNo", "Name", "Department", "Date", "FirstTime", "FirstDoor", "LastTime", "LastDoor"}
            For Each ColumnName As String In ColumnNames
                Column = New DataGridViewColumn(New DataGridViewTextBoxCell)
                Column.Name = ColumnName
                Column.DataPropertyName = ColumnName
                Column.SortMode = DataGridViewColumnSortMode.Automatic
                MultiPageDatagridviewControl1.Columns.Add(Column)
            Next

            MultiPageDatagridviewControl1.Columns("Date").HeaderText = Lang.GetString("DateTime_Date")
            MultiPageDatagridviewControl1.Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
            MultiPageDatagridviewControl1.Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
            MultiPageDatagridviewControl1.Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
            MultiPageDatagridviewControl1.Columns("Name").HeaderText = Lang.GetString("Form_Person_Name")
            MultiPageDatagridviewControl1.Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
            MultiPageDatagridviewControl1.Columns("FirstTime").HeaderText = Lang.GetString("Form_ReportFirstAndLast_Label_FirstRecord_Time")
            MultiPageDatagridviewControl1.Columns("FirstDoor").HeaderText = Lang.GetString("Form_ReportFirstAndLast_Label_FirstRecord_Door")
            MultiPageDatagridviewControl1.Columns("LastTime").HeaderText = Lang.GetString("Form_ReportFirstAndLast_Label_LastRecord_Time")
            MultiPageDatagridviewControl1.Columns("LastDoor").HeaderText = Lang.GetString("Form_ReportFirstAndLast_Label_LastRecord_Door")
            MultiPageDatagridviewControl1.Columns("Date").DataPropertyName = "Date"
            ' Date holds the full date and time of the earliest record, so this format hides the
            ' time part in the grid.
            MultiPageDatagridviewControl1.Columns("Date").DefaultCellStyle.Format = "yyyy-MM-dd"
            MultiPageDatagridviewControl1.Columns("Date").Width = 80
            MultiPageDatagridviewControl1.Columns("FirstTime").Width = 80
            MultiPageDatagridviewControl1.Columns("FirstTime").DefaultCellStyle.Format = "HH:mm:ss"
            MultiPageDatagridviewControl1.Columns("FirstDoor").Width = 130
            MultiPageDatagridviewControl1.Columns("LastTime").Width = 80
            MultiPageDatagridviewControl1.Columns("LastTime").DefaultCellStyle.Format = "HH:mm:ss"
            MultiPageDatagridviewControl1.Columns("LastDoor").MinimumWidth = 130
            ' LastDoor takes up the remaining width, but it never gets narrower than 130 pixels.
            MultiPageDatagridviewControl1.Columns("LastDoor").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Catch ex As Exception
            ' An exception here stops the rest of the setup, so the door table, combo box or grid
            ' columns can be left incomplete.
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub frm_FirstAndLastRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ini()
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim FindStr As String = String.Empty
        If Me.chk_Date.Checked Then
            ' The upper bound is the day after DateTo, compared with strict less-than, so the
            ' whole last day is included. For example, From D and To D gives D 00:00 <= DateTime <
            ' D+1 00:00.
            FindStr = " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(Me.dtp_DateFrom.Value, Pub.iFormatter.DateTimeFormatType.Default) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(Me.dtp_DateTo.Value.AddDays(1), Pub.iFormatter.DateTimeFormatType.Default) & "'"
        End If
        If Me.chk_Item.Checked Then
            Dim tmp As Object = Me.cbo_Item.SelectedValue
            ' When no field is selected, the item filter adds nothing and only the date condition,
            ' if any, is used.
            If tmp = "" OrElse tmp = String.Empty Then
            ElseIf tmp = "CardNo" Then
                ' Card numbers are converted to their decimal string form before the comparison,
                ' and single quotes are doubled so they stay inside the SQL literal.
                FindStr += " AND DoorLog." & Me.cbo_Item.SelectedValue & " ='" & Pub.Format.CardNo.ToDecimalString(txt_Value.Text.Trim).Replace("'", "''") & "'"
            ElseIf tmp = "EmployeeID" OrElse tmp = "UserID" Then
                FindStr += " AND DoorLog." & Me.cbo_Item.SelectedValue & " = '" & txt_Value.Text.Trim.Replace("'", "''") & "'"
            ElseIf tmp = "Name" OrElse tmp = "Department" Then
                ' Name and Department match anywhere in the value through LIKE with % on both
                ' sides, and they are read from Person, while the other fields are read from
                ' DoorLog.
                FindStr += " AND Person." & Me.cbo_Item.SelectedValue & " LIKE '%" & Me.txt_Value.Text.Trim.Replace("'", "''") & "%'"
            End If
        End If
        ' FindStr is either empty or a series of clauses that each begin with AND, which are added
        ' to the query inside DBStore.LoadUser_LogFirstAndLast.
        DoFind(FindStr, False)

    End Sub
    ''' <summary>
    ''' Turns the raw log rows into one row per employee per day, holding the earliest and the
    ''' latest record, and then shows them newest day first.
    ''' </summary>
    Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        ' Both controls are disabled while the query runs, and the Finally block turns them back
        ' on even when the query fails.
        btn_Find.Enabled = False
        chk_DisplayImage.Enabled = False
        Try
            Dim newTable As DataTable
            ' The second argument comes from the chk_DisplayImage checkbox.
            If chk_DisplayImage.Checked Then
                newTable = DBStore.LoadUser_LogFirstAndLast(FindStr, True)
            Else
                newTable = DBStore.LoadUser_LogFirstAndLast(FindStr, False)
            End If
            ' Only the Date column is typed as DateTime, so the Date DESC sort below is in time
            ' order. All the other columns default to String.
            Dim FilterTable As New DataTable
            Dim ColumnStrings() As String = New String() {"UserID", "EmployeeID", "CardNo", "Name", "Department", "Date", "FirstTime", "FirstDoor", "LastTime", "LastDoor"}

            For Each ColumnName As String In ColumnStrings
                Dim column As New DataColumn
                column.ColumnName = ColumnName
                Select Case ColumnName
                    Case "Date"
                        column.DataType = GetType(DateTime)
                    Case Else
                End Select
                FilterTable.Columns.Add(column)
            Next

            ' A group is a run of consecutive rows that share NewDate and EmployeeID. The source
            ' rows must arrive grouped that way, because a group split by other rows produces two
            ' output rows.
            Dim LastEmployeeID As String = String.Empty
            Dim LastColumnValue As String = String.Empty
            ' Despite the names, FirstDataTableIndex/FirsttDateTime track the latest record of the
            ' group, and LastDataTableIndex/LastTDateTime track the earliest one.
            Dim FirstDataTableIndex As Integer = 0
            Dim LastDataTableIndex As Integer = 0
            Dim FirsttDateTime As DateTime
            Dim LastTDateTime As DateTime

            Dim NewRow As DataRow
            For dataTableIndex As Integer = 0 To newTable.Rows.Count - 1
                NewRow = newTable.Rows(dataTableIndex)
                ' A change of day or employee ends the previous group. That group is flushed only
                ' when this is not the first row, and a new group then starts from the current
                ' row.
                If LastColumnValue <> NewRow("NewDate") OrElse LastEmployeeID <> NewRow("EmployeeID") Then
                    Select Case dataTableIndex
                        Case Is > 0
                            AddNewRow(newTable, FilterTable, LastDataTableIndex, FirstDataTableIndex)
                        Case 0
                    End Select
                    LastColumnValue = CStr(NewRow("NewDate"))
                    LastEmployeeID = CStr(NewRow("EmployeeID"))
                    FirsttDateTime = CDate(NewRow("DateTime"))
                    FirstDataTableIndex = dataTableIndex
                    LastTDateTime = FirsttDateTime
                    LastDataTableIndex = dataTableIndex
                Else
                    Dim RecordDateTime As DateTime = CDate(NewRow("DateTime"))
                    ' Strict greater-than keeps the earlier row when two records have the same
                    ' time, so the first such row stays the earliest.
                    If LastTDateTime > RecordDateTime Then
                        LastTDateTime = RecordDateTime
                        LastDataTableIndex = dataTableIndex
                    End If
                    ' Less-than-or-equal lets a later row with the same time replace the current
                    ' latest. Example: 08:05, 17:30 and 12:00 at rows 0, 1 and 2 give earliest row
                    ' 0 and latest row 1.
                    If FirsttDateTime <= RecordDateTime Then
                        FirsttDateTime = RecordDateTime
                        FirstDataTableIndex = dataTableIndex
                    End If
                End If
                ' The last row has no following row to trigger a flush, so its group is written
                ' here. An empty result skips the loop and produces no rows.
                If dataTableIndex = newTable.Rows.Count - 1 Then
                    AddNewRow(newTable, FilterTable, LastDataTableIndex, FirstDataTableIndex)
                End If
            Next
            Dim tmpDataView As DataView = FilterTable.DefaultView
            tmpDataView.Sort = "Date DESC"
            ' ToTable copies the rows in sorted order, so the paged grid gets a table that is
            ' already newest day first.
            Dim sortedTable As DataTable = tmpDataView.ToTable
            Me.MultiPageDatagridviewControl1.LoadFirstPage(sortedTable)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            chk_DisplayImage.Enabled = True
            btn_Find.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' MinIndex points to the earliest source row, which fills the identity, Date and First
    ''' columns. MaxIndex points to the latest source row, which fills the Last columns.
    ''' </summary>
    Sub AddNewRow(ByVal srcTable As DataTable, ByVal NewTable As DataTable, ByVal MinIndex As Integer, ByVal MaxIndex As Integer)
        Dim filterFistRecordRow As DataRow = srcTable.Rows(MinIndex)
        Dim newFilterRow As DataRow = NewTable.NewRow
        newFilterRow("UserID") = filterFistRecordRow("UserID")
        newFilterRow("EmployeeID") = filterFistRecordRow("EmployeeID")
        newFilterRow("CardNo") = Pub.Format.CardNo.FormatCardNo(CStr(filterFistRecordRow("CardNO")))
        newFilterRow("Name") = filterFistRecordRow("Name")
        newFilterRow("Department") = filterFistRecordRow("Department")
        newFilterRow("Date") = CDate(filterFistRecordRow("DateTime"))
        newFilterRow("FirstTime") = CDate(filterFistRecordRow("DateTime")).ToString("T")
        ' The source DoorNo value is matched against the DoorIndex key column. When no door
        ' matches, the terminal and door number are shown in brackets instead.
        Dim tmprow As DataRow = Me.DoorTable.Rows.Find(New Object() {filterFistRecordRow("TerminalID"), filterFistRecordRow("DoorNo")})
        If tmprow IsNot Nothing Then
            newFilterRow("FirstDoor") = tmprow("Name") & ":" & tmprow("DoorID")
        Else
            newFilterRow("FirstDoor") = "[TID:" & filterFistRecordRow("TerminalID") & ",DoorNo:" & filterFistRecordRow("DoorNo") & "]"
        End If
        ' When a group has only one record, both indexes are equal, so LastTime and LastDoor are
        ' left as empty strings and do not repeat the first record.
        If MaxIndex <> MinIndex Then
            filterFistRecordRow = srcTable.Rows(MaxIndex)
            newFilterRow("LastTime") = CDate(filterFistRecordRow("DateTime")).ToString("T")
            tmprow = Me.DoorTable.Rows.Find(New Object() {filterFistRecordRow("TerminalID"), filterFistRecordRow("DoorNo")})
            If tmprow IsNot Nothing Then
                newFilterRow("LastDoor") = tmprow("Name") & ":" & tmprow("DoorID")
            Else
                newFilterRow("LastDoor") = "[TID:" & filterFistRecordRow("TerminalID") & ",DoorNo:" & filterFistRecordRow("DoorNo") & "]"
            End If

        Else
            newFilterRow("LastTime") = ""
            newFilterRow("LastDoor") = ""
        End If
        NewTable.Rows.Add(newFilterRow)

    End Sub

    ''' <summary>
    ''' The date pickers can be used only while date filtering is turned on, which matches
    ''' btn_Find_Click adding the date clause only when chk_Date is checked.
    ''' </summary>
    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        Me.dtp_DateTo.Enabled = Me.chk_Date.Checked
        Me.dtp_DateFrom.Enabled = Me.chk_Date.Checked
    End Sub

    Private Sub chk_Item_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Item.CheckedChanged
        Me.cbo_Item.Enabled = Me.chk_Item.Checked
        Me.txt_Value.Enabled = Me.chk_Item.Checked
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        Me.MultiPageDatagridviewControl1.Print(Me.Text)
    End Sub
    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        Me.MultiPageDatagridviewControl1.Export()
    End Sub
    ''' <summary>
    ''' Also called from the constructor, so the captions are set before ini fills the combo box and
    ''' grid headers.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportFirstAndLast_Title")
        Me.btn_Export.Text = Lang.GetString("Form_Button_Export")
        Me.btn_Print.Text = Lang.GetString("Form_Button_Print")
        Me.btn_Find.Text = Lang.GetString("Form_Button_Query")
        Me.lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        Me.lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        Me.lbl_ByItem.Text = Lang.GetString("Form_ReportFirstAndLast_Label_ByItem")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read permission the whole form is disabled and no other rights are checked.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
        End If
        If Not Smc.OperateTerminal Then
        End If
        ' Print and Export are only ever turned off here, never turned back on.
        If Not Smc.Print Then
            btn_Print.Enabled = False
        End If
        If Not Smc.Export Then
            btn_Export.Enabled = False
        End If
    End Sub
End Class
