''' <summary>
''' Lets the user pick one of four data source kinds with radio buttons and reports the pick as a
''' LorrilorDefine.DataType value. DBType has no backing field: it reads and writes the radio
''' buttons directly, so the buttons hold the only state.
''' </summary>
Public Class SelectDataTypeControl
    Inherits UserControl

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' With no argument, the control starts with Excel selected.
        DBType = Lorrilor.LorrilorDefine.DataType.Excel
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Public Sub New(ByVal DBType As Lorrilor.LorrilorDefine.DataType)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        Me.DBType = DBType
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Public Property DBType As Lorrilor.LorrilorDefine.DataType
        Get
            ' The buttons are tested in the order Excel, Access, Express, Server, and the first
            ' checked one wins. If none is checked, no Return runs, so the getter yields the
            ' enum's default value.
            If rad_Excel.Checked Then
                Return Lorrilor.LorrilorDefine.DataType.Excel
            ElseIf rad_Access.Checked Then
                Return Lorrilor.LorrilorDefine.DataType.Access
            ElseIf rad_MSExpress.Checked Then
                Return Lorrilor.LorrilorDefine.DataType.MSSQLExpress
            ElseIf rad_MSServer.Checked Then
                Return Lorrilor.LorrilorDefine.DataType.MSSQLServer
            End If
        End Get
        Set(ByVal value As Lorrilor.LorrilorDefine.DataType)
            ' A value outside these four cases leaves the buttons unchanged.
            Select Case value
                Case LorrilorDefine.DataType.Excel
                    rad_Excel.Checked = True
                Case LorrilorDefine.DataType.Access
                    rad_Access.Checked = True
                Case LorrilorDefine.DataType.MSSQLExpress
                    rad_MSExpress.Checked = True
                Case LorrilorDefine.DataType.MSSQLServer
                    rad_MSServer.Checked = True
            End Select
        End Set
    End Property

    Public ReadOnly Property Description As String
        Get
            Return Pub.Lang.GetString("Form_Database_Control_Description_SelectDatabaseType1")
        End Get
    End Property
End Class
