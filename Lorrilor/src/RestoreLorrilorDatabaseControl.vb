Imports System.IO
Imports Pub
Public Class RestoreLorrilorDatabaseControl
    Inherits System.Windows.Forms.UserControl
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Select Case DBFactory.DBType
            Case DBFactory.DatabaseType.Access
                lbl_DB_Des.Text = "Microsoft Access"

            Case DBFactory.DatabaseType.SQLEpress
                lbl_DB_Des.Text = "Microsoft SQL Express"
                If Not Directory.Exists(myD) Then
                    Directory.CreateDirectory(myD)
                End If
                ReadFileList()

            Case DBFactory.DatabaseType.SQLSever
                lbl_DB_Des.Text = "Microsoft SQL Server"
                lbl_FileList.Visible = False
                ListView1.Visible = False
        End Select
        Formator.SetCommonBackColor(ListView1)
        SetLang()
    End Sub
    ''' <summary>
    ''' This initializer runs before the constructor body, so the path is set before New uses it.
    ''' Keep the trailing backslash, since the path is joined to file names without a separator.
    ''' </summary>
    Private myD As String = Application.StartupPath + "\Backup\"
    Private Sub ReadFileList()
        ' Any failure is swallowed and leaves the list empty or partly filled.
        Try
            Dim dirinfo As New DirectoryInfo(myD)
            Select Case DBFactory.DBType
                Case DBFactory.DatabaseType.Access
                Case DBFactory.DatabaseType.SQLEpress
                    Dim finfo As FileInfo
                    Dim itm As ListViewItem
                    ' Only the top folder is searched, and only for .mdf files.
                    For Each finfo In dirinfo.GetFiles("*.mdf")

                        itm = New ListViewItem(finfo.Name)
                        itm.SubItems.Add(finfo.LastWriteTime.ToString)
                        itm.SubItems.Add(myD)
                        ListView1.Items.Add(itm)
                    Next
                Case DBFactory.DatabaseType.SQLSever
            End Select
        Catch ex As Exception

        End Try
    End Sub
    Public ReadOnly Property IsSelected() As Boolean
        Get

            ' With SQL Server the list is hidden and no file is needed, so the step always counts
            ' as selected.
            If Not ListView1.Visible Then Return True
            If ListView1.SelectedItems.Count <= 0 Then
                Return False

            Else
                Return True
            End If
        End Get
    End Property
    Public Sub DoRestore()

        Dim mypath As String = Func.GetNodeValue("Connection/FilePath")
        Select Case DBFactory.DBType
            Case DBFactory.DatabaseType.Access


            Case DBFactory.DatabaseType.SQLEpress
                If ListView1.SelectedItems.Count <= 0 Then
                    Throw New Exception(Lang.GetString("Form_LorrilorRestore_Message_SelectOneFile"))
                End If
                ' The caption comes from the control's grandparent, so the control must sit two
                ' levels inside a titled container.
                If MyBox.Show(Lang.GetString("Form_LorrilorRestore_Message_Reboot_Confirm"), Me.Parent.Parent.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
                ' Choosing No returns before anything is written, so the config is left untouched.
                Func.WriteConfig("Application/BackupRestore/Action", "Restore")
                ' The folder column ends in a backslash, so appending the file name gives a full
                ' path, e.g. "C:\App\Backup\" + "data.mdf" = "C:\App\Backup\data.mdf".
                Func.WriteConfig("Application/BackupRestore/DBFile", ListView1.SelectedItems.Item(0).SubItems(2).Text + ListView1.SelectedItems.Item(0).SubItems(0).Text)
                Process.Start("BackupRestore.exe")
                System.Windows.Forms.Application.Exit()
            Case DBFactory.DatabaseType.SQLSever
                Dim mss As New MSSQLDBStore
                mss.RestoreDatabase()
        End Select
    End Sub
    Public Sub CheckDirctory()
        Dim path As String = Application.StartupPath + "\Backup\"

        If Not Directory.Exists(path) Then
            Directory.CreateDirectory(path)
        End If
    End Sub
    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_LorrilorRestore_Step_SelectFile")
        End Get
    End Property
    Public Sub SetLang()

        lbl_DBType_Tip.Text = Lang.GetString("Form_LorrilorBackup_Label_CurrentDatabase")
        col_Date.Text = Lang.GetString("Form_LorrilorRestore_FileColumn_LastModifiedDate")
        col_FileName.Text = Lang.GetString("Form_LorrilorRestore_FileColumn_FileName")
        col_FilePath.Text = Lang.GetString("Form_LorrilorRestore_FileColumn_OwnerDirectory")
        lbl_FileList.Text = Lang.GetString("Form_LorrilorRestore_Label_BackupFileList")


    End Sub
End Class
