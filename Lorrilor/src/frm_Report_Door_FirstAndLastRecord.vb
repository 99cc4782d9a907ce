' Shows, for each door and day, the earliest and latest access record as a pair of grid rows,
' filtered by an optional date range and door. On load, ini fills the door list, keys the shared
' DoorTable by terminal and door index, and builds the grid columns. The find button turns the
' checked filters into an SQL condition fragment and passes it to DoFind. DoFind loads the
' matching log rows, walks them in order to pick each group's first and last record, and hands
' each group to AddNewRow, which appends the two display rows.
Imports Pub
Imports Pub.iFormatter.DateTimeFormatType

Public Class frm_Report_Door_FirstAndLastRecord
    Implements IForm
    Private ImageRootPath As String = String.Empty
    ''' <summary>
    ''' Door list loaded in ini. btn_Find_Click reads it again to turn the selected DoorID into a
    ''' terminal and door index, and AddNewRow uses it to look up door names by those two keys.
    ''' </summary>
    Private DoorTable As DataTable


    ''' <summary>
    ''' Paged grid that the constructor places into pnl_Bottom; ini defines its columns and DoFind
    ''' fills it.
    ''' </summary>
    Private WithEvents MultiPageDatagridviewControl1 As New MultiPageDatagridviewControl
    ''' <summary>
    ''' Localized labels read once when the form is created; they form the combined column header
    ''' and mark each output row as first or last.
    ''' </summary>
    Dim strLast As String = Lang.GetString("Form_ReportFirstAndLast_Label_LastRecord")
    Dim strFirst As String = Lang.GetString("Form_ReportFirstAndLast_Label_FirstRecord")
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The grid fills the bottom panel here, but its columns are only added later in ini.
        pnl_Bottom.Dock = DockStyle.Fill
        MultiPageDatagridviewControl1.Dock = DockStyle.Fill
        pnl_Bottom.Controls.Add(MultiPageDatagridviewControl1)
        SetLang()
        ' Add any initialization after the InitializeComponent() call.
        Formator.SetCommonBackImage(Me)
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatButton(btn_Find)
    End Sub

    Public Sub ini()
        Application.DoEvents()
        Try
            ImageRootPath = Func.GetNodeValue("MonitorImage/CapturedImageRootPath")
            If String.IsNullOrEmpty(ImageRootPath) Then
                ImageRootPath = Application.StartupPath & "\CapturedImage\"
            End If

            ' Converting through the short date string drops the time of day, so the default range
            ' starts at midnight ten days back.
            dtp_DateFrom.Value = Now.AddDays(-10).ToString("d")
            dtp_DateTo.Value = Now.ToString("d")
            DoorTable = DBStore.LoadDoor(String.Empty)
            If Not IsNothing(DoorTable) Then
                For Each row As DataRow In DoorTable.Rows
                    ' Items are written as "[DoorID]:Name"; btn_Find_Click depends on this bracket
                    ' format to read the ID back.
                    cbo_Door.Items.Add("[" & row.Item("DoorID") & "]:" & row.Item("Name"))
                Next
                If cbo_Door.Items.Count > 0 Then
                    cbo_Door.SelectedIndex = 0
                End If
            End If

            If Not IsNothing(DoorTable) Then
                ' A two-part key of TerminalID and DoorIndex lets AddNewRow call Rows.Find with
                ' those values; Rows.Find throws on a table without a primary key.
                DoorTable.PrimaryKey = New Data.DataColumn() {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
            End If

            ' Columns are added by hand and bound by DataPropertyName to the same names that
            ' DoFind gives its result table.
            MultiPageDatagridviewControl1.AutoGenerateColumns = False

            Dim columnNames As String() = New String() {"Date", "Door", "FirstOrLast", "Time", "UserID", "CardNo", "EmployeeID", "Name", "Department"}


            For Each columnName As String In columnNames
                Dim column As New DataGridViewColumn(New DataGridViewTextBoxCell)
                column.Name = columnName
                column.DataPropertyName = columnName
                column.SortMode = DataGridViewColumnSortMode.Automatic
                MultiPageDatagridviewControl1.Columns.Add(column)
            Next

            MultiPageDatagridviewControl1.Columns("Date").HeaderText = Lang.GetString("DateTime_Date")
            MultiPageDatagridviewControl1.Columns("Door").HeaderText = Lang.GetString("Form_Monitor_EntryDoor")
            MultiPageDatagridviewControl1.Columns("FirstOrLast").HeaderText = strFirst & "/" & strLast
            MultiPageDatagridviewControl1.Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
            MultiPageDatagridviewControl1.Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
            MultiPageDatagridviewControl1.Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
            MultiPageDatagridviewControl1.Columns("Name").HeaderText = Lang.GetString("Form_Person_Name")
            MultiPageDatagridviewControl1.Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
            MultiPageDatagridviewControl1.Columns("Time").HeaderText = Lang.GetString("DateTime_Time")

            MultiPageDatagridviewControl1.Columns("Date").DataPropertyName = "Date"
            ' The Date column of DoFind's table is typed DateTime, so this format applies to it.
            MultiPageDatagridviewControl1.Columns("Date").DefaultCellStyle.Format = "yyyy-MM-dd"
            MultiPageDatagridviewControl1.Columns("Date").Width = 80
            MultiPageDatagridviewControl1.Columns("Time").Width = 80
            MultiPageDatagridviewControl1.Columns("Time").DefaultCellStyle.Format = "HH:mm:ss"


        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub frm_FirstAndLastRecord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ini()
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim FindStr As String = String.Empty
        If chk_Date.Checked Then
            ' The upper bound is the day after the chosen end date and is exclusive, so records
            ' from the whole end day are included.
            FindStr &= " AND DoorLog.[DateTime] >= '" & Formator.DateTimeToSQLString(dtp_DateFrom.Value, iFormatter.DateTimeFormatType.Standard) & "' AND DoorLog.[DateTime] <'" & Formator.DateTimeToSQLString(dtp_DateTo.Value.AddDays(1), iFormatter.DateTimeFormatType.Standard) & "'"
        End If
        If chk_Door.Checked Then
            If Not cbo_Door.SelectedIndex = -1 Then
                Dim selectedDoorStr As String = cbo_Door.SelectedItem.ToString
                ' Reads the ID between the brackets: for "[12]:Gate", IndexOf("]") is 3, so
                ' Substring(1, 2) gives "12".
                Dim selectedDoorIDStr As String = selectedDoorStr.Substring(1, selectedDoorStr.IndexOf("]") - 1)

                Dim selectedTerminalID As Integer = -1
                Dim selectedDoorNo As Integer = 0
                For Each row As DataRow In DoorTable.Rows
                    If row.Item("DoorID") = selectedDoorIDStr Then
                        selectedTerminalID = row.Item("TerminalID")
                        selectedDoorNo = row.Item("DoorIndex")
                        Exit For
                    End If
                Next
                ' If no door row matches the ID, no door condition is added and all doors are
                ' searched.
                If Not selectedTerminalID = -1 Then
                    FindStr &= " AND DoorLog.TerminalID=" & selectedTerminalID & " And DoorLog.DoorNo=" & selectedDoorNo

                End If
            End If
        End If
        ' Each condition begins with AND, so the fragment is built to follow a condition already
        ' present in the query.
        DoFind(FindStr)
    End Sub
    ''' <summary>
    '''  注意！！！FindStr中的[DateTime]应该以空格等字符分隔开,否则将导致查询出来的记录DateTime未设定.
    '''  FindStr一定要包含DoorLog表,否则无法确定主键值
    ''' </summary>
    Public Sub DoFind(ByVal FindStr As String, Optional ByVal IncludeImage As Boolean = False)
        ' Both controls stay disabled while the query runs and are restored in Finally, even if
        ' loading fails.
        btn_Find.Enabled = False
        chk_DisplayImage.Enabled = False
        Try
            Dim capTable As DataTable
            ' The display-image checkbox decides the second argument passed to the loader.
            If chk_DisplayImage.Checked Then
                capTable = DBStore.LoadDoor_LogFirstAndLast(FindStr, True)
            Else
                capTable = DBStore.LoadDoor_LogFirstAndLast(FindStr, False)
            End If

            ' Only Date is typed; the other columns keep the default string type, so Time holds
            ' preformatted text.
            Dim newTable As New DataTable
            Dim ColumnNames As String() = {"Date", "Door", "FirstOrLast", "Time", "UserID", "CardNo", "EmployeeID", "Name", "Department"}
            For Each columnName As String In ColumnNames
                Dim column As New DataColumn
                column.ColumnName = columnName

                Select Case columnName
                    Case "Date"
                        column.DataType = GetType(System.DateTime)
                    Case Else
                End Select
                newTable.Columns.Add(column)
            Next

            Dim lastDate As String = String.Empty

            Dim lastTime As DateTime
            Dim lastRowIndex As Integer = 0
            Dim firstRowIndex As Integer = 0
            Dim lastTerminalID As Integer = 0
            Dim lastDoorNo As Integer = 0
            Dim firstDateTime As DateTime
            ' Groups are built from consecutive rows sharing NewDate, TerminalID and DoorNo, so
            ' the result must arrive ordered by those fields. A group is written when the next
            ' group starts or at the final row. An empty result skips the loop and loads an empty
            ' grid.
            For i As Integer = 0 To capTable.Rows.Count - 1
                Dim row As DataRow = capTable.Rows(i)
                If lastDate <> row.Item("NewDate") OrElse lastTerminalID <> row.Item("TerminalID") _
                OrElse lastDoorNo <> row.Item("DoorNo") Then
                    GoTo AddNewRow
                End If
                GoTo NoNewRow
AddNewRow:
                ' At i = 0 there is no previous group to write yet.
                Select Case i
                    Case Is > 0
                        AddNewRow(capTable, newTable, firstRowIndex, lastRowIndex)

                    Case 0
                End Select
                ' Starting a group resets both the earliest and the latest candidate to the
                ' current row.
                lastDate = row.Item("NewDate")
                lastTime = row.Item("DateTime")
                lastRowIndex = i
                lastTerminalID = row.Item("TerminalID")
                lastDoorNo = row.Item("DoorNo")
                firstDateTime = lastTime
                firstRowIndex = i
                GoTo EndNewRow
NoNewRow:
                Dim time As DateTime = row.Item("DateTime")
                ' Strict > keeps the first of several equal earliest times, while <= moves the
                ' last index to the later of equal latest times. Example: times 08:05, 07:50 and
                ' 18:10 for one door and day leave firstRowIndex on 07:50 and lastRowIndex on
                ' 18:10.
                If firstDateTime > time Then
                    firstDateTime = time
                    firstRowIndex = i
                End If
                If lastTime <= time Then
                    lastTime = time
                    lastRowIndex = i
                End If
EndNewRow:
                ' The final group is never followed by a key change, so it is written here.
                If i = capTable.Rows.Count - 1 Then
                    AddNewRow(capTable, newTable, firstRowIndex, lastRowIndex)
                End If

            Next
            MultiPageDatagridviewControl1.LoadFirstPage(newTable)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            chk_DisplayImage.Enabled = True
            btn_Find.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Appends two rows per group. The row for the first record carries Date and Door, and the row
    ''' for the last record leaves both blank so the pair reads as one entry. MinIndex and MaxIndex
    ''' are row indexes into srcTable.
    ''' </summary>
    Public Sub AddNewRow(ByVal srcTable As DataTable, ByVal NewTable As DataTable, ByVal MinIndex As Integer, ByVal MaxIndex As Integer)
        Dim row As DataRow = srcTable.Rows(MinIndex)

        Dim newDataRow As DataRow = NewTable.NewRow
        newDataRow("Date") = CDate(row.Item("DateTime"))
        Dim doorRow As DataRow = Nothing
        If Not IsNothing(DoorTable) Then
            doorRow = DoorTable.Rows.Find(New Object() {row.Item("TerminalID"), row.Item("DoorNo")})
        End If
        If Not doorRow Is Nothing Then
            ' Known doors show as Name:DoorID; keys that do not match fall back to the raw
            ' terminal and door number.
            newDataRow("Door") = doorRow("Name") & ":" & doorRow("DoorID")
        Else
            newDataRow("Door") = "[TID:" & row.Item("TerminalID") & ",DoorNo:" & row.Item("DoorNo") & "]"
        End If
        newDataRow("FirstOrLast") = strFirst
        newDataRow("Time") = CDate(row.Item("DateTime")).ToString("T")
        newDataRow("UserID") = row.Item("UserID")
        newDataRow("EmployeeID") = row.Item("EmployeeID")
        newDataRow("CardNo") = Pub.Format.CardNo.FormatCardNo(CStr(row.Item("CardNO")))
        newDataRow("Name") = row.Item("Name")
        newDataRow("Department") = row.Item("Department")
        NewTable.Rows.Add(newDataRow)

        newDataRow = NewTable.NewRow
        newDataRow("FirstOrLast") = strLast
        ' A group with one record has equal indexes, so the last row is left blank instead of
        ' repeating the first.
        If Not (MaxIndex = MinIndex) Then
            row = srcTable.Rows(MaxIndex)
            newDataRow("Time") = CDate(row.Item("DateTime")).ToString("T")
            newDataRow("UserID") = row.Item("UserID")
            newDataRow("EmployeeID") = row.Item("EmployeeID")
            newDataRow("CardNo") = Pub.Format.CardNo.FormatCardNo(CStr(row.Item("CardNO")))
            newDataRow("Name") = row.Item("Name")
            newDataRow("Department") = row.Item("Department")
        Else
            newDataRow("Time") = ""
            newDataRow("UserID") = ""
            newDataRow("EmployeeID") = ""
            newDataRow("CardNo") = ""
            newDataRow("Name") = ""
            newDataRow("Department") = ""
        End If
        NewTable.Rows.Add(newDataRow)

    End Sub

    Private Sub chk_Date_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Date.CheckedChanged
        ' The date pickers are only editable while the date filter is checked, matching when
        ' btn_Find_Click reads them.
        dtp_DateTo.Enabled = chk_Date.Checked
        dtp_DateFrom.Enabled = chk_Date.Checked
    End Sub

    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        MultiPageDatagridviewControl1.Print(Me.Text)

    End Sub


    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        MultiPageDatagridviewControl1.Export()
    End Sub

    Public Sub SetLang() Implements IForm.SetLang
        Me.Text = Lang.GetString("Form_ReportDoorFirstAndLast_Title")
        btn_Export.Text = Lang.GetString("Form_Button_Export")
        btn_Print.Text = Lang.GetString("Form_Button_Print")
        btn_Find.Text = Lang.GetString("Form_Button_Query")
        lbl_From.Text = Lang.GetString("Form_Report_DateFrom")
        lbl_To.Text = Lang.GetString("Form_Report_DateTo")
        lbl_ByDoor.Text = Lang.GetString("Form_ReportEntrylog_Label_ByDoor")
    End Sub


    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled and no further checks run.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
        End If
        If Not Smc.OperateTerminal Then
        End If
        If Not Smc.Print Then
            btn_Print.Enabled = False
        End If
        If Not Smc.Export Then
            btn_Export.Enabled = False
        End If
    End Sub

    Private Sub chk_Door_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Door.CheckedChanged
        ' The door list is only editable while the door filter is checked, matching when
        ' btn_Find_Click reads it.
        cbo_Door.Enabled = chk_Door.Checked
    End Sub
End Class
