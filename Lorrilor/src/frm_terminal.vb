Imports TaldaLia.Entity
Imports Pub

''' <summary>
''' Terminal list screen (System >> Terminal, and the first screen after logon). The list is
''' Terminal's table: the terminals saved in the database plus those the server reports online.
''' The fields beside the list add a terminal, or save the selected one under its terminal ID.
''' </summary>
Public Class frm_terminal
    Implements Pub.IForm

    Private WithEvents TerminalListControl As New TerminalListControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TerminalListControl.Dock = DockStyle.Fill
        spl_Main.Panel1.Controls.Add(TerminalListControl)

        Formator.SetToolbar(ToolStrip1)
        SetLang()
    End Sub

    Private Sub frm_terminal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler TerminalListControl.OnSelectionChangedEvent, AddressOf ShowTerminal
    End Sub

    Private Sub frm_terminal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The list control binds the table and counts the online terminals on its own Load.
        RemoveHandler TerminalListControl.OnSelectionChangedEvent, AddressOf ShowTerminal
        AddHandler TerminalListControl.OnSelectionChangedEvent, AddressOf ShowTerminal
    End Sub

    ''' <summary>
    ''' Copies the selected row into the fields.
    ''' </summary>
    Private Sub ShowTerminal(ByVal Row As DataGridViewRow)
        If IsNothing(Row) Then Exit Sub
        txt_TerminalID.Text = CellText(Row, "TerminalIDColumn")
        txt_Name.Text = CellText(Row, "NameColumn")
        ' Rows the server reports but the database does not hold have no terminal type.
        If CellText(Row, "TerminalTypeColumn") = CInt(TaldaLia.Define.TypeOfDevice.Hanvon).ToString Then
            cbo_TerminalType.SelectedIndex = 1
        Else
            cbo_TerminalType.SelectedIndex = 0
        End If
        txt_IPAddress.Text = CellText(Row, "IPColumn")
        txt_Port.Text = CellText(Row, "PortColumn")
        txt_SerialNo.Text = CellText(Row, "SerialNoColumn")
        txt_Department.Text = CellText(Row, "Department")
        txt_Note.Text = CellText(Row, "NoteColumn")
        chk_IsTA.Checked = (CellText(Row, "IsTA") = Boolean.TrueString)
    End Sub

    Private Function CellText(ByVal Row As DataGridViewRow, ByVal ColumnName As String) As String
        Dim Value As Object = Row.Cells(ColumnName).Value
        If IsNothing(Value) OrElse IsDBNull(Value) Then Return String.Empty
        Return Value.ToString
    End Function

    ''' <summary>
    ''' Checks the fields: a terminal ID of 1 to 65535; a face terminal also needs its address and
    ''' port, because the program connects to it directly.
    ''' </summary>
    Private Function IsValid() As Boolean
        If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_TerminalID, 1, 65535) Then Return False
        If cbo_TerminalType.SelectedIndex = 1 Then
            If Not Verify.IsNotEmptyInTextBox(txt_IPAddress) Then Return False
            If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_Port, 1, 65535) Then Return False
        Else
            If Not Verify.IsPureNumberInRangeInTextBoxOrEmpty(txt_Port, 0, 65535) Then Return False
        End If
        Return True
    End Function

    Private Function GetTerminal() As TerminalEntity
        Dim Ter As New TerminalEntity
        Ter.TerminalID = CInt(txt_TerminalID.Text.Trim)
        Ter.Name = txt_Name.Text.Trim
        If cbo_TerminalType.SelectedIndex = 1 Then
            Ter.DeviceType = TaldaLia.Define.TypeOfDevice.Hanvon
        Else
            Ter.DeviceType = TaldaLia.Define.TypeOfDevice.Undefined
        End If
        Ter.IPAddress = txt_IPAddress.Text.Trim
        If txt_Port.Text.Trim <> String.Empty Then Ter.Port = CInt(txt_Port.Text.Trim)
        Ter.SerialNo = txt_SerialNo.Text.Trim
        Ter.Department = txt_Department.Text.Trim
        Ter.Note = txt_Note.Text.Trim
        Ter.IsTA = chk_IsTA.Checked
        Return Ter
    End Function

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        If Not IsValid() Then Exit Sub
        Try
            Dim Ter As TerminalEntity = GetTerminal()
            If DBStore.IsExistTerminal(Ter) Then
                MyBox.Show(Lang.GetString("Form_Terminal_TerminalID") & " " & Ter.TerminalID.ToString & ": " & Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_TerminalID.Focus()
                Exit Sub
            End If
            DBStore.AddTerminal(Ter)
            TerminalListControl.DoRefresh()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the fields under the selected row's terminal ID. A terminal the server reports but
    ''' the database does not hold yet is added.
    ''' </summary>
    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        txt_TerminalID.Text = CellText(TerminalListControl.CurrentRow, "TerminalIDColumn")
        If Not IsValid() Then Exit Sub
        Try
            Dim Ter As TerminalEntity = GetTerminal()
            If DBStore.IsExistTerminal(Ter) Then
                DBStore.UpdateTerminal(Ter)
            Else
                DBStore.AddTerminal(Ter)
            End If
            TerminalListControl.DoRefresh()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(TerminalListControl.dgv1) Then Exit Sub
        If MyBox.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim lst As New List(Of Integer)
        For Each Row As DataGridViewRow In TerminalListControl.SelectedRows
            lst.Add(CInt(Row.Cells("TerminalIDColumn").Value))
        Next
        DeleteTerminals(lst, False)
    End Sub

    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        If MyBox.Show(Lang.GetString("Message_DeleteAll_Confirm"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim lst As New List(Of Integer)
        For Each dr As DataRow In Terminal.TerminalTable.Rows
            lst.Add(CInt(dr("TerminalID")))
        Next
        DeleteTerminals(lst, True)
    End Sub

    ''' <summary>
    ''' Drops the terminals from the database, from Terminal's table (which closes their channels)
    ''' and from the face-terminal list; a connected terminal comes back with the server's next
    ''' list, as not saved.
    ''' </summary>
    Private Sub DeleteTerminals(ByVal lst As List(Of Integer), ByVal IsClear As Boolean)
        Try
            If IsClear Then
                DBStore.ClearTerminal()
            Else
                DBStore.DeleteTerminal(lst)
            End If
            Terminal.RemoveFromDB(lst)
            ThirdCenter.DeleteTerminal(lst)
            TerminalListControl.DoRefresh()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        TerminalListControl.DoRefresh()
    End Sub

    Sub SetLang() Implements Pub.IForm.SetLang
        Text = Lang.GetString("Form_Terminal_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Save")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Clear.Text = Lang.GetString("Form_Button_Clear")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")

        lbl_TerminalID.Text = Lang.GetString("Form_Terminal_TerminalID")
        lbl_Name.Text = Lang.GetString("Form_Terminal_TerminalName")
        lbl_TerminalType.Text = Lang.GetString("Form_Terminal_TerminalType")
        lbl_IPAddress.Text = Lang.GetString("Form_Terminal_IPAddress")
        lbl_Port.Text = Lang.GetString("Form_Label_Port")
        lbl_SerialNo.Text = Lang.GetString("Form_Terminal_SerialNo")
        lbl_Department.Text = Lang.GetString("Form_TerminalGroup")
        lbl_Note.Text = Lang.GetString("Form_Terminal_Note")
        chk_IsTA.Text = Lang.GetString("Form_Door_For_TimeAttendance")

        ' Item 0 is a door controller (TypeOfDevice.Undefined), item 1 a face terminal (Hanvon).
        cbo_TerminalType.Items.Clear()
        cbo_TerminalType.Items.Add(Lang.GetString("Form_Terminal_TerminalType_DoorController"))
        cbo_TerminalType.Items.Add(Lang.GetString("Form_Terminal_TerminalType_FaceTerminal"))
        cbo_TerminalType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Without Read the form is disabled; WriteDatabase gates add, save, delete and clear.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_Modify.Enabled = False
            btn_Delete.Enabled = False
            btn_Clear.Enabled = False
        End If
    End Sub
End Class
