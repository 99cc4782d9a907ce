' Edits and saves the record-download settings: whether records come from all doors or from a
' chosen list of door numbers, and whether only normal records are downloaded. The constructor
' localizes captions through SetLang, and Load calls ReadConfig to fill the radio buttons, door
' list and check box from nodes under Download/Record. The user builds the door list with Add and
' Delete. OK writes the values back to the same nodes and closes with DialogResult OK.
Imports SharedFunction

Public Class frm_sync_Setting_Record

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' SetLang must run after InitializeComponent because it assigns text to the controls that
        ' call creates.
        SetLang()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private Sub frm_sync_Setting_Record_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ReadConfig()
    End Sub
    Public Sub ReadConfig()
        Dim strKeyValue As String
        Dim colChildrenValues As System.Collections.Generic.List(Of String)
        Dim DoorNo As String
        Try
            strKeyValue = cls_Function.GetNodeValue("Download/Record/IsAllDoor")
            ' Any value other than "0", including an empty or missing value, falls back to all
            ' doors.
            Select Case strKeyValue
                Case "0"
                    rad_selectDoor.Checked = True
                Case "1"
                    rad_AllDoor.Checked = True
                Case Else
                    rad_AllDoor.Checked = True
            End Select

            ' Clearing first keeps a repeated ReadConfig call from duplicating the entries.
            lst_Door.Items.Clear()
            colChildrenValues = cls_Function.GetNodeChildrenValues("Download/Record/DoorList")
            For Each DoorNo In colChildrenValues
                lst_Door.Items.Add(DoorNo)
            Next

            strKeyValue = cls_Function.GetNodeValue("Download/Record/IsOnlyNormalRecord")
            ' Only "1" checks the box, so an unknown value reads as unchecked.
            Select Case strKeyValue
                Case "0"
                    chk_OnlyNormalRecord.Checked = False
                Case "1"
                    chk_OnlyNormalRecord.Checked = True
                Case Else
                    chk_OnlyNormalRecord.Checked = False
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim dicChildren As Collections.Generic.Dictionary(Of String, String)
        Dim i As Integer
        Try
            ' The stored flag is the inverse of rad_selectDoor: "0" means selected doors and "1"
            ' means all doors, matching how ReadConfig interprets it.
            cls_Function.WriteConfig("Download/Record/IsAllDoor", IIf(rad_selectDoor.Checked, "0", "1"))
            ' The door list is written only in selected-doors mode, so in all-doors mode this
            ' method leaves the stored list untouched.
            If rad_selectDoor.Checked Then
                'A.保存门
                dicChildren = New Collections.Generic.Dictionary(Of String, String)
                For i = 0 To lst_Door.Items.Count - 1
                    ' Keys are made unique from the list index; for example, three doors give
                    ' Door0, Door1 and Door2.
                    dicChildren.Add("Door" & i.ToString(), lst_Door.Items(i).ToString)
                Next
                cls_Function.WriteConfigChildrenValue(dicChildren, "Download/Record/DoorList")
            End If
            'B.只下载正常刷卡的记录
            cls_Function.WriteConfig("Download/Record/IsOnlyNormalRecord", IIf(chk_OnlyNormalRecord.Checked, "1", "0"))
            ' On an exception the form stays open and the caller does not receive OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub rad_AllDoor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_AllDoor.CheckedChanged, rad_selectDoor.CheckedChanged
        ' Both radio buttons share this handler, so the door panel is enabled exactly while
        ' selected-doors is chosen.
        pnl_door.Enabled = rad_selectDoor.Checked
        If pnl_door.Enabled Then txt_Door.Focus()
    End Sub
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim strDoorNo As String
        Dim i As Integer
        If String.IsNullOrEmpty(txt_Door.Text) Then
            txt_Door.Focus()
            Exit Sub
        End If
        strDoorNo = txt_Door.Text.Trim()
        ' IsNumeric alone accepts decimals, so the "." check limits entries to whole numbers; "3"
        ' passes and "3.5" is rejected.
        If Not IsNumeric(strDoorNo) OrElse strDoorNo.IndexOf(".") > -1 Then
            MessageBox.Show(cls_Lang.GetString("Form_Sync_SettingRecord_Message_NeedNumericCharForDoorNo"), _
                             Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txt_Door.Focus()
            txt_Door.SelectAll()
            Exit Sub
        End If
        'A.是否已存在
        For i = 0 To lst_Door.Items.Count - 1
            ' A duplicate is not added and the existing entry is selected instead; the comparison
            ' is on text, so "7" and "07" count as different doors.
            If lst_Door.Items(i) = strDoorNo Then
                lst_Door.SelectedIndex = i
                txt_Door.Focus()
                txt_Door.SelectAll()
                Exit Sub
            End If
        Next
        'B.添加
        lst_Door.Items.Add(strDoorNo)
        txt_Door.Text = String.Empty
        txt_Door.Focus()
    End Sub

    Private Sub lst_Door_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Door.SelectedIndexChanged
        ' Delete stays disabled unless an item is selected.
        btn_Delete.Enabled = (lst_Door.SelectedIndex >= 0)
    End Sub
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If lst_Door.SelectedIndex < 0 Then Exit Sub
        Dim i As Integer
        Try
            i = lst_Door.SelectedIndex
            lst_Door.Items.RemoveAt(i)
            ' The item that moved up into the removed slot becomes selected, so repeated deletes
            ' work; if the last item was removed, no new selection is made.
            If lst_Door.Items.Count > i Then lst_Door.SelectedIndex = i
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetLang()
        ' Every caption is looked up by key through cls_Lang, so changing the language table
        ' changes the form's text.
        Me.Text = cls_Lang.GetString("Form_Sync_SettingRecord_Title")
        grp_Door.Text = cls_Lang.GetString("Form_Sync_SettingRecord_DoorSetting")
        rad_AllDoor.Text = cls_Lang.GetString("Form_Sync_SettingRecord_DoorType_AllDoor")
        rad_selectDoor.Text = cls_Lang.GetString("Form_Sync_SettingRecord_DoorType_SelectedDoor")
        lbl_DoorNo.Text = cls_Lang.GetString("Form_Sync_SettingRecord_Label_LorrilorDoorNo")
        btn_Delete.Text = cls_Lang.GetString("Form_Button_Delete")
        btn_Add.Text = cls_Lang.GetString("Form_Button_Add")
        btn_OK.Text = cls_Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = cls_Lang.GetString("Form_Button_Cancel")
        chk_OnlyNormalRecord.Text = cls_Lang.GetString("Form_Sync_SettingRecord_Label_OnlySyncNormalRecord")
    End Sub
End Class
