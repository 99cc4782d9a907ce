' Shows the current database type and backs the database up in a way that depends on it. For
' Access it throws; for SQL Server it hands off to MSSQLDBStore.BackupDatabase. For SQL Express it
' resolves the data file path, asks about overwriting an existing copy and about restarting, then
' records a Backup action in the configuration, launches BackupRestore.exe and exits the
' application.
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Data
Imports System.Diagnostics

Public Class BackupLorrilorDatabaseControl

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        SetLang()
        ' Any other database type matches no Case and leaves the label text unchanged.
        Select Case Pub.DBFactory.DBType
            Case Pub.DBFactory.DatabaseType.Access
                lbl_DB_Des.Text = "Microsoft Access"
            Case Pub.DBFactory.DatabaseType.MSSQLExpress
                lbl_DB_Des.Text = "Microsoft SQL Express"
            Case Pub.DBFactory.DatabaseType.MSSQL
                lbl_DB_Des.Text = "Microsoft SQL Server"
        End Select
    End Sub

    Public Sub DoBackup()
        Dim connection As String = Pub.Func.GetNodeValue("Connection/FilePath")
        Select Case Pub.DBFactory.DBType
            Case Pub.DBFactory.DatabaseType.Access
                Throw New Exception("Access no support")
            Case Pub.DBFactory.DatabaseType.MSSQLExpress
                If String.IsNullOrEmpty(connection) Then
                    ' An empty setting falls back to the default data file under the startup
                    ' folder.
                    connection = Application.StartupPath + "\Data\Zalvilin.mdf"
                Else
                    ' A value starting with a pipe keeps only the text after the last pipe, so
                    ' "|X|\Data\db.mdf" becomes StartupPath + "\Data\db.mdf"; other values are
                    ' used as full paths.
                    If connection.IndexOf("|") = 0 Then
                        Dim endindex As Integer = connection.LastIndexOf("|")
                        connection = Application.StartupPath + connection.Substring(endindex + 1)
                    End If
                End If
                If Not IO.File.Exists(connection) Then
                    Throw New FileNotFoundException
                End If
                CheckDirctory()
                ' The copy keeps the source file name, so repeated backups of the same file share
                ' one target path.
                Dim targetFileName As String = Application.StartupPath + "\Backup\" + Path.GetFileName(connection)
                If IO.File.Exists(targetFileName) Then
                    ' The grandparent control's caption is used as the box title, so the control
                    ' must be nested two levels deep when this runs.
                    If MyBox.Show(Pub.Lang.GetString("Form_LorrilorBackup_Message_FileExisted_OverwriteConfirm"), Me.Parent.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Exit Sub
                    End If
                    ' The old copy is deleted only after the restart question is answered Yes.
                End If

                If MyBox.Show(Pub.Lang.GetString("Form_LorrilorBackup_Message_ToReboot_Confirm"), Me.Parent.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
                If IO.File.Exists(targetFileName) Then
                    IO.File.Delete(targetFileName)
                End If
                ' The backup is not done in this process: only the action is recorded before the
                ' external program starts and the application closes.
                Pub.Func.WriteConfig("Application/BackupRestore/Action", "Backup")
                Process.Start("BackupRestore.exe")
                Application.Exit()
            Case Pub.DBFactory.DatabaseType.MSSQL
                Dim store As New MSSQLDBStore
                store.BackupDatabase()
        End Select

    End Sub
    Public Sub CheckDirctory()
        Dim path As String = Application.StartupPath + "\Backup\"
        If Not IO.Directory.Exists(path) Then
            IO.Directory.CreateDirectory(path)
        End If
    End Sub
    Public ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_LorrilorBackup_Step_Ready")
        End Get
    End Property
    Public Sub SetLang()
        lbl_DBType_Tip.Text = Pub.Lang.GetString("Form_LorrilorBackup_Label_CurrentDatabase")
    End Sub
End Class
