' Lets the logged-on user change their own password. The constructor builds the controls, applies
' localized text through SetLang and then applies formatting. Load shows the current user name,
' which btn_OK_Click later reuses as the key for the update. The OK handler first checks that the
' two new-password boxes match. It then verifies the old password by encrypting it and checking it
' against the stored one, and finally stores the encrypted new password.
Imports Pub

Public Class frm_ModifyPassword
    Implements Pub.IForm
    ''' <summary>
    ''' ctor
    ''' </summary>
    Public Sub New()
        ' Windows 窗体设计器支持所必需的
        Me.InitializeComponent()
        Me.SetLang()
        Formator.FormatForm(Me)
    End Sub
#Region " Form_Init "
    Private Sub frm_ModifyPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lbl_UserName.Text = Para.LogonUser.UserName
    End Sub
#End Region
#Region " Form_Event "
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' A mismatch is caught before any database call, so the user only has to retype the
        ' confirmation.
        If (txt_NewPassword.Text <> txt_NewPasswordConfirm.Text) Then
            MyBox.Show(Lang.GetString("Form_User_Message_Password_NotMatch"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_NewPasswordConfirm.Focus()
            txt_NewPasswordConfirm.SelectAll()
            Return
        End If
        Try
            ' Disabling OK, showing the wait cursor and calling DoEvents lets the form repaint
            ' before the blocking database calls; Finally restores both on every exit, including
            ' the early Return.
            Me.btn_OK.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            'Save
            If (Not DBStore.IsUserNamePasswordMatch(Para.LogonUser.UserName, Encrypt.EncryptString(txt_OldPassword.Text))) Then
                MyBox.Show(Lang.GetString("Form_User_Message_OldPassword_Wrong"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_OldPassword.Focus()
                txt_OldPassword.SelectAll()
                Return
            End If
            ' The update uses the label text set in Load, which holds the same user name checked
            ' just above.
            DBStore.UpdateUserPasswordByUserName(Me.lbl_UserName.Text, Encrypt.EncryptString(txt_NewPassword.Text))
            MyBox.Show(Lang.GetString("Form_User_Message_Password_ModifySuccess"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            'Close
            Me.Close()
        Catch exp As Exception
            MyBox.Show(exp.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.btn_OK.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
#Region " IMultiLang "
    Public Sub SetLang() Implements Pub.IMultiLang.SetLang
        Me.Text = Lang.GetString("Form_User_ModifyPassword_Title")
        Me.lbl_CurrentUser.Text = Lang.GetString("Form_User_ModifyPassword_Label_CurrentUserName")
        Me.lbl_OldPassword.Text = Lang.GetString("Form_User_ModifyPassword_Label_OldPassword")
        Me.lbl_NewPassword.Text = Lang.GetString("Form_User_ModifyPassword_Label_NewPassword")
        Me.lbl_NewPasswordConfirm.Text = Lang.GetString("Form_User_ModifyPassword_Label_NewPasswordConfirm")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
    End Sub
#End Region

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read access the whole form is disabled and the other flags are not checked;
        ' without write access only OK is disabled, so a change cannot be saved.
        If (Not Smc.Read) Then
            Me.Enabled = False
            Return
        End If
        If (Not Smc.WriteDatabase) Then
            Me.btn_OK.Enabled = False
        End If
        If (Not Smc.OperateTerminal) Then
        End If
        If (Not Smc.Print) Then
        End If
        If (Not Smc.Export) Then
        End If
    End Sub


End Class
