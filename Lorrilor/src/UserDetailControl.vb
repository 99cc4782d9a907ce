' Fills and shows a user record for display or editing. The constructor localizes the labels, and
' Load fills the user-type and bypass-level combo boxes. SetValue copies a GetUserDataEntity into
' the controls and then syncs the expiry date pickers through the CheckExpire handler. SetValue
' relies on Load having already added the combo items, because it selects them by index.
Imports TaldaLia.Entity.GetUserDataEntity
Imports TaldaLia.Entity
Imports TaldaLia.Entity.PictureDataEntity
Imports TaldaLia.Enum
Public Class UserDetailControl
    Sub New()
        InitializeComponent()
        SetLang()
    End Sub
    ''' <summary>
    ''' Item order sets the index mapping that SetValue uses.
    ''' </summary>
    Private Sub UserDetailControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.DoEvents()
        Me.cbo_BypassTimeZoneLevel.Items.Add("None")
        ' Index 0 is "None" and index n is "Ln", so a BypassTimeZoneLevel of 3 selects "L3".
        For index As Integer = 1 To 10
            Me.cbo_BypassTimeZoneLevel.Items.Add("L" + index.ToString)
        Next
        Me.cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_NormalUser"))
        Me.cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_Administrator"))
        Me.cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_Visitor"))
        Me.cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_GuardTouring"))
        Me.cbo_UserType.Items.Add(Pub.Lang.GetString("Form_Person_UserType_DefenseCard"))
    End Sub
    ''' <summary>
    ''' Any assignment that throws is skipped and the remaining fields are still copied.
    ''' </summary>
    Public Sub SetValue(ByVal En As GetUserDataEntity)
        On Error Resume Next
        Me.txt_UserID.Text = En.UserID
        Me.txt_CardNo.Text = En.CardNo
        Me.txt_Name.Text = En.UserName
        Me.txt_PersonalPassword.Text = En.PersonalPassword

        ' UserType indexes the Load order: 0 normal, 1 administrator, 2 visitor, 3 guard touring,
        ' 4 defense card.
        Me.cbo_UserType.SelectedIndex = En.UserType
        Me.cbo_BypassTimeZoneLevel.SelectedIndex = En.BypassTimeZoneLevel

        ' Setting Text shows the group value even when it is not among the combo's items.
        Me.cbo_Group01.Text = En.Group01
        Me.cbo_Group02.Text = En.Group02
        Me.cbo_Group03.Text = En.Group03
        Me.cbo_Group04.Text = En.Group04


        Me.chk_UserEnabled.Checked = En.Status
        Me.chk_CheckExpire.Checked = En.CheckExpire

        Me.dtp_ExpireFrom.Value = En.ExpireFrom
        Me.dtp_ExpireTo.Value = En.ExpireTo

        ' CheckedChanged fires only on a change, so this call enables the pickers even when
        ' Checked kept its value.
        Call chk_CheckExpire_CheckedChanged(Nothing, Nothing)
    End Sub
    Private Sub chk_CheckExpire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_CheckExpire.CheckedChanged
        Me.dtp_ExpireFrom.Enabled = Me.chk_CheckExpire.Checked
        Me.dtp_ExpireTo.Enabled = Me.chk_CheckExpire.Checked

    End Sub
    ''' <summary>
    ''' Called from the constructor, so labels are localized before Load runs.
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_Description.Text = Pub.Lang.GetString("Form_Person_Label_UserDetail")

        Me.lbl_UserID.Text = Pub.Lang.GetString("Form_Person_UserID")
        Me.lbl_Name.Text = Pub.Lang.GetString("Form_Person_Name")
        Me.lbl_CardNo.Text = Pub.Lang.GetString("Form_Person_CardNo")
        Me.lbl_UserType.Text = Pub.Lang.GetString("Form_Person_UserType")
        Me.lbl_BypassTimeZoneLevel.Text = Pub.Lang.GetString("Form_Person_BypassTimeZoneLevel")
        Me.lbl_IsEnabled.Text = Pub.Lang.GetString("Form_Person_IsEnabled")
        Me.lbl_CheckExpire.Text = Pub.Lang.GetString("Form_Person_CheckExpire")
        Me.lbl_ExpireFrom.Text = Pub.Lang.GetString("Form_Person_CheckExpire_From")
        Me.lbl_ExpireTo.Text = Pub.Lang.GetString("Form_Person_CheckExpire_To")
        Me.lbl_PersonalPassword.Text = Pub.Lang.GetString("Form_Person_PersonalPassword")

        Me.lbl_Group01.Text = Pub.Lang.GetString("Form_Person_Group01")
        Me.lbl_Group02.Text = Pub.Lang.GetString("Form_Person_Group02")
        Me.lbl_Group03.Text = Pub.Lang.GetString("Form_Person_Group03")
        Me.lbl_Group04.Text = Pub.Lang.GetString("Form_Person_Group04")
    End Sub
End Class
