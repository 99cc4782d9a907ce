Imports Pub
Imports Lorrilor.DBData
''' <summary>
''' Adds or modifies one holiday (ID, name, month, day, note) in the database for frm_Holiday.
''' </summary>
Public Class frm_Holiday_Add

#Region "属性"

    ''' <summary>
    ''' Set this before the form is shown, because Load reads it once to choose add or edit mode.
    ''' </summary>
    Public IsAdd As Boolean = True
#End Region

#Region "事件"

    ''' <summary>
    ''' Shared, so frm_Holiday subscribes on the class and hears saves from every instance of this
    ''' dialog.
    ''' </summary>
    Public Shared Event OnRefresh()

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        SetLang()
        Formator.FormatForm(Me)
    End Sub

    Private Sub frm_Holiday_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsAdd Then
            txt_HolidayID.ReadOnly = False
            Me.Text = Lang.GetString("Form_Button_Add")
        Else
            ' The ID stays fixed in edit mode because the clash check excludes this record by its ID.
            txt_HolidayID.ReadOnly = True
            Me.Text = Lang.GetString("Form_Button_Modify")
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The terminal keeps the holiday ID in one byte.
        If Not Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_HolidayID, 1, 254) Then Exit Sub
        ' Checked against a leap year, so 02/29 is accepted and 02/30 or 04/31 are not.
        If nup_Day.Value > Date.DaysInMonth(2000, CInt(nup_Month.Value)) Then
            MyBox.Show(Lang.GetString("Message_Verify_NotDatetime"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            nup_Day.Focus()
            Exit Sub
        End If

        Dim _HolidayEntity As New HolidayEntity()
        _HolidayEntity.HolidayID = CInt(txt_HolidayID.Text.Trim())
        _HolidayEntity.Name = txt_Name.Text.Trim()
        _HolidayEntity.Note = txt_Note.Text.Trim()
        _HolidayEntity.Month = CInt(nup_Month.Value)
        _HolidayEntity.Day = CInt(nup_Day.Value)

        Try
            If IsAdd Then
                If DBStore.IsExistHolidayIDOrDatetime(_HolidayEntity) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                DBStore.AddHoliday(_HolidayEntity)
                RaiseEvent OnRefresh()
                ' The form stays open for the next entry.
                ClearAll()
            Else
                If DBStore.IsExistHolidayDatetimeExceptID(_HolidayEntity) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                DBStore.UpdateHoliday(_HolidayEntity)
                RaiseEvent OnRefresh()
                Me.Close()
            End If
        Catch ex As System.Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ClearAll()
        txt_HolidayID.Text = String.Empty
        txt_Name.Text = String.Empty
        txt_Note.Text = String.Empty
        txt_HolidayID.Focus()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Public Sub SetLang()
        lbl_HolidayID.Text = Lang.GetString("Form_Holiday_HolidayID")
        lbl_HolidayName.Text = Lang.GetString("Form_Holiday_HolidayName")
        lbl_Month.Text = Lang.GetString("DateTime_Month")
        lbl_Day.Text = Lang.GetString("DateTime_Day")
        lbl_Note.Text = Lang.GetString("Form_Holiday_Note")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")

        ToolTip1.SetToolTip(btn_OK, Lang.GetString("Form_Button_OK"))
        ToolTip1.SetToolTip(btn_Cancel, Lang.GetString("Form_Button_Cancel"))
    End Sub

End Class
