Imports Pub

''' <summary>
''' The paged grid of the entry-log reports. Without a handler it pages DBStore.LoadDoorlogPage;
''' the error log hands in LoadErrorlogPage. The columns are fixed (named after the log fields, so
''' the export layouts and the forms can find them by name), the code columns show their text,
''' and with IncludeImage the captured image of each log comes along and can be viewed.
''' </summary>
Public Class CommonLogReportControl
    Inherits Pub.MultiPageDatagridviewControl

    Private _IsViewImageEnabled As Boolean = True
    ''' <summary>
    ''' The pictures made from the image column's bytes, so that a repaint makes none anew.
    ''' </summary>
    Private ImageCache As New Dictionary(Of Byte(), Image)

    Public Sub New()
        Me.New(New DoPagingHandler(AddressOf DBStore.LoadDoorlogPage))
    End Sub

    Public Sub New(ByVal Handler As DoPagingHandler)
        MyBase.New(Handler)
        Me.Dock = DockStyle.Fill
        Me.AutoGenerateColumns = False
        iniColumns()
    End Sub

    ''' <summary>
    ''' False hides the image column and makes ViewImage do nothing.
    ''' </summary>
    Public Property IsViewImageEnabled() As Boolean
        Get
            Return _IsViewImageEnabled
        End Get
        Set(ByVal value As Boolean)
            _IsViewImageEnabled = value
            If Not value Then Columns("CapturedImage").Visible = False
        End Set
    End Property

    Private Sub iniColumns()
        ' Name, field of the loaded table, header text key.
        Dim Items(,) As String = New String(,) { _
            {"ID", "ID", ""}, _
            {"Date", "Date", "DateTime_Date"}, _
            {"Time", "Time", "DateTime_Time"}, _
            {"UserID", "UserID", "Form_Person_UserID"}, _
            {"EmployeeID", "EmployeeID", "Form_Person_EmployeeID"}, _
            {"CardNo", "CardNo", "Form_Person_CardNo"}, _
            {"Name", "Name", "Form_Person_Name"}, _
            {"Department", "Department", "Form_Person_Department"}, _
            {"Door", "DoorName", "Form_Monitor_EntryDoor"}, _
            {"InOutIndication", "InOutIndication", "Form_Monitor_InOutIndication"}, _
            {"VerificationSource", "VerificationSource", "Form_Monitor_VerificationSource"}, _
            {"EventAlarmCode", "EventID", "Form_Monitor_EventDescription"}, _
            {"TerminalID", "TerminalID", "Form_Terminal_TerminalID"}, _
            {"TerminalName", "TerminalName", "Form_Terminal_TerminalName"}, _
            {"LogArrivalDateTime", "LogArrivalDateTime", "DateTime_DateTime"}}
        For i As Integer = 0 To Items.GetLength(0) - 1
            Dim col As New DataGridViewTextBoxColumn
            col.Name = Items(i, 0)
            col.DataPropertyName = Items(i, 1)
            If Items(i, 2) <> "" Then col.HeaderText = Lang.GetString(Items(i, 2))
            col.SortMode = DataGridViewColumnSortMode.Automatic
            Columns.Add(col)
        Next
        Columns("ID").Visible = False
        Columns("LogArrivalDateTime").DefaultCellStyle.Format = "yyyy-MM-dd HH:mm:ss"
        ' A Date or Time that comes as the whole DateTime shows its part; text shows as it is.
        Columns("Date").DefaultCellStyle.Format = "yyyy-MM-dd"
        Columns("Time").DefaultCellStyle.Format = "HH:mm:ss"
        Columns("Date").Width = 80
        Columns("Time").Width = 70

        Dim img As New DataGridViewImageColumn
        img.Name = "CapturedImage"
        img.DataPropertyName = "CapturedImage"
        img.HeaderText = Lang.GetString("Form_MonitorImage_CapturedImage")
        img.ImageLayout = DataGridViewImageCellLayout.Zoom
        img.DefaultCellStyle.NullValue = Nothing
        img.Visible = False
        Columns.Add(img)
    End Sub

    ''' <summary>
    ''' Shows the first page of the logs that FindStr (" AND ..." clauses) selects; IncludeImage
    ''' loads and shows the captured images too.
    ''' </summary>
    Public Sub DoFind(ByVal FindStr As String, ByVal IncludeImage As Boolean)
        Dim WithImage As Boolean = IncludeImage AndAlso _IsViewImageEnabled
        Columns("CapturedImage").Visible = WithImage
        DataGridView1.RowTemplate.Height = If(WithImage, 60, 22)
        Dim OldImages As Dictionary(Of Byte(), Image) = ImageCache
        ImageCache = New Dictionary(Of Byte(), Image)
        LoadFirstPage(FindStr, If(WithImage, "1", "0"))
        For Each img As Image In OldImages.Values
            img.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Opens the captured image of the selected log; throws with Message_NoImage when it has none.
    ''' </summary>
    Public Sub ViewImage()
        If Not _IsViewImageEnabled Then Exit Sub
        If Not Pub.Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        Dim Item As DataRowView = TryCast(row.DataBoundItem, DataRowView)
        Dim Data As Byte() = Nothing
        If Item IsNot Nothing AndAlso Item.Row.Table.Columns.Contains("CapturedImage") Then
            Data = TryCast(Item.Row("CapturedImage"), Byte())
        End If
        If Data Is Nothing OrElse Data.Length = 0 Then
            Throw New Exception(Lang.GetString("Message_NoImage"))
        End If
        Dim img As Image = Image.FromStream(New IO.MemoryStream(Data))
        Pub.Viewer.ViewImage(img, Convert.ToString(row.Cells("Name").Value) & " " & Convert.ToString(row.Cells("Date").Value) & " " & Convert.ToString(row.Cells("Time").Value))
    End Sub

    ''' <summary>
    ''' The code columns hold numbers; they show the text of each code. The image column turns the
    ''' stored bytes into the picture itself (a log without one shows none: Mono's image cell
    ''' cannot convert DBNull).
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If DataGridView1.Columns(e.ColumnIndex).Name = "CapturedImage" Then
            Dim Data As Byte() = TryCast(e.Value, Byte())
            If Data Is Nothing OrElse Data.Length = 0 Then
                e.Value = Nothing
            Else
                If Not ImageCache.ContainsKey(Data) Then ImageCache.Add(Data, Image.FromStream(New IO.MemoryStream(Data)))
                e.Value = ImageCache(Data)
            End If
            e.FormattingApplied = True
            Exit Sub
        End If
        If e.Value Is Nothing OrElse e.Value Is DBNull.Value Then Exit Sub
        Select Case DataGridView1.Columns(e.ColumnIndex).Name
            Case "InOutIndication"
                If IsNumeric(e.Value) Then e.Value = DortavoDefine.GetInOutIndicationString(CInt(e.Value)) : e.FormattingApplied = True
            Case "VerificationSource"
                If IsNumeric(e.Value) Then e.Value = DortavoDefine.GetVerificationSourceString(CInt(e.Value)) : e.FormattingApplied = True
            Case "EventAlarmCode"
                If IsNumeric(e.Value) Then e.Value = DortavoDefine.GetEventAlarmCodeString(CInt(e.Value)) : e.FormattingApplied = True
            Case "CardNo"
                e.Value = Pub.Format.CardNo.FormatCardNo(CStr(e.Value)) : e.FormattingApplied = True
        End Select
    End Sub

End Class
