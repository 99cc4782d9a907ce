' A Windows form that collects account details to create a new user or modify an existing one,
' depending on the IsAdd flag. The constructor localizes captions, formats the form and fills the
' role list, and Load then sets the title and locks the account name in modify mode. OK validates
' the input, builds a user entity with an encrypted password, and either adds it or updates it.
Imports Pub

Public Class frm_Users_Add

    ''' <summary>
    ''' Set before showing the form; Load and the OK handler both read it to choose add or modify
    ''' behaviour.
    ''' </summary>
    Public IsAdd As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetLang()
        Formator.FormatForm(Me)
        LoadRole()

    End Sub

    Private Sub frm_Users_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (IsAdd) Then
            Me.Text = Lang.GetString("Form_Button_Add")
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")
            txt_UserName.Enabled = False
        End If
    End Sub

    Sub LoadRole()
        ' The returned table supplies RoleID as each item's value and RoleName as its display
        ' text.
        Dim Table As DataTable = DBStore.LoadRoles("")

        cbo_Roles.ValueMember = "RoleID"
        cbo_Roles.DisplayMember = "RoleName"
        cbo_Roles.DataSource = Table
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not Pub.Verify.IsNotEmptyInTextBox(txt_UserName) Then
            Return
        End If

        ' The reserved name is rejected only when adding; the check trims and ignores case, so "
        ' System " is refused.
        If IsAdd AndAlso txt_UserName.Text.Trim().ToString().ToLower() = "system" Then
            MyBox.Show(Lang.GetString("Form_User_Message_KeepedAccount_NotUsable") + """" + txt_UserName.Text + """!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_UserName.Focus()
            txt_UserName.SelectAll()
            Exit Sub
        End If

        If txt_Password.Text <> txt_PasswordConfirm.Text Then
            MyBox.Show(Lang.GetString("Form_User_Message_Password_NotMatch"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_PasswordConfirm.Focus()
            txt_PasswordConfirm.SelectAll()
            Exit Sub
        End If

        ' The system account may be saved without a role, while any other name needs a selection,
        ' where -1 means none.
        If txt_UserName.Text.ToLower <> "system" AndAlso cbo_Roles.SelectedIndex = -1 Then
            MyBox.Show(Lang.GetString("Form_User_Message_Role_NotEmpty"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cbo_Roles.Focus()
            Exit Sub
        End If

        Try
            If IsAdd Then
                If DBStore.IsExistUserName(txt_UserName.Text.Trim()) Then
                    MyBox.Show(Lang.GetString("Form_User_Message_Account_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_UserName.Focus()
                    txt_UserName.SelectAll()
                    Exit Sub
                End If
            End If

            Dim user As New DBData.UserEntity
            user.UserName = txt_UserName.Text.Trim()
            user.NickName = txt_NickName.Text.Trim()
            ' A blank nickname falls back to the account name, so "amy" with an empty nickname is
            ' stored as "amy" twice.
            If String.IsNullOrEmpty(user.NickName) Then
                user.NickName = user.UserName
            End If
            user.Password = Pub.Encrypt.EncryptString(txt_Password.Text)
            ' The system account is stored with RoleID 0 instead of a combo value.
            If txt_UserName.Text.ToLower <> "system" Then
                user.RoleID = CInt(cbo_Roles.SelectedValue)
            Else
                user.RoleID = 0
            End If

            user.Note = txt_Note.Text.Trim()

            If IsAdd Then
                DBStore.AddUser(user)

                ' After an add, the form stays open with cleared fields so another user can be
                ' entered.
                ClearAll()

                RaiseEvent OnRefreshEvent()
            Else
                DBStore.UpdateUser(user)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            ' Any exception from the lookup or the store is shown, and the form keeps its input.
            MyBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every text box but leaves the role selection as it is.
    ''' </summary>
    Sub ClearAll()
        txt_UserName.Text = String.Empty
        txt_Password.Text = String.Empty
        txt_PasswordConfirm.Text = String.Empty
        txt_Note.Text = String.Empty
        txt_NickName.Text = String.Empty
        txt_UserName.Focus()
    End Sub

    Sub SetLang()
        Me.lbl_UserName.Text = Lang.GetString("Form_User_Users_Label_Account")
        Me.lbl_NickName.Text = Lang.GetString("Form_User_Users_Label_NickName")
        Me.lbl_Password.Text = Lang.GetString("Form_User_Users_Label_Password")
        Me.lbl_PasswordConfirm.Text = Lang.GetString("Form_User_Users_Label_PasswordConfirm")
        Me.lbl_Role.Text = Lang.GetString("Form_User_Role_Name")
        Me.lbl_Note.Text = Lang.GetString("Form_User_Users_Label_Note")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
    End Sub

    ''' <summary>
    ''' Raised after each successful add so a listening form can reload; modify mode closes with OK
    ''' instead.
    ''' </summary>
    Public Event OnRefreshEvent()

End Class
