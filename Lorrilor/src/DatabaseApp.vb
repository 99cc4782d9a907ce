' Builds connection strings from a set of shared settings, and either tests a connection or hands
' out unopened OleDb and Sql connections. Every setting is a Shared field, so callers must fill in
' FileName, Password, Account, ServerName, DatabaseName and IsNTIntegrated before calling
' TestConnection or the Create functions. All instances see the same DBType. TestConnection and
' both Create functions get their string from GetConnectionString, which picks its format by
' DBType.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class DatabaseApp
    Public Shared DBType As LorrilorDefine.DataType = LorrilorDefine.DataType.MSSQLExpress
    Public Shared FileName As String = String.Empty
    Public Shared Account As String = String.Empty
    Public Shared Password As String = String.Empty
    Public Shared ServerName As String = String.Empty
    Public Shared DatabaseName As String = String.Empty
    Public Shared IsNTIntegrated As Boolean = True

    ''' <summary>
    ''' Writes the shared DBType, so creating any instance changes the type that every other caller
    ''' of this class sees.
    ''' </summary>
    Public Sub New(ByVal DBType As LorrilorDefine.DataType)

        DatabaseApp.DBType = DBType

    End Sub
    ''' <summary>
    ''' Returns True only after the open and close succeed and the success message is shown. Any
    ''' failure is rethrown to the caller, so the function never returns False.
    ''' </summary>
    Public Shared Function TestConnection() As Boolean
        Try
            Dim ConnectionString As String = GetConnectionString()

            Select Case DBType
                Case LorrilorDefine.DataType.Excel
                    ' GetConnectionString has no Excel case, so ConnectionString is empty here.
                    ' The test instead opens the workbook at FileName through COM late binding.
                    Dim xc = CreateObject("Excel.Application")
                    Dim o = xc.Workbooks.Open(FileName)
                    o.Close()
                    o = Nothing
                    xc = Nothing
                Case LorrilorDefine.DataType.Access
                    Dim ac As New OleDbConnection(ConnectionString)
                    ac.Open()
                    ac.Close()
                    ac.Dispose()
                    ac = Nothing
                Case LorrilorDefine.DataType.MSSQLExpress, LorrilorDefine.DataType.MSSQLServer
                    Dim connection As SqlConnection
                    connection = New SqlConnection(ConnectionString)
                    connection.Open()
                    connection.Close()
                    connection.Dispose()
                    connection = Nothing

            End Select
            MyBox.Show(Pub.Lang.GetString("Message_ConnectSuccess"))
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string for any type without a case, such as Excel.
    ''' </summary>
    Private Shared Function GetConnectionString() As String
        Dim tempcs As String = String.Empty
        Select Case DBType
            Case LorrilorDefine.DataType.Access
                tempcs = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseApp.FileName
                ' Quotes inside the password are doubled inside the quoted value, so ab"c becomes
                ' "ab""c", and a quote in the password does not end the value early.
                tempcs += ";Persist Security Info=False;Jet OLEDB:Database Password=""" & DatabaseApp.Password.Replace("""", """""") & """"
            Case LorrilorDefine.DataType.MSSQLExpress
                ' Attaches the file at FileName to the local SQLEXPRESS instance using Windows
                ' authentication, so Account and Password play no part.
                tempcs = "Data Source=.\SQLEXPRESS;AttachDbFilename=" & DatabaseApp.FileName & ";Integrated Security=True;Connect Timeout=30;User Instance=True"
            Case LorrilorDefine.DataType.MSSQLServer
                ' With integrated security only ServerName and DatabaseName are taken from the
                ' settings.
                If DatabaseApp.IsNTIntegrated Then
                    tempcs = "Integrated Security=SSPI;Persist Security Info=False;User ID=sa" & ";Initial Catalog=" & DatabaseApp.DatabaseName & ";Data Source=" & DatabaseApp.ServerName
                Else
                    tempcs = "Password=""" & DatabaseApp.Password & """;Persist Security Info=True;User ID=" & DatabaseApp.Account & ";Initial Catalog=" & DatabaseApp.DatabaseName & ";Data Source=" & DatabaseApp.ServerName

                End If
        End Select
        Return tempcs
    End Function
    ''' <summary>
    ''' Returns the connection unopened; the caller opens and disposes it. The string is only in
    ''' OleDb form when DBType is Access.
    ''' </summary>
    Public Shared Function CreateOledbConnection() As OleDbConnection
        Dim tempConnection As New OleDbConnection
        tempConnection.ConnectionString = GetConnectionString()
        Return tempConnection
    End Function
    Public Shared Function CreateSqlConnection() As SqlConnection
        Dim tempConnection As New SqlConnection
        tempConnection.ConnectionString = GetConnectionString()
        Return tempConnection
    End Function
End Class
