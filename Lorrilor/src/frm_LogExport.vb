' Exports the rows of a DataGridView to a text file, to an Excel workbook built through late-bound
' COM automation, or to a new Access database filled by OleDb inserts, and uses the form itself as
' a borderless progress window. Export asks for a path with a save dialog and closes the form when
' done, while DoAutoExport takes the path directly and disposes the form, so each instance serves
' one export. Both delete any existing file first and then dispatch on the export type fixed by
' the constructor. The template text, Excel and Access formats take their column selection from
' configuration nodes under EntryLogExport. Option Strict Off is what lets the Excel calls on
' Object bind at run time.
Option Strict Off
Imports ADOX
Imports System.Math
Imports System.IO


Public Class frm_LogExport

    ''' <summary>
    ''' Set once by the constructor; Any means the writer is picked from the file extension once the
    ''' path is known.
    ''' </summary>
    Private _ExportType As ExportType = ExportType.Any
    ''' <summary>
    ''' Supplies the text template elements and the per-format switches that decide whether a header
    ''' row is written.
    ''' </summary>
    Private Helper As New MyFunc.LogExportFormatHelper

    ''' <summary>
    ''' True only through the two-argument constructor; the writers then skip showing the form, and
    ''' some of them return False instead of rethrowing errors.
    ''' </summary>
    Private IsBackground As Boolean = False
    ''' <summary>
    ''' Target path set by Export or DoAutoExport; the writer methods receive it as a parameter of
    ''' the same name that hides this field.
    ''' </summary>
    Private myFile As String = String.Empty

    ''' <summary>
    ''' Interactive constructor: besides storing the type it applies the shared background image and
    ''' removes the border, so the form appears as a bare progress panel.
    ''' </summary>
    Sub New(ByVal T As ExportType)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._ExportType = T
        Formator.SetCommonBackImage(Me)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None

    End Sub

    ''' <summary>
    ''' Background constructor: stores the type and sets IsBackground, and skips the window styling
    ''' done by the other constructor.
    ''' </summary>
    Sub New(ByVal T As ExportType, ByVal IsAuto As Boolean)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me._ExportType = T
        Me.IsBackground = True

    End Sub

    Public Enum ExportType
        Text
        Excel
        Access
        ''' <summary>
        ''' Lets the path's extension choose the writer; see the extension checks in Export and
        ''' DoAutoExport.
        ''' </summary>
        Any
    End Enum

    Private Sub frm_common_toExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Pub.Lang.GetString("Form_Main_Tip_Exporting")
    End Sub

    ''' <summary>
    ''' Unattended export to a fixed path. It returns False if the old file cannot be removed, if a
    ''' writer throws or returns False, or if Any meets an extension other than txt. Access returns
    ''' True once both steps finish, through the Return True after the Select. The Finally disposes
    ''' the form on every path, so the instance cannot serve a second export.
    ''' </summary>
    Public Function DoAutoExport(ByVal Mydata As DataGridView, ByVal Filepath As String) As Boolean
        Dim FormName As String = String.Empty
        myFile = Filepath
        ' The old file has to go because the text writers open with FileMode.OpenOrCreate, which
        ' does not truncate; a longer earlier file would keep its tail after the new content.
        If IO.File.Exists(myFile) Then
            Try
                File.Delete(myFile)
            Catch ex As Exception
                MyFunc.WriteLog("AutoExport_EntryLog.Export", ex.Message)
                Return False
            End Try
        End If

        Try
            Select Case _ExportType
                Case ExportType.Text
                    If Not Me.ToExcelStream(Mydata, myFile, FormName) Then Return False
                    Return True
                Case ExportType.Excel
                    If ToExcelDynamical(Mydata, myFile, FormName) Then
                        Return True
                    Else
                        Return False
                    End If
                Case ExportType.Access
                    ' The same column list goes to both steps, so the created table and the INSERT
                    ' statement name the same columns.
                    Dim Items As List(Of String) = Pub.Func.GetNodeChildrenValues("EntryLogExport/Access/Column")
                    Me.CreateAccessDB(myFile, Items)
                    Me.ToAccess(Mydata, myFile, Items)
                Case ExportType.Any
                    ' The last three characters are compared, so "log.txt" yields "txt"; only text
                    ' is accepted here, and any other ending, or a path of four characters or
                    ' fewer, returns False.
                    If myFile.Length > 4 Then
                        Dim tmp As String = myFile.Substring(myFile.Length - 3).ToLower
                        Select Case tmp
                            Case "txt"
                                Me.ToExcelStream(Mydata, myFile, FormName)
                                Return True
                        End Select
                    End If
                    Return False
            End Select

            Return True

        Catch ex As Exception
            MyFunc.WriteLog("AutoExport_EntryLog.Export", ex.Message)
            Return False
        Finally
            Me.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Interactive export: the save dialog's filter follows the export type, cancelling just closes
    ''' the form, and writer errors are shown in a message box instead of being returned. The
    ''' Finally closes the form after every path through the Try, including the early Return.
    ''' </summary>
    Public Sub Export(ByVal Mydata As DataGridView, Optional ByVal FormName As String = "")
        Dim File As New SaveFileDialog

        Select Case Me._ExportType
            Case ExportType.Text
                File.Filter = "Text File(*.txt)|*.txt"
            Case ExportType.Excel
                File.Filter = "Excel(97-2003)(*.xls)|*.xls|Excel(2007-2010)(*.xlsx)|*.xlsx"
            Case ExportType.Access
                File.Filter = "Access File(*.mdb)|*.mdb"
            Case Else
                ' Any offers both Excel formats and text; Access cannot be chosen in this mode.
                File.Filter = "Excel(97-2003)(*.xls)|*.xls|Excel(2007-2010)(*.xlsx)|*.xlsx|Text File(*.txt)|*.txt"
        End Select

        If File.ShowDialog = Windows.Forms.DialogResult.OK Then
            myFile = File.FileName
        Else
            Me.Close()
            Return
        End If

        ' As in DoAutoExport, the old file must be removed because the text writers open without
        ' truncating; if deletion fails the message is shown and the form stays open.
        If IO.File.Exists(myFile) Then
            Try
                IO.File.Delete(myFile)
            Catch ex As Exception
                MyBox.Show(ex.Message)
                Return
            End Try
        End If

        Try
            Select Case _ExportType
                Case ExportType.Text
                    Me.ToExcelStream(Mydata, myFile, FormName)
                Case ExportType.Excel
                    ' In interactive mode ToExcelDynamical rethrows its errors, so a failure
                    ' reaches the Catch below whatever the Boolean result is.
                    If ToExcelDynamical(Mydata, myFile, FormName) Then
                    Else
                    End If
                Case ExportType.Access
                    Dim Items As List(Of String) = Pub.Func.GetNodeChildrenValues("EntryLogExport/Access/Column")
                    Me.CreateAccessDB(myFile, Items)
                    Me.ToAccess(Mydata, myFile, Items)
                Case ExportType.Any
                    If myFile.Length > 4 Then
                        ' Taking the last three characters makes "book.xlsx" give "lsx", which is
                        ' why that value is matched along with "xls"; any other ending writes
                        ' nothing.
                        Dim tmp As String = myFile.Substring(myFile.Length - 3).ToLower
                        Select Case tmp
                            Case "txt"
                                Me.ToExcelStream(Mydata, myFile, FormName)
                            Case "xls", "lsx"
                                ToExcelDynamical(Mydata, myFile, FormName)
                            Case Else

                        End Select
                    End If
                Case Else


            End Select

            Return

        Catch ex As Exception

            MyBox.Show(ex.Message)

        Finally

            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Writes the visible columns as tab-separated lines, header texts first, using each cell's
    ''' trimmed FormattedValue and an empty field for Nothing. When the type is Text it hands off to
    ''' the template writer instead, so this plain layout is reached only through Any with a .txt
    ''' path. Errors are logged and always rethrown, even in background mode.
    ''' </summary>
    Function ToExcelStream(ByVal Mydata As DataGridView, ByVal myFile As String, Optional ByVal FormName As String = "") As Boolean
        If Me._ExportType = ExportType.Text Then
            Return ToExcelStreamForDoorlog(Mydata, myFile, "")
        End If
        Dim Fs As FileStream
        Dim SW As StreamWriter
        Try
            Fs = New FileStream(myFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            ' Code page 0 asks for the platform's default encoding rather than an explicit UTF-8
            ' or Unicode one.
            SW = New StreamWriter(Fs, System.Text.Encoding.GetEncoding(0))
            Dim temp As String = ""

            If Not Me.IsBackground Then Me.Show()
            ' The progress bar is set up even in background mode, where the form is simply never
            ' shown.
            Me.pro_myPro.Maximum = Mydata.RowCount
            Me.pro_myPro.Minimum = 0

            Application.DoEvents()

            Dim FieldList As List(Of ExportElement) = Helper.ReadExportElement("EntryLogExport/txt/Column")

            For i As Integer = 0 To Mydata.ColumnCount - 1
                If Not Mydata.Columns(i).Visible Then Continue For
                If i > 0 Then
                    temp += ControlChars.Tab
                End If
                temp += Mydata.Columns(i).HeaderText
            Next
            SW.WriteLine(temp)

            For i As Integer = 0 To Mydata.Rows.Count - 1
                Dim content As String = ""
                For j As Integer = 0 To Mydata.Columns.Count - 1
                    If Not Mydata.Columns(j).Visible Then Continue For
                    If j > 0 Then
                        content += ControlChars.Tab
                    End If
                    If Mydata.Rows(i).Cells(j).Value Is Nothing Then
                        content += ""
                    Else
                        content += Mydata.Rows(i).Cells(j).FormattedValue.ToString.Trim
                    End If
                Next
                SW.WriteLine(content)

                Application.DoEvents()
                ' With 3 rows, after the first row (i = 0) the value is 1 / 3 * 100 = 33.3,
                ' rounded to 33; the last row always gives 100.
                Dim percent As Integer = Round((i + 1) / Mydata.RowCount * 100, 0)
                lbl_status.Text = percent.ToString + "%"
                pro_myPro.Value = i + 1

            Next

            SW.Close()
            Fs.Close()
            MyFunc.WriteLog("To Text File", "(Stream) OK!")
            Return True
        Catch ex As Exception
            Pub.Func.WriteLog("ToTextStream", ex.Message)
            Throw ex
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Builds each line from the configured template: Symbol elements add their literal Value,
    ''' Field elements add a grid value or a date part, and nothing separates elements unless a
    ''' Symbol supplies it. The header is written only when the txt header switch is on; it joins
    ''' each field's Title and each symbol in the same order, so it lines up with the data. Errors
    ''' rethrow in interactive mode and return False in background mode, and the Finally closes the
    ''' writer and the stream on both paths.
    ''' </summary>
    Function ToExcelStreamForDoorlog(ByVal Mydata As DataGridView, ByVal myFile As String, Optional ByVal FormName As String = "") As Boolean
        Dim Fs As FileStream
        Dim SW As StreamWriter
        Try
            Fs = New FileStream(myFile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
            SW = New StreamWriter(Fs, System.Text.Encoding.GetEncoding(0))

            Dim use_title As Boolean = Helper.Get_ColumnHeaderVisible_txt

            If Not Me.IsBackground Then
                Me.Show()
                Me.pro_myPro.Maximum = Mydata.RowCount
                Me.pro_myPro.Minimum = 0
                Application.DoEvents()
            End If

            Dim FieldList As List(Of ExportElement) = Helper.ReadExportElement("EntryLogExport/txt/Column")

            ' Only visible columns count as data fields; any other field name is treated as a part
            ' of the row's Date cell.
            Dim VisibleColList As New List(Of String)
            ' VisibleColList
            For i As Integer = 0 To Mydata.Columns.Count - 1
                If Not Mydata.Columns(i).Visible Then Continue For
                VisibleColList.Add(Mydata.Columns(i).Name)
            Next
            If use_title Then
                Dim Title As String = ""
                For i As Integer = 0 To FieldList.Count - 1
                    Select Case FieldList(i).Type
                        Case ExportElement.ElementType.Feild
                            Title += FieldList(i).Title
                        Case ExportElement.ElementType.Symbol
                            Title += FieldList(i).Value
                    End Select
                Next
                SW.WriteLine(Title)

            End If

            For i As Integer = 0 To Mydata.Rows.Count - 1
                Dim Content As String = ""
                For Each m_Element As ExportElement In FieldList
                    If m_Element.Type = ExportElement.ElementType.Symbol Then
                        Content += m_Element.Value
                        Continue For
                    End If
                    Dim digit As Integer = 0
                    Dim temp As String = String.Empty

                    ' A missing or non-numeric Digit leaves digit at 0, and with 0 the padded and
                    ' date fields below come out empty, since Right with length 0 returns "".
                    If IsNumeric(m_Element.Digit) Then
                        digit = m_Element.Digit
                    End If

                    If VisibleColList.Contains(m_Element.FeildName) Then

                        If Mydata.Rows(i).Cells(m_Element.FeildName).Value Is Nothing Then
                            temp = "NULL"
                        Else
                            temp = Mydata.Rows(i).Cells(m_Element.FeildName).Value.ToString
                        End If

                        Select Case m_Element.FeildName
                            Case "CardNo", "UserID", "TerminalID"
                                ' Pads on the left with zeros, then keeps the last digit
                                ' characters: with digit 6, "123" becomes "000123" and "12345678"
                                ' becomes "345678".
                                temp = Microsoft.VisualBasic.Right(temp.PadLeft(digit, "0"c), digit)
                            Case Else
                        End Select

                    Else

                        ' CDate runs for every field not among the visible columns, so the grid
                        ' needs a "Date" column whose value converts to a date, or the export
                        ' fails.
                        Dim dt As DateTime = CDate(Mydata.Rows(i).Cells("Date").Value)
                        Dim DateFlag As Boolean = True
                        Select Case m_Element.FeildName
                            Case "Year"
                                temp = dt.Year.ToString.PadLeft(4, "0"c)
                            Case "Month"
                                temp = dt.Month.ToString.PadLeft(2, "0"c)
                            Case "Day"
                                temp = dt.Day.ToString.PadLeft(2, "0"c)
                            Case "Hour"
                                temp = dt.Hour.ToString.PadLeft(2, "0"c)
                            Case "Minute"
                                temp = dt.Minute.ToString.PadLeft(2, "0"c)
                            Case "Second"
                                temp = dt.Second.ToString.PadLeft(2, "0"c)
                            Case Else
                                DateFlag = False
                        End Select

                        ' Date parts are cut to their rightmost digit characters, so a four-digit
                        ' year with digit 2 keeps its last two; names that are not date parts
                        ' leave temp empty and add nothing.
                        If DateFlag Then
                            temp = Microsoft.VisualBasic.Right(temp, digit)
                        End If

                    End If

                    Content += temp
                Next
                SW.WriteLine(Content)

                If Not Me.IsBackground Then
                    Dim percent As Integer = Round((i + 1) / Mydata.RowCount * 100, 0)
                    lbl_status.Text = percent.ToString + "%"
                    pro_myPro.Value = i + 1
                    Application.DoEvents()
                End If

            Next

            SW.Close()
            Fs.Close()
            Pub.Func.WriteLog("To Text File", "(Stream) OK!")
            Return True
        Catch ex As Exception
            Pub.Func.WriteLog("ToTextStream", ex.Message)
            If Not Me.IsBackground Then
                Throw ex
            Else
                Return False
            End If
        Finally
            If SW IsNot Nothing Then SW.Close()
            If Fs IsNot Nothing Then Fs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Fills a new Excel workbook through late-bound COM: each configured field name is matched to
    ''' a grid column by Name, and field M goes to sheet column M + 1, so fields with no matching
    ''' column leave their sheet column blank. Checkbox columns are written as "Yes" or "No", and
    ''' every other column as its FormattedValue. It returns True after SaveAs; in background mode
    ''' an error is logged and the function ends with no Return, which gives False, while in
    ''' interactive mode the error is rethrown.
    ''' </summary>
    Public Function ToExcelDynamical(ByVal myData As DataGridView, ByVal myFile As String, Optional ByVal FormName As String = "") As Boolean

        Try
            Dim UseTitleText As Boolean
            Dim ColOffset As Integer
            Dim FieldList As List(Of String) = Pub.Func.GetNodeChildrenValues("EntryLogExport/Excel/Column")

            If FieldList.Count = 0 Then
                Throw New Exception("Set format first")
            End If

            ' ColOffset is the sheet row for grid row 0: 2 when row 1 holds headers and 1
            ' otherwise, because Excel cells are 1-based. With headers, grid row 4 lands on sheet
            ' row 6.
            ColOffset = 2 'set the default value


            Dim Xlsapp As Object = CreateObject("Excel.Application")
            Dim XlsWbs As Object = Xlsapp.Workbooks.Add
            Dim XlsSheet As Object = XlsWbs.ActiveSheet

            If Not Me.IsBackground Then
                Me.Show()
                Me.pro_myPro.Maximum = myData.RowCount
                Me.pro_myPro.Minimum = 0
                Me.pro_myPro.Value = 0
                Application.DoEvents()
            End If

            UseTitleText = Me.Helper.Get_ColumnHeaderVisible_Excel

            '导出标头
            If UseTitleText Then
                ' T advances for every configured field even when no grid column matches, so each
                ' header stays above its data column.
                Dim T As Integer = 1
                For j As Integer = 0 To FieldList.Count - 1
                    For i As Integer = 0 To myData.Columns.Count - 1
                        If myData.Columns(i).Name = FieldList(j) Then
                            XlsSheet.Cells(1, T).value = myData.Columns(i).HeaderText.ToString
                            XlsSheet.Cells(1, T).Font.Bold = True
                            Exit For
                        End If
                    Next
                    T += 1
                Next
            Else
                'reset the row offset if title is not used
                ColOffset = 1
            End If

            For i As Integer = 0 To myData.RowCount - 1 '开始写入值

                If Not Me.IsBackground Then
                    Me.pro_myPro.Value = i
                    Application.DoEvents()
                End If

                For M As Integer = 0 To FieldList.Count - 1
                    Dim E_Feild As String = FieldList(M)
                    For j As Integer = 0 To myData.Columns.Count - 1
                        If myData.Columns(j).Name = E_Feild Then
                            Dim Mytype As String = myData.Columns(j).GetType.Name
                            Select Case Mytype
                                Case "DataGridViewCheckBoxColumn"
                                    If myData.Rows(i).Cells(j).Value = True Then
                                        XlsSheet.Cells(i + ColOffset, M + 1).value = "Yes"
                                    Else
                                        XlsSheet.Cells(i + ColOffset, M + 1).value = "No"
                                    End If
                                Case Else
                                    XlsSheet.Cells(i + ColOffset, M + 1).value = myData.Rows(i).Cells(j).FormattedValue
                            End Select
                            Exit For
                        End If
                    Next
                Next

                If Not Me.IsBackground Then
                    Dim percent As Integer = Round((i + 1) / myData.RowCount * 100, 0)
                    lbl_status.Text = percent.ToString + "%"
                    pro_myPro.Value = i + 1
                End If
            Next

            If IO.File.Exists(myFile) Then
                IO.File.Delete(myFile)
            End If

            XlsWbs.SaveAs(myFile)

            XlsSheet = Nothing
            XlsWbs.Close()
            XlsWbs = Nothing
            Xlsapp = Nothing

            Pub.Func.WriteLog("To Excel", "(Dynamical) OK!")
            Return True

        Catch ex As Exception
            Pub.Func.WriteLog("ToExcelDynamical", ex.Message)
            If Not Me.IsBackground Then
                Throw ex
            End If
        End Try

    End Function

    ''' <summary>
    ''' Creates a new Jet database file through ADOX with one table, Entrylog, which holds one
    ''' wide-character text column per configured name, in list order; Engine Type 5 selects the Jet
    ''' 4.0 file format. It returns 1 on success, and failures are rethrown, so callers get an
    ''' exception rather than 0.
    ''' </summary>
    Function CreateAccessDB(ByVal NewDBPathName As String, ByVal column As List(Of String)) As Integer
        Dim mycat As Catalog
        Dim ReturnValue As Integer = 1

        mycat = New Catalog
        Try
            'ADOX
            mycat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NewDBPathName & ";Jet OLEDB:Engine Type=5")

            Dim Tbl2 As New Table

            Tbl2.Name = "Entrylog"

            For Each Items As String In column
                Tbl2.Columns.Append(Items, DataTypeEnum.adVarWChar, 0)
            Next

            mycat.Tables.Append(Tbl2)

        Catch ex As Exception
            ReturnValue = 0
            Throw ex
        End Try

        mycat = Nothing

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Appends every grid row to Entrylog with one parameterised INSERT per row, writing each
    ''' listed column's FormattedValue as a string, with Nothing becoming "". ColumnList must name
    ''' cells that exist in every row and must match the table made by CreateAccessDB. Exceptions
    ''' are not caught here; the Finally only releases the command and the connection, so errors
    ''' reach the caller in both modes.
    ''' </summary>
    Public Function ToAccess(ByVal dgv As DataGridView, ByVal MyFile As String, ByVal ColumnList As List(Of String)) As Boolean
        Dim conn As New Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & MyFile)
        conn.Open()
        Dim comm As New Data.OleDb.OleDbCommand
        comm.Connection = conn
        Try

            '开始导入
            If Not Me.IsBackground Then
                Me.Show()
                Me.pro_myPro.Maximum = dgv.RowCount
                Me.pro_myPro.Minimum = 0
                Application.DoEvents()
            End If

            ' For columns A and B the fixed part becomes "INSERT INTO Entrylog([A],[B])", and the
            ' brackets allow names with spaces. An empty list leaves the statement unterminated,
            ' so at least one column is needed.
            Dim comm_str As String = "INSERT INTO Entrylog(["

            For i As Integer = 0 To ColumnList.Count - 1
                If i = ColumnList.Count - 1 Then
                    comm_str += ColumnList(i) & "])"
                Else
                    comm_str += ColumnList(i) & "],["
                End If
            Next

            Dim n As Integer = 0

            For Each rows As DataGridViewRow In dgv.Rows

                Dim v_str As String = " VALUES("
                ' Parameters are cleared for each row and added again in column order; OleDb binds
                ' the ? placeholders by position, so the "@p" names do not matter but their order
                ' does.
                comm.Parameters.Clear()
                For i As Integer = 0 To ColumnList.Count - 1
                    If i = ColumnList.Count - 1 Then
                        v_str += "?)"
                    Else
                        v_str += "?,"
                    End If
                    comm.Parameters.AddWithValue("@p" & i, Convert.ToString(rows.Cells(ColumnList(i)).FormattedValue))
                Next

                comm.CommandText = comm_str + v_str
                comm.ExecuteNonQuery()
                n += 1

                If Not Me.IsBackground Then
                    Application.DoEvents()
                    ' n counts the rows already inserted, so the percentage reaches 100 on the
                    ' last row; for example, 2 of 4 rows gives 50.
                    Dim percent As Integer = Round(n / dgv.RowCount * 100, 0)
                    lbl_status.Text = percent.ToString + "%"
                    pro_myPro.Value = n
                End If

            Next
        Finally
            comm.Dispose()
            conn.Close()
        End Try
        conn = Nothing
        Return True
    End Function


End Class
