''' <summary>
''' Date input made of a text box with a DateTimePicker laid at its right edge. Picking a date
''' writes it as yyyy-MM-dd into the text box. TextValueChanged is raised only while the picker's
''' dropdown is open, which DropDown and CloseUp track in IsDroping. Typed text is checked on
''' Validated and, when it is a date in range, pushed back into the picker.
''' </summary>
Public Class TextboxDatetimeControl
    Public Event TextValueChanged(ByVal Value As String)
    ''' <summary>
    ''' ValueChanged caused by code, such as the assignment in txt_Value_Validated, does not raise
    ''' TextValueChanged while this is False.
    ''' </summary>
    Private IsDroping As Boolean = False
    Private Sub TextboxDatetimeControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Panel1_Resize(sender As Object, e As EventArgs) Handles Panel1.Resize
        Me.txt_Value.Location = New Point(0, 0)
        ' The text box runs 3 pixels under the picker. For example, a 200-wide panel and a 20-wide
        ' picker give a 183-wide box and the picker at left 180.
        Me.txt_Value.Size = New Size(Panel1.Width - dtp_Datetime.Width + 3, Panel1.Height)
        dtp_Datetime.Top = 0
        dtp_Datetime.Left = Panel1.Width - dtp_Datetime.Width
    End Sub

    Private Sub dtp_Datetime_CloseUp(sender As Object, e As System.EventArgs) Handles dtp_Datetime.CloseUp
        IsDroping = False
    End Sub

    Private Sub dtp_Datetime_DropDown(sender As Object, e As System.EventArgs) Handles dtp_Datetime.DropDown
        IsDroping = True
    End Sub

    Private Sub dtp_Datetime_ValueChanged(sender As Object, e As System.EventArgs) Handles dtp_Datetime.ValueChanged
        txt_Value.Text = dtp_Datetime.Value.ToString("yyyy-MM-dd")
        txt_Value.Focus()
        txt_Value.SelectAll()
        If IsDroping Then RaiseEvent TextValueChanged(txt_Value.Text)
    End Sub

    Private Sub txt_Value_Validated(sender As Object, e As System.EventArgs) Handles txt_Value.Validated
        If String.IsNullOrEmpty(txt_Value.Text.Trim) Then Exit Sub
        If Not IsDate(txt_Value.Text.Trim) Then
            ' The marker is added only once, so validating the same bad text again does not stack
            ' prefixes.
            If txt_Value.Text.IndexOf("Error") = -1 Then
                txt_Value.Text = """Error!"" " & txt_Value.Text
            End If
            Return
        Else
            ' A valid entry within the picker's range goes to the picker, which rewrites the text as yyyy-MM-dd.
            Dim enteredDate As Date = CDate(txt_Value.Text)
            If enteredDate >= dtp_Datetime.MinDate AndAlso enteredDate <= dtp_Datetime.MaxDate Then
                dtp_Datetime.Value = enteredDate
            End If
        End If
    End Sub

    Public Overrides Property Text As String
        Get
            ' Reads return trimmed text, while writes store the value exactly as given.
            Return txt_Value.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_Value.Text = value
        End Set
    End Property

    Public Sub SelectAll()
        Me.txt_Value.SelectAll()
    End Sub

End Class
