' Sets up the form: field initializers read fingerprint style, user ID creation type and card
' number format from Para per instance, and the constructor resets state, builds controls, shows
' card buttons only for a set Mifare type, arranges panels by ID creation type, formats
' everything, then runs setup routines.
Imports Pub
Imports Common
Imports Pub.Language
Imports System.Data.SqlClient

Partial Public Class frm_Person_Add
    Inherits System.Windows.Forms.Form

#Region "成员字段"

    Dim FingerStyle As Integer = Para.GetFingerprintStyle()
    Dim UserIDType As Integer = Para.GetUserIDCreationType()
    Dim CardNoFmt As String = Para.GetCardNoFormat()
    ''' <summary>
    ''' Shared across all instances and read only when the constructor runs, so it must be set
    ''' before a form is created.
    ''' </summary>
    Public Shared MifareDeviceType As Para.MifareType = Para.MifareType.None
#End Region

    Public Sub New()
        IsAdd = True
        HasPhoto = False
        UserID = 0L
        LastUserID = 0L
        srcWorkStatus = 0
        IsPhotoChanged = False
        IsLastNameFirst = True
        IsNameSplitBySpace = False
        IsNameKeepChanged = False
        OriginalEn = Nothing
        FingerCtr = Nothing
        CloseAfterSave = False
        PersonGroupID = 0
        FaceData = String.Empty

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If MifareDeviceType = Para.MifareType.None Then
            btn_WriteCard.Visible = False
            btn_ReadCard.Visible = False
        Else
            btn_WriteCard.Visible = True
            btn_ReadCard.Visible = True
        End If

        ' Add any initialization after the InitializeComponent() call.
        SetLang()
        ' When IDs are not created, the UserID panel is hidden and the employee ID and group
        ' panels move up into its space; Automatic keeps the designer layout.
        Select Case UserIDType
            Case Para.UserIDCreationType.None
                pnl_UserID.Visible = False
                pnl_EmpID.Top = 15
                pnl_Group.Top = 214
            Case Para.UserIDCreationType.Automatic

        End Select
        Formator.FormatForm(Me)
        For Each Pnl As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(Pnl)
        Next

        IniComponent()
        SetBasic()
        iniFinger()
    End Sub

    Friend Shared ReadOnly BypassTimeZoneLevelVisible As Boolean = True
End Class
