' A dialog that writes one new value for one chosen person field to a list of employee IDs. The
' constructor stores the IDs, formats and localizes the form and hooks Load, which lists the IDs
' and builds the field choices. Choosing a field refills cbo_Value and shows one editor, and the
' four VisibleChanged handlers hide the other editors and move the shown one to a shared spot. On
' OK, GetValue turns the visible editor into the string form the field needs. That string, the
' field key and the whole ID list then go to DBStore.UpdatePersonBatch.
Imports Pub

Public Class frm_Person_ModifyBatch
    ''' <summary>
    ''' IDs from the caller, shown in lst_Person and passed whole to the update in btn_OK_Click.
    ''' </summary>
    Dim _EmployeeIDList As List(Of String)

    ''' <summary>
    ''' Location cbo_Value had on Load; each editor is moved here when shown, so all editors occupy
    ''' one spot.
    ''' </summary>
    Dim _Point As Point
    ''' <summary>
    ''' Person settings table, loaded the first time a free-choice field needs it and reused on
    ''' later selections.
    ''' </summary>
    Dim _SettingTable As DataTable

    Public Sub New(ByVal EmployeeIDList As List(Of String))

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        _EmployeeIDList = EmployeeIDList

        Formator.FormatForm(Me)
        Formator.SetCommonBackColor(lst_Person)

        SetLang()

        ' Attached here rather than with Handles; Load runs after this constructor, once the
        ' form's layout is in place.
        AddHandler Me.Load, AddressOf frm_Person_ModifyBatch_Load

    End Sub
    ''' <summary>
    ''' Lists the persons the batch applies to and fills the field choices; the value editors all
    ''' take the place of cbo_Value.
    ''' </summary>
    Private Sub frm_Person_ModifyBatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Read before any editor is shown, because the VisibleChanged handlers move editors to
        ' this point and GenerateField below can already show one.
        _Point = cbo_Value.Location
        For Each EmployeeID As String In _EmployeeIDList
            ' Every ID is added in the checked state.
            lst_Person.Items.Add(EmployeeID, True)
        Next
        GenerateField()
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        Dim strValue As String = String.Empty

        ' GetValue returns False after focusing or reporting the bad input, so the dialog stays
        ' open with nothing written.
        If GetValue(strValue) = False Then Return

        Try
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the database call blocks the UI thread.
            Application.DoEvents()

            ' SelectedValue is the FieldName column, so the update receives the internal key (e.g.
            ' "Group02"), not the localized label.
            DBStore.UpdatePersonBatch(_EmployeeIDList, cbo_FieldName.SelectedValue, strValue)
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On failure the message is shown, the dialog stays open and Finally restores the
            ' cursor.
            MyBox.Show(ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Builds a two-column table of internal field key and localized label; row order is the
    ''' display order, with Department first.
    ''' </summary>
    Public Sub GenerateField()

        Dim dt As DataTable = New DataTable
        Dim col As DataColumn

        col = New DataColumn
        col.ColumnName = "FieldName"
        col.DataType = GetType(String)
        dt.Columns.Add(col)


        col = New DataColumn
        col.ColumnName = "Value"
        col.DataType = GetType(String)
        dt.Columns.Add(col)


        Dim dr As DataRow
        dr = dt.NewRow()
        dr.Item(0) = "Department"
        dr.Item(1) = Lang.GetString("Form_Person_Department")
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item(0) = "UserType"
        dr.Item(1) = Lang.GetString("Form_Person_UserType")
        dt.Rows.Add(dr)

        ' The bypass level row appears only when the shared flag on frm_Person_Add is set, so both
        ' forms offer the same fields.
        If frm_Person_Add.BypassTimeZoneLevelVisible Then
            dr = dt.NewRow()
            dr.Item(0) = "BypassTimeZoneLevel"
            dr.Item(1) = Lang.GetString("Form_Person_BypassTimeZoneLevel")
            dt.Rows.Add(dr)
        End If

        dr = dt.NewRow()
        dr.Item(0) = "UserEnabled"
        dr.Item(1) = Lang.GetString("Form_Person_IsEnabled")
        dt.Rows.Add(dr)

        dr = dt.NewRow()
        dr.Item(0) = "CheckExpire"
        dr.Item(1) = Lang.GetString("Form_Person_CheckExpire")
        dt.Rows.Add(dr)


        dr = dt.NewRow()
        dr.Item(0) = "PersonalPassword"
        dr.Item(1) = Lang.GetString("Form_Person_PersonalPassword")
        dt.Rows.Add(dr)

        '-- Group
        dr = dt.NewRow : dr.Item(0) = "Group01" : dr.Item(1) = Lang.GetString("Form_Person_Group01") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Group02" : dr.Item(1) = Lang.GetString("Form_Person_Group02") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Group03" : dr.Item(1) = Lang.GetString("Form_Person_Group03") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Group04" : dr.Item(1) = Lang.GetString("Form_Person_Group04") : dt.Rows.Add(dr)

        '-- Work
        dr = dt.NewRow : dr.Item(0) = "WorkUnit" : dr.Item(1) = Lang.GetString("Form_Person_WorkUnit") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "MaritalStatus" : dr.Item(1) = Lang.GetString("Form_Person_MaritalStatus") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Position" : dr.Item(1) = Lang.GetString("Form_Person_Position") : dt.Rows.Add(dr)
        ' The key "Title" selects the list loaded from DBStore.LoadTitle in
        ' cbo_FieldName_SelectedIndexChanged.
        dr = dt.NewRow : dr.Item(0) = "Title" : dr.Item(1) = Lang.GetString("Form_Person_WorkTitle") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "SkillLevel" : dr.Item(1) = Lang.GetString("Form_Person_SkillLevel") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "CredentialName" : dr.Item(1) = Lang.GetString("Form_Person_CredentialName") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "GraduationSchool" : dr.Item(1) = Lang.GetString("Form_Person_Education") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "PoliticalStatus" : dr.Item(1) = Lang.GetString("Form_Person_PoliticalStatus") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Religion" : dr.Item(1) = Lang.GetString("Form_Person_Religion") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Nation" : dr.Item(1) = Lang.GetString("Form_Person_Nation") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "NativePlace" : dr.Item(1) = Lang.GetString("Form_Person_NativePlace") : dt.Rows.Add(dr)
        dr = dt.NewRow : dr.Item(0) = "Note" : dr.Item(1) = Lang.GetString("Form_Person_Note") : dt.Rows.Add(dr)


        ' Member names are set before DataSource, so the selection change raised by binding
        ' already sees the key in SelectedValue.
        cbo_FieldName.ValueMember = "FieldName"
        cbo_FieldName.DisplayMember = "Value"
        cbo_FieldName.DataSource = dt
        ' Selecting the first row leads into cbo_FieldName_SelectedIndexChanged, which shows the
        ' Department editor.
        cbo_FieldName.SelectedIndex = 0

    End Sub

    Private Sub cbo_FieldName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_FieldName.SelectedIndexChanged
        ' Old choices are dropped on every field change so a list never mixes values of two
        ' fields.
        cbo_Value.Items.Clear()

        Application.DoEvents()

        ' Each case shows one editor; making it visible raises its VisibleChanged handler, which
        ' hides the rest.
        Select Case cbo_FieldName.SelectedValue
            Case "Department"

                cbo_Value.Visible = True
                ' Department names are first collected once each, in row order; child entries are
                ' inserted after their parent below.
                Using dtDep As DataTable = DBStore.LoadDepartment("")
                    If Not IsNothing(dtDep) Then
                        Dim list As New List(Of String)
                        For Each drDep As DataRow In dtDep.Rows
                            If Not list.Contains(drDep("Department")) Then
                                list.Add(drDep("Department"))
                            End If
                        Next

                        For iii As Int32 = 0 To list.Count - 1
                            cbo_Value.Items.Add(list(iii))
                        Next

                        ' Walking rows backwards and inserting each child right after its parent
                        ' keeps children in row order: rows Sales\East then Sales\West give Sales,
                        ' "  Sales\East", "  Sales\West". Indented children never match a parent
                        ' name in the inner search.
                        For jjj As Int32 = dtDep.Rows.Count - 1 To 0 Step -1
                            Dim drDep As DataRow = dtDep.Rows(jjj)
                            If String.IsNullOrEmpty(drDep("DepChild")) Then Continue For
                            For iii As Int32 = 0 To cbo_Value.Items.Count - 1
                                If drDep("Department") = cbo_Value.Items(iii).ToString Then

                                    cbo_Value.Items.Insert(iii + 1, "  " & drDep("Department") & "\" & drDep("DepChild"))
                                    Exit For

                                End If
                            Next
                        Next
                    End If

                End Using

            Case "Title"

                cbo_Value.Visible = True
                Using dtTitle As DataTable = DBStore.LoadTitle("")
                    If Not IsNothing(dtTitle) Then
                        For Each drDep As DataRow In dtTitle.Rows
                            cbo_Value.Items.Add(drDep("Title"))
                        Next
                    End If
                End Using

            Case "UserType"
                'UserType
                cbo_Value.Items.Add(Lang.GetString("Form_Person_UserType_NormalUser"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_UserType_Administrator"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_UserType_Visitor"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_UserType_GuardTouring"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_UserType_DefenseCard"))
                cbo_Value.SelectedIndex = 0
                cbo_Value.Visible = True

            Case "BypassTimeZoneLevel"

                ' With "None" at index 0 and L1 to L10 after it, the index equals the level: "L3"
                ' sits at index 3 and is sent as "3". The default is L1.
                cbo_Value.Items.Add("None")

                For i As Int32 = 1 To 10
                    cbo_Value.Items.Add("L" + i.ToString())
                Next

                cbo_Value.SelectedIndex = 1
                cbo_Value.Visible = True

            Case "PersonalPassword", "WorkUnit", "Note"

                txt_Value.Visible = True

            Case "UserEnabled"

                chk_IsEnabled.Visible = True

            Case "CheckExpire"

                pnl_CheckExpire.Visible = True

            Case "Group01", "Group02", "Group03", "Group04"
                cbo_Value.Visible = True
                Using dtGroup As DataTable = DBStore.LoadGroup("")
                    If Not IsNothing(dtGroup) Then
                        For Each drGroup As DataRow In dtGroup.Rows
                            ' Items read "[ID]:Name"; GetValue takes the text between the first
                            ' character and the first "]" as the value.
                            Dim Value As String = "[" & drGroup("GroupID") & "]:" & drGroup("Name")
                            cbo_Value.Items.Add(Value)
                        Next
                    End If
                End Using

                ' Defaults to the second group when at least two exist.
                If cbo_Value.Items.Count >= 2 Then
                    cbo_Value.SelectedIndex = 1
                End If
            Case "WorkStatus"

                cbo_Value.Visible = True
                cbo_Value.Items.Add(Lang.GetString("Form_Person_WorkStatus_OnWork"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_WorkStatus_OffWork"))

                ' Index 0 (on work) is sent as "1" by GetValue, index 1 as "0".
                cbo_Value.SelectedIndex = 0

            Case "MaritalStatus"
                cbo_Value.Visible = True
                cbo_Value.Items.Add(Lang.GetString("Form_Person_MaritalStatus_NotMarried"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_MaritalStatus_Married"))
                cbo_Value.Items.Add(Lang.GetString("Form_Person_MaritalStatus_Unkown"))

            ' The field key doubles as a column name in the settings table; empty cells are
            ' skipped, and an error such as a missing column is caught and shown.
            Case "Position", "SkillLevel", "CredentialName", "Education", "PoliticalStatus", "Religion", "Nation", "NativePlace"
                Try
                    If _SettingTable Is Nothing Then
                        _SettingTable = DBStore.LoadPersonSetting

                    End If

                    cbo_Value.Visible = True

                    For Each dr As DataRow In _SettingTable.Rows


                        If String.IsNullOrEmpty(dr.Item(cbo_FieldName.SelectedValue)) Then Continue For
                        cbo_Value.Items.Add(dr.Item(cbo_FieldName.SelectedValue))
                    Next

                Catch ex As Exception
                    MyBox.Show(ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End Try

        End Select

        ' Fields whose value is an index or ID must be picked from the list; the others allow
        ' typing a new value, which GetValue reads from Text.
        Select Case cbo_FieldName.SelectedValue
            Case "UserType", "BypassTimeZoneLevel", "WorkStatus", "Group01", "Group02", "Group03", "Group04"
                cbo_Value.DropDownStyle = ComboBoxStyle.DropDownList
            Case Else
                cbo_Value.DropDownStyle = ComboBoxStyle.DropDown

        End Select

    End Sub

    ''' <summary>
    ''' Reads whichever editor is visible, testing combo, text box, check box and expiry panel in
    ''' that order; returns True with strValue set, or False after focusing. With no editor visible
    ''' it returns True and leaves strValue unchanged.
    ''' </summary>
    Public Function GetValue(ByRef strValue As String) As Boolean

        If cbo_Value.Visible Then

            Select Case cbo_FieldName.SelectedValue
                Case "UserType", "BypassTimeZoneLevel", "WorkStatus", "Group01", "Group02", "Group03", "Group04"
                    ' Only fixed-list fields require a selection; a free-text combo may be sent
                    ' empty.
                    If cbo_Value.SelectedIndex = -1 Then
                        cbo_Value.Focus()
                        Return False
                    End If
            End Select


            Select Case cbo_FieldName.SelectedValue
                Case "UserType", "BypassTimeZoneLevel"
                    ' The Integer index is converted to its digits, e.g. 3 becomes "3".
                    strValue = cbo_Value.SelectedIndex
                Case "Group01", "Group02", "Group03", "Group04"

                    ' "[12]:Staff" has "]" at index 3, so Substring(1, 2) yields "12".
                    strValue = cbo_Value.SelectedItem.ToString.Substring(1, cbo_Value.SelectedItem.ToString.IndexOf("]") - 1)
                Case "WorkStatus"
                    strValue = IIf(cbo_Value.SelectedIndex = 0, "1", "0")

                Case Else

                    ' A child department shown as "  Sales\East" is sent as "Sales\East" after
                    ' Trim.
                    strValue = cbo_Value.Text.Trim


            End Select

        ElseIf txt_Value.Visible Then
            Select Case cbo_FieldName.SelectedValue

                Case "PersonalPassword"
                    ' Input rejected by Verify.IsPureNumberOrEmptyInTextBox stops here with False.
                    If Not Verify.IsPureNumberOrEmptyInTextBox(txt_Value) Then
                        Return False

                    End If

                    strValue = txt_Value.Text.Trim

                    ' An empty password passes; otherwise it must be 4 to 8 characters, so "123"
                    ' is refused and "1234" accepted.
                    If Not String.IsNullOrEmpty(strValue) Then
                        If strValue.Length < 4 OrElse strValue.Length > 8 Then
                            MyBox.Show(Lang.GetString("Message_PersonalPassword_LengthError"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txt_Value.Focus()
                            txt_Value.SelectAll()
                            Return False
                        End If
                    End If

                Case Else


                    strValue = txt_Value.Text.Trim


            End Select

            ' Whatever the field, the value sent from the text box is its trimmed text.
            strValue = txt_Value.Text.Trim



        ElseIf chk_IsEnabled.Visible Then

            ' Enabled is sent as "1", disabled as "0".
            strValue = IIf(chk_IsEnabled.Checked, "1", "0")
        ElseIf pnl_CheckExpire.Visible Then

            ' Sent as flag, start and end joined by "|"; both dates come from DateTime.ToString in
            ' the current culture and are included even when the check is off.
            strValue = IIf(chk_CheckExpire.Checked, "1", "0") & "|" & dtp_From.Value.ToString & "|" & dtp_To.Value.ToString()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Together these four handlers keep at most one editor visible; hiding the others raises their
    ''' handlers, which act only on becoming visible.
    ''' </summary>
    Private Sub cbo_Value_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_Value.VisibleChanged
        If cbo_Value.Visible Then
            txt_Value.Visible = False
            pnl_CheckExpire.Visible = False
            chk_IsEnabled.Visible = False

            cbo_Value.Location = _Point
            cbo_Value.Focus()

        End If
    End Sub
    Private Sub txt_Value_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Value.VisibleChanged
        If txt_Value.Visible Then
            cbo_Value.Visible = False
            pnl_CheckExpire.Visible = False
            chk_IsEnabled.Visible = False

            txt_Value.Location = _Point
            ' Cleared when shown so text typed for the previous editor does not carry over.
            txt_Value.Text = ""
            txt_Value.Focus()

        End If
    End Sub
    Private Sub chk_UserEnabled_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_IsEnabled.VisibleChanged
        If chk_IsEnabled.Visible Then
            txt_Value.Visible = False
            pnl_CheckExpire.Visible = False
            cbo_Value.Visible = False
            chk_IsEnabled.Location = _Point
            ' Starts unchecked each time it is shown, so a value is never inherited from an
            ' earlier choice.
            chk_IsEnabled.Checked = False

            chk_IsEnabled.Focus()
        End If
    End Sub
    Private Sub pnl_CheckExpire_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_CheckExpire.VisibleChanged
        If pnl_CheckExpire.Visible Then
            txt_Value.Visible = False
            cbo_Value.Visible = False
            chk_IsEnabled.Visible = False
            pnl_CheckExpire.Location = _Point
            ' Unchecking here raises CheckedChanged only if the box was checked, which then
            ' disables the date pickers.
            chk_CheckExpire.Checked = False

            chk_CheckExpire.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The date range is editable only while the expiry check is on.
    ''' </summary>
    Private Sub chk_CheckExpire_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_CheckExpire.CheckedChanged
        dtp_From.Enabled = chk_CheckExpire.Checked
        dtp_To.Enabled = chk_CheckExpire.Checked
    End Sub

    ''' <summary>
    ''' Applies localized captions to the form's fixed controls; the field labels come from
    ''' GenerateField.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Person_Button_BatchModify")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")

        lbl_ExpireFrom.Text = Lang.GetString("Form_Person_CheckExpire_From")
        lbl_ExpireTo.Text = Lang.GetString("Form_Person_CheckExpire_To")

        lbl_FeildToModify.Text = Lang.GetString("Form_Person_Label_FeildToModify")
        lbl_NewValue.Text = Lang.GetString("Form_Person_Label_NewValue")
        lbl_SelectedPerson.Text = Lang.GetString("Form_Person_Label_SelectedUser")
        chk_CheckExpire.Text = Lang.GetString("Form_Person_CheckExpire")
        chk_IsEnabled.Text = Lang.GetString("Form_Person_IsEnabled")

    End Sub

End Class
