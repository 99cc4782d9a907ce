' Sets up the add/modify person form: IniComponent fills the combo boxes from language strings and
' database tables, iniFinger builds the fingerprint and vein capture controls, and the Load
' handler switches the form between add and modify mode. FingerTerminal, FingerCtr and
' VeinTerminal are created in iniFinger and used afterwards by SetFingerImage, SetVein and
' FormClosing, so iniFinger has to run before any of those. Only one of FingerTerminal and
' FingerCtr is built, chosen by FingerStyle. The photo buttons change pic_Image and lbl_NoPhoto
' together and raise IsPhotoChanged, which records that the photo differs from what was loaded.
Imports System.Collections.Generic
Imports Lorrilor.LorrilorDefine
Imports Pub.Func
Imports FingerApp

Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FingerCtr exists only when a non-terminal reader style was set up, so the null check skips
    ''' terminal style. Any error from CloseDevice is swallowed so that closing the form cannot be
    ''' blocked by the reader.
    ''' </summary>
    Private Sub frm_Person_Add_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not IsNothing(FingerCtr) Then
                FingerCtr.CloseDevice()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_Person_Add_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Add mode starts from cleared fields. Modify mode shows UserID and locks the employee
            ' ID, since the other fields are expected to be filled before Load runs.
            If IsAdd Then
                Me.Text = Pub.Lang.GetString("Form_Button_Add")
                Call ClearAll()
            Else
                txt_UserID.Text = UserID.ToString

                Me.Text = Pub.Lang.GetString("Form_Button_Modify")
                txt_EmployeeID.Enabled = False
                ' HasPhoto is True only if an image was already placed in pic_Image before this
                ' handler ran.
                HasPhoto = IIf(pic_Image.Image Is Nothing, False, True)
                lbl_NoPhoto.Visible = Not HasPhoto

                ' Keeps the work status index as it stood when the form opened.
                srcWorkStatus = cbo_WorkStatus.SelectedIndex
                ' Calls the checkbox handler directly, with Nothing arguments, so that its effect
                ' matches the loaded checkbox state without waiting for a user click.
                Call chk_CheckExpire_CheckedChanged(Nothing, Nothing)

                ' The entity is read after the modify-mode fields are set up, so it reflects the
                ' values as loaded.
                OriginalEn = GetPersonEntityHideError()

            End If

            ' Removing a face only makes sense when FaceData holds something, so an empty or null
            ' value disables the button.
            If String.IsNullOrEmpty(FaceData) Then
                btnRemoveFace.Enabled = False
            Else
                btnRemoveFace.Enabled = True
            End If

            ' True when the name box is blank after trimming. For example, "  " trims to "" and
            ' gives True, while "Li" gives False.
            IsNameKeepChanged = IIf(String.IsNullOrEmpty(txt_Name.Text.Trim), True, False)


            Call SetBasic()
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub iniFinger()
        ' A score of 0 is treated as not yet set, so it is loaded from Para once. Any nonzero
        ' value already present is kept.
        If FingerApp.Settings.MinFPScore = 0 Then
            FingerApp.Settings.MinFPScore = Para.GetMinFPScore()
        End If

        ' Terminal style hides the reader guide and docks a terminal control in the finger tab.
        ' The other styles choose a reader type, and a style not listed leaves FingerprintReader
        ' unchanged.
        If FingerStyle = GetFingerprintStyle.Terminal Then
            lblFPGuide.Visible = False
            picFPGuide.Visible = False
            FingerTerminal = New Lorrilor.ScanFingerprintFromTerminalControl
            With FingerTerminal
                .Dock = DockStyle.Fill
            End With
            Tab_Finger.Controls.Add(FingerTerminal)
        Else
            Select Case FingerStyle
                Case GetFingerprintStyle.Suprema
                    FingerApp.Settings.FingerprintReader = FingerApp.Settings.FRType.Suprema
                Case GetFingerprintStyle.FR202
                    FingerApp.Settings.FingerprintReader = FingerApp.Settings.FRType.FR202
                Case GetFingerprintStyle.ADST
                    FingerApp.Settings.FingerprintReader = FingerApp.Settings.FRType.ADSST2200
                Case Else

            End Select

            ' A Form can only be placed inside another control's Controls collection when TopLevel
            ' is False. The border is also removed so that it looks like part of the tab.
            FingerCtr = New FingerApp.NewDoubleFingersForm(Para.GetMaxFPAmountPerPerson)
            Formator.SetCommonBackColor(FingerCtr)
            With FingerCtr
                .TopLevel = False
                .FormBorderStyle = FormBorderStyle.None
                .Visible = True

                .RemoveString = Pub.Lang.GetString("Form_Button_Remove")
                .GetFingerString = Pub.Lang.GetString("Form_Person_Finger_GetFingerprint")
                .CaptureFailedString = Pub.Lang.GetString("Form_Person_Finger_CaptureFailed")
                .CaptureSuccessString = Pub.Lang.GetString("Form_Person_Finger_CaptureSuccess")
                .ScoreString = Pub.Lang.GetString("Form_Person_Finger_ImageQuality")
                .InitializeSuccessString = Pub.Lang.GetString("Form_Person_Finger_InitializeSuccess")
                .InitializingScannerString = Pub.Lang.GetString("Form_Person_Finger_InitializingScanner")
                .InitializeFailedString = Pub.Lang.GetString("Form_Person_Finger_InitializeFailed")
                .PlaceFingerString = Pub.Lang.GetString("Form_Person_Finger_PutFingerOnTheScanner")
                .Error_NotEnoughImageString = Pub.Lang.GetString("Form_Person_Finger_NotEnoughImage")
                .OKString = Pub.Lang.GetString("Form_Button_OK")
                .CancelString = Pub.Lang.GetString("Form_Button_Cancel")
                .ManageMoreFPString = Pub.Lang.GetString("Form_Person_Finger_ManageMoreFingerprints")

                ' RefreshText runs after every caption string is assigned, so the reader form
                ' shows the localized text.
                .RefreshText()
                .CreateControl()
            End With
            Tab_Finger.Controls.Add(FingerCtr)
        End If

        ' The vein control is created whatever the fingerprint style is.
        VeinTerminal = New Lorrilor.ScanFingerprintFromTerminalControl
        With VeinTerminal
            .Dock = DockStyle.Fill
        End With
        Tab_Vein.Controls.Add(VeinTerminal)
    End Sub
    ''' <summary>
    ''' In terminal style Imagelist is ignored and only the templates are passed on. IsChanged can
    ''' only raise the controls' changed flag; passing False never clears it.
    ''' </summary>
    Public Sub SetFingerImage(FPList As List(Of Byte()), Imagelist As List(Of Byte()), Optional IsChanged As Boolean = False)
        Select Case FingerStyle
            Case GetFingerprintStyle.Terminal
                FingerTerminal.SetFPList(FPList)

                If IsChanged Then
                    FingerTerminal.IsChanged = True
                End If
            Case Else
                FingerCtr.FPList = FPList
                FingerCtr.ImageList = Imagelist

                If IsChanged Then
                    FingerCtr.IsChanged = True
                End If
        End Select

    End Sub
    Public Sub SetVein(VeinList As List(Of Byte()))
        VeinTerminal.SetFPList(VeinList)
    End Sub


    Public Sub SetBasic()
        Application.DoEvents()


        ' Only the exact value "1" turns each option on. Any other value, including an empty one,
        ' leaves it off.
        Dim value As String = GetNodeValue("Person/IsLastNameFirst")
        If value = "1" Then IsLastNameFirst = True Else IsLastNameFirst = False

        value = GetNodeValue("Person/NameSplitBySpace")
        If value = "1" Then IsNameSplitBySpace = True Else IsNameSplitBySpace = False

    End Sub


    ''' <summary>
    ''' Items are appended without clearing, except for departments, so running this a second time
    ''' would duplicate the entries in every other list.
    ''' </summary>
    Public Sub IniComponent()
        Application.DoEvents()

        '1. Work Status
        cbo_WorkStatus.Items.Add(Pub.Lang.GetString("Form_Person_WorkStatus_OnWork"))
        cbo_WorkStatus.Items.Add(Pub.Lang.GetString("Form_Person_WorkStatus_OffWork"))


        '2. Sex
        cbo_Sex.Items.Add(Pub.Lang.GetString("Form_Person_Sex_Male"))
        cbo_Sex.Items.Add(Pub.Lang.GetString("Form_Person_Sex_Female"))

        '3. MaritalStatus
        cbo_MaritalStatus.Items.Add(Pub.Lang.GetString("Form_Person_MaritalStatus_NotMarried"))
        cbo_MaritalStatus.Items.Add(Pub.Lang.GetString("Form_Person_MaritalStatus_Married"))
        cbo_MaritalStatus.Items.Add(Pub.Lang.GetString("Form_Person_MaritalStatus_Unkown"))

        '4.1 user Group
        Dim grouplist As DataTable = DBStore.LoadGroup("")
        Try
            If Not IsNothing(grouplist) Then
                For Each dr As DataRow In grouplist.Rows
                    ' Each group appears as "[GroupID]:Name", for example "[3]:Sales", and is
                    ' added identically to all four group combos.
                    Dim Str As String = "[" & dr("GroupID") & "]" & ":" & dr("Name")
                    cbo_Group01.Items.Add(Str)
                    cbo_Group02.Items.Add(Str)
                    cbo_Group03.Items.Add(Str)
                    cbo_Group04.Items.Add(Str)
                Next
            End If
        Finally
            If Not IsNothing(grouplist) Then
                grouplist.Dispose()
            End If

        End Try

        '4.2 bypassTimeZoneLevel
        cbo_BypassTimeZoneLevel.Items.Add("None")
        ' "None" sits at index 0, so level Ln lands at index n; for example, L3 is item 3. Levels
        ' 7 to 10 get no suffix.
        For i As Integer = 1 To 10
            Dim level As String = "L" & i.ToString
            Select Case i
                Case 6
                    level += "(C+F+P)"
                Case 5
                    level += "(F+P)"
                Case 4
                    level += "(C+P or C+F)"
                Case 3
                    level += "(F or P)"
                Case 2
                    level += "(C)"
                Case 1
                    level += "(C or F or P)"
            End Select
            cbo_BypassTimeZoneLevel.Items.Add(level)
        Next

        '5. userType
        cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_NormalUser"))
        cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_Administrator"))
        cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_Visitor"))
        cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_GuardTouring"))
        cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_DefenseCard"))

        '6. Others 
        Dim PersonSetTable As DataTable = DBStore.LoadPersonSetting()
        Try
            If Not IsNothing(PersonSetTable) Then
                For rowIndex As Integer = 0 To PersonSetTable.Rows.Count - 1
                    Dim dr As DataRow = PersonSetTable.Rows(rowIndex)

                    ' One settings row can feed several combos at once. Empty columns are skipped,
                    ' so each list holds only the rows that have a value for it.
                    If Not String.IsNullOrEmpty(dr("Position")) Then
                        cbo_Position.Items.Add(dr("Position"))
                    End If
                    If Not String.IsNullOrEmpty(dr("SkillLevel")) Then
                        cbo_SkillLevel.Items.Add(dr("SkillLevel"))
                    End If

                    If Not String.IsNullOrEmpty(dr("CredentialName")) Then
                        cbo_CredentialName.Items.Add(dr("CredentialName"))
                    End If

                    If Not String.IsNullOrEmpty(dr("Education")) Then
                        cbo_Education.Items.Add(dr("Education"))
                    End If
                    If Not String.IsNullOrEmpty(dr("PoliticalStatus")) Then
                        cbo_PoliticalStatus.Items.Add(dr("PoliticalStatus"))
                    End If
                    If Not String.IsNullOrEmpty(dr("Religion")) Then
                        cbo_Religion.Items.Add(dr("Religion"))
                    End If
                    If Not String.IsNullOrEmpty(dr("Nation")) Then
                        cbo_Nation.Items.Add(dr("Nation"))
                    End If
                    If Not String.IsNullOrEmpty(dr("NativePlace")) Then
                        cbo_NativePlace.Items.Add(dr("NativePlace"))
                    End If


                Next

            End If
        Finally

            If Not IsNothing(PersonSetTable) Then
                PersonSetTable.Dispose()
            End If
        End Try

        cbo_Department.Items.Clear()
        Dim dt As DataTable = DBStore.LoadDepartment("")
        Try
            Dim allname As New List(Of String)
            Dim maxname As String = String.Empty
            ' Department names are de-duplicated in first-seen order before they are added to the
            ' combo.
            For Each dr As DataRow In dt.Rows
                If Not allname.Contains(dr("Department")) Then
                    allname.Add(dr("Department"))
                End If
            Next

            For i As Integer = 0 To allname.Count - 1
                cbo_Department.Items.Add(allname(i))
                ' The longest name is chosen by character count and then measured in pixels with
                ' the combo's font. The drop-down is only widened, never narrowed; for example, a
                ' measured 180 against a width of 120 gives a DropDownWidth of 180.
                If maxname.Length < allname(i).Length Then
                    maxname = allname(i)
                End If
            Next

            Dim g As Graphics
            g = Me.CreateGraphics()
            Dim s As SizeF
            s = g.MeasureString(maxname, cbo_Department.Font)
            g.Dispose()
            If s.Width > cbo_Department.Width Then
                cbo_Department.DropDownWidth = s.Width()
            End If

        Finally

            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try

        ' The first department is preselected whenever at least one exists.
        If cbo_Department.Items.Count > 0 Then
            cbo_Department.SelectedIndex = 0
        End If
        Dim dt2 As DataTable = DBStore.LoadTitle("")
        Try
            For Each dr As DataRow In dt2.Rows
                cbo_Title.Items.Add(dr("Title"))
            Next
        Finally
            If Not IsNothing(dt2) Then
                dt2.Dispose()
            End If
        End Try

        ' The face tab downloads from a face terminal, named "[TerminalID] Name".
        For Each dr As DataRow In Terminal.TerminalTable.Rows
            ' Only Hanvon-type terminals are listed. Terminal 5 named Gate, for example, appears
            ' as "[5] Gate".
            If dr("TerminalType") = TaldaLia.Define.TypeOfDevice.Hanvon Then cmbTerminalListFace.Items.Add("[" & dr("TerminalID") & "] " & dr("Name"))
        Next

    End Sub

    Private Sub btn_SelectPicture_Click(sender As System.Object, e As System.EventArgs) Handles btn_SelectPicture.Click
        Try
            'Select a photo from file
            Dim inputForm As New Pub.BrowseImageBox
            ' If loading the file fails, the catch shows the error and leaves the form with no
            ' photo instead of a half-set state.
            If inputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                pic_Image.Image = Image.FromFile(inputForm.FileName)
                lbl_NoPhoto.Visible = False
                IsPhotoChanged = True
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            pic_Image.Image = Nothing
            lbl_NoPhoto.Visible = True
        End Try

    End Sub

    Private Sub btn_FromCamera_Click(sender As System.Object, e As System.EventArgs) Handles btn_FromCamera.Click
        Try
            'Select a photo from camera
            Dim inputForm As New Pub.GrabCameraImage
            If inputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The camera dialog can return OK without an image. In that case nothing changes
                ' and IsPhotoChanged stays as it was.
                If Not IsNothing(inputForm.Image) Then
                    pic_Image.Image = inputForm.Image
                    lbl_NoPhoto.Visible = False
                    IsPhotoChanged = True
                End If

            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            pic_Image.Image = Nothing
            lbl_NoPhoto.Visible = True
        End Try

    End Sub

    Private Sub btn_RemovePicture_Click(sender As System.Object, e As System.EventArgs) Handles btn_RemovePicture.Click
        ' IsPhotoChanged is raised only when there was a photo to remove, while the no-photo label
        ' is shown in either case.
        If Not IsNothing(pic_Image.Image) Then
            pic_Image.Image = Nothing
            IsPhotoChanged = True
        End If

        lbl_NoPhoto.Visible = True
    End Sub
End Class
