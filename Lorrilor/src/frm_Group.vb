Imports Pub
Imports TaldaLia.Service

''' <summary>
''' The access groups (System->Group): each group opens chosen doors in a chosen time zone, kept in
''' Group and GroupAccession, and sent to the terminals with Upload. In lift mode
''' (Lift->GroupAccession) the same groups carry the floors they reach (frm_Elevator_GroupAccession),
''' which Upload sends to the lift terminals.
''' </summary>
Public Class frm_Group
    Implements Pub.IForm

#Region "Member"
    Private _IsLift As Boolean = False
    ''' <summary>
    ''' Set while the edit panel holds a new group; False while it holds an existing one.
    ''' </summary>
    Private _IsAdd As Boolean = True
    ''' <summary>
    ''' Key is TimeZoneID, value is the time zone's name.
    ''' </summary>
    Private TimeZoneIDNameList As Dictionary(Of Integer, String)
#End Region

#Region "Initialize Form"
    Public Sub New(ByVal IsLift As Boolean)
        InitializeComponent()
        _IsLift = IsLift
        ' Lift mode keeps only the floor items; the door items are for System->Group.
        btn_Add.Visible = Not IsLift
        btn_Modify.Visible = Not IsLift
        btn_Delete.Visible = Not IsLift
        ToolStripSeparator1.Visible = Not IsLift
        btn_ShowDetail.Visible = Not IsLift
        ToolStripSeparator3.Visible = Not IsLift
        btn_Floor.Visible = IsLift
        Formator.SetToolbar(ToolStrip1)
        Formator.FormatDatagridview(DataGridView1)
        Formator.FormatDatagridview(dgv_Detail)
        Formator.FormatDatagridview(dgv_Accession)
        Me.SetLang()
    End Sub

    Private Sub frm_Group_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyFunc.SetStatusBarOfMainForm("False", frmMain.StatusItemType.ItemCountVisible)
    End Sub

    Private Sub frm_Group_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        spl_main.Dock = DockStyle.Fill
        spl_main.Panel2Collapsed = True
        pnl_Edit.Visible = False
        DataGridView1.AutoGenerateColumns = False
        dgv_Detail.AutoGenerateColumns = False
        dgv_Accession.AutoGenerateColumns = False
        MyFunc.SetStatusBarOfMainForm("True", frmMain.StatusItemType.ItemCountVisible)
        Me.LoadData()
    End Sub
#End Region

#Region "Load Data"
    Public Sub LoadData()
        ' Cleared first, so a failed load leaves the grid empty and the count shows 0.
        DataGridView1.DataSource = Nothing
        Try
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfLoading)
            Application.DoEvents()
            DataGridView1.DataSource = DBStore.LoadGroup("")
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            MyFunc.SetStatusBarOfMainForm(Nothing, frmMain.StatusItemType.MainInfoOfReady)
            MyFunc.SetStatusBarOfMainForm(CStr(DataGridView1.RowCount), frmMain.StatusItemType.ItemCount)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        Me.LoadData()
    End Sub

    ''' <summary>
    ''' Loads the time zone names once per form, for the detail text and the edit panel's choices.
    ''' </summary>
    Private Sub CheckTimeZoneList()
        If Not TimeZoneIDNameList Is Nothing Then Exit Sub
        TimeZoneIDNameList = New Dictionary(Of Integer, String)
        Using Tbl As DataTable = DBStore.LoadTimeZone("")
            For Each row As DataRow In Tbl.Rows
                TimeZoneIDNameList(CInt(row.Item("TimeZoneID"))) = CStr(If(IsDBNull(row.Item("Name")), "", row.Item("Name")))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' For example, time zone 2 named "Office" shows as "[2]:Office", an unknown one as "[2]".
    ''' </summary>
    Private Function GetTimeZoneText(ByVal TimeZoneID As Integer) As String
        If TimeZoneIDNameList.ContainsKey(TimeZoneID) Then Return "[" & TimeZoneID & "]:" & TimeZoneIDNameList(TimeZoneID)
        Return "[" & TimeZoneID & "]"
    End Function
#End Region

#Region "Detail"
    Private Sub btn_ShowDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ShowDetail.Click
        ' Toggles the detail panel; the detail is loaded only while the panel is open.
        spl_main.Panel2Collapsed = Not spl_main.Panel2Collapsed
        If Not spl_main.Panel2Collapsed Then LoadGroupDetail()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If Not spl_main.Panel2Collapsed Then LoadGroupDetail()
    End Sub

    ''' <summary>
    ''' The doors the first selected group opens, each with its time zone.
    ''' </summary>
    Public Sub LoadGroupDetail()
        dgv_Detail.DataSource = Nothing
        If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
        Try
            CheckTimeZoneList()
            Dim Tbl As DataTable = DBStore.LoadGroupAccessionDetail(CInt(DataGridView1.SelectedRows(0).Cells("GroupID").Value))
            For Each row As DataRow In Tbl.Rows
                row.Item("TimeZoneIDName") = GetTimeZoneText(CInt(row.Item("TimeZoneID")))
            Next
            dgv_Detail.DataSource = Tbl
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Add, Modify, Delete"
    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        ShowEditor(True, 0)
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        ' Only the first selected row is edited.
        Dim row As DataGridViewRow = DataGridView1.SelectedRows(0)
        txt_GroupID.Text = CStr(row.Cells("GroupID").Value)
        txt_Name.Text = CStr(If(IsDBNull(row.Cells("NameColumn").Value), "", row.Cells("NameColumn").Value))
        txt_Note.Text = CStr(If(IsDBNull(row.Cells("Note").Value), "", row.Cells("Note").Value))
        ShowEditor(False, CInt(row.Cells("GroupID").Value))
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Follows the button state, so SetRight's limits hold for the double-click too.
        If _IsLift Then
            If btn_Floor.Enabled Then btn_Floor_Click(sender, e)
        Else
            If btn_Modify.Enabled Then btn_Modify_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Opens the edit panel with every door: a new group starts with no door open, an existing one
    ''' with its stored accession.
    ''' </summary>
    Private Sub ShowEditor(ByVal IsAdd As Boolean, ByVal GroupID As Integer)
        Try
            CheckTimeZoneList()
            Dim Acc As New DataTable
            Acc.Columns.Add("DoorID", GetType(Integer))
            Acc.Columns.Add("Name", GetType(String))
            Acc.Columns.Add("Accessible", GetType(Boolean))
            ' The time zone is kept as its text ("[2]:Office"), which the combo column shows as is.
            Acc.Columns.Add("TimeZone", GetType(String))

            Dim Stored As New Dictionary(Of Integer, DataRow)
            If Not IsAdd Then
                For Each row As DataRow In DBStore.LoadGroupAccession(GroupID, False).Rows
                    Stored(CInt(row.Item("DoorID"))) = row
                Next
            End If
            ' Time zone 1 is the usual choice for a door newly opened, when it is defined.
            Dim DefaultTimeZone As Integer = If(TimeZoneIDNameList.ContainsKey(1), 1, 0)
            ' The choices are the defined time zones plus 0 and any zone a stored row names, so
            ' that every row's value is in the list.
            Dim IDs As New List(Of Integer)(TimeZoneIDNameList.Keys)
            IDs.Add(0)
            Using Doors As DataTable = DBStore.LoadDoor("")
                For Each door As DataRow In Doors.Rows
                    Dim DoorID As Integer = CInt(door.Item("DoorID"))
                    If Stored.ContainsKey(DoorID) Then
                        Acc.Rows.Add(DoorID, door.Item("Name"), CBool(Stored(DoorID).Item("Accessible")), GetTimeZoneText(CInt(Stored(DoorID).Item("TimeZoneID"))))
                        IDs.Add(CInt(Stored(DoorID).Item("TimeZoneID")))
                    Else
                        Acc.Rows.Add(DoorID, door.Item("Name"), False, GetTimeZoneText(DefaultTimeZone))
                    End If
                Next
            End Using

            IDs.Sort()
            TimeZoneIDAccession.Items.Clear()
            For Each id As Integer In IDs
                If Not TimeZoneIDAccession.Items.Contains(GetTimeZoneText(id)) Then TimeZoneIDAccession.Items.Add(GetTimeZoneText(id))
            Next
            dgv_Accession.DataSource = Acc

            _IsAdd = IsAdd
            If IsAdd Then
                txt_GroupID.Text = String.Empty
                txt_Name.Text = String.Empty
                txt_Note.Text = String.Empty
                lbl_Edit.Text = Lang.GetString("Form_Button_Add")
            Else
                lbl_Edit.Text = Lang.GetString("Form_Button_Modify")
            End If
            ' The ID of an existing group stays fixed, because its rows are saved under it.
            txt_GroupID.ReadOnly = Not IsAdd
            ' The list and toolbar wait until the edit is saved or canceled.
            ToolStrip1.Enabled = False
            spl_main.Enabled = False
            pnl_Edit.Visible = True
            txt_GroupID.Focus()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HideEditor()
        pnl_Edit.Visible = False
        dgv_Accession.DataSource = Nothing
        ToolStrip1.Enabled = True
        spl_main.Enabled = True
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' A person's four group slots are sent to the terminal as one byte each.
        If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_GroupID, 1, 254) Then Exit Sub
        dgv_Accession.EndEdit()

        Dim En As New DBData.GroupEntity
        En.GroupID = CInt(txt_GroupID.Text.Trim())
        En.Name = txt_Name.Text.Trim()
        En.Note = txt_Note.Text.Trim()
        For Each row As DataRow In CType(dgv_Accession.DataSource, DataTable).Rows
            Dim acc As New DBData.GroupEntity.GroupAccession
            acc.GroupID = En.GroupID
            acc.DoorID = CInt(row.Item("DoorID"))
            acc.Accessible = CBool(row.Item("Accessible"))
            ' "[2]:Office" gives 2.
            Dim Zone As String = CStr(row.Item("TimeZone"))
            acc.TimeZoneID = CInt(Zone.Substring(1, Zone.IndexOf("]") - 1))
            En.AccessionList.Add(acc)
        Next

        Try
            If _IsAdd Then
                If DBStore.IsExistGroupID(En) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_GroupID.Focus()
                    Exit Sub
                End If
                DBStore.AddGroup(En)
            Else
                DBStore.UpdateGroup(En)
            End If
            HideEditor()
            Me.LoadData()
            ' With Option/EditUploadMode/IsTimesetTimezoneGroup on, the saved group is sent as Upload
            ' sends it.
            If frm_Option.GetEditUpload_TimesetTimezoneGroup() AndAlso btn_UpLoad.Enabled Then
                For Each row As DataGridViewRow In DataGridView1.Rows
                    row.Selected = (CInt(row.Cells("GroupID").Value) = En.GroupID)
                Next
                btn_UpLoad_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        HideEditor()
    End Sub

    Private Sub dgv_Accession_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_Accession.DataError
        ' A value the time zone list cannot show leaves the cell as it is instead of a dialog.
        e.ThrowException = False
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            Dim IDList As New List(Of Integer)
            For Each row As DataGridViewRow In DataGridView1.SelectedRows
                IDList.Add(CInt(row.Cells("GroupID").Value))
            Next
            DBStore.DeleteGroup(IDList)
            Me.LoadData()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Lift and upload"
    Private Sub btn_Floor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Floor.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Dim frm As New frm_Elevator_GroupAccession
        frm.GroupID = CInt(DataGridView1.SelectedRows(0).Cells("GroupID").Value)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sends each selected group to the chosen terminals, one request per terminal and group: its
    ''' floors in lift mode, else its door access. The fixed groups 0 and 1 are not sent in door
    ''' mode (the terminal knows group 1 as every door at any time).
    ''' </summary>
    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Dim Rows As New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In DataGridView1.SelectedRows
            If _IsLift OrElse CInt(row.Cells("GroupID").Value) > 1 Then Rows.Add(row)
        Next
        If Rows.Count = 0 Then
            MyBox.Show(Lang.GetString("Message_SystemDefinedItem_NotUploadable"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim Choose As New frm_ChooseTerminal
        If Choose.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Try
            Dim ArgList As New List(Of ExecuteArgz)
            Dim Names As New List(Of String)
            For Each terminal As KeyValuePair(Of Integer, String) In Choose.SelectedTerminalList
                For Each row As DataGridViewRow In Rows
                    Dim GroupID As Integer = CInt(row.Cells("GroupID").Value)
                    Dim request As TaldaLia.IRequest
                    If _IsLift Then
                        request = New TaldaLia.Request.SetAccessibleFloorForSpecifiedGroupRequest(terminal.Key, DBStore.GetFloorAccession(GroupID), GroupID)
                    Else
                        request = New TaldaLia.Request.AddGroupRequest(terminal.Key, New List(Of Byte()) From {GetGroupData(GroupID, terminal.Key)})
                    End If
                    ArgList.Add(New ExecuteArgz(terminal.Value, request))
                    Names.Add(CStr(If(IsDBNull(row.Cells("NameColumn").Value), "", row.Cells("NameColumn").Value)))
                Next
            Next
            Dim myForm As Form = Executor.CreateForm(ArgList, Names, "")
            myForm.ShowDialog()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The group as AddGroupRequest sends it: the group ID, the time zone of each of the terminal's
    ''' doors 1-8 (0 where the group does not open it), one reserved byte.
    ''' </summary>
    Private Shared Function GetGroupData(ByVal GroupID As Integer, ByVal TerminalID As Integer) As Byte()
        Dim B(9) As Byte
        B(0) = CByte(GroupID)
        For Each row As DataRow In DBStore.LoadGroupAccession(GroupID, True).Rows
            Dim DoorIndex As Integer = CInt(row.Item("DoorIndex"))
            If CInt(row.Item("TerminalID")) = TerminalID AndAlso CBool(row.Item("Accessible")) AndAlso DoorIndex >= 1 AndAlso DoorIndex <= 8 Then
                B(DoorIndex) = CByte(row.Item("TimeZoneID"))
            End If
        Next
        Return B
    End Function
#End Region

#Region "IForm"
    Public Sub SetLang() Implements Pub.IForm.SetLang
        If _IsLift Then
            Me.Text = Lang.GetString("Form_Elevator_Group_Title")
        Else
            Me.Text = Lang.GetString("Form_Group_Title")
        End If
        Me.btn_Add.Text = Lang.GetString("Form_Button_Add")
        Me.btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        Me.btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        Me.btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        Me.btn_ShowDetail.Text = Lang.GetString("Form_Button_ShowDetail")
        Me.btn_Floor.Text = Lang.GetString("Form_Elevator_Label_Floor")
        Me.btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")

        Me.GroupID.HeaderText = Lang.GetString("Form_Group_GroupID")
        Me.NameColumn.HeaderText = Lang.GetString("Form_Group_GroupName")
        Me.Note.HeaderText = Lang.GetString("Form_Label_Note")

        Me.lbl_GroupDetail.Text = Lang.GetString("Form_Group_Label_GroupDetail")
        Me.DoorIDDetail.HeaderText = Lang.GetString("Form_Door_DoorID")
        Me.NameDetail.HeaderText = Lang.GetString("Form_Door_DoorName")
        Me.AccessibleDetail.HeaderText = Lang.GetString("Form_Group_Accessible")
        Me.TimeZoneIDDetail.HeaderText = Lang.GetString("Form_Group_AccessTimeZone")

        Me.lbl_GroupID.Text = Lang.GetString("Form_Group_GroupID")
        Me.lbl_GroupName.Text = Lang.GetString("Form_Group_GroupName")
        Me.lbl_Note.Text = Lang.GetString("Form_Label_Note")
        Me.DoorIDAccession.HeaderText = Lang.GetString("Form_Door_DoorID")
        Me.NameAccession.HeaderText = Lang.GetString("Form_Door_DoorName")
        Me.AccessibleAccession.HeaderText = Lang.GetString("Form_Group_Accessible")
        Me.TimeZoneIDAccession.HeaderText = Lang.GetString("Form_Group_AccessTimeZone")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled. WriteDatabase gates add, modify, delete and the
    ''' floors; OperateTerminal gates the upload.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            Me.btn_Add.Enabled = False
            Me.btn_Modify.Enabled = False
            Me.btn_Delete.Enabled = False
            Me.btn_Floor.Enabled = False
        End If
        If Not Smc.OperateTerminal Then
            Me.btn_UpLoad.Enabled = False
        End If
    End Sub
#End Region

End Class
