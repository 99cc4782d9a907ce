' Lets the user pair columns of an outside data source, taken from DBStoreImportPerson.GetColumns,
' with person fields, and hands the pairs out as a DataTable for an import. Unused choices sit in
' two pools: the outside columns in cbo_OutFeild's items, and the person fields in
' PersonFeildTable, which is bound to cbo_PersonFeild. Adding a pair moves one entry from each
' pool into srcTable, and deleting moves them back. Assigning BangDingTable replays saved pairs
' against the pools. ini must run first so that both tables have their columns and the combo and
' grid are bound.
Imports Pub
Public Class SelectColumnToPersonControl
    ''' <summary>
    ''' Holds the chosen pairs shown in DataGridView1, one row per pair; an outside column and a
    ''' person field each appear in at most one row, because adding takes both out of their pools.
    ''' </summary>
    Dim srcTable As New DataTable

    ''' <summary>
    ''' Builds the tables in ini, then fills the outside-column pool, then selects the first entry
    ''' of each combo so Add can work at once.
    ''' </summary>
    Public Sub New(ByVal cls As DBStoreImportPerson)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ini()
        Dim FieldList As List(Of String)
        ' Add any initialization after the InitializeComponent() call.
        FieldList = cls.GetColumns
        For i As Integer = 0 To FieldList.Count - 1
            cbo_OutFeild.Items.Add(FieldList(i))
        Next
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
        Formator.FormatButton(btnAdd)
        Formator.FormatButton(btnDelete)
        If cbo_PersonFeild.Items.Count > 0 Then
            cbo_PersonFeild.SelectedIndex = 0
        End If
        If cbo_OutFeild.Items.Count > 0 Then
            cbo_OutFeild.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Pool of person fields not yet paired; removing or adding a row here changes
    ''' cbo_PersonFeild's list directly through data binding.
    ''' </summary>
    Dim PersonFeildTable As New DataTable
    Public Sub ini()
        ' The grid builds no columns of its own, so the cell lookups by the names "OutFeild",
        ' "PersonFeild" and "PersonFeildName" rely on grid columns with those names.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.Dock = DockStyle.Fill
        ' Keys are the internal field names stored in a pair, and values are the localized
        ' captions shown to the user; Add would throw on a repeated key.
        Dim FeildList As New Dictionary(Of String, String)
        FeildList.Add("UserID", Lang.GetString("Form_Person_UserID"))
        FeildList.Add("EmployeeID", Lang.GetString("Form_Person_EmployeeID"))
        FeildList.Add("CardNo", Lang.GetString("Form_Person_CardNo"))
        FeildList.Add("Name", Lang.GetString("Form_Person_Name"))
        FeildList.Add("Department", Lang.GetString("Form_Person_Department"))
        FeildList.Add("UserType", Lang.GetString("Form_Person_UserType"))
        FeildList.Add("BypassTimeZoneLevel", Lang.GetString("Form_Person_BypassTimeZoneLevel"))
        FeildList.Add("UserEnabled", Lang.GetString("Form_Person_IsEnabled"))
        FeildList.Add("CheckExpire", Lang.GetString("Form_Person_CheckExpire"))
        FeildList.Add("ExpireFrom", Lang.GetString("Form_Person_CheckExpire_From"))
        FeildList.Add("ExpireTo", Lang.GetString("Form_Person_CheckExpire_To"))
        FeildList.Add("PersonalPassword", Lang.GetString("Form_Person_PersonalPassword"))
        FeildList.Add("Group01", Lang.GetString("Form_Person_Group01"))
        FeildList.Add("Group02", Lang.GetString("Form_Person_Group02"))
        FeildList.Add("Group03", Lang.GetString("Form_Person_Group03"))
        FeildList.Add("Group04", Lang.GetString("Form_Person_Group04"))
        FeildList.Add("Sex", Lang.GetString("Form_Person_Sex"))
        FeildList.Add("LastName", Lang.GetString("Form_Person_LastName"))
        FeildList.Add("FirstName", Lang.GetString("Form_Person_FirstName"))
        FeildList.Add("NickName", Lang.GetString("Form_Person_Nickname"))
        FeildList.Add("EnglishName", Lang.GetString("Form_Person_EnglishName"))
        FeildList.Add("WorkUnit", Lang.GetString("Form_Person_WorkUnit"))
        FeildList.Add("Position", Lang.GetString("Form_Person_Position"))
        FeildList.Add("Title", Lang.GetString("Form_Person_WorkTitle"))
        FeildList.Add("SkillLevel", Lang.GetString("Form_Person_SkillLevel"))
        FeildList.Add("BirthDate", Lang.GetString("Form_Person_BirthDate"))
        FeildList.Add("MaritalStatus", Lang.GetString("Form_Person_MaritalStatus"))
        FeildList.Add("EntryDate", Lang.GetString("Form_Person_EntryDate"))
        FeildList.Add("DismissionDate", Lang.GetString("Form_Person_DismissionDate"))
        FeildList.Add("CredentialName", Lang.GetString("Form_Person_CredentialName"))
        FeildList.Add("CredentialNo", Lang.GetString("Form_Person_CredentialNo"))
        FeildList.Add("Education", Lang.GetString("Form_Person_Education"))
        FeildList.Add("Major", Lang.GetString("Form_Person_Major"))
        FeildList.Add("GraduationSchool", Lang.GetString("Form_Person_GraduationSchool"))
        FeildList.Add("GraduationDate", Lang.GetString("Form_Person_GraduationDate"))
        FeildList.Add("WorkPhone", Lang.GetString("Form_Person_WorkPhone"))
        FeildList.Add("PersonalPhone", Lang.GetString("Form_Person_PersonalPhone"))
        FeildList.Add("FamilyPhone", Lang.GetString("Form_Person_FamilyPhone"))
        FeildList.Add("WorkEmail", Lang.GetString("Form_Person_WorkEmail"))
        FeildList.Add("PersonalEmail", Lang.GetString("Form_Person_PersonaEmail"))
        FeildList.Add("Postcode", Lang.GetString("Form_Person_Postcode"))
        FeildList.Add("FamilyAddress", Lang.GetString("Form_Person_FamilyAddress"))
        FeildList.Add("OtherContacts", Lang.GetString("Form_Person_OtherContacts"))
        FeildList.Add("SocialSecurityNo", Lang.GetString("Form_Person_SocialSecurityNo"))
        FeildList.Add("PoliticalStatus", Lang.GetString("Form_Person_PoliticalStatus"))
        FeildList.Add("Religion", Lang.GetString("Form_Person_Religion"))
        FeildList.Add("Nation", Lang.GetString("Form_Person_Nation"))
        FeildList.Add("NativePlace", Lang.GetString("Form_Person_NativePlace"))
        FeildList.Add("Hobby", Lang.GetString("Form_Person_Hobby"))
        FeildList.Add("Note", Lang.GetString("Form_Person_Note"))

        ' Columns are added without a type, so they use DataColumn's default String type.
        Dim FeildCol() As String = {"FeildName", "Caption"}
        For i As Integer = 0 To FeildCol.Length - 1
            Dim dc As New DataColumn
            dc.ColumnName = FeildCol(i)
            PersonFeildTable.Columns.Add(dc)
        Next
        Dim dr As DataRow
        For Each v As KeyValuePair(Of String, String) In FeildList
            dr = PersonFeildTable.NewRow
            dr("FeildName") = v.Key
            dr("Caption") = v.Value
            PersonFeildTable.Rows.Add(dr)
        Next
        ' The combo shows Caption, and SelectedValue gives the FeildName key that Add stores and
        ' that later lookups compare against.
        cbo_PersonFeild.DisplayMember = "Caption"
        cbo_PersonFeild.ValueMember = "FeildName"
        cbo_PersonFeild.DataSource = PersonFeildTable


        ' PersonFeild keeps the caption for display and PersonFeildName the key; Delete, the
        ' getter and the setter all match on PersonFeildName.
        Dim cols() As String = {"OutFeild", "PersonFeild", "PersonFeildName"}
        For i As Integer = 0 To cols.Length - 1
            Dim dc As New DataColumn
            dc.ColumnName = cols(i)
            srcTable.Columns.Add(dc)
        Next
        DataGridView1.DataSource = srcTable
    End Sub

    ''' <summary>
    ''' Requires a selection in both combos; focus moves to whichever one is empty instead of adding
    ''' a partial pair.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If cbo_OutFeild.SelectedIndex = -1 Then
            cbo_OutFeild.Focus()
            Exit Sub
        End If
        If cbo_PersonFeild.SelectedIndex = -1 Then
            cbo_PersonFeild.Focus()
            Exit Sub
        End If
        Dim dr As DataRow
        Try
            dr = srcTable.NewRow
            dr("OutFeild") = cbo_OutFeild.SelectedItem.ToString
            ' Text and SelectedValue are read before the field row is removed below, because that
            ' removal changes the combo's current selection.
            dr("PersonFeild") = cbo_PersonFeild.Text
            dr("PersonFeildName") = cbo_PersonFeild.SelectedValue
            srcTable.Rows.Add(dr)
            Dim k As DataRow
            ' Leaving the loop right after Remove keeps the For Each from moving on over a
            ' collection it has just changed.
            For Each k In PersonFeildTable.Rows
                If k("FeildName") = cbo_PersonFeild.SelectedValue Then
                    PersonFeildTable.Rows.Remove(k)
                    Exit For
                End If
            Next
            ' The chosen outside column leaves its pool too, so it cannot be paired twice.
            cbo_OutFeild.Items.RemoveAt(cbo_OutFeild.SelectedIndex)
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
        ' Reselects the first remaining entries, or leaves a combo empty when its pool is used up.
        If cbo_PersonFeild.Items.Count > 0 Then
            cbo_PersonFeild.SelectedIndex = 0
        End If
        If cbo_OutFeild.Items.Count > 0 Then
            cbo_OutFeild.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns each selected pair's outside column and person field to their pools and drops the
    ''' pairs from srcTable. Returned entries go to the end of each list, not back to their first
    ''' position.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If DataGridView1.SelectedRows.Count <= 0 Then
            Exit Sub
        End If
        Try
            Dim Dic As New Dictionary(Of String, String)
            ' Collects key to caption for every selected pair before any row is removed, since
            ' removing rows from srcTable would change the grid's selection.
            For i As Integer = DataGridView1.SelectedRows.Count - 1 To 0 Step -1
                Dim dgvr As DataGridViewRow = DataGridView1.SelectedRows(i)
                cbo_OutFeild.Items.Add(dgvr.Cells("OutFeild").Value)
                Dic.Add(dgvr.Cells("PersonFeildName").Value, dgvr.Cells("PersonFeild").Value)
            Next
            ' Walks backward so that RemoveAt does not shift the rows still to be checked.
            For i As Integer = srcTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = srcTable.Rows(i)
                If Dic.ContainsKey(dr("PersonFeildName")) = True Then
                    srcTable.Rows.RemoveAt(i)
                End If
            Next
            ' Rebuilds field rows from the saved key and caption, so each one shows again in
            ' cbo_PersonFeild.
            Dim Enu As Dictionary(Of String, String).Enumerator = Dic.GetEnumerator
            While (Enu.MoveNext)
                Dim ndr As DataRow = PersonFeildTable.NewRow
                ndr("FeildName") = Enu.Current.Key
                ndr("Caption") = Enu.Current.Value
                PersonFeildTable.Rows.Add(ndr)
            End While
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
        If cbo_PersonFeild.Items.Count > 0 Then
            cbo_PersonFeild.SelectedIndex = 0
        End If
        If cbo_OutFeild.Items.Count > 0 Then
            cbo_OutFeild.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Gives out the pairs only when some row maps to EmployeeID; with no rows, or none for
    ''' EmployeeID, it throws the localized message. The table returned is the same object the grid
    ''' shows.
    ''' </summary>
    Public Property BangDingTable() As DataTable
        Get
            For Each dr As DataRow In srcTable.Rows
                If dr("PersonFeildName") = "EmployeeID" Then
                    Return srcTable
                End If
            Next
            Throw New Exception(Lang.GetString("Message_Import_EmployeeIDNeeded"))
        End Get
        Set(ByVal value As DataTable)
            ' Takes the given table and keeps only the pairs whose outside column is still
            ' offered, using up the pool entries of the pairs it keeps. For example, with pairs
            ' Code→EmployeeID and Old→Name against outside columns Code and Tel, the Old row is
            ' dropped, Code leaves the combo and Tel stays, and EmployeeID leaves the field pool.
            srcTable = value
            Dim isFind As Boolean
            ' Goes backward so RemoveAt keeps the indices of the unvisited rows valid; the given
            ' table must have OutFeild and PersonFeildName columns.
            For i As Integer = srcTable.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = srcTable.Rows(i)
                isFind = False

                For Each v As String In cbo_OutFeild.Items
                    If v = dr("OutFeild") Then
                        isFind = True
                        Exit For
                    End If
                Next
                ' If two rows share an outside column, the one visited first removes it from the
                ' pool, so the other is then not found and is dropped.
                If isFind = False Then
                    srcTable.Rows.RemoveAt(i)
                Else
                    cbo_OutFeild.Items.Remove(dr("OutFeild"))
                    For Each k As DataRow In PersonFeildTable.Rows
                        If k("FeildName") = dr("PersonFeildName") Then
                            PersonFeildTable.Rows.Remove(k)
                            Exit For
                        End If
                    Next
                End If
            Next
            ' The grid is switched to the new table only after the filtering, because the grid
            ' still shows the old table until this point.
            DataGridView1.DataSource = srcTable

            If cbo_PersonFeild.Items.Count > 0 Then
                cbo_PersonFeild.SelectedIndex = 0
            End If
            If cbo_OutFeild.Items.Count > 0 Then
                cbo_OutFeild.SelectedIndex = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the localized description text for this column-binding control.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_Database_Control_Description_BindColumn")
        End Get
    End Property
    Sub SetLang()
        lbl_OutsideColumn.Text = Lang.GetString("Form_ImportPerson_Label_OutsideColumn")
        lbl_PersonColumn.Text = Lang.GetString("Form_ImportPerson_Label_UserColumn")
        lbl_ColumnAdded.Text = Lang.GetString("Form_ImportPerson_Label_ColumnBinded")

        ' Grid headers reuse the label texts so that both show the same localized wording.
        OutFeild.HeaderText = lbl_OutsideColumn.Text
        PersonFeild.HeaderText = lbl_PersonColumn.Text

        btnAdd.Text = Lang.GetString("Form_Button_Add")
        btnDelete.Text = Lang.GetString("Form_Button_Delete")

    End Sub
End Class
