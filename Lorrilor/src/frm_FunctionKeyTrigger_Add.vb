' A dialog for adding or modifying a function-key trigger. It combines the chosen F-key and an
' optional number into a numeric key ID, checks the date range and the note length, then saves the
' record through DBStore. Afterwards it raises the shared OnRefresh event. Callers set IsAdd
' before the form loads, and for modify they call SetFKey to select the key being edited.
Imports Pub

Public Class frm_FunctionKeyTrigger_Add

    Public IsAdd As Boolean = True

    Public Shared Event OnRefresh()

    ''' <summary>
    ''' Sentinel for "date not set"; the pickers are reset to it and it is compared against on OK.
    ''' </summary>
    Dim EmptyDate As DateTime = DateTimePicker.MinimumDateTime

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Formator.FormatForm(Me)
        Me.SetLang()
        Me.ini()
    End Sub

    Private Sub ini()
        cmbN1.Items.Clear()
        ' Index 0 is a blank entry meaning no number, so item index i holds the number i.
        cmbN1.Items.Add(" ")
        For i = 1 To 99
            cmbN1.Items.Add(i)
        Next
        For i = 1 To 4
            cmbF.Items.Add("F" & i.ToString)
        Next
        cmbF.SelectedIndex = 0
        cmbN1.SelectedIndex = 0
    End Sub

    Private Sub frm_FunctionKey_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsAdd Then
            Me.Text = Lang.GetString("Form_Button_Add")
            dtpEndTime.Value = EmptyDate
            dtpStartTime.Value = EmptyDate
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")
            cmbN1.Enabled = False
            cmbF.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Rejected only when both dates are still the sentinel.
        If (dtpStartTime.Value = EmptyDate) AndAlso (dtpEndTime.Value = EmptyDate) Then
            Message.Show(Lang.GetString("Message_DateTime_SetError"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtpStartTime.Focus()
            Return
        End If
        If dtpStartTime.Value > dtpEndTime.Value Then
            Message.Show(Lang.GetString("Message_DateTime_SetError"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtpStartTime.Focus()
            Return
        End If
        Try
            Dim Note As String
            Note = txtDefine.Text
            Dim bytelen As Byte()
            bytelen = Tools.GetBytesFromString(Note)
            ' The limit is on the byte count returned by Tools.GetBytesFromString, not on the
            ' character count.
            If bytelen.Length > 15 Then
                Message.Show(Lang.GetString("Message_Number_OutOfRange"))
                txtDefine.Focus()
                txtDefine.SelectAll()
                Return
            End If
            Dim Fk As Integer
            Fk = 0
            ' Each F-key gets its own block of IDs, with the number added on top. For example, F2
            ' (index 1) plus 5 gives 101 + 5 = 106, and F1 plus 99 gives 100, which stays below
            ' F2's 101.
            Select Case cmbF.SelectedIndex
                Case 0
                    Fk = 1
                Case 1
                    Fk = 101
                Case 2
                    Fk = 201
                Case 3
                    Fk = 301
            End Select
            ' SelectedIndex -1 (nothing selected) or 0 (blank) adds nothing, so the bare key's
            ' base ID is used.
            Select Case cmbN1.SelectedIndex + 1
                Case 0, 1
                Case Else
                    Fk = Fk + CInt(cmbN1.Text)
            End Select

            If IsAdd Then
                ' Duplicates are checked only when adding; in modify mode both combos are
                ' disabled, so the ID cannot change.
                If DBStore.IsExistFunctionKeyTriggerID(Fk) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbN1.Focus()
                    Return
                End If
            End If

            Dim entity As New DBData.FunctionKeyTriggerEntity
            entity.FKeyID = Fk
            ' Produces names such as "F2+5", which is the format SetFKey parses.
            entity.FKeyName = cmbF.Text & IIf(cmbN1.SelectedIndex >= 1, "+" & cmbN1.Text, "")

            entity.Note = txtDefine.Text.Trim
            entity.StartTime = dtpStartTime.Value
            entity.EndTime = dtpEndTime.Value
            If IsAdd Then
                DBStore.AddFunctionKeyTrigger(entity)
            Else
                DBStore.ModifyFunctionKeyTrigger(entity)
            End If


            ' Raised before the fields are reset, so every subscriber reloads after the save.
            RaiseEvent OnRefresh()
            If IsAdd Then
                txtDefine.Text = String.Empty
                dtpStartTime.Value = EmptyDate
                dtpEndTime.Value = EmptyDate
                ' Moves on to the next number so consecutive triggers can be entered quickly. This
                ' selection change first focuses the note, and the next line moves focus to the
                ' start date. At 99 the selection stays put.
                If cmbN1.SelectedIndex < cmbN1.Items.Count - 1 Then
                    cmbN1.SelectedIndex = cmbN1.SelectedIndex + 1
                    dtpStartTime.Focus()
                Else
                    cmbN1.Focus()
                End If
            Else
                Me.Close()
            End If

        Catch ex As Exception
            ' Any error from validation or storage is shown, and the form stays open.
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbN1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbN1.SelectedIndexChanged
        ' Picking a number sends the user straight to the note field.
        txtDefine.Focus()
        txtDefine.SelectAll()
    End Sub

    Sub SetFKey(ByVal FKey As String)
        Dim i As Integer
        i = FKey.IndexOf("+")
        If i < 0 Then
            cmbF.Text = FKey
            cmbN1.SelectedIndex = 0
        Else
            ' Takes the first two characters as the F-key, which fits "F1" to "F4", and the text
            ' after "+" as the number.
            cmbF.Text = FKey.Substring(0, 2)
            cmbN1.Text = FKey.Substring(i + 1)
        End If
    End Sub

    Sub SetLang()
        ' Called from the constructor; in Load the window title is then set according to IsAdd.
        btnOK.Text = Lang.GetString("Form_Button_OK")
        btnCancel.Text = Lang.GetString("Form_Button_Cancel")
        lblDefine.Text = Lang.GetString("Form_Label_Note")
        lblFunctionKey.Text = Lang.GetString("Form_FunctionKey_FKey")
        lblStartTime.Text = Lang.GetString("DateTime_StartTime")
        lblEndTime.Text = Lang.GetString("DateTime_EndTime")
    End Sub
End Class
