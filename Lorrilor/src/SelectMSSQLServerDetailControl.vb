' A user control that collects SQL Server connection details and exposes them as properties to the
' hosting code; every text value except the password is trimmed. Its radio buttons switch between
' integrated NT logon and an account/password panel. The test button copies the current values
' into the shared DatabaseApp settings and calls its connection test, showing any error in a
' message box. Captions come from Lang at construction.
Imports Pub

Public Class SelectMSSQLServerDetailControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetLang()
        Formator.FormatButton(Me.btn_TestConnection)
    End Sub

    Private Sub SelectMSSQLServerDetailControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the button 20 pixels from the right edge; for example, a width of 400 with a
        ' 90-wide button gives Left 290.
        Me.btn_TestConnection.Left = Me.Width - Me.btn_TestConnection.Width - 20
    End Sub

    ''' <summary>
    ''' Both radio buttons route here, but only rad_NT's state decides whether the credentials panel
    ''' is usable.
    ''' </summary>
    Private Sub rad_NT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_NT.CheckedChanged, rad_AccountPassword.CheckedChanged
        If rad_NT.Checked Then
            Me.pnl_UsernameAndPassword.Enabled = False
        Else
            Me.pnl_UsernameAndPassword.Enabled = True
            ' Selecting the existing text lets the user type a new account straight over it.
            txt_Account.Focus()
            txt_Account.SelectAll()
        End If
    End Sub

    Public Property Account() As String
        Get
            Return txt_Account.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_Account.Text = value
        End Set
    End Property

    Public Property Password() As String
        Get
            ' Unlike the other fields, the password is returned untrimmed, so its spaces count.
            Return txt_Password.Text
        End Get
        Set(ByVal value As String)
            txt_Password.Text = value
        End Set
    End Property

    Public Property ServerName() As String
        Get
            Return txt_ServerName.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_ServerName.Text = value
        End Set
    End Property

    Public Property DatabaseName() As String
        Get
            ' The check looks at the raw text, so input of only spaces passes and comes back as an
            ' empty string after trimming.
            If String.IsNullOrEmpty(txt_DatabaseName.Text) Then Throw New Exception(Lang.GetString("Message_DatabaseName_CanNotEmpty"))
            Return txt_DatabaseName.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_DatabaseName.Text = value
        End Set
    End Property

    Public Property TableName() As String
        Get
            ' An empty table name is an error only while the table box is enabled; when disabled,
            ' an empty string is returned.
            If String.IsNullOrEmpty(txt_TableName.Text) AndAlso txt_TableName.Enabled Then Throw New Exception(Lang.GetString("Message_TableName_CanNotEmpty"))
            Return txt_TableName.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_TableName.Text = value
        End Set
    End Property

    Public Property IsNTIntegrated() As Boolean
        Get
            Return Me.rad_NT.Checked
        End Get
        Set(ByVal value As Boolean)
            ' False checks the account option rather than clearing rad_NT, which fires the handler
            ' that enables the credentials panel.
            If value Then
                rad_NT.Checked = True
            Else
                rad_AccountPassword.Checked = True
            End If
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_Database_Control_Description_ConnectToDatabase")
        End Get
    End Property

    Private Sub btn_TestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TestConnection.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the possibly slow test blocks the UI thread.
            Application.DoEvents()
            DatabaseApp.DBType = LorrilorDefine.DataType.MSSQLServer
            DatabaseApp.Account = Me.Account
            DatabaseApp.Password = Me.Password
            DatabaseApp.IsNTIntegrated = Me.IsNTIntegrated
            DatabaseApp.ServerName = Me.ServerName
            ' The DatabaseName getter can throw here, leaving DatabaseApp holding the values
            ' already assigned above.
            DatabaseApp.DatabaseName = Me.DatabaseName
            DatabaseApp.TestConnection()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        Finally
            ' Restores the cursor whether the test succeeds or throws.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub SetLang()
        lbl_ServerNameOrIP.Text = Lang.GetString("Form_Database_Label_ServerNameOrIP")
        lbl_DatabaseName.Text = Lang.GetString("Form_Database_Label_DatabaseName")
        lbl_TableName.Text = Lang.GetString("Form_ImportPerson_Label_TableName")
        lbl_LogonInfo.Text = Lang.GetString("Form_Database_Label_LogonInfo")
        rad_NT.Text = Lang.GetString("Form_Database_Label_IntegratedSecurityWithNT")
        rad_AccountPassword.Text = Lang.GetString("Form_Database_Label_SpecifiedAccountAndPassword")
        lbl_Account.Text = Lang.GetString("Form_Database_Label_Account")
        lbl_Password.Text = Lang.GetString("Form_Database_Label_Password")
        btn_TestConnection.Text = Lang.GetString("Form_Database_Button_TestConnection")
    End Sub

    Private Sub txt_TableName_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TableName.EnabledChanged
        ' The table-name labels follow the text box's enabled state.
        Me.lbl_3.Enabled = Me.txt_TableName.Enabled
        Me.lbl_TableName.Enabled = Me.txt_TableName.Enabled
    End Sub

End Class
