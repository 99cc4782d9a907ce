' Validates the add/edit person form, builds a person entity from its controls and saves it
' through DBStore, along with fingerprint, vein, face and card-history data. btn_OK_Click runs in
' a fixed order: input format checks, then building the entity, then duplicate checks against the
' store, then writes, then refresh and optional upload. IsAdd picks between inserting a new person
' and updating an existing one. The edit path compares against state captured when the form loaded
' (OriginalEn, srcWorkStatus, UserID, LastUserID, HasPhoto) to decide which checks and side
' effects run. The two entity builders map the same controls and differ only in how they treat
' runtime errors.
Imports TaldaLia.Define
Imports TaldaLia.Mssql.Script
Imports TaldaLia
Imports Pub

Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form
#Region "Static"
#End Region
#Region "Member"
#End Region
#Region "Controls"
#End Region
#Region "Events handler"
    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' A typed user ID is checked only in manual creation mode; 4294967295 is the largest
        ' unsigned 32-bit value, the same width CUInt converts LastUserID to further down.
        If UserIDType = Para.UserIDCreationType.Manual Then
            If Not Verify.IsNumericInRangeInTextBoxAndNotEmpty(txt_UserID, 1, 4294967295) Then
                Return
            End If
        End If

        ' Employee ID is the one required identity field; the card number may be empty, because
        ' every card check below accepts an empty box.
        If Not Verify.IsNotEmptyInTextBox(txt_EmployeeID) Then
            Return
        Else
            'check cardno format
            Select Case Format.CardNo.GetCardNoFormat_BinaryType
                Case Pub.PubDefine.BinaryType.HEX
                    If Not Verify.IsHexPureNumberInRangeInTextBoxOrEmpty(txt_CardNo, 0, "18446744073709551615") Then
                        Return
                    End If
                Case Pub.PubDefine.BinaryType.DEC
                    If Not Verify.IsPureNumberInRangeInTextBoxOrEmpty(txt_CardNo, 0, "18446744073709551615") Then
                        Return
                    End If
                Case Pub.PubDefine.BinaryType.BCD
                    If Not Verify.IsPureNumberInRangeInTextBoxOrEmpty(txt_CardNo, 0, "18446744073709551615") Then
                        Return
                    End If
            End Select
        End If

        ' The two password boxes are compared untrimmed, matching how PersonalPassword is stored
        ' untrimmed by the entity builders.
        If txt_PersonalPassword.Text <> txt_PersonalPasswordConfirm.Text Then
            MyBox.Show(Pub.Lang.GetString("Message_PersonalPassword_NotMatch"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_PersonalPassword.Focus()
            txt_PersonalPassword.SelectAll()
            Return
        End If
        ' The range limits the password to at most 8 digits, and the length test below sets a
        ' minimum of 4. For example, "123" passes the range but fails the length test, and an
        ' empty password skips the length test.
        If Not Verify.IsPureNumberInRangeInTextBoxOrEmpty(txt_PersonalPassword, 0, 99999999) Then
            Return
        End If
        If txt_PersonalPassword.Text <> "" Then
            If txt_PersonalPassword.Text.Length < 4 OrElse txt_PersonalPassword.Text.Length > 8 Then
                MyBox.Show(Pub.Lang.GetString("Message_PersonalPassword_LengthError"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_PersonalPassword.Focus()
                txt_PersonalPassword.SelectAll()
                Return
            End If
        End If
        ' All four group combos must have a selection, because the entity builders call
        ' SelectedItem.ToString on each one and would fail on Nothing.
        If cbo_Group01.SelectedIndex = -1 OrElse cbo_Group02.SelectedIndex = -1 OrElse cbo_Group03.SelectedIndex = -1 OrElse cbo_Group04.SelectedIndex = -1 Then
            MyBox.Show(Pub.Lang.GetString("Form_Person_Message_Group_NotSelected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Else

            ' Each optional date box is validated before the entity is built, because the builders
            ' copy non-empty date text straight into the entity. A bad value switches to the basic
            ' tab, where the box is shown.
            If Verify.IsDatetimeInTextBoxOrEmpty(txt_BirthDay) = False Then
                Me.TabControl1.SelectedTab = Me.Tab_Basic
                Exit Sub
            End If

            If Verify.IsDatetimeInTextBoxOrEmpty(txt_EntryDate) = False Then
                Me.TabControl1.SelectedTab = Me.Tab_Basic
                Exit Sub
            End If

            If Verify.IsDatetimeInTextBoxOrEmpty(txt_DismissionDate) = False Then
                Me.TabControl1.SelectedTab = Me.Tab_Basic
                Exit Sub
            End If

            If Verify.IsDatetimeInTextBoxOrEmpty(txt_GraduatedDate) = False Then
                Me.TabControl1.SelectedTab = Me.Tab_Basic
                Exit Sub
            End If

            Try
                ' The throwing builder is used so any conversion failure lands in the Catch at the
                ' end and is shown to the user, with nothing saved.
                Dim entity As DBData.PersonEntity = Me.GetPersonEntityThrowError()
                ' The group ID comes from the form's PersonGroupID field, not from the four group
                ' combos; the upload calls below reuse the same value.
                entity.PersonGroupID = PersonGroupID

                ' Fingerprint and vein data are copied here and go to DBStore only after the user
                ' ID, employee ID and card checks below have passed.
                Dim FingerChanged As Boolean = False
                ' The Terminal style reads the terminal capture control, and every other style
                ' reads FingerCtr. FingerChanged is set only when the chosen source reports a
                ' change, and it later gates UpdatePersonFingerImage.
                Select Case FingerStyle
                    Case LorrilorDefine.GetFingerprintStyle.Terminal
                        If FingerTerminal.IsChanged Then
                            entity.FPList = FingerTerminal.FPList
                            entity.FPImagelist = FingerTerminal.ImageList

                            FingerChanged = True
                        End If
                    Case Else
                        If FingerCtr.IsChanged Then
                            entity.FPList = FingerCtr.FPList
                            entity.FPImagelist = FingerCtr.ImageList

                            FingerChanged = True
                        End If
                End Select
                ' Face data is always copied, unlike fingerprints and veins, which are copied only
                ' when changed.
                entity.FaceData = FaceData
                If VeinTerminal.IsChanged Then
                    entity.VeinList = VeinTerminal.FPList
                End If

                If IsAdd Then
                    ' WorkStatus "1" matches work-status index 0. Only that status receives a
                    ' generated user ID, checked for clashes; any other status is stored with user
                    ' ID 0.
                    If entity.WorkStatus = "1" Then
                        entity.UserID = GenerateUserID()
                        If DBStore.IsExistPersonUserIDInUse(entity) Then
                            Pub.Message.Show(Pub.Lang.GetString("Message_UserID_Existed"), Me.Text)
                            txt_UserID.Focus()
                            txt_UserID.SelectAll()
                            Return
                        End If
                    Else
                        entity.UserID = 0
                    End If

                    ' The employee ID is always checked for duplicates on add. The card number is
                    ' checked only when the entity holds a non-empty card, so several people can
                    ' be saved without a card.
                    If DBStore.IsExistPersonEmployeeID(entity) Then
                        MyBox.Show(Pub.Lang.GetString("Message_EmployeeID_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txt_EmployeeID.Focus()
                        txt_EmployeeID.SelectAll()
                        Return
                    Else
                        If Not String.IsNullOrEmpty(entity.CardNo) Then
                            If DBStore.IsExistPersonCardNoInUse(entity) Then
                                MyBox.Show(Pub.Lang.GetString("Message_CardNo_InUsing"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                txt_CardNo.Focus()
                                txt_CardNo.SelectAll()
                                Return
                            End If
                        End If
                    End If

                    ' Fingerprint and vein writes run before AddPerson, and only after every
                    ' duplicate check above has passed.
                    If FingerChanged Then DBStore.UpdatePersonFingerImage(entity)
                    If VeinTerminal.IsChanged Then DBStore.UpdatePersonVein(entity)

                    DBStore.AddPerson(entity)

                    RaiseEvent OnRefreshEvent()
                    ' With Option/EditUploadMode/IsPerson on, a saved person is sent as the person
                    ' screen's Upload sends it.
                    If frm_Option.GetEditUpload_Person() Then frm_PersonGroup.UploadPersons(New List(Of String)({entity.EmployeeID}), PersonGroupID)

                    ' After a successful add, the form is cleared so another person can be
                    ' entered; it closes only when CloseAfterSave is set.
                    Call ClearAll()

                    If CloseAfterSave Then Me.Close()
                Else
                    ' On edit, the user ID comes from the text box and is checked against other
                    ' employees only when it differs from the form's UserID value, so an unchanged
                    ' ID never reports a clash with itself.
                    If entity.WorkStatus = "1" Then
                        entity.UserID = Me.txt_UserID.Text.Trim
                        If UserID <> entity.UserID Then
                            If DBStore.IsExistPersonUserIDExceptMe(entity.EmployeeID, entity.UserID) Then
                                Pub.Message.Show(Pub.Lang.GetString("Message_UserID_Existed"), Me.Text)
                                txt_UserID.Focus()
                                txt_UserID.SelectAll()
                                Return
                            End If
                        End If
                    Else
                        ' When the status leaves "1", the user ID drops to 0 and, if the status
                        ' was actually changed in this edit, the old UserID is kept in LastUserID.
                        ' It is later used to restore the ID and to address the terminal deletion
                        ' request.
                        entity.UserID = 0
                        If srcWorkStatus <> cbo_WorkStatus.SelectedIndex Then
                            entity.LastUserID = UserID
                        End If
                    End If

                    Dim NeedCheckCardNo As Boolean = False

                    ' The card is rechecked only for status "1" with a non-empty card, when either
                    ' the card changed or the status changed. Trace: card "123" unchanged, status
                    ' switched from off to "1": the first test fails on the unchanged card, the
                    ' else branch sees the status change, and the check runs.
                    If entity.WorkStatus = "1" AndAlso OriginalEn.CardNo <> entity.CardNo Then
                        If Not String.IsNullOrEmpty(entity.CardNo) Then
                            NeedCheckCardNo = True
                        End If
                    Else
                        If (srcWorkStatus <> cbo_WorkStatus.SelectedIndex) AndAlso entity.WorkStatus = "1" Then
                            If Not String.IsNullOrEmpty(entity.CardNo) Then
                                NeedCheckCardNo = True
                            End If
                        End If
                    End If

                    If NeedCheckCardNo Then
                        If DBStore.IsExistPersonCardNoInUse(entity) Then
                            MyBox.Show(Pub.Lang.GetString("Message_CardNo_InUsing"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.TabControl1.SelectedTab = Me.Tab_Main
                            txt_CardNo.Focus()
                            txt_CardNo.SelectAll()
                            Return
                        End If
                    End If

                    If FingerChanged Then DBStore.UpdatePersonFingerImage(entity)
                    If VeinTerminal.IsChanged Then DBStore.UpdatePersonVein(entity)

                    ' When the person returns to status "1", the earlier LastUserID is reused,
                    ' replacing the text-box ID checked above. A fresh ID is generated if that
                    ' value is "0" or already held by someone else.
                    If (srcWorkStatus <> cbo_WorkStatus.SelectedIndex) AndAlso entity.WorkStatus = "1" Then
                        entity.UserID = Me.LastUserID
                        If entity.UserID = "0" OrElse DBStore.IsExistPersonUserIDInUse(entity) Then
                            entity.UserID = GenerateUserID()
                        End If
                    End If


                    ' IsValid is true in exactly two cases: there was no photo and there still is
                    ' none, or there was a photo and it is still shown and unchanged. Adding,
                    ' removing or replacing a photo gives false.
                    Dim IsValid As Boolean = False
                    If Not HasPhoto And pic_Image.Image Is Nothing Then
                        IsValid = True
                    ElseIf Not HasPhoto And Not pic_Image.Image Is Nothing Then
                        IsValid = False
                    ElseIf HasPhoto And pic_Image.Image Is Nothing Then
                        IsValid = False
                    Else
                        If IsPhotoChanged Then
                            IsValid = False
                        Else
                            IsValid = True
                        End If
                    End If

                    ' The third UpdatePerson argument is True exactly when the work-status
                    ' selection differs from the one loaded.
                    If (srcWorkStatus <> cbo_WorkStatus.SelectedIndex) Then
                        DBStore.UpdatePerson(entity, IsValid, True)
                    Else
                        DBStore.UpdatePerson(entity, IsValid, False)
                    End If


                    ' A card-history row is written only when the card number is unchanged and
                    ' GetDifferenceOfPersonEntity reports some difference. The row holds the
                    ' pre-edit values from OriginalEn, the new user ID, and the difference text as
                    ' the note.
                    If OriginalEn.CardNo = entity.CardNo Then
                        Dim str As String = GetDifferenceOfPersonEntity(entity)
                        If Not String.IsNullOrEmpty(str) Then
                            Dim cardhistory As New DBData.CardHistoryEntity
                            cardhistory.UserID = entity.UserID
                            cardhistory.CardNo = OriginalEn.CardNo
                            cardhistory.EmployeeID = OriginalEn.EmployeeID
                            cardhistory.Department = OriginalEn.Department
                            cardhistory.Name = OriginalEn.Name
                            cardhistory.Title = OriginalEn.Title
                            cardhistory.Postion = OriginalEn.Position
                            cardhistory.Note = str

                            ' Notes of 500 characters or more are cut to 490 characters plus
                            ' "...", so a 600-character difference is stored as 493 characters.
                            If cardhistory.Note.Length >= 500 Then
                                cardhistory.Note = cardhistory.Note.Substring(0, 490) & "..."
                            End If

                            DBStore.AddCardHistory(cardhistory)
                        End If
                    End If

                    RaiseEvent OnRefreshEvent()
                    If frm_Option.GetEditUpload_Person() Then frm_PersonGroup.UploadPersons(New List(Of String)({entity.EmployeeID}), PersonGroupID)

                    ' This runs only when the status was changed in this edit to any index other
                    ' than 0, which means WorkStatus "0". The prompt appears only when the config
                    ' node holds "1".
                    If (srcWorkStatus <> cbo_WorkStatus.SelectedIndex) AndAlso (cbo_WorkStatus.SelectedIndex <> 0) Then
                        '需要删除
                        Dim ConfigValue As String
                        ConfigValue = Func.GetNodeValue("Person/PopTipWhenWorkStatusChangedToOffWork")
                        If ConfigValue = "1" Then
                            If MyBox.Show(Pub.Lang.GetString("Message_PersonModifySuccess_DeleteFromTerminalConfirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Using frm As New frm_ChooseTerminal()
                                    If frm.ShowDialog() = DialogResult.OK Then
                                        Dim terminals As Dictionary(Of Int32, String)
                                        terminals = frm.SelectedTerminalList
                                        Dim args As List(Of Service.ExecuteArgz)
                                        args = New List(Of Service.ExecuteArgz)
                                        ' One deletion request is built per chosen terminal,
                                        ' pairing the dictionary key with the user ID kept in
                                        ' LastUserID. The dictionary value is passed to
                                        ' ExecuteArgz alongside it.
                                        For Each kvp As KeyValuePair(Of Int32, String) In terminals
                                            Dim arg As Service.ExecuteArgz
                                            Dim dlreq As New Request.UserDeletionRequest(kvp.Key, CUInt(entity.LastUserID))
                                            arg = New Service.ExecuteArgz(kvp.Value, dlreq)
                                            args.Add(arg)
                                        Next
                                        Dim newform As Form
                                        ' The executor form is shown modally and disposed once it
                                        ' closes, before this form closes.
                                        newform = Executor.CreateForm(args, Nothing, "")
                                        newform.ShowDialog()
                                        newform.Dispose()
                                    End If
                                End Using
                            End If
                        Else
                        End If
                    End If
                    ' Unlike the add path, a successful edit always closes the form.
                    Me.Close()
                End If
            Catch ex As Exception
                ' Any exception from building, checking or saving is shown as an error and leaves
                ' the form open with its input intact.
                MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
#End Region
#Region "Function"
    ''' <summary>
    ''' Maps the same controls as GetPersonEntityThrowError, but On Error Resume Next skips any
    ''' statement that fails. The entity is returned with those fields left at their defaults; for
    ''' example, an unselected group combo leaves that group unset instead of raising an error.
    ''' </summary>
    Public Function GetPersonEntityHideError() As DBData.PersonEntity
        On Error Resume Next
        Dim entity As New DBData.PersonEntity
        entity.LastUserID = Me.LastUserID
        entity.EmployeeID = Me.txt_EmployeeID.Text.Trim
        ' Leading zeros are stripped before conversion to decimal text, so "000123" is converted
        ' as "123". FormatCardNo is then applied to the decimal result.
        entity.CardNo = Format.CardNo.ToDecimalString(txt_CardNo.Text.Trim.TrimStart("0"))
        entity.CardNo = Me.FormatCardNo(entity.CardNo)
        entity.Name = Me.txt_Name.Text.Trim
        entity.Department = Me.cbo_Department.Text.Trim
        entity.BypassTimeZoneLevel = cbo_BypassTimeZoneLevel.SelectedIndex
        entity.UserType = cbo_UserType.SelectedIndex
        entity.UserEnabled = Me.chk_UserEnabled.Checked
        entity.CheckExpire = Me.chk_CheckExpire.Checked
        entity.ExpireFrom = Me.dtp_ExpireFrom.Value
        entity.ExpireTo = Me.dtp_ExpireTo.Value
        entity.PersonalPassword = Me.txt_PersonalPassword.Text

        ' Each group code is the text between the first character and the first "]". For example,
        ' "[05]Sales" has "]" at index 3, so Substring(1, 2) gives "05".
        entity.Group01 = Me.cbo_Group01.SelectedItem.ToString.Substring(1, Me.cbo_Group01.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group02 = Me.cbo_Group02.SelectedItem.ToString.Substring(1, Me.cbo_Group02.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group03 = Me.cbo_Group03.SelectedItem.ToString.Substring(1, Me.cbo_Group03.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group04 = Me.cbo_Group04.SelectedItem.ToString.Substring(1, Me.cbo_Group04.SelectedItem.ToString.IndexOf("]") - 1)

        ' Photo bytes are set only when an image is shown and it was changed; otherwise Photo is
        ' left unset on the entity.
        If Not IsNothing(Me.pic_Image.Image) Then
            If IsPhotoChanged Then
                entity.Photo = Pub.Tools.ImageToBytesArray(Me.pic_Image.Image)
            End If
        End If
        ' Combo index 0 maps to WorkStatus "1" and every other index maps to "0"; the save logic
        ' keys user-ID handling on this string.
        entity.WorkStatus = IIf(Me.cbo_WorkStatus.SelectedIndex = 0, "1", "0")

        entity.Sex = Me.cbo_Sex.Text.Trim

        entity.LastName = Me.txt_LastName.Text.Trim
        entity.FirstName = Me.txt_FirstName.Text.Trim
        entity.NickName = Me.txt_NickName.Text.Trim
        entity.EnglishName = Me.txt_EnglishName.Text.Trim
        entity.WorkUnit = Me.txt_WorkUnit.Text.Trim
        entity.Position = Me.cbo_Position.Text.Trim
        entity.Title = Me.cbo_Title.Text.Trim
        entity.SkillLevel = Me.cbo_SkillLevel.Text.Trim

        ' Empty date boxes leave the date fields at the entity's defaults; non-empty text is
        ' assigned as typed, after trimming.
        If Not String.IsNullOrEmpty(txt_BirthDay.Text.Trim) Then
            entity.BirthDate = txt_BirthDay.Text.Trim
        End If

        entity.MaritalStatus = Me.cbo_MaritalStatus.Text.Trim
        If Not String.IsNullOrEmpty(Me.txt_EntryDate.Text.Trim) Then
            entity.EntryDate = Me.txt_EntryDate.Text.Trim
        End If
        If Not String.IsNullOrEmpty(Me.txt_DismissionDate.Text.Trim) Then
            entity.DismissionDate = Me.txt_DismissionDate.Text.Trim
        End If
        entity.CredentialName = Me.cbo_CredentialName.Text.Trim
        entity.CredentialNo = Me.txt_CredentialNo.Text.Trim
        entity.Education = Me.cbo_Education.Text.Trim
        entity.Major = Me.txt_Major.Text.Trim
        entity.GraduationSchool = Me.txt_GraduatedSchool.Text.Trim
        If Not String.IsNullOrEmpty(Me.txt_GraduatedDate.Text.Trim) Then
            entity.GraduationDate = Me.txt_GraduatedDate.Text.Trim
        End If
        entity.WorkPhone = Me.txt_WorkPhone.Text.Trim
        entity.PersonalPhone = Me.txt_PersonalPhone.Text.Trim
        entity.FamilyPhone = Me.txt_FamilyPhone.Text.Trim

        entity.WorkEmail = Me.txt_WorkEmail.Text.Trim
        entity.PersonalEmail = Me.txt_PersonalEmail.Text.Trim
        entity.Postcode = Me.txt_Postcode.Text.Trim
        entity.FamilyAddress = Me.txt_FamilyAddress.Text.Trim
        entity.OtherContacts = Me.txt_OtherContacts.Text.Trim

        entity.SocialSecurityNo = Me.txt_SocialSecurityNo.Text.Trim
        entity.PoliticalStatus = Me.cbo_PoliticalStatus.Text.Trim
        entity.Religion = Me.cbo_Religion.Text.Trim
        entity.Nation = Me.cbo_Nation.Text.Trim
        entity.NativePlace = Me.cbo_NativePlace.Text.Trim
        entity.Hobby = Me.txt_Hobby.Text.Trim

        entity.Note = Me.txt_Note.Text.Trim
        Return entity
    End Function

    ''' <summary>
    ''' Uses the same field mapping as GetPersonEntityHideError without error suppression, so a
    ''' failure such as a missing group selection or an unconvertible value reaches the caller.
    ''' btn_OK_Click relies on this to stop the save and report the problem.
    ''' </summary>
    Public Function GetPersonEntityThrowError() As DBData.PersonEntity
        Dim entity As New DBData.PersonEntity
        entity.LastUserID = Me.LastUserID
        entity.EmployeeID = Me.txt_EmployeeID.Text.Trim
        entity.CardNo = Format.CardNo.ToDecimalString(txt_CardNo.Text.Trim.TrimStart("0"))
        entity.CardNo = Me.FormatCardNo(entity.CardNo)
        entity.Name = Me.txt_Name.Text.Trim
        entity.Department = Me.cbo_Department.Text.Trim
        entity.BypassTimeZoneLevel = cbo_BypassTimeZoneLevel.SelectedIndex
        entity.UserType = cbo_UserType.SelectedIndex
        entity.UserEnabled = Me.chk_UserEnabled.Checked
        entity.CheckExpire = Me.chk_CheckExpire.Checked
        entity.ExpireFrom = Me.dtp_ExpireFrom.Value
        entity.ExpireTo = Me.dtp_ExpireTo.Value
        ' The password is copied without trimming, consistent with the untrimmed comparison of the
        ' two password boxes.
        entity.PersonalPassword = Me.txt_PersonalPassword.Text

        entity.Group01 = Me.cbo_Group01.SelectedItem.ToString.Substring(1, Me.cbo_Group01.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group02 = Me.cbo_Group02.SelectedItem.ToString.Substring(1, Me.cbo_Group02.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group03 = Me.cbo_Group03.SelectedItem.ToString.Substring(1, Me.cbo_Group03.SelectedItem.ToString.IndexOf("]") - 1)
        entity.Group04 = Me.cbo_Group04.SelectedItem.ToString.Substring(1, Me.cbo_Group04.SelectedItem.ToString.IndexOf("]") - 1)

        If Not IsNothing(Me.pic_Image.Image) Then
            If IsPhotoChanged Then
                entity.Photo = Pub.Tools.ImageToBytesArray(Me.pic_Image.Image)
            End If
        End If
        ' Index 0 gives "1" and any other index gives "0", identical to the hiding variant.
        entity.WorkStatus = IIf(Me.cbo_WorkStatus.SelectedIndex = 0, "1", "0")

        entity.Sex = Me.cbo_Sex.Text.Trim

        entity.LastName = Me.txt_LastName.Text.Trim
        entity.FirstName = Me.txt_FirstName.Text.Trim
        entity.NickName = Me.txt_NickName.Text.Trim
        entity.EnglishName = Me.txt_EnglishName.Text.Trim
        entity.WorkUnit = Me.txt_WorkUnit.Text.Trim
        entity.Position = Me.cbo_Position.Text.Trim
        entity.Title = Me.cbo_Title.Text.Trim
        entity.SkillLevel = Me.cbo_SkillLevel.Text.Trim

        If Not String.IsNullOrEmpty(txt_BirthDay.Text.Trim) Then
            entity.BirthDate = txt_BirthDay.Text.Trim
        End If

        entity.MaritalStatus = Me.cbo_MaritalStatus.Text.Trim
        If Not String.IsNullOrEmpty(Me.txt_EntryDate.Text.Trim) Then
            entity.EntryDate = Me.txt_EntryDate.Text.Trim
        End If
        If Not String.IsNullOrEmpty(Me.txt_DismissionDate.Text.Trim) Then
            entity.DismissionDate = Me.txt_DismissionDate.Text.Trim
        End If
        entity.CredentialName = Me.cbo_CredentialName.Text.Trim
        entity.CredentialNo = Me.txt_CredentialNo.Text.Trim
        entity.Education = Me.cbo_Education.Text.Trim
        entity.Major = Me.txt_Major.Text.Trim
        entity.GraduationSchool = Me.txt_GraduatedSchool.Text.Trim
        If Not String.IsNullOrEmpty(Me.txt_GraduatedDate.Text.Trim) Then
            entity.GraduationDate = Me.txt_GraduatedDate.Text.Trim
        End If
        entity.WorkPhone = Me.txt_WorkPhone.Text.Trim
        entity.PersonalPhone = Me.txt_PersonalPhone.Text.Trim
        entity.FamilyPhone = Me.txt_FamilyPhone.Text.Trim

        entity.WorkEmail = Me.txt_WorkEmail.Text.Trim
        entity.PersonalEmail = Me.txt_PersonalEmail.Text.Trim
        entity.Postcode = Me.txt_Postcode.Text.Trim
        entity.FamilyAddress = Me.txt_FamilyAddress.Text.Trim
        entity.OtherContacts = Me.txt_OtherContacts.Text.Trim

        entity.SocialSecurityNo = Me.txt_SocialSecurityNo.Text.Trim
        entity.PoliticalStatus = Me.cbo_PoliticalStatus.Text.Trim
        entity.Religion = Me.cbo_Religion.Text.Trim
        entity.Nation = Me.cbo_Nation.Text.Trim
        entity.NativePlace = Me.cbo_NativePlace.Text.Trim
        entity.Hobby = Me.txt_Hobby.Text.Trim

        entity.Note = Me.txt_Note.Text.Trim
        Return entity
    End Function

#End Region
End Class
