Imports Pub

''' <summary>
''' Tool -> Database connection: edits the Connection/* settings that Pub.DBFactory builds the
''' connection string from (DBType 1 = Access, 2 = SQL Express, 3 = SQL Server; FilePath for the
''' database file; ServerName, DatabaseName, IsNT, Account and the encrypted Password for SQL
''' Server). The pages are the import wizard's: the database type above, its connection below.
''' </summary>
Public Class frm_DatabaseConnection
    Implements Pub.IForm

    Private DataTypeControl As SelectDataTypeControl

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The setting numbers Access = 1, SQL Express = 2 and SQL Server = 3 are DataType's values.
        ' Anything else is SQL Express, as in DBFactory.
        Dim DBType As LorrilorDefine.DataType = LorrilorDefine.DataType.MSSQLExpress
        Select Case Func.GetNodeValue("Connection/DBType")
            Case "1"
                DBType = LorrilorDefine.DataType.Access
            Case "3"
                DBType = LorrilorDefine.DataType.MSSQLServer
        End Select
        DataTypeControl = New SelectDataTypeControl(DBType)
        ' An Excel workbook cannot hold the program's database.
        DataTypeControl.rad_Excel.Enabled = False
        DataTypeControl.Dock = DockStyle.Fill
        Me.pnl_Top.Controls.Add(DataTypeControl)
        AddHandler DataTypeControl.rad_Access.CheckedChanged, AddressOf rad_CheckedChanged
        AddHandler DataTypeControl.rad_MSExpress.CheckedChanged, AddressOf rad_CheckedChanged
        AddHandler DataTypeControl.rad_MSServer.CheckedChanged, AddressOf rad_CheckedChanged
        Me.AddConnectionControl()

        SetLang()
        Formator.FormatForm(Me)
        Formator.FormatButton(btn_OK)
        Formator.FormatButton(btn_Cancel)
    End Sub

    ''' <summary>
    ''' Both the button turned off and the one turned on raise CheckedChanged; only the second
    ''' builds the page.
    ''' </summary>
    Private Sub rad_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CType(sender, RadioButton).Checked Then Me.AddConnectionControl()
    End Sub

    ''' <summary>
    ''' Shows the connection page for the chosen type, filled from the stored settings.
    ''' </summary>
    Private Sub AddConnectionControl()
        Dim ctr As Control
        Select Case DataTypeControl.DBType
            Case LorrilorDefine.DataType.MSSQLServer
                Dim sqlControl As New SelectMSSQLServerDetailControl
                sqlControl.txt_TableName.Enabled = False
                sqlControl.ServerName = Func.GetNodeValue("Connection/ServerName")
                sqlControl.DatabaseName = Func.GetNodeValue("Connection/DatabaseName")
                sqlControl.IsNTIntegrated = (Func.GetNodeValue("Connection/IsNT") = "1")
                sqlControl.Account = Func.GetNodeValue("Connection/Account")
                sqlControl.Password = Encrypt.DeEncryptString(Func.GetNodeValue("Connection/Password"))
                ctr = sqlControl
            Case Else
                Dim fileControl As New SelectLocalFilenameControl(DataTypeControl.DBType)
                fileControl.txt_TableName.Enabled = False
                fileControl.lbl_TableName.Enabled = False
                fileControl.FileName = Func.GetNodeValue("Connection/FilePath")
                ctr = fileControl
        End Select
        Me.pnl_Middle.Controls.Clear()
        ctr.Dock = DockStyle.Fill
        Me.pnl_Middle.Controls.Add(ctr)
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Dim Dict As New Dictionary(Of String, String)
            Dict.Add("DBType", CInt(DataTypeControl.DBType).ToString)
            Select Case DataTypeControl.DBType
                Case LorrilorDefine.DataType.MSSQLServer
                    Dim sqlControl As SelectMSSQLServerDetailControl = CType(Me.pnl_Middle.Controls(0), SelectMSSQLServerDetailControl)
                    ' The DatabaseName getter throws with its message when the box is empty.
                    Dict.Add("DatabaseName", sqlControl.DatabaseName)
                    Dict.Add("ServerName", sqlControl.ServerName)
                    Dict.Add("IsNT", IIf(sqlControl.IsNTIntegrated, "1", "0"))
                    Dict.Add("Account", sqlControl.Account)
                    Dict.Add("Password", Encrypt.EncryptString(sqlControl.Password))
                Case Else
                    Dim fileControl As SelectLocalFilenameControl = CType(Me.pnl_Middle.Controls(0), SelectLocalFilenameControl)
                    ' The FileName getter throws with its message when no existing file is given.
                    Dict.Add("FilePath", fileControl.FileName)
            End Select
            Func.WriteConfig(Dict, "Connection")
            Me.Close()

            ' The connection is made once per run, so the new one is used after a restart.
            Dim m As String = Lang.GetString("Message_SaveSuccess_RestartLorrilor_Confirm")
            If MyBox.Show(m, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Application.Restart()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_Database_Title")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without write rights the settings are shown but cannot be saved.
        If Not Smc.Read Then
            Me.Enabled = False
        ElseIf Not Smc.WriteDatabase Then
            btn_OK.Enabled = False
        End If
    End Sub

End Class
