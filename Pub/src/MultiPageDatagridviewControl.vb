''' <summary>
''' A grid that shows one page of rows at a time. The rows come either from a paging handler (one
''' page per call, the handler also reports the total) or from a whole DataTable given at once.
''' The page size is the one the options form stores (Tools.GetDefaultPageSize), read at each
''' LoadFirstPage.
''' </summary>
Public Class MultiPageDatagridviewControl

    ''' <summary>
    ''' Returns the rows of page CurrentPage (counted from 1) of PageSize rows each, and sets
    ''' TotalCount to the number of rows of all pages together.
    ''' </summary>
    Public Delegate Function DoPagingHandler(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable

    Public Event CellDoubleClick As DataGridViewCellEventHandler
    Public Event SelectionChanged As EventHandler

    Private _Handler As DoPagingHandler = Nothing
    Private _Table As DataTable = Nothing
    Private _FindStr As String = String.Empty
    Private _Note As String = String.Empty
    Private _IsLoaded As Boolean = False
    Private _CurrentPage As Integer = 1
    Private _PageSize As Integer = 1
    Private _TotalCount As Integer = 0

    Public Sub New()
        InitializeComponent()
        ShowPageInfo()
    End Sub

    Public Sub New(ByVal Handler As DoPagingHandler)
        Me.New()
        _Handler = Handler
    End Sub

    Public Property AutoGenerateColumns() As Boolean
        Get
            Return DataGridView1.AutoGenerateColumns
        End Get
        Set(ByVal value As Boolean)
            DataGridView1.AutoGenerateColumns = value
        End Set
    End Property

    Public ReadOnly Property Columns() As DataGridViewColumnCollection
        Get
            Return DataGridView1.Columns
        End Get
    End Property

    Public ReadOnly Property SelectedRows() As DataGridViewSelectedRowCollection
        Get
            Return DataGridView1.SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Shows the first page of what the paging handler finds for FindStr and Note.
    ''' </summary>
    Public Sub LoadFirstPage(ByVal FindStr As String, ByVal Note As String)
        _Table = Nothing
        _FindStr = FindStr
        _Note = Note
        _PageSize = Tools.GetDefaultPageSize()
        _IsLoaded = True
        LoadPage(1)
    End Sub

    ''' <summary>
    ''' Shows the first page of a table that is already loaded; the other pages are cut from it.
    ''' </summary>
    Public Sub LoadFirstPage(ByVal Table As DataTable)
        _Table = Table
        _PageSize = Tools.GetDefaultPageSize()
        _IsLoaded = True
        LoadPage(1)
    End Sub

    ''' <summary>
    ''' Loads the page shown again, or the last page when rows have gone since.
    ''' </summary>
    Public Sub ReloadCurrentPage()
        If Not _IsLoaded Then Exit Sub
        LoadPage(_CurrentPage)
        If _CurrentPage > PageCount() Then LoadPage(PageCount())
    End Sub

    Public Sub Print(ByVal Title As String)
        Global.Pub.Print.PrintDGV(DataGridView1, Title)
    End Sub

    Public Sub Export()
        Global.Pub.Export.ExportDGV(DataGridView1)
    End Sub

    Private Function PageCount() As Integer
        If _TotalCount <= 0 Then Return 1
        Return (_TotalCount + _PageSize - 1) \ _PageSize
    End Function

    Private Sub LoadPage(ByVal Page As Integer)
        If Page < 1 Then Page = 1
        Dim dt As DataTable
        If _Table Is Nothing Then
            Dim total As Integer = 0
            dt = _Handler(Page, _PageSize, _FindStr, total, _Note)
            _TotalCount = total
        Else
            _TotalCount = _Table.Rows.Count
            dt = _Table.Clone()
            Dim first As Integer = (Page - 1) * _PageSize
            For i As Integer = first To Math.Min(first + _PageSize, _TotalCount) - 1
                dt.ImportRow(_Table.Rows(i))
            Next
        End If
        _CurrentPage = Page
        DataGridView1.DataSource = dt
        ShowPageInfo()
    End Sub

    Private Sub ShowPageInfo()
        Dim count As Integer = PageCount()
        lbl_Page.Text = _CurrentPage & " / " & count
        lbl_Total.Text = Lang.GetString("Form_Main_Label_Total") & ": " & _TotalCount
        btn_First.Enabled = _CurrentPage > 1
        btn_Previous.Enabled = _CurrentPage > 1
        btn_Next.Enabled = _CurrentPage < count
        btn_Last.Enabled = _CurrentPage < count
    End Sub

    Private Sub GoToPage(ByVal Page As Integer)
        Try
            Me.Cursor = Cursors.WaitCursor
            LoadPage(Page)
        Catch ex As Exception
            Message.Show(ex.Message, Me.ParentForm?.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_First_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_First.Click
        GoToPage(1)
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Previous.Click
        GoToPage(_CurrentPage - 1)
    End Sub

    Private Sub btn_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Next.Click
        GoToPage(_CurrentPage + 1)
    End Sub

    Private Sub btn_Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Last.Click
        GoToPage(PageCount())
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        RaiseEvent CellDoubleClick(Me, e)
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        RaiseEvent SelectionChanged(Me, e)
    End Sub

End Class
