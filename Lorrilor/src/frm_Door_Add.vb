' A dialog that adds or modifies one door record tied to a terminal. The constructor fills the
' labels and the terminal list. Load then switches between add and modify mode according to IsAdd.
' On OK, the inputs are validated and copied into a DoorEntity, and the terminal ID is parsed back
' out of the combo text. A duplicate check runs before the record is inserted or updated. Success
' raises the shared refresh event.
Imports Pub

Public Class frm_Door_Add

#Region " Refresh "
    ''' <summary>
    ''' Shared, so a subscriber hears refreshes raised by every instance of this form, after each
    ''' successful add or update.
    ''' </summary>
    Public Shared Event OnRefreshEvent()
#End Region

    ''' <summary>
    ''' Load reads this, so set it to False before the form is shown to get modify mode, where the
    ''' door ID box is locked.
    ''' </summary>
    Public IsAdd As Boolean = True
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.FormatForm(Me)
        SetLang()
        ' Runs in the constructor so the terminal list is already filled when ClearAll in Load
        ' selects its first entry.
        LoadTerminal()
    End Sub

    Private Sub frm_Door_Add_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.IsAdd Then
            Me.Text = Lang.GetString("Form_Button_Add")
            Me.txt_DoorID.Enabled = True
            ClearAll()
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")
            Me.txt_DoorID.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' loadTerminal
    ''' </summary>
    Public Sub LoadTerminal()
        Application.DoEvents()

        Dim dt As New DataTable

        Try
            dt = DBStore.LoadTerminal("")

            Dim dr As DataRow
            For Each dr In dt.Rows
                ' Items take the form "[ID]:Name", which btn_OK_Click parses back into the
                ' terminal ID.
                Me.cbo_Terminal.Items.Add("[" & dr("TerminalID") & "]:" & dr("Name"))
            Next

        Catch ex As Exception
            ' On failure the list may be left empty, and OK then stops at the terminal-selection
            ' check.
            MyBox.Show(ex.Message, "LoadTerminal", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' clear all information for adding
    ''' </summary>
    Public Sub ClearAll()
        Me.txt_DoorID.Text = String.Empty
        Me.txt_Name.Text = String.Empty
        If Me.cbo_Terminal.Items.Count > 0 Then Me.cbo_Terminal.SelectedIndex = 0
        Me.cbo_DoorIndex.SelectedIndex = 0
        Me.txt_Note.Text = String.Empty

        Me.txt_DoorID.Focus()
    End Sub

    ''' <summary>
    ''' Insert or update DB by new data for internal or access DB
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Continues only when the door ID is non-empty and digits only, so CInt below gets numeric
        ' text.
        If Not Verify.IsPureNumberAndNotEmptyInTextBox(Me.txt_DoorID) Then
            Exit Sub
        End If

        If cbo_Terminal.SelectedIndex = -1 Then
            MyBox.Show(Lang.GetString("Message_Select_Terminal"), Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            cbo_Terminal.Focus()
            Exit Sub
        End If

        If cbo_DoorIndex.SelectedIndex = -1 Then
            MyBox.Show(Lang.GetString("Message_Select_DoorIndex"), Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            cbo_DoorIndex.Focus()
            Exit Sub
        End If


        Try
            Dim door As DBData.DoorEntity
            door = New DBData.DoorEntity

            door.DoorID = CInt(Me.txt_DoorID.Text.Trim)
            door.Name = Me.txt_Name.Text.Trim
            door.Note = Me.txt_Note.Text.Trim
            ' Stored one-based: the first item, at index 0, becomes DoorIndex 1.
            door.DoorIndex = Me.cbo_DoorIndex.SelectedIndex + 1
            door.IsTA = Me.chk_IsTA.Checked

            Dim strtid As String = Me.cbo_Terminal.SelectedItem.ToString
            ' Takes the text between the brackets: for "[12]:Gate", IndexOf gives 3 and
            ' Substring(1, 2) yields "12".
            door.TerminalID = CInt(strtid.Substring(1, strtid.IndexOf("]") - 1))

            If Me.IsAdd = True Then
                ' Adding rejects a clash on either the door ID or the terminal and index pair,
                ' while modifying checks only the pair and excludes this door.
                If DBStore.IsExistDoorID_or_TIDandDoorIndex(door) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If
                DBStore.AddDoor(door)
                ' Add mode stays open for the next entry, whereas modify mode closes after saving.
                ClearAll()

                RaiseEvent OnRefreshEvent()
            Else
                If DBStore.IsExistDoorIndexandTerminalIDExceptDoorID(door) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Exit Sub
                End If
                DBStore.UpdateDoor(door)

                RaiseEvent OnRefreshEvent()

                Me.Close()
            End If

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Form's Language
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_DoorID.Text = Lang.GetString("Form_Door_DoorID")
        Me.lbl_DoorName.Text = Lang.GetString("Form_Door_DoorName")
        Me.lbl_TerminalID.Text = Lang.GetString("Form_Door_WithTerminal")
        Me.lbl_DoorIndex.Text = Lang.GetString("Form_Door_DoorIndex")
        Me.lbl_Note.Text = Lang.GetString("Form_Door_Note")
        Me.chk_IsTA.Text = Lang.GetString("Form_Door_For_TimeAttendance")

        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub
End Class
