''' <summary>
''' Report -> Customize: starts the wizard that adds a report template (frm_Report_AddTemplate).
''' </summary>
Public Class frm_Report_Customize

    Public Sub New()
        InitializeComponent()
        btn_Add.Text = Pub.Lang.GetString("Form_Button_Add")
        btn_Close.Text = Pub.Lang.GetString("Form_Button_Close")
        Formator.FormatForm(Me)
        Formator.FormatButton(btn_Add)
        Formator.FormatButton(btn_Close)
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New frm_Report_AddTemplate(frm_Report_AddTemplate.ActionType.Add)
        frm.ShowDialog()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
