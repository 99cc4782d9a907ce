Imports Pub

''' <summary>
''' Setting -> Person: the person list, one page at a time through DBStore.LoadPersonPage, beside
''' the person groups. A group chosen on the left narrows the list to its members and is the group
''' that new and downloaded persons join. The list opens the person screens: add and modify
''' (frm_Person_Add), batch modify, fast registration, import from Excel, download from a terminal
''' by user ID, upload to terminals, the recycle bin, and the group dialog (frm_PersonGroupAdd).
''' </summary>
Public Class frm_PersonGroup
    Implements IForm

    Dim ShowOffWork As Boolean = False

    Private WithEvents MultiPageDatagridviewControl1 As MultiPageDatagridviewControl = Nothing
    Private WithEvents DataGridView1 As DataGridView = Nothing

    ''' <summary>
    ''' The Find filter, kept so a refresh after an add or modify shows the same persons.
    ''' </summary>
    Dim FindStr As String = String.Empty

    ''' <summary>
    ''' The person fields frm_Person_Import takes, with the caption that names each one as a column
    ''' header of the Excel file.
    ''' </summary>
    Private Shared ReadOnly ImportFields As String(,) = {
        {"UserID", "Form_Person_UserID"}, {"EmployeeID", "Form_Person_EmployeeID"}, {"CardNo", "Form_Person_CardNo"},
        {"Name", "Form_Person_Name"}, {"Department", "Form_Person_Department"}, {"UserType", "Form_Person_UserType"},
        {"BypassTimeZoneLevel", "Form_Person_BypassTimeZoneLevel"}, {"UserEnabled", "Form_Person_IsEnabled"},
        {"CheckExpire", "Form_Person_CheckExpire"}, {"ExpireFrom", "Form_Person_CheckExpire_From"},
        {"ExpireTo", "Form_Person_CheckExpire_To"}, {"PersonalPassword", "Form_Person_PersonalPassword"},
        {"Group01", "Form_Person_Group01"}, {"Group02", "Form_Person_Group02"}, {"Group03", "Form_Person_Group03"},
        {"Group04", "Form_Person_Group04"}, {"WorkStatus", "Form_Person_WorkStatus"}, {"Sex", "Form_Person_Sex"},
        {"LastName", "Form_Person_LastName"}, {"FirstName", "Form_Person_FirstName"}, {"NickName", "Form_Person_Nickname"},
        {"EnglishName", "Form_Person_EnglishName"}, {"WorkUnit", "Form_Person_WorkUnit"}, {"Position", "Form_Person_Position"},
        {"Title", "Form_Person_WorkTitle"}, {"SkillLevel", "Form_Person_SkillLevel"}, {"BirthDate", "Form_Person_BirthDate"},
        {"MaritalStatus", "Form_Person_MaritalStatus"}, {"EntryDate", "Form_Person_EntryDate"},
        {"DismissionDate", "Form_Person_DismissionDate"}, {"CredentialName", "Form_Person_CredentialName"},
        {"CredentialNo", "Form_Person_CredentialNo"}, {"Education", "Form_Person_Education"}, {"Major", "Form_Person_Major"},
        {"GraduationSchool", "Form_Person_GraduationSchool"}, {"GraduationDate", "Form_Person_GraduationDate"},
        {"WorkPhone", "Form_Person_WorkPhone"}, {"PersonalPhone", "Form_Person_PersonalPhone"},
        {"FamilyPhone", "Form_Person_FamilyPhone"}, {"WorkEmail", "Form_Person_WorkEmail"},
        {"PersonalEmail", "Form_Person_PersonaEmail"}, {"Postcode", "Form_Person_Postcode"},
        {"FamilyAddress", "Form_Person_FamilyAddress"}, {"OtherContacts", "Form_Person_OtherContacts"},
        {"SocialSecurityNo", "Form_Person_SocialSecurityNo"}, {"PoliticalStatus", "Form_Person_PoliticalStatus"},
        {"Religion", "Form_Person_Religion"}, {"Nation", "Form_Person_Nation"}, {"NativePlace", "Form_Person_NativePlace"},
        {"Hobby", "Form_Person_Hobby"}, {"Note", "Form_Person_Note"}}

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Try
            Dim LoadHandle As New MultiPageDatagridviewControl.DoPagingHandler(AddressOf Globals.DBStore.LoadPersonPage)
            MultiPageDatagridviewControl1 = New MultiPageDatagridviewControl(LoadHandle)
            MultiPageDatagridviewControl1.Dock = DockStyle.Fill
            SplitContainer1.Panel2.Controls.Add(Me.MultiPageDatagridviewControl1)

            Globals.Formator.SetToolbar(Me.ToolStrip1)

            ini()

            DataGridView1 = MultiPageDatagridviewControl1.DataGridView1
            DataGridView1.ShowCellToolTips = False

            Me.SetLang()

            ' Shared events: removed again when the form closes.
            AddHandler frm_Person_Add.OnRefreshEvent, AddressOf OnPersonChanged
            AddHandler frm_Person_FastReg.OnRefresh, AddressOf OnPersonChanged
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frm_PersonGroup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler frm_Person_Add.OnRefreshEvent, AddressOf OnPersonChanged
        RemoveHandler frm_Person_FastReg.OnRefresh, AddressOf OnPersonChanged
    End Sub

    Private Sub frm_PersonGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConfig()
        Application.DoEvents()

        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        ' Selecting the "all persons" node loads the first page.
        LoadGroup(0)
    End Sub

    Sub ini()
        MultiPageDatagridviewControl1.AutoGenerateColumns = False

        Dim column As DataGridViewColumn = Nothing
        Dim columnNames As String() = {"ID", "UserID", "EmployeeID", "CardNo", "Name", "Department", "Group01", "Group02", "Group03", "Group04", "Note"}
        For Each columnName As String In columnNames
            column = New DataGridViewColumn(New DataGridViewTextBoxCell())
            column.Name = columnName
            column.DataPropertyName = columnName
            column.SortMode = DataGridViewColumnSortMode.Automatic
            MultiPageDatagridviewControl1.Columns.Add(column)
        Next

        MultiPageDatagridviewControl1.Columns.Item("ID").Visible = False
        MultiPageDatagridviewControl1.Columns.Item("Note").MinimumWidth = 120
        MultiPageDatagridviewControl1.Columns.Item("Note").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Public Sub LoadConfig()
        ' As in frm_PersonLift: only "1" shows the persons who have left.
        ShowOffWork = (Func.GetNodeValue("Person/ShowOffWorkPerson") = "1")
    End Sub

#Region "Person groups"
    ''' <summary>
    ''' The person group selected on the left; 0 is the "all persons" node (no group).
    ''' </summary>
    Private ReadOnly Property CurrentGroupID() As Integer
        Get
            If IsNothing(tv_Group.SelectedNode) Then Return 0
            Return CInt(tv_Group.SelectedNode.Tag)
        End Get
    End Property

    ''' <summary>
    ''' Fills the tree from DBStore.LoadPersonGroup and selects the group SelectGroupID (the root
    ''' when it is gone), which loads its persons.
    ''' </summary>
    Private Sub LoadGroup(ByVal SelectGroupID As Integer)
        Try
            tv_Group.BeginUpdate()
            tv_Group.Nodes.Clear()
            Dim Root As TreeNode = tv_Group.Nodes.Add(Lang.GetString("Form_PersonGroup_Label_AllPerson"))
            Root.Tag = 0
            Dim SelectNode As TreeNode = Root
            Using dt As DataTable = DBStore.LoadPersonGroup("")
                For Each dr As DataRow In dt.Rows
                    Dim Node As TreeNode = Root.Nodes.Add(CStr(dr("GroupName")))
                    Node.Tag = CInt(dr("GroupID"))
                    Node.ToolTipText = dr("Note").ToString
                    If CInt(dr("GroupID")) = SelectGroupID Then SelectNode = Node
                Next
            End Using
            Root.Expand()
            tv_Group.EndUpdate()
            ' Selecting the same node again raises no AfterSelect, so the list is loaded here.
            tv_Group.SelectedNode = Nothing
            tv_Group.SelectedNode = SelectNode
        Catch ex As Exception
            tv_Group.EndUpdate()
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tv_Group_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv_Group.AfterSelect
        btn_GroupModify.Enabled = btn_GroupAdd.Enabled AndAlso CurrentGroupID > 0
        btn_GroupDelete.Enabled = btn_GroupModify.Enabled
        FindStr = String.Empty
        LoadData()
    End Sub

    Private Sub btn_GroupAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GroupAdd.Click
        Dim frm As New frm_PersonGroupAdd
        If frm.ShowDialog() = DialogResult.OK Then
            LoadGroup(CurrentGroupID)
        End If
    End Sub

    Private Sub btn_GroupModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GroupModify.Click, tv_Group.DoubleClick
        If CurrentGroupID <= 0 OrElse Not btn_GroupModify.Enabled Then Return
        Dim frm As New frm_PersonGroupAdd
        frm.IsAdd = False
        frm.GroupID = CurrentGroupID
        ' frm_PersonGroupAdd loads the group's terminals and members itself, its name and note
        ' come from here.
        frm.txtName.Text = tv_Group.SelectedNode.Text
        frm.txtNote.Text = tv_Group.SelectedNode.ToolTipText
        If frm.ShowDialog() = DialogResult.OK Then
            LoadGroup(CurrentGroupID)
        End If
    End Sub

    Private Sub btn_GroupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GroupDelete.Click
        If CurrentGroupID <= 0 Then Return
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), tv_Group.SelectedNode.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            Dim pg As New DBData.PersonGroup
            pg.GroupID = CurrentGroupID
            DBStore.DeletePersonGroup(pg)
            LoadGroup(0)
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Person list"
    ''' <summary>
    ''' Loads the first page of the persons of the selected group that FindStr leaves.
    ''' </summary>
    Public Sub LoadData()
        DataGridView1.DataSource = Nothing
        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()

            Dim Filter As String = FindStr
            If CurrentGroupID > 0 Then
                Filter &= " AND PersonGroupID=" & CurrentGroupID.ToString
            End If
            If Not ShowOffWork Then
                Filter &= " AND WorkStatus=1"
            End If
            MultiPageDatagridviewControl1.LoadFirstPage(Filter, "")
            MyFunc.SetStatusBarOfMainForm(CStr(DataGridView1.RowCount), frmMain.StatusItemType.ItemCount)
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text + "(LoadData)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
        End Try
    End Sub

    Public Sub LoadData(ByVal FindStr As String)
        Me.FindStr = FindStr
        LoadData()
    End Sub

    ''' <summary>
    ''' frm_Person_Add and frm_Person_FastReg raise their Shared refresh events from the UI thread
    ''' after a save.
    ''' </summary>
    Private Sub OnPersonChanged()
        If Me.IsDisposed Then Return
        LoadData()
    End Sub

    Private Function SelectedEmployeeIDList() As List(Of String)
        Dim l As New List(Of String)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            l.Add(CStr(row.Cells("EmployeeID").Value))
        Next
        Return l
    End Function

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData(String.Empty)
    End Sub

    Private Sub btn_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Find.Click
        Dim dofind As New frm_Find.DoFindHandler(AddressOf LoadData)
        Dim FindFrm As New frm_Find(dofind, "Person")

        Dim dt As System.Data.DataTable = New System.Data.DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Value")
        For Each col As DataGridViewColumn In Me.DataGridView1.Columns
            If col.DataPropertyName = "ID" Then Continue For
            Dim row As System.Data.DataRow = dt.NewRow
            row("Name") = col.HeaderText
            row("Value") = col.DataPropertyName
            dt.Rows.Add(row)
        Next
        FindFrm.DataSource = dt
        FindFrm.Show()
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        frm_Person_Add.MifareDeviceType = Para.GetMifareDeviceType()
        Dim frm As New frm_Person_Add
        frm.IsAdd = True
        frm.PersonGroupID = CurrentGroupID
        frm.ShowDialog()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return
        Try
            Dim En As DBData.PersonEntity = DBStore.GetPerson_OnePersonEntity(CStr(DataGridView1.SelectedRows(0).Cells("EmployeeID").Value))
            If IsNothing(En) Then
                LoadData()
                Return
            End If
            frm_Person_Add.MifareDeviceType = Para.GetMifareDeviceType()
            Dim frm As New frm_Person_Add
            frm.IsAdd = False
            SetPersonIntoForm(frm, En)
            frm.ShowDialog()
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills frm_Person_Add with a stored person before it is shown: its Load takes what the
    ''' controls hold as the person as loaded (photo, work status, the entity to compare with).
    ''' </summary>
    Private Sub SetPersonIntoForm(ByVal frm As frm_Person_Add, ByVal En As DBData.PersonEntity)
        With frm
            .UserID = En.UserID
            .LastUserID = En.LastUserID
            .PersonGroupID = En.PersonGroupID
            .FaceData = En.FaceData
            .txt_EmployeeID.Text = En.EmployeeID
            If Not String.IsNullOrEmpty(En.CardNo) Then .txt_CardNo.Text = Format.CardNo.FormatCardNo(En.CardNo)
            .txt_Name.Text = En.Name
            .cbo_Department.SelectedIndex = .cbo_Department.FindStringExact(En.Department)
            .cbo_UserType.SelectedIndex = En.UserType
            .cbo_BypassTimeZoneLevel.SelectedIndex = En.BypassTimeZoneLevel
            .chk_UserEnabled.Checked = En.UserEnabled
            .chk_CheckExpire.Checked = En.CheckExpire
            If En.ExpireFrom > .dtp_ExpireFrom.MinDate Then .dtp_ExpireFrom.Value = En.ExpireFrom
            If En.ExpireTo > .dtp_ExpireTo.MinDate Then .dtp_ExpireTo.Value = En.ExpireTo
            .txt_PersonalPassword.Text = En.PersonalPassword
            .txt_PersonalPasswordConfirm.Text = En.PersonalPassword
            SelectGroup(.cbo_Group01, En.Group01)
            SelectGroup(.cbo_Group02, En.Group02)
            SelectGroup(.cbo_Group03, En.Group03)
            SelectGroup(.cbo_Group04, En.Group04)
            .cbo_Sex.Text = En.Sex
            .txt_LastName.Text = En.LastName
            .txt_FirstName.Text = En.FirstName
            .txt_NickName.Text = En.NickName
            .txt_EnglishName.Text = En.EnglishName
            .txt_WorkUnit.Text = En.WorkUnit
            .cbo_Position.Text = En.Position
            .cbo_Title.Text = En.Title
            .cbo_SkillLevel.Text = En.SkillLevel
            .txt_BirthDay.Text = DateText(En.BirthDate)
            .cbo_MaritalStatus.Text = En.MaritalStatus
            .txt_EntryDate.Text = DateText(En.EntryDate)
            .txt_DismissionDate.Text = DateText(En.DismissionDate)
            .cbo_CredentialName.Text = En.CredentialName
            .txt_CredentialNo.Text = En.CredentialNo
            .cbo_Education.Text = En.Education
            .txt_Major.Text = En.Major
            .txt_GraduatedSchool.Text = En.GraduationSchool
            .txt_GraduatedDate.Text = DateText(En.GraduationDate)
            .txt_WorkPhone.Text = En.WorkPhone
            .txt_PersonalPhone.Text = En.PersonalPhone
            .txt_FamilyPhone.Text = En.FamilyPhone
            .txt_WorkEmail.Text = En.WorkEmail
            .txt_PersonalEmail.Text = En.PersonalEmail
            .txt_Postcode.Text = En.Postcode
            .txt_FamilyAddress.Text = En.FamilyAddress
            .txt_OtherContacts.Text = En.OtherContacts
            .txt_SocialSecurityNo.Text = En.SocialSecurityNo
            .cbo_PoliticalStatus.Text = En.PoliticalStatus
            .cbo_Religion.Text = En.Religion
            .cbo_Nation.Text = En.Nation
            .cbo_NativePlace.Text = En.NativePlace
            .txt_Hobby.Text = En.Hobby
            .txt_Note.Text = En.Note
            ' After the dismission date, whose change handler sets the status to off work.
            .cbo_WorkStatus.SelectedIndex = IIf(En.WorkStatus = "1", 0, 1)
            If Not IsNothing(En.Photo) AndAlso En.Photo.Length > 0 Then
                .pic_Image.Image = Image.FromStream(New IO.MemoryStream(En.Photo))
            End If
            If Not IsNothing(En.FPList) Then .SetFingerImage(En.FPList, En.FPImagelist)
            If Not IsNothing(En.VeinList) Then .SetVein(En.VeinList)
        End With
    End Sub

    ''' <summary>
    ''' Group items read "[GroupID]:Name" (frm_Person_Add.IniComponent).
    ''' </summary>
    Private Shared Sub SelectGroup(ByVal cbo As ComboBox, ByVal GroupID As Integer)
        For i As Integer = 0 To cbo.Items.Count - 1
            If cbo.Items(i).ToString.StartsWith("[" & GroupID.ToString & "]") Then
                cbo.SelectedIndex = i
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' A date never set comes back as DateTime.MinValue and shows as an empty box.
    ''' </summary>
    Private Shared Function DateText(ByVal d As DateTime) As String
        If d = DateTime.MinValue Then Return String.Empty
        Return d.ToShortDateString()
    End Function

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm") & " " & DataGridView1.SelectedRows.Count.ToString, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        Try
            ' Deleted persons go to the recycle bin, from where they are restored or deleted for
            ' good.
            DBStore.Person_MoveToRecycleBin(SelectedEmployeeIDList())
            LoadData()
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_BatchModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BatchModify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return
        Dim frm As New frm_Person_ModifyBatch(SelectedEmployeeIDList())
        If frm.ShowDialog() = DialogResult.OK Then
            LoadData()
        End If
    End Sub

    Private Sub btn_FastReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FastReg.Click
        Dim frm As New frm_Person_FastReg
        frm.ShowDialog()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim dic As New Dictionary(Of String, String)
        For i As Integer = 0 To ImportFields.GetLength(0) - 1
            dic.Add(ImportFields(i, 0), Lang.GetString(ImportFields(i, 1)))
        Next
        Dim frm As New frm_Person_Import(dic)
        If frm.ShowDialog() = DialogResult.OK Then
            LoadData()
        End If
    End Sub

    Private Sub btn_DownloadByID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DownloadByID.Click
        ' The terminals of the selected group are offered; the first one chosen is asked.
        Dim frmChoose As New frm_ChooseTerminal(CurrentGroupID)
        If frmChoose.ShowDialog() <> DialogResult.OK OrElse frmChoose.SelectedTerminalList.Count = 0 Then Return
        For Each kvp As KeyValuePair(Of Integer, String) In frmChoose.SelectedTerminalList
            Dim frm As New frm_Person_DownloadByID(kvp.Key, kvp.Value)
            frm.PersonGroupID = CurrentGroupID
            If frm.ShowDialog() = DialogResult.OK Then
                LoadData()
            End If
            Exit For
        Next
    End Sub

    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Return
        Try
            UploadPersons(SelectedEmployeeIDList(), CurrentGroupID)
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the stored persons of EmployeeIDList that are on work with a user ID to the terminals
    ''' chosen (those of the person group PersonGroupID, all for 0): one
    ''' RegisterModifyUserDataRequest a person and terminal, filled as AutoRegisterUserControl fills
    ''' it, with the person's card, fingerprints, veins and face, and the doors and time zones of the
    ''' person's groups on that terminal (FuncInst.SetDoorAccession, used when groups are canceled).
    ''' </summary>
    Friend Shared Sub UploadPersons(ByVal EmployeeIDList As List(Of String), ByVal PersonGroupID As Integer)
        Dim Persons As New List(Of DBData.PersonEntity)
        For Each EmployeeID As String In EmployeeIDList
            Dim En As DBData.PersonEntity = DBStore.GetPerson_OnePersonEntity(EmployeeID)
            If Not IsNothing(En) AndAlso En.WorkStatus = "1" AndAlso En.UserID > 0 Then Persons.Add(En)
        Next
        If Persons.Count = 0 Then Return

        Dim frmChoose As New frm_ChooseTerminal(PersonGroupID)
        If frmChoose.ShowDialog() <> DialogResult.OK Then Return
        Dim Access As New FuncInst
        Dim lstEA As New List(Of TaldaLia.Service.ExecuteArgz)
        Dim lstName As New List(Of String)
        For Each kvp As KeyValuePair(Of Integer, String) In frmChoose.SelectedTerminalList
            For Each En As DBData.PersonEntity In Persons
                Dim req As New TaldaLia.Request.RegisterModifyUserDataRequest(kvp.Key)
                req.EmployeeID = En.EmployeeID
                req.UserID = En.UserID
                req.CardNo = En.CardNo
                req.UserName = En.Name
                req.UserType = En.UserType
                req.BypassTimeZoneLevel = En.BypassTimeZoneLevel
                req.EnabledStatus = En.UserEnabled
                req.CheckExpire = En.CheckExpire
                req.ExpiredFrom = En.ExpireFrom
                req.ExpiredTo = En.ExpireTo
                req.PersonalPassword = En.PersonalPassword
                req.Group01 = En.Group01
                req.Group02 = En.Group02
                req.Group03 = En.Group03
                req.Group04 = En.Group04
                req.OverWrite = True
                req.FPList = En.FPList
                req.FingerCheckSum = En.FingerCheckSum
                req.VeinList = En.VeinList
                req.FaceData = En.FaceData
                Access.SetDoorAccession(kvp.Key, req)
                lstEA.Add(New TaldaLia.Service.ExecuteArgz(kvp.Value, req))
                lstName.Add(En.Name)
            Next
        Next
        Dim frm As Form = Executor.CreateForm(lstEA, lstName, "")
        frm.ShowDialog()
    End Sub

    Private Sub btn_RecycleBin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RecycleBin.Click
        Dim frm As New frm_Person_RecycleBin
        frm.ShowDialog()
        If frm.IsUpdated Then
            LoadData()
        End If
    End Sub

    ''' <summary>
    ''' An empty handler stops the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
    End Sub

    ''' <summary>
    ''' CardNo is stored as decimal text and shown in the card number format of the options.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If DataGridView1.Columns(e.ColumnIndex).Name = "CardNo" AndAlso Not IsNothing(e.Value) AndAlso Not IsDBNull(e.Value) Then
            e.Value = Pub.Format.CardNo.FormatCardNo(CStr(e.Value)) : e.FormattingApplied = True
        End If
    End Sub

    Private Sub MultiPageDatagridviewControl1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MultiPageDatagridviewControl1.CellDoubleClick
        If MultiPageDatagridviewControl1.SelectedRows.Count <= 0 Then Exit Sub
        If (Not btn_Modify.Enabled) Then Exit Sub
        btn_Modify_Click(Nothing, Nothing)
    End Sub
#End Region

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_Person_Title")

        Me.btn_Add.Text = Lang.GetString("Form_Button_Add")
        Me.btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        Me.btn_Find.Text = Lang.GetString("Form_Button_Find")
        Me.btn_BatchModify.Text = Lang.GetString("Form_Person_Button_BatchModify")
        Me.btn_FastReg.Text = Lang.GetString("Form_FastRegUser")
        Me.btn_Import.Text = Lang.GetString("Form_Button_Import")
        Me.btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")
        Me.btn_DownloadByID.Text = Lang.GetString("Form_Person_Button_DownloadSpecifiedUser")
        Me.btn_RecycleBin.Text = Lang.GetString("Form_RecycleBin_Title")

        Me.lbl_PersonGroup.Text = Lang.GetString("Form_PersonGroup_Title")
        Me.btn_GroupAdd.Text = Lang.GetString("Form_Button_Add")
        Me.btn_GroupModify.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_GroupDelete.Text = Lang.GetString("Form_Button_Delete")

        With Me.MultiPageDatagridviewControl1
            .Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
            .Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
            .Columns("CardNo").HeaderText = Lang.GetString("Form_Person_CardNo")
            .Columns("Name").HeaderText = Lang.GetString("Form_Person_Name")
            .Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
            .Columns("Group01").HeaderText = Lang.GetString("Form_Person_Group01")
            .Columns("Group02").HeaderText = Lang.GetString("Form_Person_Group02")
            .Columns("Group03").HeaderText = Lang.GetString("Form_Person_Group03")
            .Columns("Group04").HeaderText = Lang.GetString("Form_Person_Group04")
            .Columns("Note").HeaderText = Lang.GetString("Form_Person_Note")
        End With
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled and the other rights are not checked.
        If Smc.Read = False Then
            Me.Enabled = False
            Return
        End If

        If Not Smc.WriteDatabase Then
            For Each btn As ToolStripItem In New ToolStripItem() {btn_Add, btn_Modify, btn_Delete, btn_BatchModify, btn_FastReg, btn_Import, btn_RecycleBin, btn_GroupAdd, btn_GroupModify, btn_GroupDelete}
                btn.Enabled = False
            Next
        End If

        If Not Smc.OperateTerminal Then Me.btn_UpLoad.Enabled = False
        ' Downloading from a terminal needs the terminal right and writes into the database.
        If Not Smc.OperateTerminal OrElse Not Smc.WriteDatabase Then
            Me.btn_DownloadByID.Enabled = False
        End If
    End Sub
End Class
