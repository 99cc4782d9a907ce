' Declares the layout of a Windows Forms dialog for entering a person's details: the controls the
' designer manages and the state fields the rest of this partial class shares. The controls are
' spread over tab pages (main, other, basic, contact detail, finger, vein and face) inside one
' TabControl, with OK and cancel buttons outside it. Dispose releases the designer's component
' container before the base form tears down its window and child controls. Public fields let the
' code that opens the dialog set its mode and read back results, and a shared event lets listeners
' hear about refreshes.
Imports System.Drawing.Imaging
Imports FingerApp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, not on finalization, so
        ' managed components are released only then; the Nothing check covers a form that
        ' registered no non-visual components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container existed, so the base form still frees its handle and
        ' the controls it owns.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields, and assigning a new control to a field
    ''' moves those handlers to it; Friend makes them reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    ''' <summary>
    ''' Every tab page declared below lives inside this control, so one OK or cancel action covers
    ''' all of them.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_Main As System.Windows.Forms.TabPage
    Friend WithEvents cbo_Education As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_education As System.Windows.Forms.Label
    Friend WithEvents txt_GraduatedSchool As System.Windows.Forms.TextBox
    Friend WithEvents txt_Major As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Major As System.Windows.Forms.Label
    Friend WithEvents lbl_GraduatedSchool As System.Windows.Forms.Label
    Friend WithEvents lbl_GraduationDate As System.Windows.Forms.Label
    Friend WithEvents cbo_MaritalStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_marrigeStatus As System.Windows.Forms.Label
    Friend WithEvents lbl_EntryDate As System.Windows.Forms.Label
    Friend WithEvents lbl_DismissionDate As System.Windows.Forms.Label
    Friend WithEvents cbo_CredentialName As System.Windows.Forms.ComboBox
    Friend WithEvents txt_CredentialNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_credentialNo As System.Windows.Forms.Label
    Friend WithEvents lbl_credentialName As System.Windows.Forms.Label
    Friend WithEvents txt_EnglishName As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Nation As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Sex As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_BirthDay As System.Windows.Forms.Label
    Friend WithEvents lbl_NativePlace As System.Windows.Forms.Label
    Friend WithEvents lbl_nation As System.Windows.Forms.Label
    Friend WithEvents lbl_EnglishName As System.Windows.Forms.Label
    Friend WithEvents lbl_sex As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbo_WorkStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CardNo As System.Windows.Forms.Label
    Friend WithEvents cbo_Department As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_EmployeeID As System.Windows.Forms.Label
    Friend WithEvents txt_EmployeeID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Department As System.Windows.Forms.Label
    Friend WithEvents txt_CardNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_WorkStatus As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Other As System.Windows.Forms.TabPage
    Friend WithEvents txt_SocialSecurityNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SocialSecurityNo As System.Windows.Forms.Label
    Friend WithEvents cbo_PoliticalStatus As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents txt_FamilyAddress As System.Windows.Forms.TextBox
    Friend WithEvents txt_Postcode As System.Windows.Forms.TextBox
    Friend WithEvents txt_FamilyPhone As System.Windows.Forms.TextBox
    Friend WithEvents txt_WorkEmail As System.Windows.Forms.TextBox
    Friend WithEvents txt_PersonalPhone As System.Windows.Forms.TextBox
    Friend WithEvents txt_WorkPhone As System.Windows.Forms.TextBox
    Friend WithEvents cbo_Religion As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_political_Status As System.Windows.Forms.Label
    Friend WithEvents lbl_religion As System.Windows.Forms.Label
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents lbl_WorkEmail As System.Windows.Forms.Label
    Friend WithEvents lbl_FamilyAddress As System.Windows.Forms.Label
    Friend WithEvents lbl_Postcode As System.Windows.Forms.Label
    Friend WithEvents lbl_FamilyPhone As System.Windows.Forms.Label
    Friend WithEvents lbl_PersonalPhone As System.Windows.Forms.Label
    Friend WithEvents lbl_workPhone As System.Windows.Forms.Label
    Friend WithEvents lbl_Position As System.Windows.Forms.Label
    Friend WithEvents Tab_Basic As System.Windows.Forms.TabPage
    Friend WithEvents lbl_PersonalPassword As System.Windows.Forms.Label
    Friend WithEvents lbl_UserType As System.Windows.Forms.Label
    Friend WithEvents lbl_Group03 As System.Windows.Forms.Label
    Friend WithEvents lbl_ExpireTo As System.Windows.Forms.Label
    Friend WithEvents lbl_BypassTimeZoneLevel As System.Windows.Forms.Label
    Friend WithEvents lbl_Group02 As System.Windows.Forms.Label
    Friend WithEvents lbl_Group04 As System.Windows.Forms.Label
    Friend WithEvents lbl_Group01 As System.Windows.Forms.Label
    Friend WithEvents lbl_ExpireFrom As System.Windows.Forms.Label
    Friend WithEvents lbl_CheckExpire As System.Windows.Forms.Label
    Friend WithEvents lbl_IsEnabled As System.Windows.Forms.Label
    Friend WithEvents lbl_PersonalPasswordConfirm As System.Windows.Forms.Label
    Friend WithEvents cbo_UserType As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Group04 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Group03 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Group02 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Group01 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_BypassTimeZoneLevel As System.Windows.Forms.ComboBox
    Friend WithEvents chk_CheckExpire As System.Windows.Forms.CheckBox
    Friend WithEvents chk_UserEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents txt_PersonalPasswordConfirm As System.Windows.Forms.TextBox
    Friend WithEvents txt_PersonalPassword As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Only the expiry range uses DateTimePicker; birth, dismission, entry and graduation dates use
    ''' the Pub.TextboxDatetimeControl fields further down.
    ''' </summary>
    Friend WithEvents dtp_ExpireFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_ExpireTo As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Shows the person's photo; lbl_NoPhoto is declared next to it for the case where there is no
    ''' image to show.
    ''' </summary>
    Friend WithEvents pic_Image As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_NoPhoto As System.Windows.Forms.Label
    Friend WithEvents Tab_ContactDetail As System.Windows.Forms.TabPage
    Friend WithEvents txt_PersonalEmail As System.Windows.Forms.TextBox
    Friend WithEvents lbl_PersonalEmail As System.Windows.Forms.Label
    Friend WithEvents lbl_OtherContacts As System.Windows.Forms.Label
    Friend WithEvents txt_OtherContacts As System.Windows.Forms.TextBox
    Friend WithEvents txt_NickName As System.Windows.Forms.TextBox
    Friend WithEvents txt_FirstName As System.Windows.Forms.TextBox
    Friend WithEvents txt_LastName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_NickName As System.Windows.Forms.Label
    Friend WithEvents lbl_FirstName As System.Windows.Forms.Label
    Friend WithEvents lbl_LastName As System.Windows.Forms.Label
    Friend WithEvents lbl_SkillLevel As System.Windows.Forms.Label
    Friend WithEvents txt_WorkUnit As System.Windows.Forms.TextBox
    Friend WithEvents lbl_WorkUnit As System.Windows.Forms.Label
    Friend WithEvents txt_Hobby As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Hobby As System.Windows.Forms.Label
    Friend WithEvents lbl_WorkTitle As System.Windows.Forms.Label
    Friend WithEvents cbo_SkillLevel As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Title As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Position As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_NativePlace As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Typed as a custom control, so any date parsing or validation comes from
    ''' Pub.TextboxDatetimeControl and not from a standard picker.
    ''' </summary>
    Friend WithEvents txt_BirthDay As Pub.TextboxDatetimeControl
    Friend WithEvents txt_DismissionDate As Pub.TextboxDatetimeControl
    Friend WithEvents txt_EntryDate As Pub.TextboxDatetimeControl
    Friend WithEvents txt_GraduatedDate As Pub.TextboxDatetimeControl
    ''' <summary>
    ''' Context menu for the photo, holding the view and save-as items declared just below.
    ''' </summary>
    Friend WithEvents mnu_Photo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_ViewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_SaveAsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tab_Finger As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This and the remove and select pictures are PictureBoxes used as buttons, so their clicks
    ''' arrive as PictureBox events.
    ''' </summary>
    Friend WithEvents btn_FromCamera As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_RemovePicture As System.Windows.Forms.PictureBox
    Friend WithEvents btn_SelectPicture As System.Windows.Forms.PictureBox
    Friend WithEvents txt_UserID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_UserID As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' These panels group related controls so each group can be shown, hidden or moved as a unit.
    ''' </summary>
    Friend WithEvents pnl_EmpID As System.Windows.Forms.Panel
    Friend WithEvents pnl_Group As System.Windows.Forms.Panel
    Friend WithEvents pnl_UserID As System.Windows.Forms.Panel
    Friend WithEvents btn_ReadCard As System.Windows.Forms.Button
    Friend WithEvents btn_WriteCard As System.Windows.Forms.Button
    Friend WithEvents Tab_Vein As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Face As System.Windows.Forms.TabPage
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    ''' <summary>
    ''' Lists the terminals for the face tab, next to the face download and remove buttons.
    ''' </summary>
    Friend WithEvents cmbTerminalListFace As System.Windows.Forms.ComboBox
    Friend WithEvents lblTerminalList As System.Windows.Forms.Label
    Friend WithEvents btnDownloadFace As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFace As System.Windows.Forms.Button
    Friend WithEvents lblFPGuide As System.Windows.Forms.Label
    Friend WithEvents picFPGuide As System.Windows.Forms.PictureBox
    Friend WithEvents lblFPGuideDes As System.Windows.Forms.Label

#Region " Fields And Enums "

    ''' <summary>
    ''' As a Boolean field it starts False, so add mode holds only if the caller sets it.
    ''' </summary>
    Public IsAdd As Boolean

    ''' <summary>
    ''' Being Shared, there is one handler list for the whole class: a raise from any instance
    ''' reaches every subscriber, and a subscriber stays referenced until it removes its handler.
    ''' </summary>
    Public Shared Event OnRefreshEvent As OnRefreshEventEventHandler


    ''' <summary>
    ''' Private photo state, starting False like the other Boolean flags here.
    ''' </summary>
    Private HasPhoto As Boolean
    ''' <summary>
    ''' Long fields start at 0 until assigned; LastUserID is a separate value kept beside UserID.
    ''' </summary>
    Public UserID As Long
    Public LastUserID As Long
    ''' <summary>
    ''' Private Integer holding a work-status value; it starts at 0.
    ''' </summary>
    Private srcWorkStatus As Integer
    ''' <summary>
    ''' Kept apart from HasPhoto, so a change to the photo can be tracked separately from whether a
    ''' photo exists.
    ''' </summary>
    Private IsPhotoChanged As Boolean
    ''' <summary>
    ''' These three flags are private and start False; they are set only by code inside this class.
    ''' </summary>
    Private IsLastNameFirst As Boolean
    Private IsNameSplitBySpace As Boolean
    Private IsNameKeepChanged As Boolean

    ''' <summary>
    ''' Starts as Nothing, so any code that reads it before assigning an entity must check for that.
    ''' </summary>
    Private OriginalEn As DBData.PersonEntity

    ''' <summary>
    ''' The three capture controls start as Nothing; vein and fingerprint scanning use two separate
    ''' instances of the same control type, so each keeps its own state.
    ''' </summary>
    Private FingerCtr As NewDoubleFingersForm
    Private VeinTerminal As ScanFingerprintFromTerminalControl
    Private FingerTerminal As ScanFingerprintFromTerminalControl
#End Region

#Region " Properties "


#End Region

#Region " Constructors "
    ''' <summary>
    ''' Public settings the caller can set before showing the form; they start False and 0.
    ''' </summary>
    Public CloseAfterSave As Boolean
    Public PersonGroupID As Integer

#End Region

    ''' <summary>
    ''' A String field starts as Nothing, not an empty string, until face data is assigned.
    ''' </summary>
    Public FaceData As String

End Class
