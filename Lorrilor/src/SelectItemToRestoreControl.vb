''' <summary>
''' Lists the *.lorrilor backup files and records which kinds of data the chosen file holds and the
''' user keeps ticked. The Is* flags are only True for kinds present in the file's header and still
''' checked.
''' </summary>
Public Class SelectItemToRestoreControl

    Public ReadOnly Description As String = Pub.Lang.GetString("Form_LorrilorRestore_Step_SelectData")

    Public IsTerminal As Boolean = False
    Public IsTimeSetZoneDoorGroup As Boolean = False
    Public IsPerson As Boolean = False
    Public IsDepartment As Boolean = False
    Public IsWorkTitle As Boolean = False
    Public IsHoliday As Boolean = False

    ''' <summary>
    ''' Ends with a backslash so a bare file name from the list can be appended directly.
    ''' </summary>
    Dim myD As String = Application.StartupPath & "\Backup\"

    Public selectedFile As String = String.Empty
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()

        ' Creating the folder first keeps GetFiles from throwing when no backup has been made yet.
        If Not IO.Directory.Exists(myD) Then
            IO.Directory.CreateDirectory(myD)
        End If

        Dim dri As New IO.DirectoryInfo(myD)

        For Each fi As IO.FileInfo In dri.GetFiles("*.lorrilor")
            ListBox1.Items.Add(IO.Path.GetFileName(fi.FullName))
        Next

        If ListBox1.Items.Count > 0 Then
            ' Selecting the first file raises SelectedIndexChanged, so its items are shown as soon
            ' as the control is built.
            ListBox1.SelectedIndex = 0
        End If

        Formator.FormatButton(btn_Browse)
        Formator.SetCommonBackColor(ListBox1)
        Formator.SetCommonBackColor(pnl_ItemDetail)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Try
            If ListBox1.SelectedIndex < 0 Then Return

            ' The list holds file names only; the full path is rebuilt from the backup folder.
            selectedFile = myD & ListBox1.SelectedItem.ToString

            FindHeader(selectedFile)

        Catch ex As Exception
            MyBox.Show(ex.Message, If(Me.Parent IsNot Nothing AndAlso Me.Parent.Parent IsNot Nothing, Me.Parent.Parent.Text, String.Empty), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browse.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "*.lorrilor|*.lorrilor|*.*|*.*"

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_Path.Text = ofd.FileName
        Else
            Return
        End If

        Try

            ' If the header cannot be read, this throws before selectedFile changes, so the
            ' previous file stays selected.
            FindHeader(txt_Path.Text)
            selectedFile = txt_Path.Text

            If ListBox1.Items.Count > 0 Then
                If ListBox1.SelectedIndex >= 0 Then
                    ' Clearing the selection sets the index to -1, which the list handler ignores,
                    ' so the browsed file is not replaced.
                    ListBox1.ClearSelected()
                End If
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Parent.Parent.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub FindHeader(ByVal FileName As String)
        Dim XNodes As Xml.XmlNodeList = Pub.Func.GetXMLElement(FileName, "Header").ChildNodes

        ' Every flag is reset so kinds missing from the new file's header stay False.
        pnl_ItemDetail.Controls.Clear()
        IsHoliday = False
        IsTerminal = False
        IsDepartment = False
        IsPerson = False
        IsWorkTitle = False
        IsTimeSetZoneDoorGroup = False

        For Each xn As Xml.XmlNode In XNodes
            Select Case xn.Name
                Case "Terminal"
                    AddCheckBox(xn.Name, Pub.Lang.GetString("Form_Terminal_Title"))
                    IsTerminal = True
                Case "Person"
                    AddCheckBox(xn.Name, Pub.Lang.GetString("Form_Person_Title"))
                    IsPerson = True
                Case "Department"
                    AddCheckBox(xn.Name, Pub.Lang.GetString("Form_Department_Title"))
                    IsDepartment = True
                Case "WorkTitle"
                    AddCheckBox(xn.Name, Pub.Lang.GetString("Form_WorkTitle_Title"))
                    IsWorkTitle = True
                Case "Holiday"
                    AddCheckBox(xn.Name, Pub.Lang.GetString("Form_Holiday_Title"))
                    IsHoliday = True
                Case "Group"
                    ' One header entry covers time sets, time zones, doors and groups. This name
                    ' must match the case in CheckBox_Click.
                    AddCheckBox("TimesetTimezoneDoorGroup", Pub.Lang.GetString("Form_TimeSet_Title") & "," & Pub.Lang.GetString("Form_TimeZone_Title") & "," & Pub.Lang.GetString("Form_Door_Title") & "," & Pub.Lang.GetString("Form_Group_Title"))
                    IsTimeSetZoneDoorGroup = True
            End Select
        Next

    End Sub

    Sub AddCheckBox(ByVal Name As String, ByVal Title As String)
        Dim C As New CheckBox
        C.Name = Name
        C.Text = Title
        C.Dock = DockStyle.Top
        ' Checked is set before the handler is attached, so no event fires here; FindHeader sets
        ' the matching flag itself.
        C.Checked = True
        AddHandler C.CheckedChanged, AddressOf CheckBox_Click
        pnl_ItemDetail.Controls.Add(C)
    End Sub

    Sub CheckBox_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim C As CheckBox = CType(sender, CheckBox)
            Select Case C.Name
                Case "Terminal"
                    IsTerminal = C.Checked
                Case "Person"
                    IsPerson = C.Checked
                Case "Department"
                    IsDepartment = C.Checked
                Case "WorkTitle"
                    IsWorkTitle = C.Checked
                Case "Holiday"
                    IsHoliday = C.Checked
                Case "TimesetTimezoneDoorGroup"
                    IsTimeSetZoneDoorGroup = C.Checked
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Sub SetLang()
        btn_Browse.Text = Pub.Lang.GetString("Form_Button_Browse")
        lbl_FileList.Text = Pub.Lang.GetString("Form_LorrilorRestore_Label_FileList")
        lbl_ItemList.Text = Pub.Lang.GetString("Form_LorrilorRestore_Label_AvailableDataList")
    End Sub
End Class
