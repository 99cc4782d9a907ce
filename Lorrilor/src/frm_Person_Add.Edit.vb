' Supports a person add/edit form, with editing of an existing entity, a photo, fingerprint
' controls and card read/write. GetDifferenceOfPersonEntity compares an edited PersonEntity with
' OriginalEn, which must be set first, and builds a localized summary of changed fields. ClearAll
' resets every input and is reused by the card reader before it fills in card data. Automatic name
' composition, Mifare card read/write and user-ID assignment share the form-level flags IsAdd,
' UserIDType, FingerStyle, IsNameKeepChanged, LastUserID and srcWorkStatus.
Imports System.Text

Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form

#Region "Override"

    ''' <summary>
    ''' Builds the localized "Modify" text, then appends "label:newvalue," for each field whose
    ''' value differs from OriginalEn. It removes the last comma and returns an empty string when no
    ''' field changed. Example: with only Name changed to "Tom" and a label reading "Name", the
    ''' builder holds "ModifyName:Tom," and returns "ModifyName:Tom". No separator is placed between
    ''' the prefix and the first entry.
    ''' </summary>
    Public Function GetDifferenceOfPersonEntity(ByVal En As DBData.PersonEntity) As String

        Dim s As String
        Dim sReplace As String
        Dim sBuilder As New StringBuilder
        Dim sModify As String
        Dim sTemp() As String
        Dim sSeperate As String
        Dim sSeperateModify As String

        ' Only OriginalEn is checked here; a Nothing En fails with NullReferenceException at the
        ' first property comparison.
        If OriginalEn Is Nothing Then
            Throw New ArgumentNullException
        End If

        ' The prefix is kept in sModify so that the later comparison can tell whether anything was
        ' appended after it.
        sModify = Pub.Lang.GetString("Form_Button_Modify")
        sBuilder.Append(sModify)
        sSeperate = ":"
        sSeperateModify = ","

        If OriginalEn.CardNo <> En.CardNo Then
            sBuilder.Append(lbl_CardNo.Text & sSeperate & En.CardNo & sSeperateModify)
        End If

        If OriginalEn.Name <> En.Name Then
            sBuilder.Append(lbl_Name.Text & sSeperate & En.Name & sSeperateModify)
        End If

        If OriginalEn.Department <> En.Department Then
            sBuilder.Append(lbl_Department.Text & sSeperate & En.Department & sSeperateModify)
        End If

        ' For combo-backed fields such as this one, UserType, WorkStatus and Sex, the summary
        ' shows the combo box's displayed text rather than the raw entity value, so it reflects
        ' the current selection on the form.
        If OriginalEn.BypassTimeZoneLevel <> En.BypassTimeZoneLevel Then
            sBuilder.Append(lbl_BypassTimeZoneLevel.Text & sSeperate & cbo_BypassTimeZoneLevel.Text & sSeperateModify)
        End If

        If OriginalEn.UserType <> En.UserType Then
            sBuilder.Append(lbl_UserType.Text & sSeperate & cbo_UserType.Text & sSeperateModify)
        End If

        If OriginalEn.UserEnabled <> En.UserEnabled Then
            sBuilder.Append(lbl_IsEnabled.Text & sSeperate & En.UserEnabled.ToString & sSeperateModify)
        End If

        If OriginalEn.CheckExpire <> En.CheckExpire Then
            sBuilder.Append(lbl_CheckExpire.Text & sSeperate & En.CheckExpire.ToString & sSeperateModify)
        End If

        If OriginalEn.ExpireFrom <> En.ExpireFrom Then
            ' Expiry dates are labelled with the CheckExpire label text joined directly to the
            ' date label, with no separator between the two labels.
            sTemp = New String() {lbl_CheckExpire.Text, lbl_ExpireFrom.Text, sSeperate, En.ExpireFrom.ToString, sSeperateModify}
            sBuilder.Append(String.Concat(sTemp))
        End If

        If OriginalEn.ExpireTo <> En.ExpireTo Then
            sTemp = New String() {lbl_CheckExpire.Text, lbl_ExpireTo.Text, sSeperate, En.ExpireTo.ToString, sSeperateModify}
            sBuilder.Append(String.Concat(sTemp))
        End If

        If OriginalEn.PersonalPassword <> En.PersonalPassword Then
            ' A changed password is reported only with a fixed mask, so its value never appears in
            ' the summary.
            sBuilder.Append(lbl_PersonalPassword.Text & sSeperate & "********" & sSeperateModify)
        End If

        If OriginalEn.Group01 <> En.Group01 Then
            sBuilder.Append(lbl_Group01.Text & sSeperate & En.Group01 & sSeperateModify)
        End If

        If OriginalEn.Group02 <> En.Group02 Then
            sBuilder.Append(lbl_Group02.Text & sSeperate & En.Group02 & sSeperateModify)
        End If

        If OriginalEn.Group03 <> En.Group03 Then
            sBuilder.Append(lbl_Group03.Text & sSeperate & En.Group03 & sSeperateModify)
        End If

        If OriginalEn.Group04 <> En.Group04 Then
            sBuilder.Append(lbl_Group04.Text & sSeperate & En.Group04 & sSeperateModify)
        End If

        '照片修改了,则提示,
        If IsPhotoChanged Then
            ' A photo change is detected through the IsPhotoChanged flag instead of an entity
            ' comparison, and it appends only a caption with no colon or value.
            sBuilder.Append(Pub.Lang.GetString("Form_Person_Photo") & sSeperateModify)
        End If

        If OriginalEn.WorkStatus <> En.WorkStatus Then
            sBuilder.Append(lbl_WorkStatus.Text & sSeperate & cbo_WorkStatus.Text & sSeperateModify)
        End If

        If OriginalEn.Sex <> En.Sex Then
            sBuilder.Append(lbl_sex.Text & sSeperate & cbo_Sex.Text & sSeperateModify)
        End If

        If OriginalEn.LastName <> En.LastName Then
            sBuilder.Append(lbl_LastName.Text & sSeperate & En.LastName & sSeperateModify)
        End If

        If OriginalEn.FirstName <> En.FirstName Then
            sBuilder.Append(lbl_FirstName.Text & sSeperate & En.FirstName & sSeperateModify)
        End If

        If OriginalEn.NickName <> En.NickName Then
            sBuilder.Append(lbl_NickName.Text & sSeperate & En.NickName & sSeperateModify)
        End If

        If OriginalEn.EnglishName <> En.EnglishName Then
            sBuilder.Append(lbl_EnglishName.Text & sSeperate & En.EnglishName & sSeperateModify)
        End If

        If OriginalEn.WorkUnit <> En.WorkUnit Then
            sBuilder.Append(lbl_WorkUnit.Text & sSeperate & En.WorkUnit & sSeperateModify)
        End If

        If OriginalEn.Position <> En.Position Then
            sBuilder.Append(lbl_Position.Text & sSeperate & En.Position & sSeperateModify)
        End If

        If OriginalEn.Title <> En.Title Then
            sBuilder.Append(lbl_WorkTitle.Text & sSeperate & En.Title & sSeperateModify)
        End If

        If OriginalEn.SkillLevel <> En.SkillLevel Then
            sBuilder.Append(lbl_SkillLevel.Text & sSeperate & En.SkillLevel & sSeperateModify)
        End If

        If OriginalEn.BirthDate <> En.BirthDate Then
            sBuilder.Append(lbl_BirthDay.Text & sSeperate & En.BirthDate.ToString & sSeperateModify)
        End If

        If OriginalEn.MaritalStatus <> En.MaritalStatus Then
            sBuilder.Append(lbl_marrigeStatus.Text & sSeperate & En.MaritalStatus & sSeperateModify)
        End If

        If OriginalEn.EntryDate <> En.EntryDate Then
            sBuilder.Append(lbl_EntryDate.Text & sSeperate & En.EntryDate.ToString & sSeperateModify)
        End If

        If OriginalEn.DismissionDate <> En.DismissionDate Then
            sBuilder.Append(lbl_DismissionDate.Text & sSeperate & En.DismissionDate.ToString & sSeperateModify)
        End If

        If OriginalEn.CredentialName <> En.CredentialName Then
            sBuilder.Append(lbl_credentialName.Text & sSeperate & En.CredentialName & sSeperateModify)
        End If

        If OriginalEn.CredentialNo <> En.CredentialNo Then
            sBuilder.Append(lbl_credentialNo.Text & sSeperate & En.CredentialNo & sSeperateModify)
        End If

        If OriginalEn.Education <> En.Education Then
            sBuilder.Append(lbl_education.Text & sSeperate & En.Education & sSeperateModify)
        End If

        If OriginalEn.Major <> En.Major Then
            sBuilder.Append(lbl_Major.Text & sSeperate & En.Major & sSeperateModify)
        End If

        If OriginalEn.GraduationSchool <> En.GraduationSchool Then
            sBuilder.Append(lbl_GraduatedSchool.Text & sSeperate & En.GraduationSchool & sSeperateModify)
        End If

        If OriginalEn.GraduationDate <> En.GraduationDate Then
            sBuilder.Append(lbl_GraduationDate.Text & sSeperate & En.GraduationDate.ToString & sSeperateModify)
        End If

        If OriginalEn.WorkPhone <> En.WorkPhone Then
            sBuilder.Append(lbl_workPhone.Text & sSeperate & En.WorkPhone & sSeperateModify)
        End If

        If OriginalEn.PersonalPhone <> En.PersonalPhone Then
            sBuilder.Append(lbl_PersonalPhone.Text & sSeperate & En.PersonalPhone & sSeperateModify)
        End If

        If OriginalEn.FamilyPhone <> En.FamilyPhone Then
            sBuilder.Append(lbl_FamilyPhone.Text & sSeperate & En.FamilyPhone & sSeperateModify)
        End If

        If OriginalEn.WorkEmail <> En.WorkEmail Then
            sBuilder.Append(lbl_WorkEmail.Text & sSeperate & En.WorkEmail & sSeperateModify)
        End If

        If OriginalEn.PersonalEmail <> En.PersonalEmail Then
            sBuilder.Append(lbl_PersonalEmail.Text & sSeperate & En.PersonalEmail & sSeperateModify)
        End If

        If OriginalEn.Postcode <> En.Postcode Then
            sBuilder.Append(lbl_Postcode.Text & sSeperate & En.Postcode & sSeperateModify)
        End If

        If OriginalEn.FamilyAddress <> En.FamilyAddress Then
            sBuilder.Append(lbl_FamilyAddress.Text & sSeperate & En.FamilyAddress & sSeperateModify)
        End If

        If OriginalEn.OtherContacts <> En.OtherContacts Then
            sBuilder.Append(lbl_OtherContacts.Text & sSeperate & En.OtherContacts & sSeperateModify)
        End If

        If OriginalEn.SocialSecurityNo <> En.SocialSecurityNo Then
            sBuilder.Append(lbl_SocialSecurityNo.Text & sSeperate & En.SocialSecurityNo & sSeperateModify)
        End If

        If OriginalEn.PoliticalStatus <> En.PoliticalStatus Then
            sBuilder.Append(lbl_political_Status.Text & sSeperate & En.PoliticalStatus & sSeperateModify)
        End If

        If OriginalEn.Religion <> En.Religion Then
            sBuilder.Append(lbl_religion.Text & sSeperate & En.Religion & sSeperateModify)
        End If

        If OriginalEn.Nation <> En.Nation Then
            sBuilder.Append(lbl_nation.Text & sSeperate & En.Nation & sSeperateModify)
        End If

        If OriginalEn.NativePlace <> En.NativePlace Then
            sBuilder.Append(lbl_NativePlace.Text & sSeperate & En.NativePlace & sSeperateModify)
        End If

        If OriginalEn.Hobby <> En.Hobby Then
            sBuilder.Append(lbl_Hobby.Text & sSeperate & En.Hobby & sSeperateModify)
        End If

        If OriginalEn.Note <> En.Note Then
            sBuilder.Append(lbl_Note.Text & sSeperate & En.Note & sSeperateModify)
        End If

        ' These lines overwrite Hobby and Note on the caller's entity after the comparisons, so
        ' the summary above uses the values En held on entry.
        En.Hobby = txt_Hobby.Text.Trim()
        En.Note = txt_Note.Text.Trim()

        ' Only the single trailing comma is dropped, which leaves the entries separated by commas.
        If sBuilder(sBuilder.Length - 1) = sSeperateModify Then
            sBuilder.Remove(sBuilder.Length - 1, 1)
        End If

        sReplace = sBuilder.ToString

        ' If the text is still just the prefix, no field or photo changed, and callers receive an
        ' empty string.
        If sReplace = sModify Then
            s = String.Empty
        Else
            s = sReplace
        End If

        Return s

    End Function

    ''' <summary>
    ''' Returns the form to a blank entry state. The SelectedIndex values of 1 for
    ''' BypassTimeZoneLevel and Group01 require those combo boxes to hold at least two items,
    ''' otherwise the assignment throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ClearAll()

        txt_UserID.Text = String.Empty
        txt_EmployeeID.Text = ""
        txt_CardNo.Text = ""
        txt_Name.Text = ""
        cbo_Department.Text = ""
        cbo_UserType.SelectedIndex = 0
        cbo_BypassTimeZoneLevel.SelectedIndex = 1
        chk_UserEnabled.Checked = True
        chk_CheckExpire.Checked = False
        txt_PersonalPassword.Text = ""
        txt_PersonalPasswordConfirm.Text = ""

        cbo_Group01.SelectedIndex = 1
        cbo_Group02.SelectedIndex = 0
        cbo_Group03.SelectedIndex = 0
        cbo_Group04.SelectedIndex = 0
        pic_Image.Image = Nothing
        cbo_WorkStatus.SelectedIndex = 0
        cbo_Sex.Text = ""
        txt_LastName.Text = ""
        txt_FirstName.Text = ""
        txt_NickName.Text = ""
        txt_EnglishName.Text = ""
        txt_WorkUnit.Text = ""
        cbo_Position.Text = ""
        cbo_Title.Text = ""
        cbo_SkillLevel.Text = ""
        txt_BirthDay.Text = ""
        cbo_MaritalStatus.Text = ""
        txt_EntryDate.Text = ""
        txt_DismissionDate.Text = ""
        cbo_CredentialName.Text = ""
        txt_CredentialNo.Text = ""
        cbo_Education.Text = ""
        txt_Major.Text = ""
        txt_GraduatedSchool.Text = ""
        txt_GraduatedDate.Text = ""
        txt_WorkPhone.Text = ""
        txt_PersonalPhone.Text = ""
        txt_FamilyPhone.Text = ""
        txt_WorkEmail.Text = ""
        txt_PersonalEmail.Text = ""
        txt_Postcode.Text = ""
        txt_FamilyAddress.Text = ""
        txt_OtherContacts.Text = ""
        txt_SocialSecurityNo.Text = ""
        cbo_PoliticalStatus.Text = ""
        cbo_Religion.Text = ""
        cbo_Nation.Text = ""
        cbo_NativePlace.Text = ""
        txt_Hobby.Text = ""
        txt_Note.Text = ""

        ' The fingerprint panel to reset is chosen by FingerStyle, and the same choice decides
        ' where btn_WriteMifare_Click reads templates from.
        Select Case FingerStyle
            Case LorrilorDefine.GetFingerprintStyle.Terminal
                FingerTerminal.ClearAll()
            Case Else
                FingerCtr.ClearAll()
        End Select

        ' The vein terminal is cleared whatever the fingerprint style.
        VeinTerminal.ClearAll()
        ' Setting Checked to False raises CheckedChanged only when the value actually changes, so
        ' the handler is called directly to make sure the expiry pickers end up disabled.
        chk_CheckExpire_CheckedChanged(Nothing, Nothing)
        TabControl1.SelectedTab = Tab_Main
        Me.ActiveControl = txt_EmployeeID

        '聚焦到第一个文本框
        If UserIDType = Para.UserIDCreationType.Automatic Then
            ' Focus goes to the employee ID when user IDs are generated and to the user ID box
            ' when they are typed in by hand.
            Me.ActiveControl = txt_EmployeeID
            txt_EmployeeID.Focus()

        Else
            Me.ActiveControl = txt_UserID
            txt_UserID.Focus()

        End If

        lblMsg.Text = String.Empty
        ' Clearing FaceData discards any face data held from the previous person.
        FaceData = String.Empty

    End Sub
    ''' <summary>
    ''' In Manual mode the text box content is implicitly converted to Long, and non-numeric text
    ''' raises a conversion exception for the caller to handle. Otherwise a new ID comes from
    ''' DBFunc.
    ''' </summary>
    Public Function GenerateUserID() As Long
        If UserIDType = Para.UserIDCreationType.Manual Then

            Return txt_UserID.Text

        Else
            Return DBFunc.GenerateUserID()
        End If
    End Function

#End Region

#Region "Control Event"

    '-- Image  event
    Private Sub btn_ViewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ViewItem.Click
        ' With no photo loaded there is nothing to show, so the viewer is not opened.
        If pic_Image.Image Is Nothing Then
            Return
        End If
        Pub.Viewer.ViewImage(pic_Image.Image, txt_Name.Text)
    End Sub

    ''' <summary>
    ''' Saves the current photo as JPEG, using the employee ID as the default file name when one is
    ''' entered. Cancelling the dialog returns without a message, and any failure is reported
    ''' through MyBox.
    ''' </summary>
    Private Sub btn_SaveAsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveAsItem.Click
        If pic_Image.Image Is Nothing Then
            Return
        End If

        Try

            Dim d As String = String.Empty
            Dim sfd As New SaveFileDialog
            sfd.Filter = ("*.jpg|*.jpg")

            If Not String.IsNullOrEmpty(txt_EmployeeID.Text) Then
                sfd.FileName = txt_EmployeeID.Text
            End If

            If sfd.ShowDialog = DialogResult.OK Then
                d = sfd.FileName
            Else
                Return
            End If

            ' The photo is copied into a new Bitmap for saving, and the Finally block disposes the
            ' copy even when Save throws.
            Dim bp As New Bitmap(pic_Image.Image)
            Try
                bp.Save(d, Imaging.ImageFormat.Jpeg)
            Finally
                bp.Dispose()
            End Try
            bp = Nothing

            MyBox.Show(Pub.Lang.GetString("Message_ImageSaveSuccess_PathTip") & """" & d & """", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The photo context menu is disabled when no image is loaded; the view and save handlers also
    ''' guard against a missing image.
    ''' </summary>
    Private Sub mnu_Photo_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnu_Photo.Opening
        If pic_Image.Image Is Nothing Then
            mnu_Photo.Enabled = False
        Else
            mnu_Photo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' While IsNameKeepChanged is set, the full name is rebuilt from the trimmed last and first
    ''' names. Example: last "Li" and first "Ming" give "LiMing" when last-name-first without a
    ''' space, and "Ming Li" when first-name-first with a space.
    ''' </summary>
    Private Sub txt_LastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_LastName.TextChanged
        If IsNameKeepChanged = False Then
            Return
        End If

        If IsLastNameFirst Then
            txt_Name.Text = txt_LastName.Text.Trim & IIf(IsNameSplitBySpace, " ", "") & txt_FirstName.Text.Trim

        Else
            txt_Name.Text = txt_FirstName.Text.Trim & IIf(IsNameSplitBySpace, " ", "") & txt_LastName.Text.Trim

        End If
    End Sub

    ''' <summary>
    ''' Repeats the composition rule in txt_LastName_TextChanged, so any change to the format must
    ''' be made in both handlers.
    ''' </summary>
    Private Sub txt_FirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FirstName.TextChanged
        If IsNameKeepChanged = False Then
            Return
        End If
        If IsLastNameFirst Then
            txt_Name.Text = txt_LastName.Text.Trim & IIf(IsNameSplitBySpace, " ", "") & txt_FirstName.Text.Trim

        Else
            txt_Name.Text = txt_FirstName.Text.Trim & IIf(IsNameSplitBySpace, " ", "") & txt_LastName.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Typing non-blank text into Name stops automatic composition, and blanking it resumes
    ''' composition. This runs only on KeyUp, so text set by code, as in the card reader, leaves the
    ''' flag unchanged.
    ''' </summary>
    Private Sub txt_Name_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Name.KeyUp
        If txt_Name.Text.Trim = "" Then
            IsNameKeepChanged = True
        Else
            IsNameKeepChanged = False
        End If
    End Sub

#End Region


#Region "Mifare"

    ''' <summary>
    ''' Loads a person from a Mifare card into the form. In edit mode the current UserID and
    ''' EmployeeID survive ClearAll so that any error can still refer to them; in add mode both are
    ''' taken from the card. A Nothing result shows a generic error and changes nothing.
    ''' </summary>
    Private Sub btn_ReadMifare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadCard.Click
        Try
            Dim p As DBData.PersonEntity
            p = MifareCenter.Read_Person()

            If IsNothing(p) Then
                Pub.Message.Show("Error")
                Return
            End If

            If Not IsAdd Then

                '尽量不清空UserID以及EmployeeID,以用于提示错误
                Dim sEmployeeID As String = txt_EmployeeID.Text
                Dim sUserID As String = txt_UserID.Text
                ClearAll()
                txt_EmployeeID.Text = sEmployeeID
                txt_UserID.Text = sUserID

            Else
                ClearAll()
                txt_UserID.Text = p.UserID
                txt_EmployeeID.Text = p.EmployeeID
            End If

            txt_Name.Text = p.Name
            txt_CardNo.Text = p.CardNo

            ' Card values are used directly as combo indexes, and an out-of-range value throws
            ' into the Catch below.
            cbo_BypassTimeZoneLevel.SelectedIndex = p.BypassTimeZoneLevel
            chk_CheckExpire.Checked = p.CheckExpire
            dtp_ExpireFrom.Value = p.ExpireFrom
            dtp_ExpireTo.Value = p.ExpireTo
            txt_PersonalPassword.Text = p.PersonalPassword

            txt_PersonalPasswordConfirm.Text = p.PersonalPassword
            cbo_UserType.SelectedIndex = p.UserType
            chk_UserEnabled.Checked = p.UserEnabled

            'Group
            For index As Integer = 0 To cbo_Group01.Items.Count - 1
                ' Group items are expected to start with "[number]"; for "[3]Night", IndexOf("]")
                ' is 2 and Substring(1, 1) yields "3". Each group combo takes the index of its
                ' matching number, and a group with no match keeps the ClearAll default.
                Dim iGroupNo As Integer
                iGroupNo = CInt(cbo_Group01.Items(index).ToString.Substring(1, cbo_Group01.Items(index).ToString.IndexOf("]") - 1))
                If p.Group01 = iGroupNo Then
                    cbo_Group01.SelectedIndex = index
                End If
                If p.Group02 = iGroupNo Then
                    cbo_Group02.SelectedIndex = index
                End If
                If p.Group03 = iGroupNo Then
                    cbo_Group03.SelectedIndex = index
                End If
                If p.Group04 = iGroupNo Then
                    cbo_Group04.SelectedIndex = index
                End If
            Next

            '指纹
            If Not IsNothing(p.FPList) Then
                ' Only non-Nothing templates are counted, so a list holding only empty slots
                ' leaves the fingerprint display untouched.
                Dim iFPTotal As Integer = 0
                For i As Integer = 0 To p.FPList.Count - 1
                    If Not IsNothing(p.FPList(i)) Then
                        iFPTotal += 1
                    End If
                Next
                If iFPTotal > 0 Then
                    ' A ten-slot list of Nothing entries is passed with the card templates to
                    ' SetFingerImage.
                    Dim oList As New List(Of Byte())
                    For i As Integer = 1 To 10
                        oList.Add(Nothing)
                    Next

                    SetFingerImage(p.FPList, oList, True)
                End If

            End If


        Catch ex As Exception
            ' Any failure, including bad indexes or dates from the card, is reported with the
            ' button text as the caption.
            Pub.Message.Show(ex.Message, btn_ReadCard.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the form's person to a Mifare card after confirming that an employee ID is entered.
    ''' GetPersonEntityThrowError may throw on invalid input, which ends in the Catch message. The
    ''' UserID written depends on add or edit mode and on work status "1" versus departed staff.
    ''' </summary>
    Private Sub btn_WriteMifare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_WriteCard.Click
        Try
            If Not Pub.Verify.IsNotEmptyInTextBox(txt_EmployeeID) Then
                Return
            End If

            Dim p As DBData.PersonEntity
            p = GetPersonEntityThrowError()

            If IsAdd Then
                ' A new person gets a generated ID only when WorkStatus is "1"; departed staff get
                ' 0.
                If p.WorkStatus = "1" Then
                    p.UserID = GenerateUserID()

                Else '离职人员
                    p.UserID = 0

                End If

            Else
                If p.WorkStatus = "1" Then
                    ' When an existing person's status changed to "1", LastUserID is reused,
                    ' unless it is "0" or already in use by someone else, in which case a new ID
                    ' is generated.
                    If srcWorkStatus <> cbo_WorkStatus.SelectedIndex Then
                        p.UserID = LastUserID
                        If p.UserID = "0" OrElse DBStore.IsExistPersonUserIDInUse(p) Then
                            p.UserID = GenerateUserID()

                        End If
                    Else
                        ' With an unchanged status, the ID shown on the form is kept.
                        p.UserID = txt_UserID.Text.Trim()
                    End If

                Else '离职人员
                    p.UserID = txt_UserID.Text.Trim()

                End If

            End If

            ' Templates come from the same fingerprint control that ClearAll resets for this
            ' FingerStyle.
            Select Case FingerStyle
                Case LorrilorDefine.GetFingerprintStyle.Terminal
                    p.FPList = FingerTerminal.FPList
                Case Else
                    p.FPList = FingerCtr.FPList
            End Select

            MifareCenter.Write_Person(p)

            Pub.Message.Show(Pub.Lang.GetString("Message_OperationSuccess"), btn_WriteCard.Text)

        Catch ex As Exception
            Pub.Message.Show(ex.Message, btn_WriteCard.Text)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The expiry date pickers are editable only while expiry checking is on; ClearAll also calls
    ''' this handler directly to keep them in step.
    ''' </summary>
    Private Sub chk_CheckExpire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_CheckExpire.CheckedChanged
        dtp_ExpireFrom.Enabled = chk_CheckExpire.Checked
        dtp_ExpireTo.Enabled = chk_CheckExpire.Checked
    End Sub

End Class
