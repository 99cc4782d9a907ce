Public Class DBFactory
    ''' <summary>
    ''' Aliases share a number with their main member, so a Select Case on DatabaseType.Access also
    ''' matches MSAccess or ACCESS2007.
    ''' </summary>
    Public Enum DatabaseType
        Access = 1
        SQLExpress = 2
        SQLServer = 3
        MySQL = 4
        ' Other spellings callers use for the same types.
        MSAccess = Access
        ACCESS2007 = Access
        MSSQLExpress = SQLExpress
        SQLEpress = SQLExpress
        SQLEXPRESS2005 = SQLExpress
        MSSQL = SQLServer
        SQLSever = SQLServer
    End Enum

    ''' <summary>
    ''' Stays SQLExpress until GetConnectionString, GetInternetConnString or SetDBType assigns it.
    ''' </summary>
    Private Shared _DBtype As DatabaseType = DatabaseType.SQLExpress
    ''' <summary>
    ''' Empty means "not built yet"; CreateConnection, ConnectionString and IsConnectionStringSet
    ''' all test for that.
    ''' </summary>
    Private Shared _connStr As String = String.Empty

    Public Shared Function CreateConnection() As System.Data.Common.DbConnection
        ' This must run before the Select, because building the string is what sets _DBtype from
        ' the settings.
        If String.IsNullOrEmpty(_connStr) Then _connStr = GetConnectionString()
        Dim cn As System.Data.Common.DbConnection = Nothing
        ' A kind with no case here, such as MySQL, leaves cn as Nothing.
        Select Case _DBtype
            Case DatabaseType.Access
                cn = New System.Data.OleDb.OleDbConnection(_connStr)
            Case DatabaseType.SQLServer
                cn = New System.Data.SqlClient.SqlConnection(_connStr)
            Case DatabaseType.SQLExpress
                cn = New System.Data.SqlClient.SqlConnection(_connStr)
        End Select
        Return cn
    End Function

    ''' <summary>
    ''' Does not load settings, so call CreateConnection or ConnectionString first; anything but
    ''' Access, including MySQL, gets a SqlDataAdapter.
    ''' </summary>
    Public Shared Function CreateDataAdapter(CommandText As String, cn As System.Data.Common.DbConnection) As System.Data.Common.DataAdapter
        Dim adp As System.Data.Common.DataAdapter
        Select Case _DBtype
            Case DatabaseType.Access
                adp = New System.Data.OleDb.OleDbDataAdapter(CommandText, cn)
            Case Else
                adp = New System.Data.SqlClient.SqlDataAdapter(CommandText, cn)
        End Select
        Return adp
    End Function

    Private Shared Function GetConnectionString() As String
        Dim DBConnectionStr As String = String.Empty
        Dim Dbfilename As String = String.Empty
        Dim ServerName As String
        Dim DatabaseName As String
        Dim Account As String
        Dim Pwd As String
        ' "1" selects Access and "3" selects SQL Server; any other value, empty included, falls
        ' through to SQL Express.
        Dim Ret As String = Func.GetNodeValue("Connection/DBType")

        If Ret = "1" Then
            _DBtype = DatabaseType.Access
            Dbfilename = Func.GetNodeValue("Connection/FilePath")
            ' An empty FilePath uses the file named by PubDefine.DefaultDBName in the data folder
            ' under the startup path, e.g. a name of Main gives ...\data\Main.mdb.
            If String.IsNullOrEmpty(Dbfilename) Then
                DBConnectionStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\data\" & PubDefine.DefaultDBName & ".mdb"
            Else
                DBConnectionStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Dbfilename
            End If

            DBConnectionStr = DBConnectionStr & ";Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD "
        ElseIf Ret = "3" Then
            _DBtype = DatabaseType.SQLServer
            ServerName = Func.GetNodeValue("Connection/ServerName")
            DatabaseName = Func.GetNodeValue("Connection/DatabaseName")
            Dim ConnType As String = Func.GetNodeValue("Connection/IsNT")

            ' IsNT "1" means Windows authentication; otherwise the stored password is decrypted
            ' with Encrypt.DeEncryptString and wrapped in double quotes in the string.
            If ConnType = "1" Then
                DBConnectionStr = "Integrated Security=SSPI;Persist Security Info=False;User ID=sa;Initial Catalog=" & DatabaseName & ";Data Source=" & ServerName
            Else
                Account = Func.GetNodeValue("Connection/Account")
                Pwd = Encrypt.DeEncryptString(Func.GetNodeValue("Connection/Password"))
                DBConnectionStr = "Password=""" & Pwd & """;Persist Security Info=True;User ID=" & Account & ";Initial Catalog=" & DatabaseName & ";Data Source=" & ServerName
            End If
        Else
            _DBtype = DatabaseType.SQLExpress
            Dbfilename = Func.GetNodeValue("Connection/FilePath")
            ' The same default-file rule as the Access branch, but with an .mdf file attached to
            ' the local SQLEXPRESS instance.
            If String.IsNullOrEmpty(Dbfilename) Then
                DBConnectionStr = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & Application.StartupPath & "\data\" & PubDefine.DefaultDBName & ".mdf"
            Else
                DBConnectionStr = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & Dbfilename
            End If
            DBConnectionStr = DBConnectionStr & ";Integrated Security=True;Connect Timeout=30;User Instance=True"
        End If
        Return DBConnectionStr
    End Function

    ''' <summary>
    ''' The connection string handed over by the server at logon; it replaces the one built from
    ''' the Connection/* settings. The software access check then loads its tables from it.
    ''' </summary>
    Public Shared Sub SetConnectionString(ByVal ConnectionString As String)
        ' _DBtype is left as it is, so a caller switching to another kind must also call
        ' SetDBType.
        _connStr = ConnectionString
        SoftVerify.ini()
    End Sub

    Public Shared Sub SetDBType(ByVal DBType As DatabaseType)
        _DBtype = DBType
    End Sub

    Friend Shared ReadOnly Property IsConnectionStringSet As Boolean
        Get
            Return Not String.IsNullOrEmpty(_connStr)
        End Get
    End Property

    Public Shared ReadOnly Property DBType As DatabaseType
        Get
            Return _DBtype
        End Get
    End Property

    Public Shared ReadOnly Property ConnectionString As String
        Get
            ' A first read here also sets _DBtype, like CreateConnection.
            If String.IsNullOrEmpty(_connStr) Then _connStr = GetConnectionString()
            Return _connStr
        End Get
    End Property

    Public Shared ReadOnly Property InternetConnectString As String
        Get
            ' Rebuilt on every read, never cached in _connStr, and each read overwrites _DBtype
            ' from the settings.
            Return GetInternetConnString()
        End Get
    End Property

    ''' <summary>
    ''' Matches GetConnectionString except that the SQL Server branch takes its server from
    ''' Connection/InternetIP instead of Connection/ServerName.
    ''' </summary>
    Private Shared Function GetInternetConnString() As String
        Dim DBConnectionStr As String = String.Empty
        Dim Dbfilename As String = String.Empty
        Dim ServerName As String
        Dim DatabaseName As String
        Dim Account As String
        Dim Pwd As String
        Dim Ret As String = Func.GetNodeValue("Connection/DBType")

        If Ret = "1" Then
            _DBtype = DatabaseType.Access
            Dbfilename = Func.GetNodeValue("Connection/FilePath")
            If String.IsNullOrEmpty(Dbfilename) Then
                DBConnectionStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\data\" & PubDefine.DefaultDBName & ".mdb"
            Else
                DBConnectionStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Dbfilename
            End If
            DBConnectionStr = DBConnectionStr & ";Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DB_PASSWORD "
        ElseIf Ret = "3" Then
            _DBtype = DatabaseType.SQLServer
            ServerName = Func.GetNodeValue("Connection/InternetIP")
            DatabaseName = Func.GetNodeValue("Connection/DatabaseName")
            Dim ConnType As String = Func.GetNodeValue("Connection/IsNT")

            If ConnType = "1" Then
                DBConnectionStr = "Integrated Security=SSPI;Persist Security Info=False;User ID=sa;Initial Catalog=" & DatabaseName & ";Data Source=" & ServerName
            Else
                Account = Func.GetNodeValue("Connection/Account")
                Pwd = Encrypt.DeEncryptString(Func.GetNodeValue("Connection/Password"))
                DBConnectionStr = "Password=""" & Pwd & """;Persist Security Info=True;User ID=" & Account & ";Initial Catalog=" & DatabaseName & ";Data Source=" & ServerName
            End If
        Else
            _DBtype = DatabaseType.SQLExpress
            Dbfilename = Func.GetNodeValue("Connection/FilePath")
            If String.IsNullOrEmpty(Dbfilename) Then
                DBConnectionStr = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & Application.StartupPath & "\data\" & PubDefine.DefaultDBName & ".mdf"
            Else
                DBConnectionStr = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & Dbfilename
            End If
            DBConnectionStr = DBConnectionStr & ";Integrated Security=True;Connect Timeout=30;User Instance=True"
        End If
        Return DBConnectionStr
    End Function

End Class
