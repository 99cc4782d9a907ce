' Shows and saves the application's option settings: finger size, company name, department level
' count, default page size, card number format, Mifare device, logo and auto-upload flags. The
' constructor localizes and styles the form and then fills the fixed combo lists. The Load handler
' calls LoadData, which reads each value from config nodes under Option and puts it on the
' controls. btn_OK_Click reverses that mapping, writing one dictionary per config section, then
' raises the shared OnSettingChanged event and closes. The index-to-value mappings for card
' format, Mifare and logo must stay aligned across ini, LoadData and btn_OK_Click.
Imports Pub.Tools
Imports Pub.Lang
Imports Pub.Format
Imports Pub.Func
Imports Pub.PubDefine
Imports Pub.Const
Imports Pub.Unit
Imports Lorrilor.Para

Public Class frm_Option
  Implements Pub.IForm
  ''' <summary>
  ''' The combo lists are filled here, before Load fires, so the SelectedIndex assignments in
  ''' LoadData have items to point at.
  ''' </summary>
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    SetLang()
    Formator.FormatForm(Me)
    Dim TabPage As TabPage
    For Each TabPage In TabControl1.TabPages
      Formator.SetCommonBackColor(TabPage)
    Next
    ' Add any initialization after the InitializeComponent() call.
    ini()
  End Sub

  Private Sub frm_Option_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    LoadData()
    ' The upload tab is removed only after LoadData has run, so its checkboxes still hold the
    ' loaded values and btn_OK_Click writes them back unchanged.
    TabControl1.TabPages.Remove(Tab_Upload)
  End Sub

  Private Sub ini()
    Try
      Dim i2 As Integer
      ' Department level choices run from 1 to 6 as strings; the fallback of 2 from
      ' GetDepartmentAmount falls inside this range.
      For i2 = 1 To 6
        cmb_DepartmentAmount.Items.Add(i2.ToString)
      Next
      ' LoadData assigns Text rather than SelectedIndex, so a stored page size missing from this
      ' list still shows as typed text and is saved back as is.
      cmb_DefaultPageSize.Items.Add(50)
      cmb_DefaultPageSize.Items.Add(100)
      cmb_DefaultPageSize.Items.Add(200)
      cmb_DefaultPageSize.Items.Add(300)
      cmb_DefaultPageSize.Items.Add(500)
      cmb_DefaultPageSize.Items.Add(1000)
      cmb_DefaultPageSize.Items.Add(2000)
      cmb_DefaultPageSize.Items.Add(3000)
      cmb_DefaultPageSize.Items.Add(5000)
      cmb_DefaultPageSize.Items.Add(8000)
      cmb_DefaultPageSize.Items.Add(10000)
      cmb_DefaultPageSize.Items.Add(20000)
      cmb_DefaultPageSize.Items.Add(30000)
      cmb_DefaultPageSize.Items.Add(50000)

      ' The order of these three items fixes the indices used elsewhere: 0 is decimal, 1 is
      ' hexadecimal and 2 is facility code plus ID.
      cmb_CardNo_DisplayStyle.Items.Add(GetString("Form_Option_CardNo_DisplayStyle_Decimal"))
      cmb_CardNo_DisplayStyle.Items.Add(GetString("Form_Option_CardNo_DisplayStyle_Hexadecimal"))
      cmb_CardNo_DisplayStyle.Items.Add(GetString("Form_Option_CardNo_DisplayStyle_FacilityCodeAndID"))

      ' Cleared first so that calling ini again does not duplicate entries.
      cmb_LogoMenu.Items.Clear()
      cmb_LogoMenu.Items.Add(GetString("Form_Option_Logo_DisplayType_None"))
      If IsNeutral = False Then
      End If
      cmb_LogoMenu.Items.Add(GetString("Form_Option_Logo_DisplayType_Customized"))

      cmb_Mifare.Items.Clear()
      cmb_Mifare.Items.Add(GetString("Form_Label_None"))
      cmb_Mifare.Items.Add("MR-303U")


    Catch ex As Exception
      MyBox.Show(ex.Message)
    End Try
  End Sub

  Public Sub LoadData()
    Try
      System.Windows.Forms.Application.DoEvents()
      cmb_FingerSize.Text = Para.GetFingerSize()
      chk_Holiday.Checked = GetEditUpload_Holiday()
      chk_Person.Checked = GetEditUpload_Person()
      chk_TimesetTimezoneGroup.Checked = GetEditUpload_TimesetTimezoneGroup()
      txt_CompanyName.Text = GetNodeValue("Option/CompanyName")
      cmb_DefaultPageSize.Text = GetDefaultPageSize()
      cmb_DepartmentAmount.Text = GetDepartmentAmount()

      ' If the stored format matches none of the three cases, the selection is left as it was (-1
      ' on a fresh form), and saving then writes no BinaryType key.
      Select Case CardNo.GetCardNoFormat_BinaryType
        Case BinaryType.Hexadecimal
          cmb_CardNo_DisplayStyle.SelectedIndex = 1
        Case BinaryType.Decimal
          cmb_CardNo_DisplayStyle.SelectedIndex = 0
        Case BinaryType.TWO_Decimal
          cmb_CardNo_DisplayStyle.SelectedIndex = 2
      End Select
      chk_Pad0IfNotLongEnough.Checked = CardNo.GetCardNoFormat_IsPadZero
      ' The max length is loaded even when padding is off; the checkbox handler only greys it out.
      nup_CardNoMaxLength.Value = CardNo.GetCardNoFormat_PadMaxLength


      Select Case GetMifareDeviceType()
        Case MifareType.None
          cmb_Mifare.SelectedIndex = 0
        Case MifareType.MR303U
          cmb_Mifare.SelectedIndex = 1
      End Select

      ' None and UnDefined both select index 0, and Customized selects index 1, matching the two
      ' items added in ini.
      Select Case Para.LogoDisplayType
        Case LogoDisplay.None
          cmb_LogoMenu.SelectedIndex = 0
        Case Else
          If IsNeutral = False Then
            Select Case Para.LogoDisplayType
              Case LogoDisplay.UnDefined
                cmb_LogoMenu.SelectedIndex = 0
              Case LogoDisplay.Customized
                cmb_LogoMenu.SelectedIndex = 1
            End Select
          Else
            Select Case Para.LogoDisplayType
              Case LogoDisplay.UnDefined
                cmb_LogoMenu.SelectedIndex = 0
              Case LogoDisplay.Customized
                cmb_LogoMenu.SelectedIndex = 1
            End Select

          End If

      End Select
      txt_LogoMenu.Text = LogoDisplay_ImagePath

    Catch ex As Exception
      MyBox.Show(ex.Message)
    End Try
  End Sub

  Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
    Try
      If Not Verify() Then Exit Sub
      ' One dictionary is reused and cleared before each section so keys from one section never
      ' reach the next WriteConfig call.
      Dim Dic As New Dictionary(Of String, String)
      'General
      Dic.Add("FingerSize", cmb_FingerSize.Text)
      Dic.Add("CompanyName", txt_CompanyName.Text.Trim)
      Dic.Add("DepartmentAmount", cmb_DepartmentAmount.Text)
      WriteConfig(Dic, "Option")

      Dic.Clear()
      ' Flags are stored as "1" or "0", matching the GetEditUpload functions, which treat only "1"
      ' as true.
      Dic.Add("IsPerson", IIf(chk_Person.Checked, "1", "0"))
      Dic.Add("IsTimesetTimezoneGroup", IIf(chk_TimesetTimezoneGroup.Checked, "1", "0"))
      Dic.Add("IsHoliday", IIf(chk_Holiday.Checked, "1", "0"))
      WriteConfig(Dic, "Option/EditUploadMode")

      Dic.Clear()
      ' Reverses the LoadData mapping; for example, hexadecimal at index 1 is written as "16".
      Select Case cmb_CardNo_DisplayStyle.SelectedIndex
        Case 0
          Dic.Add("BinaryType", "10")
        Case 1
          Dic.Add("BinaryType", "16")
        Case 2
          Dic.Add("BinaryType", "256")
      End Select
      Dic.Add("IsPadZero", IIf(chk_Pad0IfNotLongEnough.Checked, "1", "0"))

      Dic.Add("PadMaxLength", nup_CardNoMaxLength.Value.ToString)

      WriteConfig(Dic, "Option/CardNoFormat")
      ' Called only after the CardNoFormat section has been written, so it runs after the new
      ' values are stored.
      CardNo.Update_CardNoFormat()

      Dic.Clear()
      Dic.Add("DefaultPageSize", cmb_DefaultPageSize.Text)
      WriteConfig(Dic, "Option/PageSize")

      Dic.Clear()
      ' Only index 1 (MR-303U) writes "1"; None or no selection writes "0".
      Dic.Add("MifareDeviceType", IIf(cmb_Mifare.SelectedIndex = 1, "1", "0"))
      WriteConfig(Dic, "Option/Mifare")
      'Logo
      Dic.Clear()
      If IsNeutral = False Then
        ' Customized at index 1 is stored as "2"; every other index, including -1, is stored as
        ' "0".
        Select Case cmb_LogoMenu.SelectedIndex
          Case 0
            Dic.Add("DisplayType", "0")
          Case 1
            Dic.Add("DisplayType", "2")
          Case Else
            Dic.Add("DisplayType", "0")
        End Select
      Else
        Select Case cmb_LogoMenu.SelectedIndex
          Case 0
            Dic.Add("DisplayType", "0")
          Case 1
            Dic.Add("DisplayType", "2")
          Case Else
            Dic.Add("DisplayType", "0")
        End Select
      End If

      ' The path is saved even when the display type is none, so it is kept for later use.
      Dic.Add("LogoPath", txt_LogoMenu.Text)
      WriteConfig(Dic, "Option/LogoMenu")

      ' The event is Shared, so handlers attached through any instance are notified once per save.
      RaiseEvent OnSettingChanged()
      ApplySoft()
      Me.Close()

    Catch ex As Exception
      ' Sections written before the exception stay saved, and the form stays open.
      MyBox.Show(ex.Message)
    End Try
  End Sub

  Public Function Verify() As Boolean
    Return True
  End Function

  Public Sub ApplySoft()


  End Sub

  Private Sub chk_Pad0IfNotLongEnough_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Pad0IfNotLongEnough.CheckedChanged
    ' Max length can only be edited while zero padding is on; setting Checked in LoadData also
    ' runs this handler.
    nup_CardNoMaxLength.Enabled = chk_Pad0IfNotLongEnough.Checked
  End Sub

  ''' <summary>
  ''' True:自动上传
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Shared Function GetEditUpload_Person() As Boolean
    Dim TempString As String
    TempString = GetNodeValue("Option/EditUploadMode/IsPerson")
    ' Only the exact string "1" gives True; an empty or any other value gives False.
    If TempString = "1" Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' True:自动上传
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Shared Function GetEditUpload_TimesetTimezoneGroup() As Boolean
    Dim TempString As String
    TempString = GetNodeValue("Option/EditUploadMode/IsTimesetTimezoneGroup")
    If TempString = "1" Then
      Return True
    Else
      Return False
    End If
  End Function

  Friend Shared Function GetEditUpload_Holiday() As Boolean
    Dim TempString As String
    TempString = GetNodeValue("Option/EditUploadMode/IsHoliday")
    If TempString = "1" Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Returns 2 when the node is empty or not numeric.
  ''' </summary>
  Friend Shared Function GetDepartmentAmount() As Integer
    Dim TempString As String
    TempString = GetNodeValue("Option/DepartmentAmount")
    Select Case TempString
      Case String.Empty
        Return 2 '预设值
      Case Else
        ' "4" returns 4 and "abc" returns 2; "3.7" passes IsNumeric, and CInt rounds it to 4.
        If IsNumeric(TempString) Then
          Return CInt(TempString)
        Else
          Return 2 '预设值
        End If
    End Select
  End Function

  Public Sub SetLang() Implements Pub.IForm.SetLang
    Me.Text = GetString("Form_Option_Title")
    Tab_General.Text = GetString("Form_Option_Item_General")
    Tab_Display.Text = GetString("Form_Option_Item_Display")
    Tab_Upload.Text = GetString("Form_Option_Item_Upload")

    btn_Cancel.Text = GetString("Form_Button_Cancel")
    btn_OK.Text = GetString("Form_Button_OK")

    lbl_FingerSize.Text = GetString("Form_Option_Label_FingerSize")
    lbl_CompanyName.Text = GetString("Form_Option_Label_CompanyName")
    lbl_DepartmentAmount.Text = GetString("Form_Option_Label_DepartmentLevelAmount")
    lbl_DefaultPageSize.Text = GetString("Form_Option_Label_DefaultPageSize")
    lbl_MifareDevice.Text = GetString("Form_Mifare_MifareDevice")

    grp_CardNo.Text = GetString("Form_Person_CardNo")
    lbl_CardNo_DisplayStyle.Text = GetString("Form_Option_CardNo_DisplayStyle")
    chk_Pad0IfNotLongEnough.Text = GetString("Form_Option_CardNo_Label_Pad_IfNotLongEnough")
    lbl_Logo_DisplayStle.Text = GetString("Form_Option_CardNo_DisplayStyle")

    grp_Logo.Text = GetString("Form_Option_Logo")

    lbl_AutoUpload_Des.Text = GetString("Form_Option_Label_EditUpload_Description")
    chk_Holiday.Text = GetString("Form_Holiday_Title")
    chk_Person.Text = GetString("Form_Person_Title")
    chk_TimesetTimezoneGroup.Text = GetString("Form_TimeSet_Title") & "," & GetString("Form_TimeZone_Title") & "," & GetString("Form_Group_Title")
  End Sub

  ''' <summary>
  ''' Without read rights the whole form is disabled; without write rights only OK is disabled, so
  ''' settings can be viewed but not saved.
  ''' </summary>
  Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
    If Smc.Read = False Then
      Me.Enabled = False
    Else
      If Smc.WriteDatabase = False Then
        btn_OK.Enabled = False
      End If
      If Smc.OperateTerminal = False Then
      End If
      If Smc.Print = False Then
      End If
      If Smc.Export = False Then
      End If
    End If
  End Sub

  Private Sub btn_LogoMenuBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LogoMenuBrowse.Click
    ' The path changes only when the dialog returns OK; cancelling keeps the current path.
    Dim f As New Pub.BrowseImageBox
    If f.ShowDialog = DialogResult.OK Then
      txt_LogoMenu.Text = f.FileName
    End If
  End Sub

  Private Sub cmb_LogoMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_LogoMenu.SelectedIndexChanged
    ' The path box and the browse button are enabled only for Customized at index 1.
    If IsNeutral = False Then
      Select Case cmb_LogoMenu.SelectedIndex
        Case 1
          txt_LogoMenu.Enabled = True
          btn_LogoMenuBrowse.Enabled = True
        Case Else
          txt_LogoMenu.Enabled = False
          btn_LogoMenuBrowse.Enabled = False
      End Select
    Else
      Select Case cmb_LogoMenu.SelectedIndex
        Case 1
          txt_LogoMenu.Enabled = True
          btn_LogoMenuBrowse.Enabled = True
        Case Else
          txt_LogoMenu.Enabled = False
          btn_LogoMenuBrowse.Enabled = False
      End Select
    End If
  End Sub

#Region "事件"
  Public Shared Event OnSettingChanged()
#End Region
End Class
