''' <summary>
''' Collects a database file path, a table name and a password for a given data type, and can test a
''' connection with them. The constructor sets the group caption, the open-dialog filter and which
''' inputs are usable based on the type. Browse fills the path box. Resizing the path group lays out
''' the other controls relative to it. The test button copies type, path and password into
''' DatabaseApp and then calls TestConnection. Reading FileName validates the path and throws on
''' failure, so callers must handle that exception.
''' </summary>
Public Class SelectLocalFilenameControl
    Dim DBType As LorrilorDefine.DataType

    ''' <summary>
    ''' This is the open-dialog filter. It stays empty for MSSQLServer, which sets no filter.
    ''' </summary>
    Dim DBFilter As String = String.Empty
    Public Sub New(ByVal DBType As Lorrilor.LorrilorDefine.DataType)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.DBType = DBType
        SetLang()

        Select Case Me.DBType
            Case LorrilorDefine.DataType.Excel
                grp_FilePath.Text = "Excel File(*.xls|*.xlsx)"
                DBFilter = "Excel(97-2003)(*.xls)|*.xls|Excel(2007-2010)(*.xlsx)|*.xlsx"
                ' Excel has no table name input, so both the box and its label are disabled.
                txt_TableName.Enabled = False
                lbl_TableName.Enabled = False
            Case LorrilorDefine.DataType.Access
                grp_FilePath.Text = "Access File(*.mdb)"
                DBFilter = "Access File(*.mdb)|*.mdb"
            Case LorrilorDefine.DataType.MSSQLExpress
                grp_FilePath.Text = "MSSQL Database File(*.mdf)"
                DBFilter = "MSSQL Database File(*.mdf)|*.mdf"
            Case LorrilorDefine.DataType.MSSQLServer
                grp_FilePath.Text = Me.DBType.ToString
        End Select
        ' The logon group holding the password is shown only for Access.
        If Me.DBType <> Lorrilor.LorrilorDefine.DataType.Access Then
            grp_LogonInfo.Visible = False
        End If
        ' If docking changes the group's size, the Resize handler below repositions the dependent
        ' controls.
        grp_FilePath.Dock = DockStyle.Top
        Formator.FormatButton(btn_ConnectTest)
        Formator.FormatButton(btnBrowse)

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = DBFilter

        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_FilePath.Text = ofd.FileName
        End If
    End Sub
    Private Sub grp_FilePath_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles grp_FilePath.Resize
        ' For example, with group width 400, button width 75 and text left 80, the text width
        ' becomes 235 and the button left 320. That leaves 5 pixels to the right edge.
        txt_FilePath.Width = grp_FilePath.Width - btnBrowse.Width - txt_FilePath.Left - 10
        btnBrowse.Left = txt_FilePath.Left + txt_FilePath.Width + 5

        grp_LogonInfo.Left = grp_FilePath.Left
        grp_LogonInfo.Width = grp_FilePath.Width
        ' This uses the file group's Height rather than its Bottom, so it assumes that group sits
        ' at top 0, as docking to Top gives.
        grp_LogonInfo.Top = grp_FilePath.Height + 20

        btn_ConnectTest.Top = grp_LogonInfo.Height + grp_LogonInfo.Top + 10
        btn_ConnectTest.Left = grp_FilePath.Width - btn_ConnectTest.Width - 10
    End Sub
    Property FileName As String
        Get
            ' Both checks throw a localized message: one for an empty path, one for a file that
            ' does not exist.
            If String.IsNullOrEmpty(txt_FilePath.Text) Then
                Throw New Exception(Pub.Lang.GetString("Message_NoFileSelected"))
            End If
            If Not IO.File.Exists(txt_FilePath.Text) Then
                Throw New Exception(Pub.Lang.GetString("Message_FileNotExisted"))
            End If
            Return txt_FilePath.Text.Trim
        End Get
    
        Set(ByVal value As String)
            txt_FilePath.Text = value
        End Set
    End Property
    Property TableName As String
        Get
            Return txt_TableName.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_TableName.Text = value
        End Set
    End Property
    Property Password As String
        Get
            Return txt_Password.Text
        End Get
        Set(ByVal value As String)
            txt_Password.Text = value
        End Set
    End Property
    ReadOnly Property Description As String
        Get
            Return Pub.Lang.GetString("Form_Database_Control_Description_ConnectToDatabase")
        End Get
    End Property

    Private Sub btn_ConnectTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ConnectTest.Click
        Try
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the possibly blocking test runs.
            Application.DoEvents()
            ' All three values must be assigned before TestConnection. Reading FileName here can
            ' throw, and that error is shown by the Catch block.
            DatabaseApp.DBType = DBType
            DatabaseApp.FileName = FileName
            DatabaseApp.Password = Password
            DatabaseApp.TestConnection()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Sub SetLang()
        lbl_Password.Text = Pub.Lang.GetString("Form_Database_Label_Password")
        lbl_FilePath.Text = Pub.Lang.GetString("Form_ImportPerson_Label_FilePath")
        lbl_TableName.Text = Pub.Lang.GetString("Form_ImportPerson_Label_TableName")
        grp_LogonInfo.Text = Pub.Lang.GetString("Form_Database_Label_LogonInfo")
        btn_ConnectTest.Text = Pub.Lang.GetString("Form_Database_Button_TestConnection")
    End Sub
End Class
