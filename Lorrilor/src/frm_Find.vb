Imports System.Text
Imports Pub

Public Class frm_Find

#Region "属性"
    ''' <summary>
    ''' Callers receive a WHERE fragment that always begins with " AND ", so it can be appended to a
    ''' query that already has a WHERE clause.
    ''' </summary>
    Public Delegate Sub DoFindHandler(ByVal FindStr As String)
    Private _DoFind As DoFindHandler
    ''' <summary>
    ''' When not empty, the field name is prefixed with this table name so the condition stays
    ''' unambiguous in a multi-table query.
    ''' </summary>
    Private _TableName As String = String.Empty
#End Region

#Region "私有字段"

    '动态加载控件的数据
    Private Shared myValue As String = String.Empty
    ''' <summary>
    ''' These are Shared, so every later Find window reopens with the field index and value from the
    ''' last search in any instance.
    ''' </summary>
    Private Shared myIndex As Integer = 0

#End Region

#Region "构造器"

    Public Sub New(ByVal DoFind As DoFindHandler, Optional ByVal TableName As String = "")

        ' 该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _DoFind = DoFind
        _TableName = TableName

        Formator.FormatForm(Me)
        SetLang()
    End Sub

#End Region

#Region "事件方法"

    '加载窗口
    Private Sub frm_Find_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The saved index is restored only if the combo box has that many items. For example,
        ' index 3 needs at least 4 items; otherwise the form opens with the default selection.
        If cbo_Name.Items.Count >= myIndex + 1 Then
            cbo_Name.SelectedIndex = myIndex
            txt_value.Text = myValue
        Else
            Return
        End If
    End Sub

    '资料索引
    Public Property DataSource() As DataTable
        Get
            Return cbo_Name.DataSource
        End Get
        Set(ByVal value As DataTable)
            ' The bound DataTable must have a "Name" column for display and a "Value" column that
            ' holds the SQL field name used in the search.
            cbo_Name.DisplayMember = "Name"
            cbo_Name.ValueMember = "Value"
            cbo_Name.DataSource = value
        End Set
    End Property


    ''' <summary>
    ''' Builds the condition from the chosen field and the typed text, then hands it to the
    ''' callback.
    ''' </summary>
    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        '如果没有选择字段时，设置字段值的输入焦点
        If cbo_Name.SelectedIndex = -1 Then
            cbo_Name.Focus()
            Return
        End If

        '如果搜索代码为null时，抛出null异常
        If _DoFind Is Nothing Then
            Throw New ArgumentNullException()
        End If

        '获取即将搜索的字段名称
        Dim SqlFieldName As String = cbo_Name.SelectedValue
        ' The search is saved before the condition is built, so it is remembered even if the
        ' callback fails.
        myValue = txt_value.Text.Trim()
        myIndex = cbo_Name.SelectedIndex

        Dim mySearchValue As String = txt_value.Text.Trim()
        Dim SqlWhere As String = String.Empty
        Select Case SqlFieldName
            Case "CardNo"
                '对卡号精确查找，去头尾空格
                mySearchValue = Pub.Format.CardNo.ToDecimalString(mySearchValue)
                ' Doubling single quotes keeps the value inside the SQL string literal; a'b
                ' becomes a''b.
                mySearchValue = Replace(mySearchValue, "'", "''")
                '单表查询
                If String.IsNullOrEmpty(_TableName) Then
                    SqlWhere = " AND " & SqlFieldName & " ='" & mySearchValue & "'"
                Else '多表查询
                    SqlWhere = " AND " & _TableName & "." & SqlFieldName & " ='" & mySearchValue & "'"
                End If

            Case Else
                '其他值查找
                mySearchValue = Replace(mySearchValue, "'", "''")
                If String.IsNullOrEmpty(_TableName) Then
                    ' Other fields use a contains match: field Name with value ab gives " AND Name
                    ' LIKE '%ab%'". An empty value matches every non-null row.
                    SqlWhere = " AND " & SqlFieldName & " LIKE '%" & mySearchValue & "%'"
                Else
                    SqlWhere = " AND " & _TableName & "." & SqlFieldName & " LIKE '%" & mySearchValue & "%'"
                End If

        End Select
        '执行查询
        _DoFind(SqlWhere)
    End Sub
#End Region

#Region "多语言"
    ''' <summary>
    ''' Called from the constructor after FormatForm, so the localized texts are set after the
    ''' shared formatting.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Find_Title")
        btn_Find.Text = Lang.GetString("Form_Button_Find")
        lbl_Item.Text = Lang.GetString("Form_Find_FindItem")
        lbl_Value.Text = Lang.GetString("Form_Find_FindValue")
    End Sub
#End Region

End Class
