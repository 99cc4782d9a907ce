' A settings dialog that reads values from the "Option" configuration section into its controls,
' validates what the user edits, and writes the values back through Func.WriteConfig. The
' constructor sets captions and the display-style choices first, then applies formatting. On Load,
' the language list is filled before the saved values are applied, because the saved language is
' picked by matching item text. OK builds a dictionary whose keys mirror the nodes LoadData reads,
' saves it, reapplies the culture, closes the form and offers to restart the application. Other
' handlers prepare Chinese resource files for the language editor and limit controls by access
' rights.
Imports System.Windows.Forms
Imports Pub
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

''' <summary>
''' Provides SetLang and SetRight through IForm, so callers can relocalize the form and restrict it
''' by rights.
''' </summary>
Public Class frm_LorrilorAdvancedSetting
    Implements IForm

#Region " Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' SetLang runs before LoadData because it also adds the two display-style items that
        ' LoadData later selects by index.
        SetLang()
        Formator.FormatForm(Me)
        For Each tp As TabPage In TabControl1.TabPages
            Formator.SetCommonBackColor(tp)
        Next
        Formator.FormatButton(Me.btn_display_custom_Lang)
    End Sub

#End Region

#Region " Event Handler "

    Private Sub frm_Option_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadLang must come first: LoadData selects the saved language by comparing against the
        ' items LoadLang adds.
        LoadLang()
        LoadData()
    End Sub

#End Region

#Region " Method "

    Public Sub LoadLang()
        cbo_Language.Items.Clear()
        Dim ciArr() As CultureInfo
        Try
            ciArr = CultureInfo.GetCultures(CultureTypes.AllCultures)
            For i As Integer = 0 To ciArr.Length - 1
                ' Skips cultures whose Name is empty, such as the invariant culture. Every other
                ' item reads as NativeName[Name], for example "English (United States)[en-US]".
                If String.IsNullOrEmpty(ciArr(i).Name.Trim) Then
                    Continue For
                Else
                    cbo_Language.Items.Add(ciArr(i).NativeName & "[" & ciArr(i).Name & "]")
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Load all data in form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadData()
        Dim ln As String
        Try
            Application.DoEvents()

            ' "0" means no bar and "2" means tree. Any other value, including "1" or a missing
            ' node, falls back to the icon bar, matching the values btn_OK_Click writes.
            Dim sd As String = Func.GetNodeValue("Option/IsDisplayLeftBar")
            If sd = "0" Then
                rad_LeftBar_None.Checked = True
            ElseIf sd = "2" Then
                rad_LeftBar_Tree.Checked = True
            Else
                rad_LeftBar_Icon.Checked = True
            End If


            ln = Func.GetNodeValue("Option/Language")
            If String.IsNullOrEmpty(ln) Then
                ' When no language is saved, the current UI culture is formatted the same way as
                ' the list items so it can match one. If nothing matches, the selection is left as
                ' it is.
                ln = Thread.CurrentThread.CurrentUICulture.NativeName & "[" & Thread.CurrentThread.CurrentUICulture.Name & "]"
            End If
            For i As Integer = 0 To Me.cbo_Language.Items.Count - 1
                If cbo_Language.Items(i).ToString = ln Then
                    cbo_Language.SelectedIndex = i
                    Exit For
                End If
            Next

            txt_ServerPort.Text = (Func.GetNodeValue("Option/ServerPort"))
            txt_ServerIP.Text = Func.GetNodeValue("Option/ServerIP")
            ln = Func.GetNodeValue("Option/ThreadAmount")
            If String.IsNullOrEmpty(ln) Then
                ' The default of 25 equals the lowest value Verify accepts, so an unset value
                ' still passes on save.
                Me.txt_ThreadAmount.Text = (25)
            Else
                Me.txt_ThreadAmount.Text = ln
            End If

            ' WindowsDefault selects index 0. Classic and every other style select index 1.
            Select Case Pub.Format.LorrilorFormator.GetDisplayStyle
                Case iFormatter.DisplayStyle.WindowsDefault
                    cbo_DisplayStyle.SelectedIndex = 0
                Case iFormatter.DisplayStyle.Classic
                    cbo_DisplayStyle.SelectedIndex = 1
                Case Else
                    cbo_DisplayStyle.SelectedIndex = 1
            End Select
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            If Not Verify() Then Return
            Dim Dict As New Dictionary(Of String, String)
            If rad_LeftBar_Tree.Checked Then
                Dict.Add("IsDisplayLeftBar", "2")
            ElseIf rad_LeftBar_None.Checked Then
                Dict.Add("IsDisplayLeftBar", "0")
            Else
                Dict.Add("IsDisplayLeftBar", "1")
            End If

            Dict.Add("ServerIP", Me.txt_ServerIP.Text.Trim)
            Dict.Add("ServerPort", Me.txt_ServerPort.Text.Trim)
            Dict.Add("ThreadAmount", Me.txt_ThreadAmount.Text.Trim)
            Dim ln As String = String.Empty

            If Not Me.cbo_Language.SelectedIndex = -1 Then
                ' With no language selected, an empty string is saved under "Language".
                ln = cbo_Language.SelectedItem.ToString
            End If

            Dict.Add("Language", ln)

            If Not Me.cbo_DisplayStyle.SelectedIndex = -1 Then
                ' Stores the one-based position converted to text: index 0 saves "1" and index 1
                ' saves "2". With nothing selected, "2" is saved, the same as the second item.
                Dict.Add("DisplayStyle", cbo_DisplayStyle.SelectedIndex + 1)
            Else
                Dict.Add("DisplayStyle", "2")
            End If

            Func.WriteConfig(Dict, "Option")
            ApplySoft()
            ' The form closes before the restart question, so the question is not tied to this
            ' dialog's lifetime. Answering Yes calls Application.Restart.
            Me.Close()

            Dim m As String = Lang.GetString("Message_SaveSuccess_RestartLorrilor_Confirm")
            If MyBox.Show(m, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Application.Restart()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Function Verify() As Boolean
        ' Checks stop at the first failure. The port must be a number from 1 to 65535 and the
        ' thread amount from 25 to 1000.
        If Not Pub.Verify.IsNotEmptyInTextBox(Me.txt_ServerIP) Then Return False
        If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Me.txt_ServerPort, 1, UInt16.MaxValue) Then Return False
        If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(Me.txt_ThreadAmount, 25, 1000) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' One handler serves both radio buttons, so the listen-IP box is enabled exactly when manual
    ''' IP is chosen.
    ''' </summary>
    Private Sub rad_AutoIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_ManualIP.CheckedChanged, rad_AutoIP.CheckedChanged
        If rad_AutoIP.Checked Then
            txt_ListenIP.Enabled = False
        Else
            txt_ListenIP.Enabled = True
        End If
    End Sub

    Public Sub ApplySoft()
        Lang.SetCurrentCulture()
    End Sub

    Private Sub btn_display_custom_Lang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_display_custom_Lang.Click
        Dim frm As frm_LorrilorAdvancedSetting_custom_language
        Dim ln As String
        If cbo_Language.SelectedIndex > -1 Then
            ln = cbo_Language.SelectedItem.ToString
            Try
                ' Gets the culture name from the selected "NativeName[Name]" item through
                ' Lang.GetCultureName.
                Dim ci As String = Lang.GetCultureName(ln)
                Select Case ci
                    ' Traditional Chinese regions without their own resource file get a copy of
                    ' the zh-CHT file. For example, choosing zh-HK with no
                    ' Lorrilor.zh-HK.resources creates it from Lorrilor.zh-CHT.resources. The
                    ' simplified regions below do the same from zh-CHS.
                    Case "zh-MO", "zh-CHT", "zh-TW", "zh-HK"
                        Dim dest As String = Application.StartupPath & "\ResourceFile\Lorrilor." & ci & ".resources"
                        If Not File.Exists(dest) Then
                            Dim src As String = Application.StartupPath & "\ResourceFile\Lorrilor.zh-CHT.resources"
                            File.Copy(src, dest)
                        End If
                    Case "zh-CHS", "zh-SG", "zh-CN"
                        Dim dest As String = Application.StartupPath & "\ResourceFile\Lorrilor." & ci & ".resources"
                        If Not File.Exists(dest) Then
                            Dim src As String = Application.StartupPath & "\ResourceFile\Lorrilor.zh-CHS.resources"
                            File.Copy(src, dest)
                        End If
                    Case Else

                End Select
            Catch ex As Exception

            End Try

            ' Any failure while copying is swallowed above, so the editor still opens with the
            ' selected language.
            frm = New frm_LorrilorAdvancedSetting_custom_language(ln)
            frm.ShowDialog()
        Else
            ' With no language chosen there is nothing to edit, so focus moves to the list
            ' instead.
            cbo_Language.Focus()
        End If
    End Sub

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Pub.Lang.GetString("Form_LorrilorAdvanced_Title")

        Me.Tab_Network.Text = Pub.Lang.GetString("Form_Option_Item_Network")
        Me.Tab_Display.Text = Pub.Lang.GetString("Form_Option_Item_Display")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_display_custom_Lang.Text = Pub.Lang.GetString("Form_Option_Button_CustomLanguageFile")
        Me.grb_LeftBar.Text = Pub.Lang.GetString("Form_Option_LeftBar")
        Me.rad_LeftBar_None.Text = Pub.Lang.GetString("Form_Option_LeftBar_Display_None")
        Me.rad_LeftBar_Icon.Text = Pub.Lang.GetString("Form_Option_LeftBar_Display_WithIcon")
        Me.rad_LeftBar_Tree.Text = Pub.Lang.GetString("Form_Option_LeftBar_Display_WithTree")
        Me.grb_display_language.Text = Pub.Lang.GetString("Form_Option_Label_UILanguage")
        Me.lbl_display_language.Text = Pub.Lang.GetString("Form_Option_Label_DisplayedLanguage")
        Me.lbl_DisplayStyle.Text = Pub.Lang.GetString("Form_Option_Label_DisplayStyle")
        ' The order of these two additions sets the index mapping that LoadData and btn_OK_Click
        ' rely on: 0 is Windows default and 1 is classic.
        Me.cbo_DisplayStyle.Items.Add(Pub.Lang.GetString("Form_Option_DisplayStyle_WindowsDefault"))
        Me.cbo_DisplayStyle.Items.Add(Pub.Lang.GetString("Form_Option_DisplayStyle_Classic"))

        Me.lbl_ListenIP.Text = Pub.Lang.GetString("Form_Option_Label_ListenIPAddress")
        Me.lbl_TcpPort.Text = Pub.Lang.GetString("Form_Option_Label_TcpPort")
        Me.lbl_MaxmiumAuxiliaryThread.Text = Pub.Lang.GetString("Form_Option_Label_MaxmiumAuxiliaryThread")
        Me.rad_AutoIP.Text = Pub.Lang.GetString("Form_Option_Label_ListenIPAddress_Auto")
        Me.rad_ManualIP.Text = Pub.Lang.GetString("Form_Option_Label_ListenIPAddress_Manual")

        Me.lbl_ServerIP.Text = Pub.Lang.GetString("Form_Database_Label_ServerNameOrIP")
        Me.lbl_ServerPort.Text = Pub.Lang.GetString("Form_Option_Label_ServerPort")
    End Sub

    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without the Read right the whole form is disabled. Without WriteDatabase, only OK and
        ' the custom-language button are disabled, which blocks saving settings and copying
        ' resource files.
        If Not Smc.Read Then
            Me.Enabled = False
        Else

            If Not Smc.WriteDatabase Then
                Me.btn_OK.Enabled = False
                Me.btn_display_custom_Lang.Enabled = False
            End If
            If Not Smc.OperateTerminal Then

            End If
            If Not Smc.Print Then

            End If
            If Not Smc.Export Then

            End If
        End If
    End Sub

#End Region


End Class
