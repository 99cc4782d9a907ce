' Dialog for adding or editing a time set: an ID, a name, a note and a start and end time of day.
' The caller sets IsAdd before the form loads, and the Load handler then either resets the pickers
' and unlocks the ID or locks the ID for editing. OK checks the input, builds a TimeSetEntity,
' asks DBStore whether it conflicts with stored data, and only then writes it and raises the
' shared OnRefresh event. After an add the form stays open and clears for the next entry, while
' after an edit it closes.
Option Explicit On
Option Strict On
Imports Pub
Imports Lorrilor.DBData
Public Class frm_TimeSet_Add

#Region "属性"

    ''' <summary>
    ''' Read once by the Load handler, so it must be set before the form is shown; in edit mode Load
    ''' leaves the field values untouched.
    ''' </summary>
    Public IsAdd As Boolean = True
#End Region

#Region "事件"

    ''' <summary>
    ''' Shared, so handlers subscribe on the class and hear every instance; it is raised only after
    ''' a successful add or update.
    ''' </summary>
    Public Shared Event OnRefresh()

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetLang()
        Formator.FormatForm(Me)
    End Sub

    Private Sub frm_TimeSet_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If IsAdd Then
            ' Both pickers share the 1900-01-01 date, so the check in the OK handler compares time
            ' of day only. Seconds are set to zero because the pickers show HH:mm.
            dtp_StartTime.Value = New System.DateTime(1900, 1, 1, Now.Hour, Now.Minute, 0)
            dtp_EndTime.Value = New System.DateTime(1900, 1, 1, Now.Hour, Now.Minute, 0)
            txt_TimeSetID.ReadOnly = False
            Me.Text = Lang.GetString("Form_Button_Add")
        Else
            ' The ID identifies the record being updated, so it cannot change while editing.
            txt_TimeSetID.ReadOnly = True
            Me.Text = Lang.GetString("Form_Button_Modify")
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' The bounds passed are 1 and 254; on failure the handler stops before anything is built.
        If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_TimeSetID, 1, 254) Then Exit Sub
        ' Equal times pass: 08:00 to 08:00 is accepted, while 09:00 to 08:00 is rejected.
        If dtp_EndTime.Value < dtp_StartTime.Value Then
            MyBox.Show(Lang.GetString("Message_Time_FromTo_Wrong"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtp_StartTime.Focus()
            Exit Sub
        End If

        Dim _TimeSetEntity As New TimeSetEntity()
        _TimeSetEntity.TimeSetID = CType(txt_TimeSetID.Text.Trim(), Integer)
        _TimeSetEntity.Name = txt_Name.Text.Trim()
        _TimeSetEntity.Note = txt_Note.Text.Trim()
        _TimeSetEntity.StartTime = dtp_StartTime.Value
        _TimeSetEntity.EndTime = dtp_EndTime.Value

        Try
            If IsAdd Then
                If DBStore.IsExistTimeSetIDorTimeSpan(_TimeSetEntity) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    DBStore.AddTimeSet(_TimeSetEntity)
                    RaiseEvent OnRefresh()
                    ' The pickers keep their times, so only the text boxes are reset.
                    Me.ClearAll()
                End If
            Else
                ' Unlike the add check, this one does not test the ID, which already belongs to
                ' the edited record.
                If DBStore.IsExistTimeSetTimeSpanExceptID(_TimeSetEntity) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    DBStore.UpdateTimeSet(_TimeSetEntity)
                    RaiseEvent OnRefresh()
                    Me.Close()
                End If
            End If
        Catch Exc As System.Exception
            ' Errors from the checks or the write are shown, and the form stays open with its
            ' input intact.
            MyBox.Show(Exc.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub ClearAll()
        txt_TimeSetID.Text = String.Empty
        txt_Name.Text = String.Empty
        txt_Note.Text = String.Empty
        txt_TimeSetID.Focus()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.Close()

    End Sub

    Public Sub SetLang()
        lbl_TimeSetID.Text = Lang.GetString("Form_TimeSet_TimeSetID")
        lbl_TimeSetName.Text = Lang.GetString("Form_TimeSet_TimeSetName")
        lbl_TimeStart.Text = Lang.GetString("Form_TimeSet_TimeStart")
        lbl_TimeEnd.Text = Lang.GetString("Form_TimeSet_TimeEnd")
        lbl_Note.Text = Lang.GetString("Form_TimeSet_Note")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")

        ToolTip1.SetToolTip(btn_OK, Lang.GetString("Form_Button_OK"))
        ToolTip1.SetToolTip(btn_Cancel, Lang.GetString("Form_Button_Cancel"))
    End Sub

End Class
