' Partial form for adding a person: localizes its captions, fills the card number from a Mifare
' reader, and loads or clears face data. SetLang pulls every caption, tab title and tooltip from
' Pub.Lang by resource key. Clicking an empty card-number box reads a card and trims the number to
' the configured Wiegand width through FormatCardNo. The face download and remove buttons share
' the FaceData field and the Enabled state of btnRemoveFace. A download fills FaceData and enables
' removal; a remove clears FaceData and disables removal again.
Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form

    Public Delegate Sub OnRefreshEventEventHandler()

#Region "Language Defination"
    ''' <summary>
    ''' Each assignment looks up a resource key, so this needs the controls to exist already.
    ''' Calling it again after switching Pub.Lang re-applies every caption.
    ''' </summary>
    Public Sub SetLang()
        btn_cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        btn_ReadCard.Text = Pub.Lang.GetString("Form_Mifare_ReadUserDataFromMifareCard")
        btn_WriteCard.Text = Pub.Lang.GetString("Form_Mifare_WriteUserDataIntoMifareCard")

        'Tab page
        Me.Tab_Main.Text = Pub.Lang.GetString("Form_Person_Item_MainInformation")
        Me.Tab_Basic.Text = Pub.Lang.GetString("Form_Person_Item_BasicInformation")
        Me.Tab_ContactDetail.Text = Pub.Lang.GetString("Form_Person_Item_Contacts")
        Me.Tab_Other.Text = Pub.Lang.GetString("Form_Person_Item_Others")
        Me.Tab_Finger.Text = Pub.Lang.GetString("Form_Person_Finger_Text")
        Me.Tab_Vein.Text = Pub.Lang.GetString("Form_Person_Vein")
        Me.Tab_Face.Text = Pub.Lang.GetString("Dortavo_VerificationSource_Face")

        'Tool tip
        ToolTip1.SetToolTip(Me.btn_FromCamera, Pub.Lang.GetString("Form_Camera_Title"))
        ToolTip1.SetToolTip(Me.btn_SelectPicture, Pub.Lang.GetString("Form_Person_Button_AddImage"))
        ToolTip1.SetToolTip(Me.btn_RemovePicture, Pub.Lang.GetString("Form_Person_Button_RemoveImage"))

        Me.lbl_UserID.Text = Pub.Lang.GetString("Form_Person_UserID")
        Me.lbl_EmployeeID.Text = Pub.Lang.GetString("Form_Person_EmployeeID")
        Me.lbl_Name.Text = Pub.Lang.GetString("Form_Person_Name")
        Me.lbl_CardNo.Text = Pub.Lang.GetString("Form_Person_CardNo")
        Me.lbl_Department.Text = Pub.Lang.GetString("Form_Person_Department")
        Me.lbl_UserType.Text = Pub.Lang.GetString("Form_Person_UserType")
        Me.lbl_BypassTimeZoneLevel.Text = Pub.Lang.GetString("Form_Person_BypassTimeZoneLevel")
        Me.lbl_IsEnabled.Text = Pub.Lang.GetString("Form_Person_IsEnabled")
        Me.lbl_CheckExpire.Text = Pub.Lang.GetString("Form_Person_CheckExpire")
        Me.lbl_ExpireFrom.Text = Pub.Lang.GetString("Form_Person_CheckExpire_From")
        Me.lbl_ExpireTo.Text = Pub.Lang.GetString("Form_Person_CheckExpire_To")
        Me.lbl_PersonalPassword.Text = Pub.Lang.GetString("Form_Person_PersonalPassword")
        Me.lbl_PersonalPasswordConfirm.Text = Pub.Lang.GetString("Form_Person_PersonalPassword_Confirm")
        Me.lbl_Group01.Text = Pub.Lang.GetString("Form_Person_Group01")
        Me.lbl_Group02.Text = Pub.Lang.GetString("Form_Person_Group02")
        Me.lbl_Group03.Text = Pub.Lang.GetString("Form_Person_Group03")
        Me.lbl_Group04.Text = Pub.Lang.GetString("Form_Person_Group04")
        Me.lbl_NoPhoto.Text = Pub.Lang.GetString("Form_Person_Label_NoPhoto")
        Me.lbl_WorkStatus.Text = Pub.Lang.GetString("Form_Person_WorkStatus")

        Me.lbl_sex.Text = Pub.Lang.GetString("Form_Person_Sex")
        Me.lbl_LastName.Text = Pub.Lang.GetString("Form_Person_LastName")
        Me.lbl_FirstName.Text = Pub.Lang.GetString("Form_Person_FirstName")
        Me.lbl_NickName.Text = Pub.Lang.GetString("Form_Person_Nickname")
        Me.lbl_EnglishName.Text = Pub.Lang.GetString("Form_Person_EnglishName")
        Me.lbl_WorkUnit.Text = Pub.Lang.GetString("Form_Person_WorkUnit")
        Me.lbl_Position.Text = Pub.Lang.GetString("Form_Person_Position")
        Me.lbl_WorkTitle.Text = Pub.Lang.GetString("Form_Person_WorkTitle")
        Me.lbl_SkillLevel.Text = Pub.Lang.GetString("Form_Person_SkillLevel")
        Me.lbl_BirthDay.Text = Pub.Lang.GetString("Form_Person_BirthDate")
        Me.lbl_marrigeStatus.Text = Pub.Lang.GetString("Form_Person_MaritalStatus")
        Me.lbl_EntryDate.Text = Pub.Lang.GetString("Form_Person_EntryDate")
        Me.lbl_DismissionDate.Text = Pub.Lang.GetString("Form_Person_DismissionDate")
        Me.lbl_credentialName.Text = Pub.Lang.GetString("Form_Person_CredentialName")
        Me.lbl_credentialNo.Text = Pub.Lang.GetString("Form_Person_CredentialNo")
        Me.lbl_education.Text = Pub.Lang.GetString("Form_Person_Education")
        Me.lbl_Major.Text = Pub.Lang.GetString("Form_Person_Major")
        Me.lbl_GraduatedSchool.Text = Pub.Lang.GetString("Form_Person_GraduationSchool")
        Me.lbl_GraduationDate.Text = Pub.Lang.GetString("Form_Person_GraduationDate")

        Me.lbl_workPhone.Text = Pub.Lang.GetString("Form_Person_WorkPhone")
        Me.lbl_PersonalPhone.Text = Pub.Lang.GetString("Form_Person_PersonalPhone")
        Me.lbl_FamilyPhone.Text = Pub.Lang.GetString("Form_Person_FamilyPhone")
        Me.lbl_WorkEmail.Text = Pub.Lang.GetString("Form_Person_WorkEmail")
        Me.lbl_PersonalEmail.Text = Pub.Lang.GetString("Form_Person_PersonaEmail")
        Me.lbl_Postcode.Text = Pub.Lang.GetString("Form_Person_Postcode")
        Me.lbl_FamilyAddress.Text = Pub.Lang.GetString("Form_Person_FamilyAddress")
        Me.lbl_OtherContacts.Text = Pub.Lang.GetString("Form_Person_OtherContacts")

        Me.lbl_SocialSecurityNo.Text = Pub.Lang.GetString("Form_Person_SocialSecurityNo")
        Me.lbl_political_Status.Text = Pub.Lang.GetString("Form_Person_PoliticalStatus")
        Me.lbl_religion.Text = Pub.Lang.GetString("Form_Person_Religion")
        Me.lbl_nation.Text = Pub.Lang.GetString("Form_Person_Nation")
        Me.lbl_NativePlace.Text = Pub.Lang.GetString("Form_Person_NativePlace")
        Me.lbl_Hobby.Text = Pub.Lang.GetString("Form_Person_Hobby")
        Me.lbl_Note.Text = Pub.Lang.GetString("Form_Person_Note")

        ' Captions for the fingerprint tab's guide labels.
        Me.lblFPGuide.Text = Pub.Lang.GetString("Form_Person_Label_FPGuide")
        Me.lblFPGuideDes.Text = Pub.Lang.GetString("Form_Person_Label_FPGuideDes")

        ' Captions for the face tab: the terminal list label and the remove, download, view and
        ' save-as buttons.
        lblTerminalList.Text = Pub.Lang.GetString("Form_SelectTerminal_Title")
        btnRemoveFace.Text = Pub.Lang.GetString("Form_Button_Remove")
        btnDownloadFace.Text = Pub.Lang.GetString("Form_Button_Download")
        btn_ViewItem.Text = Pub.Lang.GetString("Form_Button_View")
        btn_SaveAsItem.Text = Pub.Lang.GetString("Form_Button_SaveAs")
    End Sub
#End Region
    ''' <summary>
    ''' Any non-empty dismissal date forces the work-status combo to index 1. Clearing the date
    ''' returns early and leaves the chosen status unchanged.
    ''' </summary>
    Private Sub txt_DismissionDate_TextValueChanged(ByVal value As String) Handles txt_DismissionDate.TextValueChanged
        If String.IsNullOrEmpty(value) Then Exit Sub
        Me.cbo_WorkStatus.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' A card is read only when a Mifare reader type is configured and the box is still empty, so a
    ''' click never overwrites a number already typed or read.
    ''' </summary>
    Private Sub txt_CardNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CardNo.Click
        If MifareDeviceType = Para.MifareType.None Then Exit Sub
        If Not String.IsNullOrEmpty(txt_CardNo.Text) Then Exit Sub

        Dim key As String = String.Empty
        Dim cardNo As String = String.Empty

        ' Only a successful read touches the box, and cardNo is used after the call. The raw
        ' number is first trimmed by FormatCardNo, then passed to the shared formatter, so a
        ' failed read leaves the box empty.
        If Mifare.Current.ReadCardNo(key, cardNo) Then
            txt_CardNo.Text = Pub.Format.CardNo.FormatCardNo(FormatCardNo(cardNo))
        End If
    End Sub
    ''' <summary>
    ''' Trims a decimal card number to the bit width of the Wiegand format in CardNoFmt. Numbers
    ''' already inside that width come back as the same text, and formats not listed also return C
    ''' as is. The CType conversion throws if C is not a whole number that fits in a ULong.
    ''' </summary>
    Private Function FormatCardNo(ByVal C As String) As String

        Select Case CardNoFmt
            Case Para.CardNoFormat.None
                Return C
            Case Para.CardNoFormat.WG26
                Dim C_ul As ULong = CType(C, ULong)
                ' 16777215 is the largest 24-bit value. For larger numbers only the three lowest
                ' bytes are kept, assuming BitConverter's little-endian order, where index 0 is
                ' the least significant byte. The fourth slot of Lastcbyte stays zero. Example:
                ' 16777217 gives bytes 01 00 00 01, and the low three bytes read back as 1.
                If C_ul > 16777215 Then
                    Dim [cByte]() As Byte = BitConverter.GetBytes(C_ul)
                    Dim Lastcbyte(3) As Byte
                    For i As Integer = 0 To 2 Step 1
                        Lastcbyte(i) = [cByte](i)
                    Next
                    Dim Formated As UInt32 = BitConverter.ToUInt32(Lastcbyte, 0)
                    Return Formated.ToString
                Else
                    Return C
                End If
            Case Para.CardNoFormat.WG34

                Dim C_ul As ULong = CType(C, ULong)
                ' Same idea for 32 bits: the four lowest bytes are kept, so 4294967297 becomes 1.
                If C_ul > 4294967295UL Then
                    Dim [cByte]() As Byte = BitConverter.GetBytes(C_ul)
                    Dim Firstcbyte(3) As Byte
                    For i As Integer = 0 To Firstcbyte.Length - 1 Step 1
                        Firstcbyte(i) = [cByte](i)
                    Next
                    Dim Formated As UInt32 = BitConverter.ToUInt32(Firstcbyte, 0)
                    Return Formated.ToString
                Else
                    Return C
                End If
        End Select
        Return C
    End Function
    Private Sub btnDownloadFace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownloadFace.Click

        ' Clears the old status and lets the form repaint before the blocking terminal call.
        lblMsg.Text = String.Empty
        System.Windows.Forms.Application.DoEvents()

        '1、先得到要下载的UserID
        Dim userID As ULong
        ' With no user ID on the form, the user is prompted instead. A cancelled prompt, or input
        ' that is not a number from 1 to 4294967295, ends the click without a message.
        If String.IsNullOrEmpty(txt_UserID.Text) Then
            Dim input As New Pub.InputBox("", lbl_UserID.Text)
            input.Description = lbl_UserID.Text
            If input.ShowDialog = DialogResult.OK Then
                Dim str As String = input.Value.Trim
                If Not Pub.Verify.IsNumericInRangeAndNotEmpty(str, 1, 4294967295) Then
                    Exit Sub
                End If
                userID = CType(str, ULong)
            Else
                Exit Sub
            End If
        Else
            userID = CType(txt_UserID.Text, ULong)
        End If

        ' Without a selected terminal nothing is downloaded; focus moves to the list so the user
        ' can pick one.
        If cmbTerminalListFace.SelectedIndex = -1 Then
            cmbTerminalListFace.Focus()
        Else

            Try
                Dim err As String = String.Empty
                Dim Q As New ThirdAPI.Entity.ExecutePara
                With Q
                    ' List entries are expected to start with the terminal number in brackets. For
                    ' "[12] Gate", IndexOf returns 3 and Substring(1, 2) yields "12", which
                    ' selects the terminal whose parameters are filled into Q.
                    Dim terminalItem As String = cmbTerminalListFace.SelectedItem.ToString
                    Dim intI = terminalItem.IndexOf("]")
                    terminalItem = terminalItem.Substring(1, intI - 1)
                    Terminal.SetExecutePara(Q, CInt(terminalItem))
                    .Para1 = userID.ToString
                End With
                ' A Nothing result means failure, and the text left in err is shown. On success
                ' only the face string is kept, so other fields of the returned record are ignored
                ' here.
                Dim ED As ThirdAPI.Entity.UserData = ThirdAPI.DataCenter.GetOneEmployeeData(Q, err)
                If IsNothing(ED) Then
                    Pub.Message.Show(err)
                    Exit Sub
                End If
                Me.FaceData = ED.FaceDataString
                Me.btnRemoveFace.Enabled = True
                lblMsg.Text = Pub.Lang.GetString("Message_OperationSuccess")
            Catch ex As Exception
                Pub.Message.Show(ex.Message)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Drops any loaded face data and disables the button until another download succeeds.
    ''' </summary>
    Private Sub btnRemoveFace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveFace.Click
        Me.FaceData = String.Empty
        Me.btnRemoveFace.Enabled = False
    End Sub

End Class
