' Lets the user design the entry-log export layout for three targets: a single text line built
' from fields and literal symbols, and ordered column lists for Excel and Access previewed as grid
' columns. The constructor keeps the caller's key-to-caption dictionary. Load first builds a
' one-row sample table from it, then fills the three pick-lists and restores the saved layout.
' Each chosen field is removed from its pick-list DataTable and placed in the layout (a grid
' column or a ListTXT element), and undo/clear put it back. OK writes all three layouts to
' configuration through Pub.Func and Helper.
Imports Lorrilor.MyFunc
Imports System.Windows.Forms

Public Class frm_ReportEntryLog_ExportFormat
    ''' <summary>
    ''' Sample data with one column per dictionary key and a single row, bound to both grids so that
    ''' each added column shows an example value through its DataPropertyName.
    ''' </summary>
    Dim srcTable As New DataTable
    Dim Helper As New LogExportFormatHelper
    ''' <summary>
    ''' The caller's own dictionary object, not a copy, so changes made to it in ini are visible to
    ''' the caller.
    ''' </summary>
    Dim ColDictionary As Dictionary(Of String, String)

    ''' <summary>
    ''' Pick-list sources with columns Name (field key) and Text (caption); a row is present only
    ''' while its field is still available to add in that format.
    ''' </summary>
    Dim ExcelSource As New DataTable
    Dim AccessSource As New DataTable
    Dim TxtSource As New DataTable
    ''' <summary>
    ''' Ordered text-format layout: field and symbol elements in the order they appear in
    ''' txt_PreviewTXT, which Undo relies on when trimming the preview.
    ''' </summary>
    Dim ListTXT As New List(Of ExportElement)

    Public Sub New(ByVal ColumnDictionary As Dictionary(Of String, String))

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        dgv_Access.AutoGenerateColumns = False
        ' With auto-generation off, binding srcTable creates no columns; only the columns that
        ' AddColumn adds are shown, so each grid displays exactly the chosen layout.
        dgv_Excel.AutoGenerateColumns = False

        ColDictionary = ColumnDictionary
        ' Applies the shared form styling, then the common back colour to each tab page and button
        ' styling to the buttons placed directly on a page.
        Formator.FormatForm(Me)
        For Each tp As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(tp)
            For Each c As Control In tp.Controls
                If TypeOf c Is Button Then
                    Formator.FormatButton(c)
                End If
            Next
        Next
        ' Captions are localized in the constructor, so they are already set when Load runs.
        SetLang()
    End Sub

    Private Sub frm_ExportFormat_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The order matters: inisrcTable must read ColDictionary before ini clears it and refills
        ' it with the date/time parts.
        Me.inisrcTable()
        Me.ini()
    End Sub

    Public Sub inisrcTable()
        '初始化srcTable，添加列
        For Each kp As KeyValuePair(Of String, String) In ColDictionary
            Dim col As New DataColumn
            col.ColumnName = kp.Key
            srcTable.Columns.Add(col)
        Next
        Dim dr As DataRow = srcTable.NewRow()
        '初始化srcTable，添加数据，一行数据
        For Each col As DataColumn In srcTable.Columns
            Select Case col.ColumnName
                Case "Date"
                    ' Known keys get a plausible example value; any other key falls through to
                    ' Case Else and shows its own column name, so every column of the sample row
                    ' has a non-empty value.
                    dr(col.ColumnName) = Now.Date.ToString("d")
                Case "Time"
                    dr(col.ColumnName) = Now.ToString("T")
                Case "UserID"
                    dr(col.ColumnName) = "001"
                Case "Name"
                    dr(col.ColumnName) = "Jone"
                Case "Department"
                    dr(col.ColumnName) = "Market"
                Case "EmployeeID"
                    dr(col.ColumnName) = "E001"
                Case "CardNo"
                    dr(col.ColumnName) = "1111111"
                Case "InOutIndication"
                    dr(col.ColumnName) = "Access In"
                Case "VerificationSource"
                    dr(col.ColumnName) = "Card"
                Case "Door"
                    dr(col.ColumnName) = "No.1"
                Case "EventAlarmCode"
                    dr(col.ColumnName) = "None"
                Case "LogArrivalDateTime"
                    dr(col.ColumnName) = Format(Now, "yyyy-MM-dd HH:mm:ss")
                Case "TerminalID"
                    dr(col.ColumnName) = "1"
                Case "TerminalName"
                    dr(col.ColumnName) = "TerminalName"
                Case Else
                    dr(col.ColumnName) = col.ColumnName
            End Select
        Next
        '添加一行到srcTable
        srcTable.Rows.Add(dr)

        ' Both grids share this one table; columns added later display row 0 through their
        ' DataPropertyName.
        dgv_Access.DataSource = srcTable
        dgv_Excel.DataSource = srcTable
    End Sub

    Public Sub ini()
        ' ExcelSource is built as the master list of Name/Text pairs, and the Access and text
        ' lists are copied from it.
        Dim str() As String = New String(1) {"Name", "Text"}
        '创建ExcelSource列
        For Each o As String In str
            Dim col As New DataColumn
            col.ColumnName = o
            ExcelSource.Columns.Add(col)
        Next
        '添加数据
        For Each kp As KeyValuePair(Of String, String) In ColDictionary
            Dim dr As DataRow = ExcelSource.NewRow()
            dr("Name") = kp.Key
            dr("Text") = kp.Value
            ExcelSource.Rows.Add(dr)
        Next
        '精简文本输出源
        AccessSource = ExcelSource.Copy()
        TxtSource = ExcelSource.Copy()

        ' Walks backwards so RemoveAt does not shift rows that have not been visited yet; the text
        ' format drops Date and Time because it uses the separate Year to Second parts added
        ' below.
        For i As Integer = TxtSource.Rows.Count - 1 To 0 Step -1
            Dim dr As DataRow = TxtSource.Rows(i)
            Select Case dr("Name")
                Case "Date", "Time"
                    TxtSource.Rows.RemoveAt(i)
            End Select
        Next

        ' Reuses ColDictionary as a scratch list of date/time parts; afterwards it holds only
        ' these six entries.
        ColDictionary.Clear()
        ColDictionary.Add("Second", Pub.Lang.GetString("DateTime_Second"))
        ColDictionary.Add("Minute", Pub.Lang.GetString("DateTime_Minute"))
        ColDictionary.Add("Hour", Pub.Lang.GetString("DateTime_Hour"))
        ColDictionary.Add("Day", Pub.Lang.GetString("DateTime_Day"))
        ColDictionary.Add("Month", Pub.Lang.GetString("DateTime_Month"))
        ColDictionary.Add("Year", Pub.Lang.GetString("DateTime_Year"))

        '将日期时间加入文本输出源
        For Each kp As KeyValuePair(Of String, String) In ColDictionary
            Dim dr As DataRow = TxtSource.NewRow()
            dr("Name") = kp.Key
            dr("Text") = kp.Value
            ' Each part is inserted at index 0, so inserting Second, Minute, Hour, Day, Month,
            ' Year in turn leaves Year, Month, Day, Hour, Minute, Second at the top of the list.
            TxtSource.Rows.InsertAt(dr, 0)

        Next

        cbo_Feild_Excel.DisplayMember = "Text"
        cbo_Feild_Excel.ValueMember = "Name"
        cbo_Feild_Excel.DataSource = ExcelSource

        cbo_Feild_Access.DisplayMember = "Text"
        cbo_Feild_Access.ValueMember = "Name"
        cbo_Feild_Access.DataSource = AccessSource

        cbo_Feild_TXT.DisplayMember = "Text"
        cbo_Feild_TXT.ValueMember = "Name"
        cbo_Feild_TXT.DataSource = TxtSource
        ' Fills the digit list for whatever field the text combo selected after binding.
        ChangeDigit()
        '还原上次设置
        Try
            ' Restores the saved text layout: each element's Value is appended to the preview, and
            ' each field element has its row removed from TxtSource so it cannot be added a second
            ' time.
            ListTXT = Helper.ReadExportElement("EntryLogExport/txt/Column")

            For i As Integer = 0 To ListTXT.Count - 1
                txt_PreviewTXT.Text &= ListTXT(i).Value
                If ListTXT(i).Type = ExportElement.ElementType.Feild Then

                    For Each dr As DataRow In TxtSource.Rows
                        If dr("Name") = ListTXT(i).FeildName Then
                            ' Exit For follows straight after the removal so the For Each does not
                            ' keep enumerating a collection that has just changed.
                            TxtSource.Rows.Remove(dr)
                            Exit For
                        End If
                    Next

                End If
            Next
            chk_ColumnHeaderVisible_txt.Checked = Helper.Get_ColumnHeaderVisible_txt()

            ' Saved column names are matched in saved order; a name with no row in ExcelSource is
            ' skipped, and AddColumn removes the matched row, which is why the inner loop exits
            ' right away.
            Dim itemList As List(Of String) = Pub.Func.GetNodeChildrenValues("EntryLogExport/Excel/Column")
            For i As Integer = 0 To itemList.Count - 1
                For Each dr As DataRow In ExcelSource.Rows
                    If dr("Name") = itemList(i) Then
                        AddColumn(dr, dgvType.Excel)
                        Exit For
                    End If
                Next
            Next
            chk_ColumnHeaderVisible_Excel.Checked = Helper.Get_ColumnHeaderVisible_Excel()
            itemList = Pub.Func.GetNodeChildrenValues("EntryLogExport/Access/Column")
            For i As Integer = 0 To itemList.Count - 1
                For Each dr As DataRow In AccessSource.Rows
                    If dr("Name") = itemList(i) Then
                        AddColumn(dr, dgvType.Access)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            ' Any failure while restoring is reported, and whatever was restored before it stays
            ' in place.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub


    Private Sub cbo_Feild_TXT_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo_Feild_TXT.SelectedIndexChanged
        ChangeDigit()
    End Sub
    ''' <summary>
    ''' Rebuilds the width choices for the selected text field and selects the last one, i.e. the
    ''' widest: Year gives 1..4 and selects 4, CardNo gives 4..20 and selects 20. Other fields get
    ''' one localized non-numeric entry, so no digit count is stored for them.
    ''' </summary>
    Public Sub ChangeDigit()
        ' With nothing selected (for example after the last field is taken), the previous digit
        ' items are left as they are.
        If cbo_Feild_TXT.SelectedIndex <> -1 Then
            cbo_Digit_TXT.Items.Clear()
            Select Case cbo_Feild_TXT.SelectedValue
                Case "Year"
                    For iy As Integer = 1 To 4
                        cbo_Digit_TXT.Items.Add(iy)
                    Next
                Case "TerminalID"
                    For iy As Integer = 1 To 6
                        cbo_Digit_TXT.Items.Add(iy)
                    Next
                Case "Month", "Day", "Hour", "Minute", "Second"
                    For iy As Integer = 1 To 2
                        cbo_Digit_TXT.Items.Add(iy)
                    Next
                Case "UserID"
                    For iy As Integer = 1 To 10
                        cbo_Digit_TXT.Items.Add(iy)
                    Next
                Case "CardNo"
                    For iy As Integer = 4 To 20
                        cbo_Digit_TXT.Items.Add(iy)
                    Next
                Case Else
                    cbo_Digit_TXT.Items.Add(Pub.Lang.GetString("Form_LogExportFormat_Label_Default"))

            End Select
            If cbo_Digit_TXT.Items.Count > 0 Then
                cbo_Digit_TXT.SelectedIndex = cbo_Digit_TXT.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub btn_AddFeild_TXT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddFeild_TXT.Click
        If cbo_Feild_TXT.SelectedIndex = -1 Then
            cbo_Feild_TXT.Focus()
            Exit Sub
        End If
        Try
            Dim key As String = cbo_Feild_TXT.SelectedValue
            Dim title As String = cbo_Feild_TXT.Text
            Dim text As String = String.Empty
            Dim dr As DataRow = Nothing
            ' Finds the pick-list row for the selected key; its Text is the sample value for
            ' fields that have no special case below.
            For Each row As DataRow In TxtSource.Rows
                If row("Name") = key Then
                    dr = row
                    text = dr("Text")
                End If
            Next
            Dim index As Integer = cbo_Feild_TXT.SelectedIndex
            Dim digit As String = cbo_Digit_TXT.SelectedItem.ToString()
            Dim value As String = String.Empty
            Select Case key
                Case "Year"
                    ' Builds a preview sample by padding to four characters and keeping the
                    ' rightmost digit characters. For example, month 3 becomes "0003", and digit 2
                    ' gives "03". The digit string is converted implicitly to the Integer length
                    ' argument of Right.
                    value = Microsoft.VisualBasic.Right(Now.Year.ToString.PadLeft(4, "0"), digit)
                Case "Month"
                    value = Microsoft.VisualBasic.Right(Now.Month.ToString.PadLeft(4, "0"), digit)
                Case "Day"
                    value = Microsoft.VisualBasic.Right(Now.Day.ToString.PadLeft(4, "0"), digit)
                Case "Hour"
                    value = Microsoft.VisualBasic.Right(Now.Hour.ToString.PadLeft(4, "0"), digit)
                Case "Minute"
                    value = Microsoft.VisualBasic.Right(Now.Minute.ToString.PadLeft(4, "0"), digit)
                Case "Second"
                    value = Microsoft.VisualBasic.Right(Now.Second.ToString.PadLeft(4, "0"), digit)
                Case "CardNo"
                    ' Fixed samples for numeric IDs; Right trims them to the chosen width, e.g.
                    ' CardNo with digit 8 gives eight 1s.
                    value = Microsoft.VisualBasic.Right("11111111111111111111", digit)
                Case "UserID"
                    value = Microsoft.VisualBasic.Right("0123456789", digit)
                Case "TerminalID"
                    value = Microsoft.VisualBasic.Right("000001", digit)
                Case Else
                    value = text
            End Select
            txt_PreviewTXT.Text &= value
            ' Removing the row takes the field out of the combo and changes its selection, which
            ' is why Finally calls ChangeDigit to rebuild the widths for the new selection.
            TxtSource.Rows.Remove(dr)

            Dim cls As New ExportElement(ExportElement.ElementType.Feild, value)
            cls.FeildName = key
            cls.Title = title
            ' Only numeric widths are stored; the localized default entry leaves Digit unset,
            ' while Length always records the sample's length.
            If IsNumeric(digit) Then
                cls.Digit = digit
            End If
            cls.Length = value.Length
            ListTXT.Add(cls)
        Catch ex As Exception
            MyBox.Show(ex.ToString)
        Finally
            ' Runs on success and failure alike, so the digit list always matches the current
            ' combo selection.
            ChangeDigit()
        End Try
    End Sub

    ''' <summary>
    ''' Appends literal text as a Symbol element; symbols take nothing from a pick-list, so undoing
    ''' one returns nothing to it.
    ''' </summary>
    Private Sub txt_AddSymbol_TXT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddSymbol_TXT.Click
        If String.IsNullOrEmpty(txt_Symbol_TXT.Text) Then
            txt_Symbol_TXT.Focus()
            Exit Sub
        End If
        txt_PreviewTXT.Text &= txt_Symbol_TXT.Text
        Dim cls As New ExportElement(ExportElement.ElementType.Symbol, txt_Symbol_TXT.Text)
        cls.Length = txt_Symbol_TXT.Text.Length
        ListTXT.Add(cls)
    End Sub

    Private Sub btn_Undo_TXT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Undo_TXT.Click
        If ListTXT.Count <= 0 Then
            Exit Sub
        End If

        Try
            ' Undo works on the last element only: its field row is returned to TxtSource, and the
            ' preview is cut at the last occurrence of its Value. For example, "AB-01" with last
            ' value "01" gives index 3 and leaves "AB-".
            Dim cls As ExportElement = ListTXT(ListTXT.Count - 1)
            RecoverElement(cls)
            Dim text As String = txt_PreviewTXT.Text
            Dim index As Integer = text.LastIndexOf(cls.Value)
            Me.txt_PreviewTXT.Text = text.Substring(0, index)
            ListTXT.RemoveAt(ListTXT.Count - 1)
            ' The restored row may now be the selected item, so the width list is rebuilt.
            ChangeDigit()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a field element to the text pick-list, appended at the end rather than at its
    ''' original position. Known fields get their localized caption back; others reuse Value, which
    ''' for those fields was copied from the row's Text when they were added.
    ''' </summary>
    Public Sub RecoverElement(ByVal cls As ExportElement)
        Select Case cls.Type
            Case ExportElement.ElementType.Feild
                Dim dr As DataRow = TxtSource.NewRow()
                dr("Name") = cls.FeildName
                Select Case cls.FeildName
                    Case "Year"
                        dr("Text") = Pub.Lang.GetString("DateTime_Year")
                    Case "Month"
                        dr("Text") = Pub.Lang.GetString("DateTime_Month")
                    Case "Day"
                        dr("Text") = Pub.Lang.GetString("DateTime_Day")
                    Case "Hour"
                        dr("Text") = Pub.Lang.GetString("DateTime_Hour")
                    Case "Minute"
                        dr("Text") = Pub.Lang.GetString("DateTime_Minute")
                    Case "Second"
                        dr("Text") = Pub.Lang.GetString("DateTime_Second")
                    Case "UserID"
                        dr("Text") = Pub.Lang.GetString("Form_Person_UserID")
                    Case "TerminalID"
                        dr("Text") = Pub.Lang.GetString("Form_Terminal_TerminalID")
                    Case "CardNo"
                        dr("Text") = Pub.Lang.GetString("Form_Person_CardNo")
                    Case Else
                        dr("Text") = cls.Value
                End Select

                TxtSource.Rows.Add(dr)
            ' Symbols have no pick-list row, so nothing is restored for them.
            Case ExportElement.ElementType.Symbol
        End Select
    End Sub

    Private Sub btn_Clear_Txt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Clear_Txt.Click
        If ListTXT.Count <= 0 Then
            Exit Sub
        End If
        Try
            ' Recovers elements from last to first, then empties the layout and the preview
            ' together so they stay in step.
            For i As Integer = ListTXT.Count - 1 To 0 Step -1
                Dim cls As ExportElement = ListTXT(i)
                RecoverElement(cls)
            Next
            ListTXT.Clear()
            txt_PreviewTXT.Text = String.Empty
            ChangeDigit()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_AddFeild_Excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddFeild_Excel.Click
        If cbo_Feild_Excel.SelectedIndex = -1 Then
            cbo_Feild_Excel.Focus()
            Exit Sub
        End If
        Try
            ' Looks the selected key up in ExcelSource and passes that same row to AddColumn,
            ' which removes it from the pick-list.
            Dim feild As String = cbo_Feild_Excel.SelectedValue
            For i As Integer = 0 To ExcelSource.Rows.Count - 1
                Dim dr As DataRow = ExcelSource.Rows(i)
                If dr("Name") = feild Then
                    AddColumn(dr, dgvType.Excel)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Undo_Excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Undo_Excel.Click
        If dgv_Excel.Columns.Count <= 0 Then
            Exit Sub
        End If

        Try
            ' The column's Name and HeaderText were copied from the row's Name and Text in
            ' AddColumn, so this rebuilds the same pick-list entry, appended at the end.
            Dim col As DataGridViewColumn = dgv_Excel.Columns(dgv_Excel.Columns.Count - 1)
            Dim dr As DataRow = ExcelSource.NewRow()
            dr("Name") = col.Name
            dr("Text") = col.HeaderText
            ExcelSource.Rows.Add(dr)
            dgv_Excel.Columns.Remove(col)
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btn_Clear_Excel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Clear_Excel.Click
        If dgv_Excel.Columns.Count <= 0 Then
            Exit Sub
        End If

        Try
            ' The loop only reads the columns; they are removed together after it ends, so the
            ' collection being enumerated is not changed during the loop.
            For Each col As DataGridViewColumn In dgv_Excel.Columns
                Dim dr As DataRow = ExcelSource.NewRow()
                dr("Name") = col.Name
                dr("Text") = col.HeaderText
                ExcelSource.Rows.Add(dr)
            Next
            dgv_Excel.Columns.Clear()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_AddFeild_Access_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_AddFeild_Access.Click
        If cbo_Feild_Access.SelectedIndex = -1 Then
            cbo_Feild_Access.Focus()
            Exit Sub
        End If
        Try
            ' Same flow as the Excel add, against AccessSource and dgv_Access.
            Dim feild As String = cbo_Feild_Access.SelectedValue
            For i As Integer = 0 To AccessSource.Rows.Count - 1
                Dim dr As DataRow = AccessSource.Rows(i)
                If dr("Name") = feild Then
                    AddColumn(dr, dgvType.Access)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Undo_Access_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Undo_Access.Click
        If dgv_Access.Columns.Count <= 0 Then
            Exit Sub
        End If

        Try
            ' Mirrors the Excel undo: the last Access column goes back to AccessSource, then
            ' leaves the grid.
            Dim col As DataGridViewColumn = dgv_Access.Columns(dgv_Access.Columns.Count - 1)
            Dim dr As DataRow = AccessSource.NewRow()
            dr("Name") = col.Name
            dr("Text") = col.HeaderText
            AccessSource.Rows.Add(dr)
            dgv_Access.Columns.Remove(col)
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Clear_Access_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Clear_Access.Click
        If dgv_Access.Columns.Count <= 0 Then
            Exit Sub
        End If

        Try
            ' Returns every Access column to the pick-list in grid order before the grid is
            ' emptied.
            For Each col As DataGridViewColumn In dgv_Access.Columns
                Dim dr As DataRow = AccessSource.NewRow()
                dr("Name") = col.Name
                dr("Text") = col.HeaderText
                AccessSource.Rows.Add(dr)
            Next
            dgv_Access.Columns.Clear()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    'dgv添加列的统一方法
    Public Sub AddColumn(ByVal row As DataRow, ByVal colType As dgvType)
        ' Column Name and DataPropertyName are the field key, so the grid shows the matching
        ' srcTable value; NullValue is set to an empty string so a null cell shows blank.
        Dim col As New DataGridViewTextBoxColumn
        col.Name = row("Name")
        col.HeaderText = row("Text")
        col.DefaultCellStyle.NullValue = ""
        col.DataPropertyName = row("Name")

        Select Case colType
            Case dgvType.Excel
                dgv_Excel.Columns.Add(col)
                ' The grid column is added before its source row is removed; removing the row
                ' changes the bound combo, so selection is reset to the first remaining item
                ' whenever one exists.
                ExcelSource.Rows.Remove(row)
                If cbo_Feild_Excel.Items.Count > 0 Then
                    cbo_Feild_Excel.SelectedIndex = 0
                End If
            Case dgvType.Access
                dgv_Access.Columns.Add(col)
                AccessSource.Rows.Remove(row)
                If cbo_Feild_Access.Items.Count > 0 Then
                    cbo_Feild_Access.SelectedIndex = 0
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Selects which grid and pick-list AddColumn updates.
    ''' </summary>
    Public Enum dgvType
        Excel
        Access
    End Enum
    '保存设置
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Writes the text header flag and elements, then the Excel and Access column names keyed
        ' col0, col1 and so on in grid order, which ini reads back as ordered lists; only text and
        ' Excel have a header flag here.
        Try

            Pub.Func.WriteConfig("EntryLogExport/txt/ColumnHeaderVisible", IIf(chk_ColumnHeaderVisible_txt.Checked, "1", "0"))
            Helper.WriteExportElement(Me.ListTXT, "EntryLogExport/txt/Column")

            Dim child As New Dictionary(Of String, String)

            For i As Integer = 0 To dgv_Excel.Columns.Count - 1
                child.Add("col" & i.ToString, dgv_Excel.Columns(i).Name)
            Next
            Pub.Func.WriteConfigChildrenValue(child, "EntryLogExport/Excel/Column")
            Pub.Func.WriteConfig("EntryLogExport/Excel/ColumnHeaderVisible", IIf(chk_ColumnHeaderVisible_Excel.Checked, "1", "0"))

            child = New Dictionary(Of String, String)
            For i As Integer = 0 To dgv_Access.Columns.Count - 1
                child.Add("col" & i.ToString, dgv_Access.Columns(i).Name)
            Next
            Pub.Func.WriteConfigChildrenValue(child, "EntryLogExport/Access/Column")

            ' The form closes only after every write succeeds; if one throws, the message is shown
            ' and the form stays open.
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets every caption from the language resource; the three tabs share the same keys for
    ''' matching controls.
    ''' </summary>
    Public Sub SetLang()
        Text = Pub.Lang.GetString("Form_LogExportFormat_Title")
        grp_SelectFeild_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_SelectFeild")
        grp_Symbol_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_SplitSymbol")
        grp_Preview_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_Preview")
        lbl_AvailableFeild_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_AvailableFeild")
        lbl_Digit_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_Digit")
        lbl_Symbol_Text.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_Symbol")
        btn_AddFeild_TXT.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_AddSymbol_TXT.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_Undo_TXT.Text = Pub.Lang.GetString("Form_Button_Undo")
        btn_Clear_Txt.Text = Pub.Lang.GetString("Form_Button_Clear")
        chk_ColumnHeaderVisible_txt.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_IncludeColumnHeader")

        grp_SelectFeild_Excel.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_SelectFeild")
        grp_Preview_Excel.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_Preview")
        lbl_AvailableFeild_Excel.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_AvailableFeild")
        btn_AddFeild_Excel.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_Undo_Excel.Text = Pub.Lang.GetString("Form_Button_Undo")
        btn_Clear_Excel.Text = Pub.Lang.GetString("Form_Button_Clear")
        chk_ColumnHeaderVisible_Excel.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_IncludeColumnHeader")

        grp_SelectFeild_Access.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_SelectFeild")
        grp_Preview_Access.Text = Pub.Lang.GetString("Form_LogExportFormat_Item_Preview")
        lbl_AvailableFeild_Access.Text = Pub.Lang.GetString("Form_LogExportFormat_Label_AvailableFeild")
        btn_AddFeild_Access.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_Undo_Access.Text = Pub.Lang.GetString("Form_Button_Undo")
        btn_Clear_Access.Text = Pub.Lang.GetString("Form_Button_Clear")

        btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
        btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub

End Class
